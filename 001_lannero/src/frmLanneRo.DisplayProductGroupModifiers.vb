' Fills the form's numbered product buttons with the items of one modifier group, so the group can
' be shown as a grid of selectable items. DisplayProductGroupModifiers first passes every button
' through fnDisplayControlsInfoRecursive with empty text. When
' m_gvintWorkingDatabaseType_SQLServer_Access is 1 it then filters the in-memory table
' dtRtModf75105ModProdList_DT, and calls a stored procedure over ODBC only if no row matches
' there; otherwise it queries dtRtModf75105 over OLE DB. Each matching row fills the next button
' slot in order, and a counter shared by these paths also decides whether btnMoreProd is enabled.
' The method reads and writes form state, including vintTotalProductButtonList, the tooltip and
' colour values, both connections and vboolRestaurantToppingOptionCondiment.
Imports System.Data
Imports System.Data.Odbc
Imports System.Drawing
Imports System.Drawing.Graphics
Imports System.Drawing.Drawing2D
Imports System.Drawing.Color
Imports System.Resources
Imports System.Data.OleDb
Imports System.Net.Mail
Imports NAudio.Wave
Imports NAudio
Partial Public Class frmLanneRo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' dblGroupID is a string group ID, compared after trimming and without regard to case. When
    ''' pTypeMultiCpny is 1 the lookup is also restricted to pCpnyID; with any other value pCpnyID
    ''' is ignored, and the OLE DB path never uses it.
    ''' </summary>
    Public Sub DisplayProductGroupModifiers(ByVal dblGroupID As String, ByVal pTypeMultiCpny As Integer, ByVal pCpnyID As Integer)
        ' Breadcrumb appended to every error message box. The values are not unique: 3, 4, 7, 8,
        ' 18, 19 and 20 are each assigned in two places, so read a reported number together with
        ' the error number that precedes it.
        Dim vintErrParaLocation As Integer = 0 'Grl control of error
        Dim ClassDataControlesLocal As New ClassDataControles
        Dim strQueryWhereSQLCC As String = ""

        vintErrParaLocation = 1

        vintErrParaLocation = 2
        Dim vdbcmdSQLCC As Odbc.OdbcCommand
        Dim oleDBCmd As OleDbCommand
        Dim vdbdredSQLCC As Odbc.OdbcDataReader
        Dim vstroledbdredSQLCC As OleDbDataReader
        Dim vstroledbQueryselectSQLCC As String = ""
        Dim strQueryselectSQLCC_SPName As String = ""
        Dim vstrControlNameLocal As String
        Dim strFoodItemNameLocal As String = ""
        Dim strFoodItemNumberLocal As String = ""

        vintErrParaLocation = 3
        vintErrParaLocation = 4
        vintErrParaLocation = 5
        Dim vintCounterOfControlsCreated As Integer = 0
        vintCounterOfControlsCreated = 0
        vintErrParaLocation = 6
        Dim vintCounterOfControlsProcessed As Integer
        Dim idx As Integer
        Dim strQueryWhereForMultiCpnySQLCC As String
        Dim strQueryselectconparaSQLCC As String
        Dim strQueryselectconSQLCC As String

        Try
            ' Before any lookup, each button slot from 1 to vintTotalProductButtonList is passed
            ' empty name, number and tooltip text. Slots the new group does not reach therefore
            ' keep only this empty data, not the previous call's items.
            For idx = 1 To vintTotalProductButtonList
                vintErrParaLocation = 7
                ' The button name is "btnPrd" followed by the index run through PADL with "0" and
                ' 2. Every loop in this method builds names the same way, so a naming change must
                ' be made in all of them.
                vstrControlNameLocal = "btnPrd" & PADL(idx.ToString.Trim, "0", 2)
                Try
                    ' Exceptions are swallowed per button, so one button that cannot be found or
                    ' set does not stop the reset of the others.
                    ClassDataControlesLocal.fnDisplayControlsInfoRecursive(Me, vstrControlNameLocal, "", "", "", ctrlToolTipPrd,
                                                                           vNewMenuOptionsButtonBackColor,
                                                                           vNewMenuOptionsButtonForeColor)
                Catch ex As Exception
                    'Nothing to do here
                End Try

                If vstrMenuOptionsButtonBackColor.Trim <> "" Then
                End If
                If vstrMenuOptionsButtonForeColor.Trim <> "" Then
                End If

            Next idx


            vintErrParaLocation = 8
            For Each ctr As ToolStripItem In Me.tstoptPeymentType.Items
                If TypeOf ctr Is ToolStripButton Then
                    If vstrMenuOptionsButtonBackColor.Trim <> "" Then
                    End If
                    If vstrMenuOptionsButtonForeColor.Trim <> "" Then
                    End If
                End If
            Next
            vintErrParaLocation = 9 : vintCounterOfControlsProcessed = 0 : idx = 0 : strQueryWhereForMultiCpnySQLCC = ""
            strQueryselectconparaSQLCC = "" : strQueryselectconSQLCC = "" : strQueryWhereSQLCC = ""
            vintErrParaLocation = 10
            ' This query text is used only by the OLE DB branch. The ? is a positional placeholder
            ' filled by the single parameter added there, and rows come back ordered by MdId.
            strQueryselectconparaSQLCC = "select MdId,itmlngnm,ItmSHnm,ItmCd from dtRtModf75105 "
            strQueryWhereForMultiCpnySQLCC = " Where MdId = ? order by MdId"
            strQueryselectconSQLCC = strQueryselectconparaSQLCC & strQueryWhereForMultiCpnySQLCC

            vintErrParaLocation = 11
            Try
                ' The counter is the 1-based index of the next button slot to fill. It rises once
                ' per matching row, even past vintTotalProductButtonList, so it ends at matches +
                ' 1; with 35 matches and 30 buttons, slots 1 to 30 are filled and the counter ends
                ' at 36.
                vintCounterOfControlsProcessed = 1
                If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
                    vintErrParaLocation = 12
                    Dim bolFound As Boolean = False
                    Dim intRowIndex As Integer = 0
                    vintErrParaLocation = 3

                    Try
                        If pTypeMultiCpny = 1 Then
                            ' This builds a DataTable.Select filter expression, not SQL. String
                            ' literals in it are quoted with single quotes, so embedded quotes are
                            ' doubled: group " ab'c " with company 7 gives "MdId = 'ab''c' and
                            ' CpnyID = 7".
                            strQueryWhereSQLCC = "MdId = '" & dblGroupID.Trim.Replace("'", "''") & "' and CpnyID = " & pCpnyID
                        Else
                            strQueryWhereSQLCC = "MdId = '" & dblGroupID.Trim.Replace("'", "''") & "'"
                        End If
                        ' Page filtering needs both flags to be True and selects rows whose pageno
                        ' equals m_gvintNextProductPagesByModifiers. Only this cached path applies
                        ' it.
                        If m_gvboolEnabledUsePagesByModifiersToFilterProducts And m_gvboolPolicyEnabledFilterProductsByPages Then
                            strQueryWhereSQLCC = strQueryWhereSQLCC & " and pageno = " & m_gvintNextProductPagesByModifiers
                        End If

                        Dim vRowFilteredFromMainDt() As DataRow

                        ' Select returns the matching rows sorted by MdId. An invalid filter or
                        ' column throws here, which reaches the #515261 message and leaves
                        ' bolFound False.
                        vRowFilteredFromMainDt = dtRtModf75105ModProdList_DT.Select(strQueryWhereSQLCC, "MdId")

                        vintErrParaLocation = 4
                        ' Select gives an empty array rather than Nothing when no row matches, so
                        ' this test passes whenever the filter ran. The flag below is therefore
                        ' set even for zero rows.
                        If Not (vRowFilteredFromMainDt Is Nothing) Then

                            vboolRestaurantToppingOptionCondiment = True 'Flag that used in form PresentQuestion detect if this Topping Condiment, here obviously IS a Topping modifier

                            Try
                                For intRowIndex = 0 To vRowFilteredFromMainDt.Length - 1
                                    vintErrParaLocation = 7
                                    ' Each row is checked again against the trimmed, upper-cased
                                    ' group ID, so a stored "ab12 " matches a request for "AB12".
                                    ' A DBNull MdId converts to an empty string and is skipped;
                                    ' And evaluates both operands.
                                    If Not String.IsNullOrEmpty(vRowFilteredFromMainDt(intRowIndex).Item("MdId").ToString) _
                                        And vRowFilteredFromMainDt(intRowIndex).Item("MdId").ToString.Trim.ToUpper _
                                        = dblGroupID.Trim.ToUpper Then
                                        vintErrParaLocation = 8
                                        vintCounterOfControlsCreated = vintCounterOfControlsCreated + 1
                                        ' With m_gvintPOSOnlineInterfaceInUse at 0 only the short
                                        ' name ItmSHnm is used. Otherwise the long name Itmlngnm
                                        ' is preferred, with the short name as fallback. Either is
                                        ' trimmed and cut to its first 40 characters, or left
                                        ' empty if both are blank; all three lookup paths repeat
                                        ' this rule.
                                        If m_gvintPOSOnlineInterfaceInUse = 0 Then
                                            If Not String.IsNullOrEmpty(vRowFilteredFromMainDt(intRowIndex).Item("ItmSHnm").ToString) Then
                                                strFoodItemNameLocal = Strings.Left(vRowFilteredFromMainDt(intRowIndex).Item("ItmSHnm").ToString.Trim, 40)
                                            Else
                                                strFoodItemNameLocal = ""
                                            End If
                                        Else
                                            If Not String.IsNullOrEmpty(vRowFilteredFromMainDt(intRowIndex).Item("Itmlngnm").ToString) Then
                                                strFoodItemNameLocal = Strings.Left(vRowFilteredFromMainDt(intRowIndex).Item("Itmlngnm").ToString.Trim, 40)
                                            ElseIf Not String.IsNullOrEmpty(vRowFilteredFromMainDt(intRowIndex).Item("ItmSHnm").ToString) Then
                                                strFoodItemNameLocal = Strings.Left(vRowFilteredFromMainDt(intRowIndex).Item("ItmSHnm").ToString.Trim, 40)
                                            Else
                                                strFoodItemNameLocal = ""
                                            End If
                                        End If
                                        vintErrParaLocation = 18
                                        ' An empty or null item code becomes "0", so every filled
                                        ' button receives a non-empty number string.
                                        If Not String.IsNullOrEmpty(vRowFilteredFromMainDt(intRowIndex).Item("ItmCd").ToString) Then
                                            strFoodItemNumberLocal = vRowFilteredFromMainDt(intRowIndex).Item("ItmCd").ToString.Trim
                                        Else
                                            strFoodItemNumberLocal = "0"
                                        End If

                                        vintErrParaLocation = 19
                                        ' Rows beyond the last button are still counted by the
                                        ' increment below but not displayed, and that count is
                                        ' what enables btnMoreProd.
                                        If vintCounterOfControlsProcessed <= vintTotalProductButtonList Then
                                            vstrControlNameLocal = "btnPrd" & PADL(vintCounterOfControlsProcessed.ToString.Trim, "0", 2)
                                            Try
                                                ClassDataControlesLocal.fnDisplayControlsInfoRecursive(Me, vstrControlNameLocal, strFoodItemNameLocal.Trim, strFoodItemNumberLocal, strFoodItemNameLocal.Trim, ctrlToolTipPrd,
                                                vNewMenuOptionsButtonBackColor, vNewMenuOptionsButtonForeColor)
                                            Catch ex As Exception
                                                'Nothing to do here
                                            End Try
                                        End If
                                        vintErrParaLocation = 20
                                        vintCounterOfControlsProcessed = vintCounterOfControlsProcessed + 1
                                        bolFound = True
                                    End If

                                Next
                            Catch ex As Exception
                                ' An error inside the row loop stops filling at that row. Buttons
                                ' already filled keep their items, and bolFound keeps whatever
                                ' value it had reached.
                                MsgBox("Error #815218, " & Err.Description & ". Please contact your system manager. " & vintErrParaLocation)
                            End Try
                        End If
                    Catch ex As Exception
                        MsgBox("Error #515261, " & Err.Description & ". Please contact your system manager. " & vintErrParaLocation)
                    End Try
                    ' The stored procedure runs only when the cache yielded no matching row, which
                    ' includes the case where filtering failed before the first match. The counter
                    ' is then still 1, so the procedure's rows fill slots from the first button.
                    If bolFound = False Then
                        If pTypeMultiCpny = 1 Then
                            ' This uses ODBC call escape syntax. Each ? is bound by position in
                            ' the order parameters are added, not by name, so the group ID must be
                            ' added before the company ID.
                            strQueryselectSQLCC_SPName = "{call spGetSQLSpdtRtModf75105srcExt2Cpny(" & "?,?" & ")}"
                        Else
                            strQueryselectSQLCC_SPName = "{call spGetSQLSpdtRtModf75105srcExt2(" & "?" & ")}"
                        End If

                        vdbcmdSQLCC = New Odbc.OdbcCommand(strQueryselectSQLCC_SPName, sqlConncnConEvviTix)
                        vdbcmdSQLCC.CommandType = CommandType.StoredProcedure
                        vintErrParaLocation = 13
                        Try
                            ' If adding a parameter fails, the message is shown and execution
                            ' still continues to the call below.
                            vdbcmdSQLCC.Parameters.Add("@MdId", Odbc.OdbcType.NVarChar, 20).Value = dblGroupID.Trim
                            vintErrParaLocation = 14
                            If pTypeMultiCpny = 1 Then
                                vdbcmdSQLCC.Parameters.Add("@cpnyID", Odbc.OdbcType.Int).Value = pCpnyID
                            End If

                        Catch ex As Exception
                            MsgBox("Error #121590 " & Err.Description & ". Please contact your system manager. " & vintErrParaLocation)
                        End Try
                        Try
                            ' The shared connection sqlConncnConEvviTix must be closed on entry,
                            ' because opening an already open connection throws. That exception
                            ' lands in the handler below, which closes the connection and reports
                            ' #121591.
                            sqlConncnConEvviTix.Open()
                            vdbdredSQLCC = vdbcmdSQLCC.ExecuteReader()
                            vintErrParaLocation = 15

                            ' Unlike the cached path, here the flag is set only when the procedure
                            ' actually returns rows.
                            If vdbdredSQLCC.HasRows Then
                                vintErrParaLocation = 16
                                vboolRestaurantToppingOptionCondiment = True 'Flag that used in form PresentQuestion detect if this Topping Condiment, here obviously IS a Topping modifier

                                While vdbdredSQLCC.Read
                                    If Not String.IsNullOrEmpty(vdbdredSQLCC.Item("MdId").ToString) _
                                        And vdbdredSQLCC.Item("MdId").ToString.Trim.ToUpper _
                                        = dblGroupID.Trim.ToUpper Then
                                        vintCounterOfControlsCreated = vintCounterOfControlsCreated + 1
                                        vintErrParaLocation = 17
                                        If m_gvintPOSOnlineInterfaceInUse = 0 Then
                                            If Not String.IsNullOrEmpty(vdbdredSQLCC.Item("ItmSHnm").ToString) Then
                                                strFoodItemNameLocal = Strings.Left(vdbdredSQLCC.Item("ItmSHnm").ToString.Trim, 40)
                                            Else
                                                strFoodItemNameLocal = ""
                                            End If
                                        Else
                                            If Not String.IsNullOrEmpty(vdbdredSQLCC.Item("Itmlngnm").ToString) Then
                                                strFoodItemNameLocal = Strings.Left(vdbdredSQLCC.Item("Itmlngnm").ToString.Trim, 40)
                                            ElseIf Not String.IsNullOrEmpty(vdbdredSQLCC.Item("ItmSHnm").ToString) Then
                                                strFoodItemNameLocal = Strings.Left(vdbdredSQLCC.Item("ItmSHnm").ToString.Trim, 40)
                                            Else
                                                strFoodItemNameLocal = ""
                                            End If
                                        End If
                                        vintErrParaLocation = 18
                                        If Not String.IsNullOrEmpty(vdbdredSQLCC.Item("ItmCd").ToString) Then
                                            strFoodItemNumberLocal = vdbdredSQLCC.Item("ItmCd").ToString.Trim
                                        Else
                                            strFoodItemNumberLocal = "0"
                                        End If

                                        vintErrParaLocation = 19
                                        ' This uses the same slot limit and naming as the cached
                                        ' path. The counter started at 1 because this branch runs
                                        ' only when the cache matched nothing.
                                        If vintCounterOfControlsProcessed <= vintTotalProductButtonList Then
                                            vstrControlNameLocal = "btnPrd" & PADL(vintCounterOfControlsProcessed.ToString.Trim, "0", 2)
                                            Try
                                                ClassDataControlesLocal.fnDisplayControlsInfoRecursive(Me, vstrControlNameLocal, strFoodItemNameLocal.Trim,
                                                            strFoodItemNumberLocal, strFoodItemNameLocal.Trim, ctrlToolTipPrd,
                                                vNewMenuOptionsButtonBackColor, vNewMenuOptionsButtonForeColor)
                                            Catch ex As Exception
                                                'Nothing to do here
                                            End Try
                                        End If
                                        vintErrParaLocation = 20
                                        vintCounterOfControlsProcessed = vintCounterOfControlsProcessed + 1

                                    End If

                                End While

                            End If

                            sqlConncnConEvviTix.Close()
                        Catch ex As Exception
                            sqlConncnConEvviTix.Close()
                            MsgBox("Error #121591 " & Err.Description & ". Please contact your system manager. " & vintErrParaLocation)
                        End Try
                    End If

                    vintErrParaLocation = 21
                Else
                    ' The OLE DB path filters only by MdId through the query text. The company,
                    ' the page settings and vintCounterOfControlsCreated play no part here.
                    vintErrParaLocation = 22
                    vstroledbQueryselectSQLCC = strQueryselectconSQLCC
                    Try
                        ' A new connection is created on every call from gStrConnectionStringDB1
                        ' and stored in the form field. If construction fails, the message is
                        ' shown and the code below proceeds with whatever the field already held.
                        OledbConnEvviTix1 = New OleDbConnection(gStrConnectionStringDB1)
                    Catch ex As Exception
                        MsgBox("Error #121592 " & Err.Description & ". Please contact your system manager. " & vintErrParaLocation)
                    End Try
                    vintErrParaLocation = 23
                    oleDBCmd = New OleDbCommand(vstroledbQueryselectSQLCC, OledbConnEvviTix1)
                    oleDBCmd.CommandType = CommandType.Text
                    ' OLE DB also binds ? by position, so the name "@MdId" is not matched against
                    ' the query text; only the order of parameters matters.
                    oleDBCmd.Parameters.AddWithValue("@MdId", dblGroupID.Trim)
                    Try
                        OledbConnEvviTix1.Open()
                        vstroledbdredSQLCC = oleDBCmd.ExecuteReader()
                        vintErrParaLocation = 24

                        If vstroledbdredSQLCC.HasRows Then
                            vintErrParaLocation = 25
                            vboolRestaurantToppingOptionCondiment = True 'Flag that used in form PresentQuestion detect if this Topping Condiment, here obviously IS a Topping modifier

                            ' A row is accepted here under the same trimmed, case-insensitive MdId
                            ' test as the other paths, which guards against rows that the database
                            ' returned for a differently formatted ID.
                            While vstroledbdredSQLCC.Read
                                If Not String.IsNullOrEmpty(vstroledbdredSQLCC.Item("MdId").ToString) _
                                    And vstroledbdredSQLCC.Item("MdId").ToString.Trim.ToUpper _
                                    = dblGroupID.Trim.ToUpper Then
                                    vintErrParaLocation = 26
                                    If m_gvintPOSOnlineInterfaceInUse = 0 Then
                                        If Not String.IsNullOrEmpty(vstroledbdredSQLCC.Item("ItmSHnm").ToString) Then
                                            strFoodItemNameLocal = Strings.Left(vstroledbdredSQLCC.Item("ItmSHnm").ToString.Trim, 40)
                                        Else
                                            strFoodItemNameLocal = ""
                                        End If
                                    Else
                                        If Not String.IsNullOrEmpty(vstroledbdredSQLCC.Item("Itmlngnm").ToString) Then
                                            strFoodItemNameLocal = Strings.Left(vstroledbdredSQLCC.Item("Itmlngnm").ToString.Trim, 40)
                                        ElseIf Not String.IsNullOrEmpty(vstroledbdredSQLCC.Item("ItmSHnm").ToString) Then
                                            strFoodItemNameLocal = Strings.Left(vstroledbdredSQLCC.Item("ItmSHnm").ToString.Trim, 40)
                                        Else
                                            strFoodItemNameLocal = ""
                                        End If
                                    End If
                                    vintErrParaLocation = 27
                                    If Not String.IsNullOrEmpty(vstroledbdredSQLCC.Item("ItmCd").ToString) Then
                                        strFoodItemNumberLocal = vstroledbdredSQLCC.Item("ItmCd").ToString.Trim
                                    Else
                                        strFoodItemNumberLocal = "0"
                                    End If

                                    vintErrParaLocation = 28
                                    ' Only slots up to vintTotalProductButtonList are filled, but
                                    ' every accepted row still advances the counter below.
                                    If vintCounterOfControlsProcessed <= vintTotalProductButtonList Then
                                        vstrControlNameLocal = "btnPrd" & PADL(vintCounterOfControlsProcessed.ToString.Trim, "0", 2)
                                        Try
                                            ClassDataControlesLocal.fnDisplayControlsInfoRecursive(Me, vstrControlNameLocal, strFoodItemNameLocal.Trim,
                                                        strFoodItemNumberLocal, strFoodItemNameLocal.Trim, ctrlToolTipPrd,
                                            vNewMenuOptionsButtonBackColor, vNewMenuOptionsButtonForeColor)
                                        Catch ex As Exception
                                            'Nothing to do here
                                        End Try
                                    End If
                                    vintCounterOfControlsProcessed = vintCounterOfControlsProcessed + 1

                                End If
                            End While


                        End If
                        ' On success the connection is closed here, and the reader is closed after
                        ' it; on failure only the connection is closed in the handler.
                        OledbConnEvviTix1.Close()
                        vstroledbdredSQLCC.Close()
                    Catch ex As Exception
                        OledbConnEvviTix1.Close()
                        MsgBox("Error #121593 " & Err.Description & ". Please contact your system manager. " & vintErrParaLocation)
                    End Try
                End If
            Catch ex As Exception
                MsgBox("Error #121594 " & Err.Description & ". Please contact your system manager. " & vintErrParaLocation)
            End Try

            ' Worked example: 31 matches leave the counter at 32, and 31 > 30 enables the button,
            ' while exactly 30 matches leave it at 31 and disable it. A lookup that failed before
            ' any match leaves it at 1, which also disables it. The limit of 30 is fixed and does
            ' not follow vintTotalProductButtonList.
            vintErrParaLocation = 29
            ' Since the counter ends one above the number of matched items, the button is
            ' enabled only for more matches than the 30 buttons of the first panel.
            btnMoreProd.Enabled = (vintCounterOfControlsProcessed - 1 > 30)
            vintErrParaLocation = 30
            ' After filling, every slot from 1 to vintTotalProductButtonList, filled or not, is
            ' passed to fnClearButtonsControlsEmptyInfoRecursive. This pass runs even if the
            ' lookup reported an error, because those errors were handled by the inner blocks;
            ' failures on single buttons are ignored.
            For idx = 1 To vintTotalProductButtonList
                vstrControlNameLocal = "btnPrd" & PADL(idx.ToString.Trim, "0", 2)
                Try
                    ClassDataControlesLocal.fnClearButtonsControlsEmptyInfoRecursive(Me, vstrControlNameLocal)
                Catch ex As Exception
                    'Nothing to do here
                End Try
            Next idx
        Catch ex As Exception
            ' Only errors that escape the inner handlers reach this point, such as those in the
            ' tool strip loop or in setting btnMoreProd. When this happens, the final pass over
            ' the buttons is skipped.
            MsgBox("Error #121595 " & Err.Description & ". Please contact your system manager. " & vintErrParaLocation)
        End Try
    End Sub
End Class
