' Refills the product buttons of this form for one menu group and option key. It first blanks
' every btnPrd button, then reads the items either through an ODBC stored procedure on the shared
' sqlConncnConEvviTix connection or through a parameterised OLE DB text query on a new
' OledbConnEvviTix1. Each matching row is written in order onto the next button. The
' working-database flag chooses the path, and the online-interface flag chooses which description
' column is preferred and, for the OLE DB query, the sort column. Afterwards btnMoreProd is set
' from the match count or the category page count, every button is passed to a clearing routine,
' and errors are shown with a code and the last intLocationNumber reached.
Imports System.Data.OleDb
Imports System.Data.Odbc

Partial Public Class frmLanneRo
    Inherits System.Windows.Forms.Form

#Region "procedures"
    ''' <summary>
    ''' dlbMenuGroup and dlvGroupOptions are trimmed and matched against grp and KeyOpt. A blank
    ''' dlvGroupSizeCategory drops the size filter from the OLE DB query but is still sent to the
    ''' stored procedure. pTypeMultiCpny of 1 adds pCpnyID as a fifth procedure parameter and passes
    ''' multi-company mode to SearchCategoryPages.
    ''' </summary>
    Public Sub DisplayProductMenuOptions(ByVal dlbMenuGroup As String, ByVal dlvGroupOptions As String, ByVal dlvGroupSizeCategory As String, ByVal pTypeMultiCpny As Integer, ByVal pCpnyID As Integer)

        Dim lclsDataControles As New ClassDataControles
        Dim strSql1211 As String = ""
        Dim strSql121 As String = ""
        Dim sqlDr As OdbcDataReader
        Dim myReader As OleDbDataReader
        Dim strItemDescription As String = ""
        Dim strItemCode As String = ""

        ' Progress marker appended to every error message so a report shows how far the method
        ' got; for example 9 means rows were being read and 7 that a matched row was being
        ' formatted.
        Dim intLocationNumber As Integer = 0

        Dim boolMultiCompany As Boolean = False
        If pTypeMultiCpny = 1 Then
            boolMultiCompany = True
        End If

        intLocationNumber = 1
        intLocationNumber = 2

        Dim strGroupOptionGroup = dlvGroupOptions.Trim()
        Dim strMenuGroup = dlbMenuGroup.Trim()

        Dim ifvboolEnabledMultiMenuProducts As Boolean = False
        Dim ifTotalMultiMenuProducts As Integer = 0
        ' A positive count from SearchCategoryPages sets the local flag, which only decides how
        ' btnMoreProd is enabled at the end; the stored-procedure choice below reads the form
        ' field _vboolEnabledMultiMenuProducts instead.
        ifTotalMultiMenuProducts = SearchCategoryPages(strGroupOptionGroup, strMenuGroup, boolMultiCompany, pCpnyID)
        If ifTotalMultiMenuProducts > 0 Then
            ifvboolEnabledMultiMenuProducts = True
        End If

        Dim intProductCount As Integer = 0

        intProductCount = 0
        Dim strNameBtnPrd As String
        Try
            ' First pass blanks every product button by passing empty strings where the fill below
            ' passes description, code and description, so buttons not refilled show nothing from
            ' the previous group. A failure on one button name is swallowed so the rest are still
            ' blanked.
            For intCounter As Integer = 1 To vintTotalProductButtonList
                ' Button names are "btnPrd" plus the counter run through Modgrl.PADL with "0" and
                ' 2, the same rule used when filling, so every loop addresses the same controls.
                strNameBtnPrd = "btnPrd" & Modgrl.PADL(intCounter.ToString.Trim, "0", 2)

                Try
                    lclsDataControles.fnDisplayControlsInfoRecursive(Me, strNameBtnPrd, "", "", "", ctrlToolTipPrd, vNewMenuOptionsButtonBackColor, vNewMenuOptionsButtonForeColor)
                Catch ex As Exception
                    'catch the error
                End Try

                If vstrMenuOptionsButtonBackColor.Trim <> "" Then
                End If

                If vstrMenuOptionsButtonForeColor.Trim <> "" Then
                End If

            Next
            For Each tsItem As ToolStripItem In tstoptPeymentType.Items
                If (TypeOf (tsItem) Is ToolStripButton) Then
                    If vstrMenuOptionsButtonBackColor.Trim <> "" Then
                    End If

                    If vstrMenuOptionsButtonForeColor.Trim <> "" Then
                    End If
                End If
            Next
            intLocationNumber = 4

            intProductCount = 0

            Dim intNameProdCount As Integer = 1

            Dim strSql12 As String = ""
            Dim strSqlAdditionalQuery As String = ""
            Dim strSqlQuery As String = ""
            Dim strSqlAdditionalQueryOrder As String = ""

            Dim sqlcmd As OdbcCommand
            Dim mysql_load As OleDbCommand

            Try
                strSqlQuery = "select ItmCd , ItmDs, ItmDsSH, KeyOpt, grp from dtRtLitm75101 "

                ' The size filter is added only for a non-blank size category, and the OLE DB
                ' branch adds @sze under the same test, which keeps the parameter count equal to
                ' the number of placeholders.
                If dlvGroupSizeCategory.Trim <> "" Then
                    strSqlAdditionalQuery = " Where grp = ? and KeyOpt = ? and sze = ?"
                Else
                    strSqlAdditionalQuery = " Where grp = ? and KeyOpt = ?"
                End If

                ' Sorts by the same description column that is preferred for the caption below:
                ' ItmDs when the online interface is in use, ItmDsSH otherwise.
                If EvviTixVariables.m_gvintPOSOnlineInterfaceInUse = 1 Then
                    strSqlAdditionalQueryOrder = " order by grp,ItmDs"
                Else
                    strSqlAdditionalQueryOrder = " order by grp,ItmDsSH"
                End If

                strSql12 = strSqlQuery & strSqlAdditionalQuery & strSqlAdditionalQueryOrder

                ' A value of 1 takes the ODBC stored-procedure path; any other value runs strSql12
                ' through OLE DB.
                If EvviTixVariables.m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
                    intLocationNumber = 443

                    ' Four procedures: the multi-company ones take a fifth placeholder for the
                    ' company ID, and the MnuDtrtLmnu variants are picked when
                    ' _vboolEnabledMultiMenuProducts is set.
                    If pTypeMultiCpny = 1 Then
                        If _vboolEnabledMultiMenuProducts Then
                            strSql121 = "{call spGetSQLdtRtlitm75101MnuDtrtLmnu75101srcCpny (?,?,?,?,?)}"
                        Else
                            strSql121 = "{call spGetSQLdtRtlitm75101MnusrcCpny (?,?,?,?,?)}"

                        End If
                    Else
                        If _vboolEnabledMultiMenuProducts Then
                            strSql121 = "{call spGetSQLdtRtlitm75101MnuDtrtLmnu75101src (?,?,?,?)}"
                        Else
                            strSql121 = "{call spGetSQLdtRtlitm75101Mnusrc (?,?,?,?)}"

                        End If
                    End If


                    sqlcmd = New OdbcCommand(strSql121, ModuloConexion.sqlConncnConEvviTix)
                    sqlcmd.CommandType = CommandType.StoredProcedure
                    Try

                        ' ODBC binds by position, so parameters must be added in the order grp,
                        ' KeyOpt, sze, Rtp, cpnyID. The sze value is sent even when blank, and Rtp
                        ' carries the online-interface flag.
                        sqlcmd.Parameters.Add("@grp", OdbcType.NVarChar, 60).Value = dlbMenuGroup.Trim
                        sqlcmd.Parameters.Add("@KeyOpt", OdbcType.NVarChar, 60).Value = dlvGroupOptions.Trim
                        sqlcmd.Parameters.Add("@sze", OdbcType.NVarChar, 20).Value = dlvGroupSizeCategory.Trim
                        sqlcmd.Parameters.Add("@Rtp", OdbcType.Int).Value = EvviTixVariables.m_gvintPOSOnlineInterfaceInUse
                        If pTypeMultiCpny = 1 Then
                            sqlcmd.Parameters.Add("@cpnyID", OdbcType.Int).Value = pCpnyID
                        End If

                    Catch ex As Exception
                        ' A parameter error is only reported; execution still goes on to open the
                        ' connection and execute.
                        MsgBox("Error #" & "1032200" & " " & (Err.Description) & ". Please contact your system manager." & intLocationNumber)

                    End Try


                    Try
                        ' The connection is shared at module level; it is opened here and closed
                        ' on both the success path and the error path.
                        ModuloConexion.sqlConncnConEvviTix.Open()
                        sqlDr = sqlcmd.ExecuteReader
                        intLocationNumber = 4


                        If sqlDr.HasRows Then
                            intLocationNumber = 9
                            While sqlDr.Read
                                ' Rows are checked again against the requested option key, trimmed
                                ' and case-insensitive, so a row whose KeyOpt is blank or
                                ' different is neither counted nor shown; for example KeyOpt "
                                ' pizza" matches dlvGroupOptions "PIZZA".
                                If Not String.IsNullOrEmpty(sqlDr("KeyOpt").ToString) And sqlDr("KeyOpt").ToString.Trim.ToUpper = dlvGroupOptions.Trim.ToUpper Then
                                    intProductCount = intProductCount + 1

                                    intLocationNumber = 7
                                    If EvviTixVariables.m_gvintPOSOnlineInterfaceInUse = 1 Then
                                        ' Caption rule: the preferred column is used when
                                        ' non-blank, else the other column, else an empty caption.
                                        ' Whichever is used is trimmed and cut to 40 characters,
                                        ' so a 55-character ItmDs shows its first 40. A fallback
                                        ' column holding only spaces trims to an empty caption.
                                        If Not String.IsNullOrEmpty(sqlDr("ItmDs").ToString) And sqlDr("ItmDs").ToString.Trim <> "" Then
                                            strItemDescription = Microsoft.VisualBasic.Strings.Left(sqlDr("ItmDs").ToString.Trim, CInt(40))
                                        Else
                                            If Not String.IsNullOrEmpty(sqlDr("ItmDsSH").ToString) Then
                                                strItemDescription = Microsoft.VisualBasic.Strings.Left(sqlDr("ItmDsSH").ToString.Trim, CInt(40))
                                            Else
                                                strItemDescription = ""
                                            End If
                                        End If

                                    Else
                                        ' Same caption rule with the short description ItmDsSH
                                        ' preferred.
                                        If Not String.IsNullOrEmpty(sqlDr("ItmDsSH").ToString) And sqlDr("ItmDsSH").ToString.Trim <> "" Then
                                            strItemDescription = Microsoft.VisualBasic.Strings.Left(sqlDr("ItmDsSH").ToString.Trim, CInt(40))
                                        Else
                                            If Not String.IsNullOrEmpty(sqlDr("ItmDs").ToString) Then
                                                strItemDescription = Microsoft.VisualBasic.Strings.Left(sqlDr("ItmDs").ToString.Trim, CInt(40))
                                            Else
                                                strItemDescription = ""
                                            End If
                                        End If

                                    End If
                                    ' A missing item code becomes "0", so the button still
                                    ' receives a code.
                                    If Not String.IsNullOrEmpty(sqlDr("ItmCd").ToString) Then
                                        strItemCode = sqlDr("ItmCd").ToString.Trim
                                    Else
                                        strItemCode = "0"
                                    End If


                                    ' Matches beyond the number of buttons still raise
                                    ' intProductCount but get no button; with 40 buttons and 45
                                    ' matches, the first 40 matches fill the 40 buttons in order
                                    ' and 45 is counted.
                                    If intNameProdCount <= vintTotalProductButtonList Then

                                        strNameBtnPrd = "btnPrd" & Modgrl.PADL(intNameProdCount.ToString.Trim, "0", 2)
                                        Try
                                            lclsDataControles.fnDisplayControlsInfoRecursive(Me, strNameBtnPrd, strItemDescription.Trim, strItemCode, strItemDescription.Trim, ctrlToolTipPrd, vNewMenuOptionsButtonBackColor, vNewMenuOptionsButtonForeColor)

                                        Catch ex As Exception
                                            'catch the error
                                        End Try
                                    End If

                                    ' Advances only on matched rows, so buttons are filled without
                                    ' gaps even when the reader returns rows that fail the key
                                    ' check.
                                    intNameProdCount = intNameProdCount + 1

                                End If


                            End While
                        End If
                        ModuloConexion.sqlConncnConEvviTix.Close()

                    Catch ex As Exception
                        ' Closes the shared connection before reporting, so the next call can open
                        ' it again.
                        ModuloConexion.sqlConncnConEvviTix.Close()

                        MsgBox("Error #" & "1032202" & " " & (Err.Description) & ". Please contact your system manager." & intLocationNumber)
                    End Try

                    intLocationNumber = 450
                Else

                    ' The OLE DB path runs the text query built above rather than a stored
                    ' procedure.
                    strSql1211 = strSql12
                    Try
                        ' A new OleDbConnection is created on every call and stored in the
                        ' module-level field OledbConnEvviTix1.
                        ModuloConexion.OledbConnEvviTix1 = New OleDbConnection(EvviTixVariables.gStrConnectionStringDB1)

                    Catch ex As Exception
                        MsgBox("Error #" & "1032203" & " " & (Err.Description) & ". Please contact your system manager." & intLocationNumber)
                    End Try


                    mysql_load = New OleDbCommand(strSql1211, ModuloConexion.OledbConnEvviTix1)

                    mysql_load.CommandType = CommandType.Text
                    ' OLE DB ignores parameter names and binds by order, so these must follow the
                    ' ? placeholders: grp, KeyOpt, then sze.
                    mysql_load.Parameters.AddWithValue("@grp", dlbMenuGroup.Trim)
                    mysql_load.Parameters.AddWithValue("@KeyOpt", dlvGroupOptions.Trim)
                    If dlvGroupSizeCategory.Trim <> "" Then
                        mysql_load.Parameters.AddWithValue("@sze", dlvGroupSizeCategory.Trim)
                    End If

                    Try
                        ModuloConexion.OledbConnEvviTix1.Open()
                        myReader = mysql_load.ExecuteReader
                        intLocationNumber = 4
                        If myReader.HasRows Then

                            intLocationNumber = 9
                            While myReader.Read()
                                ' Same key check, caption rule, item-code default and button
                                ' filling as the ODBC branch.
                                If Not String.IsNullOrEmpty(myReader("KeyOpt").ToString) And myReader("KeyOpt").ToString.Trim.ToUpper = dlvGroupOptions.Trim.ToUpper Then

                                    intProductCount = intProductCount + 1

                                    intLocationNumber = 7
                                    If EvviTixVariables.m_gvintPOSOnlineInterfaceInUse = 1 Then
                                        If Not String.IsNullOrEmpty(myReader("ItmDs").ToString) And myReader("ItmDs").ToString.Trim <> "" Then
                                            strItemDescription = Microsoft.VisualBasic.Strings.Left(myReader("ItmDs").ToString.Trim, CInt(40))
                                        Else
                                            If Not String.IsNullOrEmpty(myReader("ItmDsSH").ToString) Then
                                                strItemDescription = Microsoft.VisualBasic.Strings.Left(myReader("ItmDsSH").ToString.Trim, CInt(40))
                                            Else
                                                strItemDescription = ""
                                            End If
                                        End If

                                    Else
                                        If Not String.IsNullOrEmpty(myReader("ItmDsSH").ToString) And myReader("ItmDsSH").ToString.Trim <> "" Then
                                            strItemDescription = Microsoft.VisualBasic.Strings.Left(myReader("ItmDsSH").ToString.Trim, CInt(40))
                                        Else
                                            If Not String.IsNullOrEmpty(myReader("ItmDs").ToString) Then
                                                strItemDescription = Microsoft.VisualBasic.Strings.Left(myReader("ItmDs").ToString.Trim, CInt(40))
                                            Else
                                                strItemDescription = ""
                                            End If
                                        End If

                                    End If

                                    If Not String.IsNullOrEmpty(myReader("ItmCd").ToString) Then
                                        strItemCode = myReader("ItmCd").ToString.Trim
                                    Else
                                        strItemCode = "0"
                                    End If
                                    If intNameProdCount <= vintTotalProductButtonList Then

                                        strNameBtnPrd = "btnPrd" & Modgrl.PADL(intNameProdCount.ToString.Trim, "0", 2)
                                        Try
                                            lclsDataControles.fnDisplayControlsInfoRecursive(Me, strNameBtnPrd, strItemDescription.Trim, strItemCode, strItemDescription.Trim, ctrlToolTipPrd, vNewMenuOptionsButtonBackColor, vNewMenuOptionsButtonForeColor)

                                        Catch ex As Exception
                                            'catch the error
                                        End Try
                                    End If


                                    intNameProdCount = intNameProdCount + 1
                                End If
                            End While
                        End If
                        ' The connection is closed before the reader here; on error only the
                        ' connection is closed.
                        ModuloConexion.OledbConnEvviTix1.Close()

                        myReader.Close()

                    Catch ex As Exception
                        ModuloConexion.OledbConnEvviTix1.Close()
                        MsgBox("Error #" & "1032205" & " " & (Err.Description) & ". Please contact your system manager." & intLocationNumber)
                    End Try

                End If


            Catch ex As Exception
                ' Catches failures while building or running either query; buttons already filled
                ' keep their values.
                MsgBox("Error #" & "1032206" & " " & (Err.Description) & ". Please contact your system manager." & intLocationNumber)
            End Try

            ' When category pages exist, the button is enabled only for more than one page and
            ' left unchanged otherwise; SearchCategoryPages returning 1 leaves btnMoreProd in
            ' whatever state it already had.
            If ifvboolEnabledMultiMenuProducts Then
                If ifTotalMultiMenuProducts > 1 Then
                    btnMoreProd.Enabled = True

                End If
            Else
                ' The more button is enabled only when there are more matches than the 30
                ' buttons of the first panel; btnPrd31 on sit on the hidden PanelButon2.
                btnMoreProd.Enabled = (intProductCount > 30)
            End If


            ' Final pass hands every product button, filled or not, to
            ' fnClearButtonsControlsEmptyInfoRecursive. Unlike the first pass, an error here is
            ' shown with code 1032209 for each failing button.
            For intCounter As Integer = 1 To vintTotalProductButtonList
                strNameBtnPrd = "btnPrd" & Modgrl.PADL(intCounter.ToString.Trim, "0", 2)

                Try

                    lclsDataControles.fnClearButtonsControlsEmptyInfoRecursive(Me, strNameBtnPrd)
                Catch ex As Exception
                    MsgBox("Error #" & "1032209" & " " & (Err.Description) & ". Please contact your system manager." & intLocationNumber)
                End Try

            Next

        Catch ex As Exception
            ' Outermost handler for anything not caught inside; it reports the last progress
            ' marker reached.
            MsgBox("Error #" & "1032212" & " " & (Err.Description) & ". Please contact your system manager." & intLocationNumber)
        End Try

    End Sub


#End Region

End Class
