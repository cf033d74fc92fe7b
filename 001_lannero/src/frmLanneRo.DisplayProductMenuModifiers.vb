' Fills the form's numbered product buttons with the modifier items whose mdshnm matches the
' requested modifier option. Every button slot is first reset. Matching rows are then read from
' one of two sources, depending on the working database type. For type 1 the code reads an
' in-memory DataTable first and, if nothing matched there, calls a stored procedure over ODBC. Any
' other type runs a parameterised query over OLE DB. Finally each slot goes through an
' empty-button pass, and the "more" button is enabled when the matches overflow the first panel.
Imports System.Data.OleDb
Imports System.Data.Odbc
Imports lannero.Modgrl

Partial Public Class frmLanneRo
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' The rows are filtered by dlvModifierOptions only. dlbMenuGroup is blanked below, and because
    ''' it is ByVal the caller's value is not changed.
    ''' </summary>
    Public Sub DisplayProductMenuModifiers(ByVal dlbMenuGroup As String, ByVal dlvModifierOptions As String)

        ' The helper locates each button by its name. It searches recursively from this form, so
        ' the buttons may sit inside nested containers.
        Dim ctrls As New ClassDataControles

        Dim strSQLcommand_DB1 As String = ""
        Dim strSQLSpName As String = ""
        Dim objCommnd As OdbcCommand
        Dim objDTreader As OdbcDataReader
        Dim strcontrolname As String

        Dim strItemLongName As String = ""
        Dim strItemCode As String = ""

        ' i is a progress marker. It is overwritten as the method advances and appended to every
        ' error box, so the trailing number in a message shows the last stage reached (3, 4, 7, 8,
        ' 9, 443 or 450).
        Dim i As Integer = 0

        i = 0

        Dim je As Integer

        i = 1

        i = 2

        Dim intItemCount As Integer = 0

        intItemCount = 0


        i = 3

        Try

            ' inicializar los items sin el componente del menu
            Dim ii As Integer
            ' This reset pass runs before any data is read, so a button filled by an earlier call
            ' keeps no stale item when the new list is shorter.
            For ii = 1 To vintTotalProductButtonList
                strcontrolname = "btnPrd" & PADL(ii.ToString.Trim, "0", 2)
                Try
                    ' Empty strings go in the three text arguments of every slot. A failure on one
                    ' slot, such as a name with no matching control, is swallowed so the remaining
                    ' slots are still reset.
                    ctrls.fnDisplayControlsInfoRecursive(Me, strcontrolname, "", "", "", ctrlToolTipPrd, vNewMenuOptionsButtonBackColor, vNewMenuOptionsButtonForeColor)
                Catch ex As Exception
                End Try
                If vstrMenuOptionsButtonBackColor.Trim <> "" Then
                Else
                End If
                If vstrMenuOptionsButtonForeColor.Trim <> "" Then
                Else
                End If
            Next

            For Each it3 As ToolStripItem In tstoptPeymentType.Items
                If TypeOf it3 Is ToolStripButton Then
                    If vstrMenuOptionsButtonBackColor.Trim <> "" Then
                    Else
                    End If
                    If vstrMenuOptionsButtonForeColor.Trim <> "" Then
                    Else
                    End If
                End If
            Next


            ' display the menu items based in the selected group or item
            i = 6
            Dim v1 As Integer = 0
            Dim v2 As Integer = 0
            Dim strTmp3 As String = ""
            Dim strTmp4 As String = ""


            i = 7

            dlbMenuGroup = ""

            '  *********************************************************************
            '  start update for modifers
            Dim strTmp87a As String
            ' This SQL text is only executed in the OLE DB branch. The ODBC branch uses the
            ' DataTable filter and the stored procedure instead.
            strTmp87a = "select mdshnm,Itmlngnm,ItmSHnm,ItmCd from dtRtModf75105 "
            strTmp4 = " Where mdshnm = ? order by mdshnm"
            strTmp3 = strTmp87a & strTmp4
            '  end update for modifers
            '  *********************************************************************

            Try

            ' v2 is the next button slot, starting at 1. It keeps counting past
            ' vintTotalProductButtonList, so after the reads v2 - 1 equals the number of matched
            ' rows.
            v2 = 1
            ' With a value of 1 the in-memory table and the ODBC connection are used. Any other
            ' value routes the lookup to the OLE DB connection string.
            If EvviTixVariables.m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then

                i = 443
                Dim ItemModifierFound3 As Boolean = False
                Dim w As Integer = 0
                i = 3

                Try

                    '  *********************************************************************
                    '  start update for modifers
                    Dim my_Items3() As DataRow

                    ' Single quotes are doubled so an option such as O'Brien stays inside the
                    ' filter's string literal. The rows come back sorted by mdshnm.
                    my_Items3 = EvviTixVariables.dtRtModf75105ModProdList_DT.Select("mdshnm = '" & dlvModifierOptions.Trim.Replace("'", "''") & "'", "mdshnm")

                    i = 4

                    If Not my_Items3 Is Nothing Then
                        Try

                            For w = 0 To my_Items3.Length - 1

                                i = 7
                                ' Each row is re-checked by trimmed, upper-cased equality, so a
                                ' row only counts when its trimmed text matches the trimmed option
                                ' regardless of letter case. A DBNull value becomes "" through
                                ' ToString and fails the first test.
                                If Not String.IsNullOrEmpty(my_Items3(w).Item("mdshnm").ToString) And _
                                my_Items3(w).Item("mdshnm").ToString.Trim.ToUpper = dlvModifierOptions.Trim.ToUpper Then

                                    i = 8
                                    je = je + 1
                                    ' add product name
                                    If Not String.IsNullOrEmpty(my_Items3(w).Item("Itmlngnm").ToString) Then
                                        ' The display name is the long name cut to 40 characters.
                                        ' If that is empty the short name is used, and if both are
                                        ' empty the name is "".
                                        strItemLongName = Strings.Left(my_Items3(w).Item("Itmlngnm").ToString.Trim, 40)
                                    ElseIf Not String.IsNullOrEmpty(my_Items3(w).Item("ItmSHnm").ToString) Then
                                        strItemLongName = Strings.Left(my_Items3(w).Item("ItmSHnm").ToString.Trim, 40)
                                    Else
                                        strItemLongName = ""
                                    End If
                                    ' add item code
                                    If Not String.IsNullOrEmpty(my_Items3(w).Item("ItmCd").ToString) Then
                                        ' An empty item code is replaced by "0" so the button
                                        ' always receives a non-empty code.
                                        strItemCode = my_Items3(w).Item("ItmCd").ToString.Trim
                                    Else
                                        strItemCode = "0"
                                    End If
                                    ' Matches beyond the number of buttons get no slot, but v2 is
                                    ' still incremented below so the overflow test after the reads
                                    ' can see them.
                                    If v2 <= vintTotalProductButtonList Then
                                        strcontrolname = "btnPrd" & PADL(v2.ToString.Trim, "0", 2)
                                        Try
                                            ctrls.fnDisplayControlsInfoRecursive(Me, strcontrolname, strItemLongName.Trim, strItemCode, strItemLongName.Trim, ctrlToolTipPrd, vNewMenuOptionsButtonBackColor, vNewMenuOptionsButtonForeColor)

                                        Catch ex As Exception

                                        End Try

                                    End If

                                    v2 = v2 + 1

                                    ' Only this in-memory path sets the flag. It decides whether
                                    ' the stored procedure is called as a fallback.
                                    ItemModifierFound3 = True

                                End If

                            Next

                        Catch ex As Exception
                            MsgBox("Error #835218, " & Err.Description & ". Please contact your system manager. " & i)
                        End Try

                    End If

                Catch ex As Exception
                    MsgBox("Error #515263, " & Err.Description & ". Please contact your system manager. " & i)
                End Try

                ' The fallback runs when no in-memory row matched, and also when the DataTable
                ' select failed before matching anything. In the second case the error box has
                ' already been shown.
                If Not ItemModifierFound3 Then

                    ' The ODBC call escape syntax binds the single ? marker by position, so the
                    ' parameter name added below is not used for binding.
                    strSQLSpName = "{call spGetSQLSpdtRtModf75105srcExt3(?)}"
                    objCommnd = New System.Data.Odbc.OdbcCommand(strSQLSpName, ModuloConexion.sqlConncnConEvviTix)
                    objCommnd.CommandType = CommandType.StoredProcedure

                    Try
                        ' The option is trimmed and sent as an NVarChar of size 60.
                        objCommnd.Parameters.Add("@mdshnm", OdbcType.NVarChar, 60).Value = dlvModifierOptions.Trim
                    Catch ex As Exception
                        MsgBox("Error #1027200 " & Err.Description & ". Please contact your system manager." & i)
                    End Try

                    Try

                        ' The shared connection is opened only for this read. It is closed on both
                        ' the success path and the error path below.
                        ModuloConexion.sqlConncnConEvviTix.Open()

                        objDTreader = objCommnd.ExecuteReader

                        i = 4

                        If objDTreader.HasRows = True Then
                            i = 9

                            Do While objDTreader.Read()

                                ' This uses the same trimmed, case-insensitive check, name
                                ' fallback and "0" code rule as the in-memory loop. Because v2
                                ' continues from its current value, slots are numbered after any
                                ' rows already placed.
                                If Not String.IsNullOrEmpty(objDTreader("mdshnm").ToString) And _
                                objDTreader("mdshnm").ToString.Trim.ToUpper = dlvModifierOptions.Trim.ToUpper Then

                                    je = je + 1

                                    i = 7
                                    ' add product name
                                    If Not String.IsNullOrEmpty(objDTreader("Itmlngnm").ToString) Then
                                        strItemLongName = Strings.Left(objDTreader("Itmlngnm").ToString.Trim, 40)
                                    ElseIf Not String.IsNullOrEmpty(objDTreader("ItmSHnm").ToString) Then
                                        strItemLongName = Strings.Left(objDTreader("ItmSHnm").ToString.Trim, 40)
                                    Else
                                        strItemLongName = ""
                                    End If
                                    ' add item code
                                    If Not String.IsNullOrEmpty(objDTreader("ItmCd").ToString) Then
                                        strItemCode = objDTreader("ItmCd").ToString.Trim
                                    Else
                                        strItemCode = "0"
                                    End If
                                    If v2 <= vintTotalProductButtonList Then
                                        strcontrolname = "btnPrd" & PADL(v2.ToString.Trim, "0", 2)
                                        Try
                                            ctrls.fnDisplayControlsInfoRecursive(Me, strcontrolname, strItemLongName.Trim, strItemCode, strItemLongName.Trim, ctrlToolTipPrd, vNewMenuOptionsButtonBackColor, vNewMenuOptionsButtonForeColor)
                                        Catch ex As Exception

                                        End Try

                                    End If

                                    v2 = v2 + 1
                                End If

                            Loop

                        End If
                        ' The reader is not closed explicitly here. The connection is closed
                        ' immediately after the loop.
                        ModuloConexion.sqlConncnConEvviTix.Close()

                    Catch ex As Exception

                        ModuloConexion.sqlConncnConEvviTix.Close()
                        MsgBox("Error #1027201 " & Err.Description & ". Please contact your system manager." & i)
                    End Try

                End If
                i = 450

            Else

                ' Only this branch uses the text query built above, with one positional ? marker.
                strSQLcommand_DB1 = strTmp3


                Try

                    ' A new connection object replaces the shared module field on every call,
                    ' built from the configured connection string.
                    ModuloConexion.OledbConnEvviTix1 = New OleDbConnection(EvviTixVariables.gStrConnectionStringDB1)

                Catch ex As Exception

                    MsgBox("Error #1027202 " & Err.Description & ". Please contact your system manager." & i)

                End Try

                Dim cmdTmp3 As OleDbCommand = New OleDbCommand(strSQLcommand_DB1, ModuloConexion.OledbConnEvviTix1)
                cmdTmp3.CommandType = CommandType.Text
                ' OLE DB binds parameters by position, so this single value fills the ? in the
                ' where clause. The "@mdshnm" name is ignored for binding.
                cmdTmp3.Parameters.AddWithValue("@mdshnm", dlvModifierOptions.Trim)

                Dim rstTmp3 As OleDbDataReader

                Try

                    ModuloConexion.OledbConnEvviTix1.Open()
                    rstTmp3 = cmdTmp3.ExecuteReader

                    i = 4

                    If rstTmp3.HasRows = True Then
                        i = 9

                        Do While rstTmp3.Read()

                            ' Rows are re-filtered, named and coded with the same rules as the
                            ' ODBC path, so both sources fill the buttons identically.
                            If Not String.IsNullOrEmpty(rstTmp3("mdshnm").ToString) And _
                              rstTmp3("mdshnm").ToString.Trim.ToUpper = dlvModifierOptions.Trim.ToUpper Then

                                je = je + 1

                                i = 7
                                ' add product name
                                If Not String.IsNullOrEmpty(rstTmp3("Itmlngnm").ToString) Then
                                    strItemLongName = Strings.Left(rstTmp3("Itmlngnm").ToString.Trim, 40)
                                ElseIf Not String.IsNullOrEmpty(rstTmp3("ItmSHnm").ToString) Then
                                    strItemLongName = Strings.Left(rstTmp3("ItmSHnm").ToString.Trim, 40)
                                Else
                                    strItemLongName = ""
                                End If
                                ' add item code
                                If Not String.IsNullOrEmpty(rstTmp3("ItmCd").ToString) Then
                                    strItemCode = rstTmp3("ItmCd").ToString.Trim
                                Else
                                    strItemCode = "0"
                                End If
                                If v2 <= vintTotalProductButtonList Then
                                    strcontrolname = "btnPrd" & PADL(v2.ToString.Trim, "0", 2)
                                    Try
                                        ctrls.fnDisplayControlsInfoRecursive(Me, strcontrolname, strItemLongName.Trim, strItemCode, strItemLongName.Trim, ctrlToolTipPrd, vNewMenuOptionsButtonBackColor, vNewMenuOptionsButtonForeColor)

                                    Catch ex As Exception

                                    End Try

                                End If

                                v2 = v2 + 1
                            End If
                        Loop
                    End If

                    ' The connection is closed before the reader. The catch closes the connection
                    ' only.
                    ModuloConexion.OledbConnEvviTix1.Close()
                    rstTmp3.Close()

                Catch ex As Exception

                    ModuloConexion.OledbConnEvviTix1.Close()
                    MsgBox("Error #1027203 " & Err.Description & ". Please contact your system manager." & i)

                End Try

            End If


            '  *********************************************************************

            Catch ex As Exception
                ' This catch wraps both database branches. A failure here still lets the overflow
                ' test and the empty-button pass run afterwards.
                MsgBox("Error #1027204 " & Err.Description & ". Please contact your system manager." & i)
            End Try

            ' With v2 starting at 1, this holds only for more matches than the 30 buttons of
            ' the first panel.
            btnMoreProd.Enabled = (v2 - 1 > 30)

            ' clear the items left(empty items)
            For ii = 1 To vintTotalProductButtonList
                ' The button names are rebuilt exactly as in the reset and fill loops, so the same
                ' set of slots is visited.
                strcontrolname = "btnPrd" & PADL(ii.ToString.Trim, "0", 2)
                Try
                    ' This pass runs for every slot, filled or not, after all reads. A failure on
                    ' one slot is swallowed so the rest are still processed.
                    ctrls.fnClearButtonsControlsEmptyInfoRecursive(Me, strcontrolname)
                Catch ex As Exception
                End Try
            Next


        Catch ex As Exception
            ' The outer catch covers the reset and clear loops too, so any unexpected error in
            ' them ends the method with a single message carrying the last stage in i.
            MsgBox("Error #1027205 " & Err.Description & ". Please contact your system manager." & i)
        End Try


    End Sub

End Class
