' Fills the product buttons of a point-of-sale form with the items of one menu group and option,
' then sets the "more products" button and runs a clear pass over the buttons. All buttons are
' first reset to empty. Items then come from one of two sources. If the working-database flag is
' 1, they come from an in-memory DataTable, with a parameterised stored procedure over ODBC used
' only when the table yields no match. Otherwise they come from a parameterised SELECT over OleDb.
' Every source feeds the same per-row logic: pick a display name, pick a code and place both on
' the next free button in order.
Partial Public Class frmLanneRo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' dlbMenuGroup and dlvGroupOptions select the rows, and dlvGroupSizeCategory narrows them only
    ''' where shown below. pTypeMultiCpny = 1 adds a CpnyID = pCpnyID condition, but only on the
    ''' working-database-flag-1 path. The interface setting m_gvintPOSOnlineInterfaceInUse decides
    ''' the size filter, the sort order and which description columns give the button text.
    ''' </summary>
    Public Sub DisplayProductMenuOptionsNewPOS(ByVal dlbMenuGroup As String, ByVal dlvGroupOptions As String, ByVal dlvGroupSizeCategory As String, ByVal pTypeMultiCpny As Integer, ByVal pCpnyID As Integer)
        Dim ctrlClass As New ClassDataControles
        Dim strSQLAdm As String = ""
        Dim strSQLSP As String = ""
        Dim myOleDbDataReader As Odbc.OdbcDataReader
        Dim myOleDbDataReaderAdm As OleDb.OleDbDataReader
        Dim strproductname As String = ""
        Dim strproductCode As String = ""
        ' i is only a progress marker. It is appended to every error message so a reported failure
        ' shows which step was running.
        Dim i As Integer = 0

        i = 0
        Dim strsortorderBy As String = ""
        i = 1

        i = 2
        Dim intProductsFoundCounter As Integer = 0
        intProductsFoundCounter = 0

        Dim strCmdBtn As String

        Try
            Try
                ' Reset pass: every product button gets empty text, code and tooltip before any
                ' item is placed, so buttons left over from a previous group never show stale
                ' items. A failure on one button is ignored, and the loop moves on to the next.
                For intProductsFoundCounter = 1 To vintTotalProductButtonList
                    ' Button names are "btnPrd" plus the counter padded with "0" to two places, so
                    ' counter 7 names btnPrd07. This is the same scheme used when filling and
                    ' clearing.
                    strCmdBtn = "btnPrd" & Modgrl.PADL(intProductsFoundCounter.ToString.Trim, "0", 2)
                    Try
                        ctrlClass.fnDisplayControlsInfoRecursive(Me, strCmdBtn, "", "", "", ctrlToolTipPrd, vNewMenuOptionsButtonBackColor, vNewMenuOptionsButtonForeColor)
                    Catch ex As Exception

                    End Try
                    If vstrMenuOptionsButtonBackColor.Trim <> "" Then
                    End If
                    If vstrMenuOptionsButtonForeColor.Trim <> "" Then
                    End If
                Next
            Catch ex As Exception
                MsgBox("Error #3347199 " & Err.Description & ". Please contact your system manager." & i)
            End Try

            Try
                For Each tsItem As ToolStripItem In tstoptPeymentType.Items
                    If TypeOf tsItem Is ToolStripButton Then
                        If vstrMenuOptionsButtonBackColor.Trim <> "" Then
                        End If
                        If vstrMenuOptionsButtonForeColor.Trim <> "" Then
                        End If
                    End If
                Next
            Catch ex As Exception
                MsgBox("Error #3347200 " & Err.Description & ". Please contact your system manager." & i)
            End Try

            ' From here intProductsFoundCounter counts matching rows; it is no longer a button
            ' index.
            i = 4
            intProductsFoundCounter = 0
            Dim vintPagesFound As Integer = 0
            Dim strSQL1 As String = ""
            Dim strSQLPart2 As String = ""
            Dim strSQLSelect As String = ""

            ' Builds the positional-parameter SELECT. Only the working-database-flag-0 branch
            ' below runs it; the flag-1 path builds its own filter.
            strSQLSelect = "select * from dtRtLitm75101 "
            ' Interfaces 2, 3 and 4 never filter by size. For the other interfaces, a non-blank
            ' size category adds a third ? that matches either that size or the literal 'All
            ' Levels'. The shincld test is written as True when the flag is 0 and as 1 otherwise.
            If m_gvintPOSOnlineInterfaceInUse = 2 Or m_gvintPOSOnlineInterfaceInUse = 3 Or m_gvintPOSOnlineInterfaceInUse = 4 Then
                If m_gvintWorkingDatabaseType_SQLServer_Access = 0 Then
                    strSQLPart2 = " Where grp = ? and KeyOpt = ? and shincld = True  "
                Else '1 MS Access
                    strSQLPart2 = " Where grp = ? and KeyOpt = ? and shincld = 1  "
                End If
            Else
                If dlvGroupSizeCategory.Trim <> "" Then
                    If m_gvintWorkingDatabaseType_SQLServer_Access = 0 Then
                        strSQLPart2 = " Where grp = ? and KeyOpt = ? and ( sze = ? or sze = 'All Levels' ) and shincld = True  "
                    Else '1 ms access
                        strSQLPart2 = " Where grp = ? and KeyOpt = ? and ( sze = ? or sze = 'All Levels' ) and shincld = 1  "
                    End If
                Else
                    If m_gvintWorkingDatabaseType_SQLServer_Access = 0 Then
                        strSQLPart2 = " Where grp = ? and KeyOpt = ? and shincld = True  "
                    Else '1 MSAccess
                        strSQLPart2 = " Where grp = ? and KeyOpt = ? and shincld = 1  "
                    End If
                End If
            End If
            ' Interface 1 sorts by the long description ItmDs. Any other interface sorts by
            ' ItmDsSH.
            If m_gvintPOSOnlineInterfaceInUse = 1 Then
                strsortorderBy = " order by grp,ItmDs"
            Else
                strsortorderBy = " order by grp,ItmDsSH"
            End If

            strSQL1 = strSQLSelect & strSQLPart2 & strsortorderBy

            Dim OleDbCommand As Odbc.OdbcCommand
            Dim OleDbCommandAdm As OleDb.OleDbCommand
            Try
                ' vintPagesFound is the number of the next button to fill, so it starts at 1.
                ' After all rows it is one above the number of matches. Every source below shares
                ' it.
                vintPagesFound = 1
                ' Flag 1 path: the cached table is tried first, and a database call is made only
                ' if nothing matched.
                If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
                    i = 443
                    Dim stlContinueBWP As Boolean = False
                    Dim Counter As Integer = 0
                    Dim strFilter As String = ""
                    Dim strsortOrden As String = ""
                    Dim arrRowsBWP() As System.Data.DataRow

                    i = 3
                    Try
                        i = 4
                        ' The filter is a DataTable expression with literals, not parameters, so
                        ' single quotes are doubled to keep them inside the string. A group such
                        ' as Kid's becomes 'Kid''s'.
                        If pTypeMultiCpny = 1 Then
                            strFilter = "grp = '" & dlbMenuGroup.Trim.Replace("'", "''") & "' and KeyOpt = '" & dlvGroupOptions.Trim.Replace("'", "''") & "'"
                            ' Unlike the SELECT above, the size test here applies only to
                            ' interface 1 and matches the size exactly, with no 'All Levels'
                            ' alternative.
                            If dlvGroupSizeCategory.Trim <> "" And m_gvintPOSOnlineInterfaceInUse = 1 Then
                                strFilter = strFilter & " and sze = '" & dlvGroupSizeCategory.Trim.Replace("'", "''") & "'"
                            End If
                            strFilter = strFilter & " and CpnyID = " & pCpnyID & " and shincld = 1 "
                        Else
                            strFilter = "grp = '" & dlbMenuGroup.Trim.Replace("'", "''") & "' and KeyOpt = '" & dlvGroupOptions.Trim.Replace("'", "''") & "' and shincld = 1 "
                            If dlvGroupSizeCategory.Trim <> "" And m_gvintPOSOnlineInterfaceInUse = 1 Then
                                strFilter = strFilter & " and sze = '" & dlvGroupSizeCategory.Trim.Replace("'", "''") & "'"
                            End If
                        End If
                        i = 5
                        ' Interfaces 2 to 4 sort by idord here rather than by a description
                        ' column.
                        If m_gvintPOSOnlineInterfaceInUse = 1 Then
                            strsortOrden = "grp,ItmDs "
                        ElseIf m_gvintPOSOnlineInterfaceInUse = 2 Or m_gvintPOSOnlineInterfaceInUse = 3 Or m_gvintPOSOnlineInterfaceInUse = 4 Then
                            strsortOrden = "idord "
                        Else
                            strsortOrden = "grp,ItmDsSH "
                        End If
                        i = 6
                        ' Select returns the matching rows in the given order. An empty result is
                        ' a zero-length array, so the loop below simply does not run.
                        arrRowsBWP = EvviTixVariables.dtRtLitm75101ProductsMenu_DT.Select(strFilter, strsortOrden)

                        i = 7
                        If arrRowsBWP IsNot Nothing Then
                            Try
                                For Counter = 0 To arrRowsBWP.Length - 1
                                    i = 7
                                    ' The KeyOpt value is compared again, trimmed and
                                    ' case-insensitively. And evaluates both sides, which is
                                    ' harmless because DBNull.ToString gives an empty string.
                                    If Not String.IsNullOrEmpty(arrRowsBWP(Counter).Item("KeyOpt").ToString) And arrRowsBWP(Counter).Item("KeyOpt").ToString.Trim.ToUpper = dlvGroupOptions.Trim.ToUpper Then
                                        i = 8
                                        intProductsFoundCounter = intProductsFoundCounter + 1

                                        i = 7

                                        ' Interface 1 shows ItmDs and falls back to ItmDsSH.
                                        ' Interfaces 2 to 4 show ItmDscht and fall back to ItmDs.
                                        ' In both cases the name is cut to 40 characters.
                                        If m_gvintPOSOnlineInterfaceInUse = 1 Then
                                            If Not String.IsNullOrEmpty(arrRowsBWP(Counter).Item("ItmDs").ToString) And arrRowsBWP(Counter).Item("ItmDs").ToString.Trim <> "" Then
                                                strproductname = Microsoft.VisualBasic.Left(arrRowsBWP(Counter).Item("ItmDs").ToString.Trim, 40)
                                            ElseIf Not String.IsNullOrEmpty(arrRowsBWP(Counter).Item("ItmDsSH").ToString) Then
                                                strproductname = Microsoft.VisualBasic.Left(arrRowsBWP(Counter).Item("ItmDsSH").ToString.Trim, 40)
                                            Else
                                                strproductname = ""
                                            End If
                                        ElseIf m_gvintPOSOnlineInterfaceInUse = 2 Or m_gvintPOSOnlineInterfaceInUse = 3 Or m_gvintPOSOnlineInterfaceInUse = 4 Then

                                            If Not String.IsNullOrEmpty(arrRowsBWP(Counter).Item("ItmDscht").ToString) And arrRowsBWP(Counter).Item("ItmDscht").ToString.Trim <> "" Then
                                                strproductname = Microsoft.VisualBasic.Left(arrRowsBWP(Counter).Item("ItmDscht").ToString.Trim, 40)
                                            ElseIf Not String.IsNullOrEmpty(arrRowsBWP(Counter).Item("ItmDs").ToString) Then
                                                strproductname = Microsoft.VisualBasic.Left(arrRowsBWP(Counter).Item("ItmDs").ToString.Trim, 40)
                                            Else
                                                strproductname = ""
                                            End If
                                        End If
                                        ' A missing item code is passed to the button as "0"
                                        ' rather than as an empty string.
                                        If Not String.IsNullOrEmpty(arrRowsBWP(Counter).Item("ItmCd").ToString) Then
                                            strproductCode = arrRowsBWP(Counter).Item("ItmCd").ToString.Trim
                                        Else
                                            strproductCode = "0"
                                        End If
                                        ' Rows beyond the last button are still counted but not
                                        ' shown. With 35 matches and 40 buttons, btnPrd01 to
                                        ' btnPrd35 are filled and vintPagesFound ends at 36.
                                        If vintPagesFound <= vintTotalProductButtonList Then
                                            strCmdBtn = "btnPrd" & Modgrl.PADL(vintPagesFound.ToString.Trim, "0", 2)
                                            Try
                                                ctrlClass.fnDisplayControlsInfoRecursive(Me, strCmdBtn, strproductname.Trim, strproductCode, strproductname.Trim, ctrlToolTipPrd, vNewMenuOptionsButtonBackColor, vNewMenuOptionsButtonForeColor)
                                            Catch ex As Exception
                                                MsgBox("Error 6034401, " & Err.Description & ". Please contact your system manager. " & i)
                                            End Try
                                        End If
                                        vintPagesFound = vintPagesFound + 1
                                        ' Marks that the cache produced at least one match, which
                                        ' stops the database fallback below from running.
                                        stlContinueBWP = True
                                    End If
                                Next
                            Catch ex As Exception
                                MsgBox("Error #765218, " & Err.Description & ". Please contact your system manager. " & i)
                            End Try
                        End If
                    Catch ex As Exception

                        MsgBox("Error #515258#, " & Err.Description & ". Please contact your system manager. " & i)
                    End Try

                    ' Fallback: runs only when the cached table gave no match, or when it failed
                    ' before any match. In that case vintPagesFound is still 1, so filling starts
                    ' again at btnPrd01.
                    If stlContinueBWP = False Then
                        ' The procedure chosen must expect exactly as many ? as the parameters
                        ' added below. Multi-company with size uses 4, multi-company without size
                        ' uses 3, single company with size uses 3, and single company without size
                        ' uses 2. The size condition here matches the one used when adding
                        ' parameters, which keeps the counts aligned.
                        If pTypeMultiCpny = 1 Then
                            If dlvGroupSizeCategory.Trim <> "" And m_gvintPOSOnlineInterfaceInUse = 1 Then
                                strSQLSP = "{call spGetSQLTablesDetailFields3ParamShInclddtRtLMnu75101dtRtLMnu75101Cpny (?,?,?,?)}"
                            Else
                                strSQLSP = "{call spGetSQLTablesDetailFields2ParamShinclddtRtLMnu75101Cpny (?,?,?)}"
                            End If
                        Else
                            If dlvGroupSizeCategory.Trim <> "" And m_gvintPOSOnlineInterfaceInUse = 1 Then
                                strSQLSP = "{call spGetSQLTablesDetailFields3ParamShInclddtRtLMnu75101 (?,?,?)}"
                            Else
                                strSQLSP = "{call spGetSQLTablesDetailFields2ParamShinclddtRtLMnu75101 (?,?)}"
                            End If
                        End If
                        ' Uses the shared ODBC connection in ModuloConexion. It is opened here and
                        ' closed again on both the success and the error path.
                        OleDbCommand = New Odbc.OdbcCommand(strSQLSP, ModuloConexion.sqlConncnConEvviTix)

                        OleDbCommand.CommandType = CommandType.StoredProcedure
                        Try
                            With OleDbCommand
                                ' ODBC binds parameters by position, so the add order grp, KeyOpt,
                                ' sze, cpnyID must match the order of the procedure's ?
                                ' placeholders.
                                .Parameters.Add("@grp", Odbc.OdbcType.NVarChar, 60).Value = dlbMenuGroup.Trim
                                .Parameters.Add("@KeyOpt", Odbc.OdbcType.NVarChar, 60).Value = dlvGroupOptions.Trim
                                If Trim(dlvGroupSizeCategory) <> "" And m_gvintPOSOnlineInterfaceInUse = 1 Then
                                    .Parameters.Add("@sze", Odbc.OdbcType.NVarChar, 20).Value = dlvGroupSizeCategory.Trim
                                End If
                                If pTypeMultiCpny = 1 Then
                                    .Parameters.Add("@cpnyID", Odbc.OdbcType.Int).Value = pCpnyID
                                End If
                            End With
                        Catch ex As Exception
                            MsgBox("Error #3347301 " & Err.Description & ". Please contact your system manager." & i)
                        End Try
                        Try
                            ModuloConexion.sqlConncnConEvviTix.Open()
                            myOleDbDataReader = OleDbCommand.ExecuteReader()

                            i = 4
                            ' Each row read goes through the same KeyOpt check, name and code
                            ' choice, and button placement as the cached rows.
                            If myOleDbDataReader.HasRows Then
                                i = 9
                                Do While (myOleDbDataReader.Read = True)
                                    'for each element by fields in the record
                                    If Not String.IsNullOrEmpty(myOleDbDataReader.Item("KeyOpt").ToString) And myOleDbDataReader.Item("KeyOpt").ToString.Trim.ToUpper = dlvGroupOptions.Trim.ToUpper Then
                                        intProductsFoundCounter = intProductsFoundCounter + 1

                                        i = 7
                                        If m_gvintPOSOnlineInterfaceInUse = 1 Then
                                            If Not String.IsNullOrEmpty(myOleDbDataReader.Item("ItmDs").ToString) And myOleDbDataReader.Item("ItmDs").ToString.Trim <> "" Then
                                                strproductname = Microsoft.VisualBasic.Left(myOleDbDataReader.Item("ItmDs").ToString.Trim, 40)
                                            ElseIf Not String.IsNullOrEmpty(myOleDbDataReader.Item("ItmDsSH").ToString) Then
                                                strproductname = Microsoft.VisualBasic.Left(myOleDbDataReader.Item("ItmDsSH").ToString.Trim, 40)
                                            Else
                                                strproductname = ""
                                            End If
                                        ElseIf m_gvintPOSOnlineInterfaceInUse = 2 Or m_gvintPOSOnlineInterfaceInUse = 3 Or m_gvintPOSOnlineInterfaceInUse = 4 Then

                                            If Not String.IsNullOrEmpty(myOleDbDataReader.Item("ItmDscht").ToString) And myOleDbDataReader.Item("ItmDscht").ToString.Trim <> "" Then
                                                strproductname = Microsoft.VisualBasic.Left(myOleDbDataReader.Item("ItmDscht").ToString.Trim, 40)
                                            ElseIf Not String.IsNullOrEmpty(myOleDbDataReader.Item("ItmDs").ToString) Then
                                                strproductname = Microsoft.VisualBasic.Left(myOleDbDataReader.Item("ItmDs").ToString.Trim, 40)
                                            Else
                                                strproductname = ""
                                            End If
                                        End If
                                        If Not String.IsNullOrEmpty(myOleDbDataReader.Item("ItmCd").ToString) Then
                                            strproductCode = myOleDbDataReader.Item("ItmCd").ToString.Trim
                                        Else
                                            strproductCode = "0"
                                        End If
                                        ' Buttons are filled in read order while slots remain.
                                        ' Later rows only raise vintPagesFound.
                                        If vintPagesFound <= vintTotalProductButtonList Then
                                            strCmdBtn = "btnPrd" & Modgrl.PADL(vintPagesFound.ToString.Trim, "0", 2)
                                            Try
                                                ctrlClass.fnDisplayControlsInfoRecursive(Me, strCmdBtn, strproductname.Trim, strproductCode, strproductname.Trim, ctrlToolTipPrd, vNewMenuOptionsButtonBackColor, vNewMenuOptionsButtonForeColor)
                                            Catch ex As Exception
                                                MsgBox("Error 6034401, " & Err.Description & ". Please contact your system manager. " & i)
                                            End Try
                                        End If
                                        vintPagesFound = vintPagesFound + 1
                                    End If
                                Loop
                            End If

                            ' Closing the connection here leaves the shared connection ready for
                            ' the next Open call.
                            ModuloConexion.sqlConncnConEvviTix.Close()
                        Catch ex As Exception
                            ModuloConexion.sqlConncnConEvviTix.Close()
                            MsgBox("Error #3347202 " & Err.Description & ". Please contact your system manager." & i)
                        End Try
                    End If
                    i = 450
                Else '0 SQLServer
                    ' Flag 0 path: runs the SELECT built above directly, with no cache step.
                    ' pTypeMultiCpny and pCpnyID play no part in this branch.
                    strSQLAdm = strSQL1
                    Try
                        ' A new OleDb connection is created on every call and stored in the shared
                        ' ModuloConexion field, replacing whatever it held before.
                        ModuloConexion.OledbConnEvviTix1 = New OleDb.OleDbConnection(gStrConnectionStringDB1)
                    Catch ex As Exception
                        MsgBox("Error #3347204 " & Err.Description & ". Please contact your system manager." & i)
                    End Try

                    OleDbCommandAdm = New OleDb.OleDbCommand(strSQLAdm, ModuloConexion.OledbConnEvviTix1)
                    OleDbCommandAdm.CommandType = CommandType.Text
                    ' OleDb also binds by position and ignores the names, so grp and KeyOpt must
                    ' be added in the same order as their ? in the WHERE clause.
                    OleDbCommandAdm.Parameters.AddWithValue("@grp", dlbMenuGroup.Trim)
                    OleDbCommandAdm.Parameters.AddWithValue("@KeyOpt", dlvGroupOptions.Trim)
                    ' The size value is added only when the chosen WHERE clause has a size
                    ' placeholder, so the parameter count matches the ? count in every variant.
                    If strSQLPart2.Contains("sze = ?") Then
                        OleDbCommandAdm.Parameters.AddWithValue("@sze", dlvGroupSizeCategory.Trim)
                    End If
                    Try
                        ModuloConexion.OledbConnEvviTix1.Open()
                        myOleDbDataReaderAdm = OleDbCommandAdm.ExecuteReader()

                        i = 4
                        If myOleDbDataReaderAdm.HasRows Then
                            i = 9
                            Do While (myOleDbDataReaderAdm.Read = True)
                                'for each element by fields in the record
                                If Not String.IsNullOrEmpty(myOleDbDataReaderAdm.Item("KeyOpt").ToString) And myOleDbDataReaderAdm.Item("KeyOpt").ToString.Trim.ToUpper = dlvGroupOptions.Trim.ToUpper Then
                                    intProductsFoundCounter = intProductsFoundCounter + 1

                                    i = 7
                                    If m_gvintPOSOnlineInterfaceInUse = 1 Then
                                        If Not String.IsNullOrEmpty(myOleDbDataReaderAdm.Item("ItmDs").ToString) And myOleDbDataReaderAdm.Item("ItmDs").ToString.Trim <> "" Then
                                            strproductname = Microsoft.VisualBasic.Left(myOleDbDataReaderAdm.Item("ItmDs").ToString.Trim, 40)
                                        ElseIf Not String.IsNullOrEmpty(myOleDbDataReaderAdm.Item("ItmDsSH").ToString) Then
                                            strproductname = Microsoft.VisualBasic.Left(myOleDbDataReaderAdm.Item("ItmDsSH").ToString.Trim, 40)
                                        Else
                                            strproductname = ""
                                        End If
                                    ElseIf m_gvintPOSOnlineInterfaceInUse = 2 Or m_gvintPOSOnlineInterfaceInUse = 3 Or m_gvintPOSOnlineInterfaceInUse = 4 Then

                                        If Not String.IsNullOrEmpty(myOleDbDataReaderAdm.Item("ItmDscht").ToString) And myOleDbDataReaderAdm.Item("ItmDscht").ToString.Trim <> "" Then
                                            strproductname = Microsoft.VisualBasic.Left(myOleDbDataReaderAdm.Item("ItmDscht").ToString.Trim, 40)
                                        ElseIf Not String.IsNullOrEmpty(myOleDbDataReaderAdm.Item("ItmDs").ToString) Then
                                            strproductname = Microsoft.VisualBasic.Left(myOleDbDataReaderAdm.Item("ItmDs").ToString.Trim, 40)
                                        Else
                                            strproductname = ""
                                        End If
                                    End If
                                    If Not String.IsNullOrEmpty(myOleDbDataReaderAdm.Item("ItmCd").ToString) Then
                                        strproductCode = myOleDbDataReaderAdm.Item("ItmCd").ToString.Trim
                                    Else
                                        strproductCode = "0"
                                    End If
                                    If vintPagesFound <= vintTotalProductButtonList Then
                                        strCmdBtn = "btnPrd" & Modgrl.PADL(vintPagesFound.ToString.Trim, "0", 2)
                                        Try
                                            ctrlClass.fnDisplayControlsInfoRecursive(Me, strCmdBtn, strproductname.Trim, strproductCode, strproductname.Trim, ctrlToolTipPrd, vNewMenuOptionsButtonBackColor, vNewMenuOptionsButtonForeColor)
                                        Catch ex As Exception
                                            MsgBox("brn " & Err.Description)
                                        End Try
                                    End If
                                    vintPagesFound = vintPagesFound + 1
                                End If
                            Loop
                        End If

                        ModuloConexion.OledbConnEvviTix1.Close()

                        myOleDbDataReaderAdm.Close()

                    Catch ex As Exception
                        ModuloConexion.OledbConnEvviTix1.Close()
                        MsgBox("Error #3347205 " & Err.Description & ". Please contact your system manager." & i)
                    End Try
                End If

            Catch ex As Exception

            End Try

            ' vintPagesFound is one above the match count. The button is enabled only when there
            ' are more matches than the 30 buttons of the first panel (btnPrd31 on sit on the
            ' hidden PanelButon2); otherwise it is disabled, so an earlier enable does not stay.
            btnMoreProd.Enabled = (vintPagesFound - 1 > 30)
            ' After filling, the clear pass runs on every button, including those the reset left
            ' empty because there were fewer matches than buttons. Errors on single buttons are
            ' ignored.
            For intProductsFoundCounter = 1 To vintTotalProductButtonList
                strCmdBtn = "btnPrd" & Modgrl.PADL(intProductsFoundCounter.ToString.Trim, "0", 2)
                Try
                    ctrlClass.fnClearButtonsControlsEmptyInfoRecursive(Me, strCmdBtn)
                Catch ex As Exception

                End Try
            Next

        Catch ex As Exception
            ' Catches anything that escapes the inner handlers, including failures in the
            ' button-enable step and the clear loop.
            MsgBox("Error #3347206 " & Err.Description & ". Please contact your system manager." & i)
        End Try

    End Sub

End Class
