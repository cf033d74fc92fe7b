' Fills the form's numbered product buttons with the items of one menu group and option, reading
' them from whichever source the working database setting selects. Every btnPrd button is first
' handed empty text. Matching rows then come from the cached products DataTable, or from an ODBC
' stored procedure when nothing matches there, or from an OleDb text query under the other
' database setting. Each matching row puts a description of at most 40 characters and its item
' code on the next button in order until the buttons run out, and a running count decides whether
' btnMoreProd is enabled. State shared with the rest of the form includes the button count, the
' product tooltip, the button colours, the interface and database mode values and the two
' connection fields.
Imports System.Data.OleDb
Imports System.Data.Odbc
Partial Public Class frmLanneRo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' dlbMenuGroup is matched against grp, dlvGroupOptions against KeyOpt and dlvGroupSizeCategory
    ''' against sze, where a blank size means no size condition. pTypeMultiCpny = 1 adds a CpnyID =
    ''' pCpnyID condition; with any other value pCpnyID is ignored. Errors are reported with MsgBox
    ''' and never rethrown to the caller.
    ''' </summary>
    Public Sub DisplayProductMenuOptionsMics( _
                                    ByVal dlbMenuGroup As String, _
                                    ByVal dlvGroupOptions As String, _
                                    ByVal dlvGroupSizeCategory As String, _
                                    ByVal pTypeMultiCpny As Integer, _
                                    ByVal pCpnyID As Integer)
        ' One ClassDataControles instance does every button update, each time given Me and a
        ' control name to look for.
        Dim objClassDataControles As New ClassDataControles
        Dim vstrCommand As String = ""
        Dim vstrStoreProcedureMenuItems As String = ""
        Dim vcmdManageTables As OdbcCommand
        Dim vSqlDataReader As OdbcDataReader
        Dim OledbDataReaderMnuName As OleDbDataReader

        Dim vstrItemDescriptionInvt As String = ""
        Dim vstrItemClassInvt As String = ""
        ' vintCountThrough marks how far the method has got and is appended to every error
        ' message, so "...system manager.7" means the failure came while a row was being handled.
        Dim vintCountThrough As Integer = 0
        vintCountThrough = 0
        Dim vstrSQLPart0 As String = ""
        vintCountThrough = 1
        vintCountThrough = 2
        Dim vintCountStoreInvtSQL As Integer = 0
        vintCountStoreInvtSQL = 0
        Dim vstrControlName As String
        Dim vintLoopCtrl2 As Integer
        Dim vstrSQLComplete As String
        Dim vstrSQLPart1 As String
        Dim vstrSQLPart2 As String
        Dim vintTotalProductButtonListWithCtrl2 As Integer
        Dim ctrlLoop As Control
        Try
            Try
                ' The blanking pass below runs from 1 to this copy of the button count; with a
                ' count of 0 or less it does nothing.
                vintTotalProductButtonListWithCtrl2 = vintTotalProductButtonList
                vintCountStoreInvtSQL = 1
                While vintCountStoreInvtSQL <= vintTotalProductButtonListWithCtrl2
                    ' The button name is "btnPrd" followed by the counter run through Modgrl.PADL
                    ' with "0" and 2; the filling loops below build names the same way, so both
                    ' reach the same set of buttons.
                    vstrControlName = "btnPrd" & Modgrl.PADL(vintCountStoreInvtSQL.ToString.Trim, "0", 2)
                    Try
                        ' Each button gets empty strings in the three text arguments that a filled
                        ' button receives as description, item code and description. Exceptions
                        ' for a single button are swallowed so the loop still reaches the rest.
                        objClassDataControles.fnDisplayControlsInfoRecursive(Me, _
                                                    vstrControlName, _
                                                    "", _
                                                    "", _
                                                    "", _
                                                    ctrlToolTipPrd, _
                                                    vNewMenuOptionsButtonBackColor, _
                                                    vNewMenuOptionsButtonForeColor)
                    Catch ex As Exception
                    End Try
                    If vstrMenuOptionsButtonBackColor.Trim <> "" Then
                    End If
                    If vstrMenuOptionsButtonForeColor.Trim <> "" Then
                    End If
                    vintCountStoreInvtSQL = vintCountStoreInvtSQL + 1
                End While
            Catch ex As Exception
                ' vintCountThrough is still 2 here, so a failure in the blanking loop ends its
                ' message with "2".
                MsgBox("Error #3347199 " & Err.Description() & ". Please contact your system manager." & vintCountThrough)
            End Try
            Try
                For Each vtstbntopprd As ToolStripItem In tstoptPeymentType.Items
                    If TypeOf vtstbntopprd Is ToolStripButton Then
                        If vstrMenuOptionsButtonBackColor.Trim <> "" Then
                        End If
                        If vstrMenuOptionsButtonForeColor.Trim <> "" Then
                        End If
                    End If
                Next
            Catch ex As Exception
                MsgBox("Error #3347200 " & Err.Description() & ". Please contact your system manager." & vintCountThrough)
            End Try
            vintCountThrough = 4
            ' vintCountProdOpt counts matching rows from whichever source runs; vintjk is the
            ' number of the next button to fill.
            Dim vintCountProdOpt As Integer = 0
            Dim vintLoopCtrl As Integer = 0
            Dim vstrStoreProcedureMenuItems1stPart As String = ""
            Dim vstrStoreProcedureMenuItemsWhereValues As String = ""
            Dim vstrStoreProcedureMenuItemsOther As String = ""
            Dim vintjk As Integer = 0
            ' This text query is run only by the OleDb branch; under database setting 1 the cached
            ' DataTable and the stored procedure are used instead.
            vstrStoreProcedureMenuItems1stPart = "select * from dtRtLitm75101 "
            ' For interface 2, 3 and 4 the size condition is left out even when a size is given,
            ' and the sze parameter added further down is left out under the same condition, so
            ' the placeholders and parameters stay in step.
            If m_gvintPOSOnlineInterfaceInUse = 2 Or _
                        m_gvintPOSOnlineInterfaceInUse = 3 Or _
                        m_gvintPOSOnlineInterfaceInUse = 4 Then
                ' Setting 0 writes the literal True and any other value writes 1; because this
                ' text runs only when the setting is not 1, the "= 1" form is reached only for
                ' values other than 0 and 1.
                If m_gvintWorkingDatabaseType_SQLServer_Access = 0 Then
                    vstrStoreProcedureMenuItemsWhereValues = " Where grp = ? and KeyOpt = ? and shincld = True  "
                Else
                    vstrStoreProcedureMenuItemsWhereValues = " Where grp = ? and KeyOpt = ? and shincld = 1  "
                End If
            Else
                ' With a size given, a row matches when sze equals it or equals 'All Levels'; a
                ' blank size adds no size condition.
                If dlvGroupSizeCategory.Trim <> "" Then
                    If m_gvintWorkingDatabaseType_SQLServer_Access = 0 Then
                        vstrStoreProcedureMenuItemsWhereValues = " Where grp = ? and KeyOpt = ? and ( sze = ? or sze = 'All Levels' ) and shincld = True  "
                    Else
                        vstrStoreProcedureMenuItemsWhereValues = " Where grp = ? and KeyOpt = ? and ( sze = ? or sze = 'All Levels' ) and shincld = 1  "
                    End If
                Else
                    If m_gvintWorkingDatabaseType_SQLServer_Access = 0 Then
                        vstrStoreProcedureMenuItemsWhereValues = " Where grp = ? and KeyOpt = ? and shincld = True  "
                    Else
                        vstrStoreProcedureMenuItemsWhereValues = " Where grp = ? and KeyOpt = ? and shincld = 1  "
                    End If
                End If
            End If
            ' Interface 1 orders by the long description ItmDs, every other value by ItmDsSH.
            If m_gvintPOSOnlineInterfaceInUse = 1 Then
                vstrStoreProcedureMenuItemsOther = " order by grp,ItmDs"
            Else
                vstrStoreProcedureMenuItemsOther = " order by grp,ItmDsSH"
            End If
            ' Example: interface 1, setting 0 and size "Large" give select * from dtRtLitm75101
            ' Where grp = ? and KeyOpt = ? and ( sze = ? or sze = 'All Levels' ) and shincld =
            ' True order by grp,ItmDs, which has three placeholders.
            vstrCommand = vstrStoreProcedureMenuItems1stPart & _
                            vstrStoreProcedureMenuItemsWhereValues & _
                            vstrStoreProcedureMenuItemsOther

            ' An exception that escapes the handlers inside this block is swallowed by the empty
            ' catch at its end, and control goes on to set btnMoreProd and run the clearing pass.
            Try
                ' Button numbering starts at 1 for whichever source supplies the rows.
                vintjk = 1
                ' Setting 1 reads the in-memory dtRtLitm75101Products_DT first and calls the ODBC
                ' procedure only if nothing matched; any other setting runs the OleDb text query.
                If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
                    vintCountThrough = 443
                    ' vintflag becomes True only when a cached row matched; it stays False if
                    ' Select finds nothing or throws first, and that starts the ODBC fallback.
                    Dim vintflag As Boolean = False
                    Dim vintLoopdtTable As Integer = 0
                    Dim strFilter As String = ""
                    Dim strSort As String = ""
                    vintCountThrough = 3
                    Try
                        ' This is DataTable.Select filter syntax with the values written in as
                        ' literals, so each single quote is doubled: a group named O'Hara becomes
                        ' grp = 'O''Hara'. CpnyID and pageno are numeric and not quoted.
                        If pTypeMultiCpny = 1 Then
                            strFilter = "grp = '" & dlbMenuGroup.Trim.Replace("'", "''") & "' and KeyOpt = '" & dlvGroupOptions.Trim.Replace("'", "''") & "'"
                            ' Here the size applies only under interface 1 and must match sze
                            ' exactly; there is no 'All Levels' alternative as in the text query.
                            If dlvGroupSizeCategory.Trim <> "" And m_gvintPOSOnlineInterfaceInUse = 1 Then
                                strFilter = strFilter & " and sze = '" & dlvGroupSizeCategory.Trim.Replace("'", "''") & "'"
                            End If
                            strFilter = strFilter & " and CpnyID = " & pCpnyID & " and shincld = 1 "
                            ' The page condition needs both flags True and compares pageno with
                            ' m_gvintNextProductPagesByCategory; only this cached path filters by
                            ' page.
                            If m_gvboolEnabledUsePagesByCategoriesToFilterProducts = True And m_gvboolPolicyEnabledFilterProductsByPages = True Then
                                strFilter = strFilter & " and pageno = " & m_gvintNextProductPagesByCategory
                            End If
                        Else
                            ' The same filter without the company condition, and here shincld is
                            ' tested before any size or page condition is added.
                            strFilter = "grp = '" & dlbMenuGroup.Trim.Replace("'", "''") & "' and KeyOpt = '" & dlvGroupOptions.Trim.Replace("'", "''") & "' and shincld = 1 "
                            If dlvGroupSizeCategory.Trim <> "" And m_gvintPOSOnlineInterfaceInUse = 1 Then
                                strFilter = strFilter & " and sze = '" & dlvGroupSizeCategory.Trim.Replace("'", "''") & "'"
                            End If
                            If m_gvboolEnabledUsePagesByCategoriesToFilterProducts = True And m_gvboolPolicyEnabledFilterProductsByPages = True Then
                                strFilter = strFilter & " and pageno = " & m_gvintNextProductPagesByCategory
                            End If
                        End If

                        ' Interface 1 sorts by grp,ItmDs, interfaces 2 to 4 by idord and any other
                        ' value by grp,ItmDsSH; the stored procedure below receives the same order
                        ' strings.
                        If m_gvintPOSOnlineInterfaceInUse = 1 Then
                            strSort = "grp,ItmDs "
                        Else
                            If m_gvintPOSOnlineInterfaceInUse = 2 Or _
                            m_gvintPOSOnlineInterfaceInUse = 3 Or _
                            m_gvintPOSOnlineInterfaceInUse = 4 Then
                                strSort = "idord "
                            Else
                                strSort = "grp,ItmDsSH "
                            End If
                        End If
                        ' Select returns the matching rows ordered by strSort, or an empty array
                        ' when none match, which leaves vintflag False.
                        Dim rowsProducts As DataRow() = dtRtLitm75101Products_DT.Select(strFilter, strSort)
                        vintCountThrough = 4
                        If rowsProducts Is Nothing = False Then
                            Try
                                For vintLoopdtTable = 0 To rowsProducts.Length - 1
                                    vintCountThrough = 7
                                    ' KeyOpt is checked again, trimmed and case-insensitively, so
                                    ' " small " matches "SMALL"; a row that fails this takes no
                                    ' button number.
                                    If String.IsNullOrEmpty(rowsProducts(vintLoopdtTable).Item("KeyOpt").ToString) = False And _
                                            (rowsProducts(vintLoopdtTable).Item("KeyOpt").ToString.Trim.ToUpper = dlvGroupOptions.Trim.ToUpper) Then
                                        vintCountThrough = 8
                                        vintCountProdOpt = vintCountProdOpt + 1
                                        vintCountThrough = 7
                                        ' Under interface 1 the description is ItmDs unless it is
                                        ' blank, otherwise ItmDsSH; Strings.Left keeps the first
                                        ' 40 characters, so a 55-character name is cut to 40.
                                        If m_gvintPOSOnlineInterfaceInUse = 1 Then
                                            If String.IsNullOrEmpty(rowsProducts(vintLoopdtTable).Item("ItmDs").ToString) = False And _
                                                    rowsProducts(vintLoopdtTable).Item("ItmDs").ToString.Trim <> "" Then
                                                vstrItemDescriptionInvt = Strings.Left(rowsProducts(vintLoopdtTable).Item("ItmDs").ToString.Trim, 40)
                                            ElseIf String.IsNullOrEmpty(rowsProducts(vintLoopdtTable).Item("ItmDsSH").ToString) = False Then
                                                vstrItemDescriptionInvt = Strings.Left(rowsProducts(vintLoopdtTable).Item("ItmDsSH").ToString.Trim, 40)
                                            Else
                                                vstrItemDescriptionInvt = ""
                                            End If
                                        ElseIf m_gvintPOSOnlineInterfaceInUse = 2 Or _
                                                m_gvintPOSOnlineInterfaceInUse = 3 Or _
                                                m_gvintPOSOnlineInterfaceInUse = 4 Then
                                            ' Interfaces 2 to 4 prefer ItmDscht and fall back to
                                            ' ItmDs, with the same 40-character limit.
                                            If String.IsNullOrEmpty(rowsProducts(vintLoopdtTable).Item("ItmDscht").ToString) = False And _
                                                    rowsProducts(vintLoopdtTable).Item("ItmDscht").ToString.Trim <> "" Then
                                                vstrItemDescriptionInvt = Strings.Left(rowsProducts(vintLoopdtTable).Item("ItmDscht").ToString.Trim, 40)
                                            ElseIf String.IsNullOrEmpty(rowsProducts(vintLoopdtTable).Item("ItmDs").ToString) = False Then
                                                vstrItemDescriptionInvt = Strings.Left(rowsProducts(vintLoopdtTable).Item("ItmDs").ToString.Trim, 40)
                                            Else
                                                vstrItemDescriptionInvt = ""
                                            End If
                                        End If
                                        ' A DBNull item code gives an empty string from ToString,
                                        ' so a missing code becomes "0".
                                        If String.IsNullOrEmpty(rowsProducts(vintLoopdtTable).Item("ItmCd").ToString) = False Then
                                            vstrItemClassInvt = rowsProducts(vintLoopdtTable).Item("ItmCd").ToString.Trim
                                        Else
                                            vstrItemClassInvt = "0"
                                        End If
                                        ' Only the first vintTotalProductButtonList matching rows
                                        ' get a button, but vintjk still grows for later rows:
                                        ' with 24 buttons and 40 matches, buttons 1 to 24 are
                                        ' filled and vintjk ends at 41.
                                        If vintjk <= vintTotalProductButtonList Then
                                            vstrControlName = "btnPrd" & Modgrl.PADL(vintjk.ToString.Trim, "0", 2)
                                            Try
                                                ' The trimmed description goes in as both the third
                                                ' and the fifth argument, and the item code as the
                                                ' fourth.
                                                objClassDataControles.fnDisplayControlsInfoRecursive(Me, _
                                                                            vstrControlName, _
                                                                            vstrItemDescriptionInvt.Trim, _
                                                                            vstrItemClassInvt, _
                                                                           vstrItemDescriptionInvt.Trim, _
                                                                            ctrlToolTipPrd, _
                                                                            vNewMenuOptionsButtonBackColor, _
                                                                            vNewMenuOptionsButtonForeColor)
                                            Catch ex As Exception
                                                ' A failure on one button is reported with marker 7
                                                ' and the loop goes on to the next row.
                                                MsgBox("Error 6034401, " & Err.Description() & ". Please contact your system manager. " & vintCountThrough)
                                            End Try
                                        End If
                                        vintjk = vintjk + 1
                                        vintflag = True
                                    End If
                                Next
                            Catch ex As Exception
                                ' Ends the row loop early; rows already placed keep their buttons
                                ' and vintflag keeps its value.
                                MsgBox("Error #765218, " & Err.Description() & ". Please contact your system manager. " & vintCountThrough)
                            End Try
                        End If
                    Catch ex As Exception
                        ' Reached when building the filter or Select fails; vintflag is then still
                        ' False, so the ODBC fallback runs.
                        MsgBox("Error #515258, " & Err.Description() & ". Please contact your system manager. " & vintCountThrough)
                    End Try
                    ' The fallback runs only when no cached row matched, so at this point vintjk
                    ' is still 1 and the procedure's rows fill the buttons from the first.
                    If vintflag = False Then
                        ' Procedure choice: company plus size gives the 3Param Cpny call with 10
                        ' placeholders, company alone the 2Param Cpny call with 8, size alone
                        ' 3Param with 9, and neither 2Param with 7.
                        If pTypeMultiCpny = 1 Then
                            If dlvGroupSizeCategory.Trim <> "" And m_gvintPOSOnlineInterfaceInUse = 1 Then
                                vstrStoreProcedureMenuItemsWhereValues = "{call spGetSQLTablesDetailFields3ParamShIncldCpny (?,?,?,?,?,?,?,?,?,?)}"
                            Else
                                vstrStoreProcedureMenuItemsWhereValues = "{call spGetSQLTablesDetailFields2ParamShincldCpny (?,?,?,?,?,?,?,?)}"
                            End If
                        Else
                            If dlvGroupSizeCategory.Trim <> "" And m_gvintPOSOnlineInterfaceInUse = 1 Then
                                vstrStoreProcedureMenuItemsWhereValues = "{call spGetSQLTablesDetailFields3ParamShIncld (?,?,?,?,?,?,?,?,?)}"
                            Else
                                vstrStoreProcedureMenuItemsWhereValues = "{call spGetSQLTablesDetailFields2ParamShincld (?,?,?,?,?,?,?)}"
                            End If
                        End If

                        ' The shared connection sqlConncnConEvviTix is opened just before the call
                        ' and closed on both the success and the error path.
                        vcmdManageTables = New OdbcCommand(vstrStoreProcedureMenuItemsWhereValues, sqlConncnConEvviTix)
                        ' ODBC binds parameters by position and ignores their names, so the order
                        ' of the Add calls below must follow the procedure's parameter order.
                        vcmdManageTables.CommandType = CommandType.StoredProcedure
                        Try
                            ' Six parameters are always added, two more for the size pair, one for
                            ' the order and one for the company, giving 7, 8, 9 or 10 values that
                            ' match the placeholder count chosen above.
                            vcmdManageTables.Parameters.Add("@tblName", OdbcType.NVarChar, 30).Value = "dtRtLitm75101"
                            vcmdManageTables.Parameters.Add("@tblFieldSelect", OdbcType.NVarChar, 254).Value = "ItmCd , ItmDs,ItmDscht, ItmDsSH, KeyOpt, grp"
                            vcmdManageTables.Parameters.Add("@tblFieldWhere1", OdbcType.NVarChar, 80).Value = "grp"
                            vcmdManageTables.Parameters.Add("@tblValueWhere1", OdbcType.NVarChar, 80).Value = dlbMenuGroup.Trim
                            vcmdManageTables.Parameters.Add("@tblFieldWhere2", OdbcType.NVarChar, 80).Value = "KeyOpt"
                            vcmdManageTables.Parameters.Add("@tblValueWhere2", OdbcType.NVarChar, 80).Value = dlvGroupOptions.Trim
                            ' This is the same condition that chose a 3Param procedure, so those
                            ' procedures always get the size field and value.
                            If Trim(dlvGroupSizeCategory) <> "" And m_gvintPOSOnlineInterfaceInUse = 1 Then
                                vcmdManageTables.Parameters.Add("@tblFieldWhere3", OdbcType.NVarChar, 80).Value = "sze"
                                vcmdManageTables.Parameters.Add("@tblValueWhere3", OdbcType.NVarChar, 80).Value = dlvGroupSizeCategory.Trim
                            End If
                            If m_gvintPOSOnlineInterfaceInUse = 1 Then
                                vcmdManageTables.Parameters.Add("@tblOrder", OdbcType.NVarChar, 80).Value = "grp,ItmDs"
                            Else
                                If m_gvintPOSOnlineInterfaceInUse = 2 Or _
                                m_gvintPOSOnlineInterfaceInUse = 3 Or _
                                m_gvintPOSOnlineInterfaceInUse = 4 Then
                                    vcmdManageTables.Parameters.Add("@tblOrder", OdbcType.NVarChar, 80).Value = "idord"
                                Else
                                    vcmdManageTables.Parameters.Add("@tblOrder", OdbcType.NVarChar, 80).Value = "grp,ItmDsSH"
                                End If
                            End If
                            ' The company ID goes last as an integer, filling the extra
                            ' placeholder of the Cpny procedures.
                            If pTypeMultiCpny = 1 Then
                                vcmdManageTables.Parameters.Add("@cpnyID", OdbcType.Int).Value = pCpnyID
                            End If
                        Catch ex As Exception
                            ' After this message the open and execute step still runs, using
                            ' whatever parameters were already added.
                            MsgBox("Error #3347301 " & Err.Description() & ". Please contact your system manager." & vintCountThrough)
                        End Try
                        Try
                            ' Opening and executing inside this Try means a connection or query
                            ' failure reaches the handler that closes the connection.
                            sqlConncnConEvviTix.Open()
                            vSqlDataReader = vcmdManageTables.ExecuteReader()
                            vintCountThrough = 4
                            ' With no rows nothing is filled and vintjk stays at 1, so btnMoreProd
                            ' ends up disabled.
                            If vSqlDataReader.HasRows Then
                                vintCountThrough = 9
                                While vSqlDataReader.Read
                                    ' The same KeyOpt check, description choice, code default and
                                    ' button cap as the cached path are applied to each row read.
                                    If String.IsNullOrEmpty(vSqlDataReader.Item("KeyOpt").ToString) = False And _
                                            (vSqlDataReader.Item("KeyOpt").ToString.Trim.ToUpper = dlvGroupOptions.Trim.ToUpper) Then
                                        vintCountProdOpt = vintCountProdOpt + 1
                                        vintCountThrough = 7
                                        If m_gvintPOSOnlineInterfaceInUse = 1 Then
                                            If String.IsNullOrEmpty(vSqlDataReader.Item("ItmDs").ToString) = False And _
                                                    vSqlDataReader.Item("ItmDs").ToString.Trim <> "" Then
                                                vstrItemDescriptionInvt = Strings.Left(vSqlDataReader.Item("ItmDs").ToString.Trim, 40)
                                            ElseIf String.IsNullOrEmpty(vSqlDataReader.Item("ItmDsSH").ToString) = False Then
                                                vstrItemDescriptionInvt = Strings.Left(vSqlDataReader.Item("ItmDsSH").ToString.Trim, 40)
                                            Else
                                                vstrItemDescriptionInvt = ""
                                            End If
                                        ElseIf m_gvintPOSOnlineInterfaceInUse = 2 Or _
                                            m_gvintPOSOnlineInterfaceInUse = 3 Or _
                                            m_gvintPOSOnlineInterfaceInUse = 4 Then
                                            If String.IsNullOrEmpty(vSqlDataReader.Item("ItmDscht").ToString) = False And _
                                                    vSqlDataReader.Item("ItmDscht").ToString.Trim <> "" Then
                                                vstrItemDescriptionInvt = Strings.Left(vSqlDataReader.Item("ItmDscht").ToString.Trim, 40)
                                            ElseIf String.IsNullOrEmpty(vSqlDataReader.Item("ItmDs").ToString) = False Then
                                                vstrItemDescriptionInvt = Strings.Left(vSqlDataReader.Item("ItmDs").ToString.Trim, 40)
                                            Else
                                                vstrItemDescriptionInvt = ""
                                            End If
                                        End If
                                        If String.IsNullOrEmpty(vSqlDataReader.Item("ItmCd").ToString) = False Then
                                            vstrItemClassInvt = vSqlDataReader.Item("ItmCd").ToString.Trim
                                        Else
                                            vstrItemClassInvt = "0"
                                        End If
                                        ' Rows beyond the last button still advance vintjk so that
                                        ' the More button sees the full count.
                                        If vintjk <= vintTotalProductButtonList Then

                                            vstrControlName = "btnPrd" & Modgrl.PADL(vintjk.ToString.Trim, "0", 2)
                                            Try
                                                objClassDataControles.fnDisplayControlsInfoRecursive(Me, _
                                                                            vstrControlName, _
                                                                            vstrItemDescriptionInvt.Trim, _
                                                                            vstrItemClassInvt, _
                                                                            vstrItemDescriptionInvt.Trim, _
                                                                            ctrlToolTipPrd, _
                                                                            vNewMenuOptionsButtonBackColor, _
                                                                            vNewMenuOptionsButtonForeColor)
                                            Catch ex As Exception
                                                MsgBox("Error 6034401, " & Err.Description() & ". Please contact your system manager. " & vintCountThrough)
                                            End Try
                                        End If
                                        vintjk = vintjk + 1
                                    End If
                                End While
                            End If
                            ' The connection is closed once every row has been read.
                            sqlConncnConEvviTix.Close()
                        Catch ex As Exception
                            ' The connection is closed before the message so a failed read does
                            ' not leave the shared connection open.
                            sqlConncnConEvviTix.Close()
                            MsgBox("Error #3347202 " & Err.Description() & ". Please contact your system manager." & vintCountThrough)
                        End Try
                    End If
                    ' Marker 450 shows that the setting-1 path finished.
                    vintCountThrough = 450
                Else
                    ' With a company, " and CpnyID = ? " goes between the where clause and the
                    ' order: interface 2 under setting 0 gives ... Where grp = ? and KeyOpt = ?
                    ' and shincld = True and CpnyID = ? order by grp,ItmDsSH, which has three
                    ' placeholders.
                    If pTypeMultiCpny = 1 Then
                        vstrSQLComplete = vstrStoreProcedureMenuItems1stPart & _
                                        vstrStoreProcedureMenuItemsWhereValues & " and CpnyID = ? " & _
                                        vstrStoreProcedureMenuItemsOther
                    Else
                        ' Without a company the text built earlier is used unchanged.
                        vstrSQLComplete = vstrCommand
                    End If
                    Try
                        ' Each call puts a new connection built from gStrConnectionStringDB1 in
                        ' the shared OledbConnEvviTix1 field.
                        OledbConnEvviTix1 = New OleDb.OleDbConnection(gStrConnectionStringDB1)
                    Catch ex As Exception
                        MsgBox("Error #3347204 " & Err.Description() & ". Please contact your system manager." & vintCountThrough)
                    End Try

                    Dim cmdProductGroup As New OleDbCommand(vstrSQLComplete, OledbConnEvviTix1)
                    cmdProductGroup.CommandType = CommandType.Text
                    ' OleDb binds "?" placeholders by position, not by name, so the parameters are
                    ' added in the order grp, KeyOpt, sze, CpnyID, following the text.
                    cmdProductGroup.Parameters.AddWithValue("@grp", dlbMenuGroup.Trim)
                    cmdProductGroup.Parameters.AddWithValue("@KeyOpt", dlvGroupOptions.Trim)
                    ' This condition matches the one that put "( sze = ? or ... )" into the where
                    ' clause, so sze is added exactly when its placeholder is present.
                    If Not (m_gvintPOSOnlineInterfaceInUse = 2 Or _
                            m_gvintPOSOnlineInterfaceInUse = 3 Or _
                            m_gvintPOSOnlineInterfaceInUse = 4) And dlvGroupSizeCategory.Trim <> "" Then
                        cmdProductGroup.Parameters.AddWithValue("@sze", dlvGroupSizeCategory.Trim)
                    End If
                    ' CpnyID is added last because its placeholder comes after the where clause.
                    If pTypeMultiCpny = 1 Then
                        cmdProductGroup.Parameters.AddWithValue("@CpnyID", pCpnyID)
                    End If
                    Try
                        ' Open and execute stay inside the Try so a failure is reported with the
                        ' current marker and the connection is closed.
                        OledbConnEvviTix1.Open()
                        OledbDataReaderMnuName = cmdProductGroup.ExecuteReader()
                        vintCountThrough = 4
                        ' Each row gets the same KeyOpt check, description choice, code default
                        ' and button numbering as the other two sources.
                        If OledbDataReaderMnuName.HasRows Then
                            vintCountThrough = 9
                            While OledbDataReaderMnuName.Read
                                If String.IsNullOrEmpty(OledbDataReaderMnuName.Item("KeyOpt").ToString) = False And _
                                        (OledbDataReaderMnuName.Item("KeyOpt").ToString.Trim.ToUpper = dlvGroupOptions.Trim.ToUpper) Then
                                    vintCountProdOpt = vintCountProdOpt + 1
                                    vintCountThrough = 7
                                    If m_gvintPOSOnlineInterfaceInUse = 1 Then
                                        If String.IsNullOrEmpty(OledbDataReaderMnuName.Item("ItmDs").ToString) = False And _
                                                OledbDataReaderMnuName.Item("ItmDs").ToString.Trim <> "" Then
                                            vstrItemDescriptionInvt = Strings.Left(OledbDataReaderMnuName.Item("ItmDs").ToString.Trim, 40)
                                        ElseIf String.IsNullOrEmpty(OledbDataReaderMnuName.Item("ItmDsSH").ToString) = False Then
                                            vstrItemDescriptionInvt = Strings.Left(OledbDataReaderMnuName.Item("ItmDsSH").ToString.Trim, 40)
                                        Else
                                            vstrItemDescriptionInvt = ""
                                        End If
                                    ElseIf m_gvintPOSOnlineInterfaceInUse = 2 Or _
                                        m_gvintPOSOnlineInterfaceInUse = 3 Or _
                                        m_gvintPOSOnlineInterfaceInUse = 4 Then
                                        If String.IsNullOrEmpty(OledbDataReaderMnuName.Item("ItmDscht").ToString) = False And _
                                                OledbDataReaderMnuName.Item("ItmDscht").ToString.Trim <> "" Then
                                            vstrItemDescriptionInvt = Strings.Left(OledbDataReaderMnuName.Item("ItmDscht").ToString.Trim, 40)
                                        ElseIf String.IsNullOrEmpty(OledbDataReaderMnuName.Item("ItmDs").ToString) = False Then
                                            vstrItemDescriptionInvt = Strings.Left(OledbDataReaderMnuName.Item("ItmDs").ToString.Trim, 40)
                                        Else
                                            vstrItemDescriptionInvt = ""
                                        End If
                                    End If
                                    If String.IsNullOrEmpty(OledbDataReaderMnuName.Item("ItmCd").ToString) = False Then
                                        vstrItemClassInvt = OledbDataReaderMnuName.Item("ItmCd").ToString.Trim
                                    Else
                                        vstrItemClassInvt = "0"
                                    End If
                                    ' Buttons are filled only while vintjk is within the button
                                    ' count; later matches are still counted.
                                    If vintjk <= vintTotalProductButtonList Then
                                        vstrControlName = "btnPrd" & Modgrl.PADL(vintjk.ToString.Trim, "0", 2)
                                        Try
                                            objClassDataControles.fnDisplayControlsInfoRecursive(Me, _
                                                                        vstrControlName, _
                                                                        vstrItemDescriptionInvt.Trim, _
                                                                        vstrItemClassInvt, _
                                                                        vstrItemDescriptionInvt.Trim, _
                                                                        ctrlToolTipPrd, _
                                                                        vNewMenuOptionsButtonBackColor, _
                                                                        vNewMenuOptionsButtonForeColor)
                                        Catch ex As Exception
                                            MsgBox("brn " & Err.Description())
                                        End Try
                                    End If
                                    vintjk = vintjk + 1
                                End If
                            End While
                        End If
                        ' The connection is closed first and then the reader; the error path
                        ' closes only the connection.
                        OledbConnEvviTix1.Close()
                        OledbDataReaderMnuName.Close()
                    Catch ex As Exception
                        ' Closes the connection on failure and reports the marker reached, for
                        ' example 9 while rows were being read.
                        OledbConnEvviTix1.Close()
                        MsgBox("Error #3347205 " & Err.Description() & ". Please contact your system manager." & vintCountThrough)
                    End Try
                End If
            Catch ex As Exception
            End Try
            ' vintjk starts at 1 and grows once per matching row. The button is enabled only when
            ' more than the 30 buttons of the first panel are filled.
            btnMoreProd.Enabled = (vintjk - 1 > 30)
            ' After btnMoreProd is set, every button name from 1 to vintTotalProductButtonList is
            ' passed to fnClearButtonsControlsEmptyInfoRecursive, filled or not. This pass also
            ' runs when the data section failed.
            vintCountStoreInvtSQL = 1
            While vintCountStoreInvtSQL <= vintTotalProductButtonList
                vstrControlName = "btnPrd" & Modgrl.PADL(vintCountStoreInvtSQL.ToString.Trim, "0", 2)
                Try
                    ' Failures for a single button are ignored so the rest are still passed.
                    objClassDataControles.fnClearButtonsControlsEmptyInfoRecursive(Me, _
                                            vstrControlName)
                Catch ex As Exception
                End Try
                vintCountStoreInvtSQL = vintCountStoreInvtSQL + 1
            End While
        Catch ex As Exception
            ' Catches anything the inner handlers let through, including errors in setting
            ' btnMoreProd or in the clearing loop, and shows the last marker.
            MsgBox("Error #3347206 " & Err.Description() & ". Please contact your system manager." & vintCountThrough)
        End Try
    End Sub
End Class
