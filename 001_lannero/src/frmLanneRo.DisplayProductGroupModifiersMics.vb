' Shows the items of one modifier group on the form's numbered product buttons, taking the rows
' from one of three sources. The buttons are first sent blank values. When the working database
' type flag is 1, rows come from a filtered in-memory table, and from a stored procedure over the
' ODBC connection only if that table yields no matching row; any other flag value runs a
' parameterized text query over a new OLE DB connection. All three sources feed the same steps:
' pick a display name, skip the listed words, fill the button numbered by the slot counter z and
' advance it. After the fill, z decides whether More is enabled and every button name is passed to
' the clearing routine, with errors shown as message boxes that carry NumVal, the last step marker
' reached.
Imports lannero.modGrl
Imports lannero.ModuloConexion
Imports System.Data.OleDb
Imports System.Data.Odbc
Imports System.Net.Sockets
Imports System.Drawing.Printing
Imports System.Math
Imports System.Type
Imports System.Media.SystemSounds
Imports System.Globalization.CultureInfo
Imports AxVAXSIPUSERAGENTOCXLib
Imports Microsoft.DirectX.AudioVideoPlayback
Imports Microsoft.DirectX
Imports System.Data.SqlTypes
Imports System.Web.Script.Serialization
Imports lannero.ClassDataControles

Partial Public Class frmLanneRo
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Fills the btnPrdNN buttons with the items of one modifier group, in source order, and
    ''' enables More when there are more than 30 items. pTypeMultiCpny = 1 adds a company filter on
    ''' the cached-table and stored-procedure paths.
    ''' </summary>
    Sub DisplayProductGroupModifiersMics(ByVal dblGroupID As String, ByVal pTypeMultiCpny As Integer, ByVal pCpnyID As Integer)
        ' NumVal is only a progress marker appended to each error message; several values (3, 4,
        ' 7, 8, 13, 14) are set on more than one path, so a reported number can match more than
        ' one place.
        Dim NumVal As Integer = 0
        Dim ObjClassDC As New ClassDataControles
        Dim strSQLString As String = ""
        Dim strSQLSP As String = ""
        NumVal = 1
        Dim rs As System.Data.Odbc.OdbcDataReader
        Dim MyDatareader As OleDbDataReader
        Dim MyOdbcCommand As OdbcCommand
        Dim MyOledbCommand As OleDbCommand
        Dim sqlProcString As String = ""
        Dim sqlSelectString As String

        Dim dblProductName As String
        Dim dblProductID As String
        Dim itbl As Integer = 0
        NumVal = 2

        NumVal = 3

        NumVal = 4

        Dim NumCV As Integer = 0

        NumCV = 0
        NumVal = 5

        Dim z As Integer
        Dim lblTMPNameButtonControlName As String
        Dim ErrClassDataControles As System.Exception
        Dim Itbls As Integer
        Try
            'First, look back, if I have products displayed, where the modifier is hidden. I have to show it.

            NumVal = 6

            ' Button names are "btnPrd" joined to the index as returned by PADL with "0" and 2, so
            ' the loop reaches every button from 1 up to vintTotalProductButtonList.
            For Itbls = 1 To vintTotalProductButtonList
                lblTMPNameButtonControlName = "btnPrd" & PADL(Itbls.ToString.Trim, "0", 2)
                Try
                    ' Empty strings go in for caption, item code and tooltip, so every button
                    ' starts from blank values before the group is loaded; a failure on one button
                    ' is swallowed so the rest are still reset.
                    Call ObjClassDC.fnDisplayControlsInfoRecursive(Me, lblTMPNameButtonControlName, "", "", "", ctrlToolTipPrd, Me.vNewMenuOptionsButtonBackColor, Me.vNewMenuOptionsButtonForeColor)
                Catch ErrClassDataControles
                End Try
                If vstrMenuOptionsButtonBackColor.Trim <> "" Then
                Else
                End If
                If vstrMenuOptionsButtonForeColor.Trim <> "" Then
                Else
                End If
            Next

            NumVal = 7

            Dim itemTopping As ToolStripItem
            For Each itemTopping In tstoptPeymentType.Items
                If TypeOf (itemTopping) Is ToolStripButton Then
                    If vstrMenuOptionsButtonBackColor.Trim <> "" Then
                    End If
                    If vstrMenuOptionsButtonForeColor.Trim <> "" Then
                    End If
                End If
            Next

            NumVal = 8

            itbl = 0
            z = 0
            lblTMPNameButtonControlName = ""
            dblProductName = ""
            dblProductID = ""

            'Datos
            NumVal = 9
            ' Only the OLE DB branch sends this SELECT; the other branch reuses sqlSelectString as
            ' a DataTable filter and never runs this text.
            strSQLString = "select MdId,Itmlngnm,ItmSHnm,ItmCd from dtRtModf75105 "

            ' The "?" is a positional marker, filled by the single parameter added in the OLE DB
            ' branch.
            sqlSelectString = " Where MdId = ? order by MdId"

            strSQLSP = strSQLString & ( _
                sqlSelectString)

            'Buscando los Productos en la Tabla dtRtModf75105 con el ID: & dblGroupID.Trim

            'STARTS:September 20, 2018
            NumVal = 10
            Dim rsdtRtModf75105Test As DataRow()
            Dim iTmp As Integer
            Dim ModProdList_RowsCount As Integer
            Dim RecsCount As Integer
            Dim bolRecExist As Boolean
            'ENDS:September 20, 2018

            Try


                NumVal = 11
                ' z is the next button slot, counted from 1; it rises once for each kept row, even
                ' past the last button, so z - 1 ends as the number of kept rows.
                z = 1
                ' A value of 1 selects the cached-table route with its stored-procedure fallback;
                ' any other value goes to the OLE DB query in the Else branch.
                If EvviTixVariables.m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then

                    NumVal = 12


                    'STARTS:September 20, 2018
                    bolRecExist = False
                    RecsCount = 0
                    NumVal = 3
                    Try

                        If pTypeMultiCpny = 1 Then
                            ' The filter goes to DataTable.Select, so single quotes in the group
                            ' ID are doubled to stay inside the literal; for example group O'K
                            ' with company 5 gives MdId = 'O''K' and CpnyID = 5, the company being
                            ' compared unquoted as a number.
                            sqlSelectString = "MdId = '" & dblGroupID.Trim.Replace("'", "''") & "' and CpnyID = " & pCpnyID
                        Else
                            sqlSelectString = "MdId = '" & dblGroupID.Trim.Replace("'", "''") & "'"
                        End If

                        'STARTS:FEBRUARY 21/2021
                        If EvviTixVariables.m_gvboolEnabledUsePagesByModifiersToFilterProducts = True And EvviTixVariables.m_gvboolPolicyEnabledFilterProductsByPages = True Then
                            ' The page filter is added only when both page settings are True, e.g.
                            ' page 2 appends " and pageno = 2"; neither the stored procedure nor
                            ' the OLE DB query applies a page, so paging narrows only the cached
                            ' table.
                            sqlSelectString = sqlSelectString & " and pageno = " & EvviTixVariables.m_gvintNextProductPagesByModifiers
                        End If
                        'ENDS:FEBRUARY 21/2021
                        rsdtRtModf75105Test = EvviTixVariables.dtRtModf75105ModProdList_DT.Select(sqlSelectString, "MdId")
                        NumVal = 4
                        ' DataTable.Select returns an empty array when nothing matches, so a group
                        ' absent from the cache takes the Else branch, runs the loop zero times
                        ' and leaves bolRecExist False, which sends it on to the stored procedure.
                        If rsdtRtModf75105Test Is Nothing Then

                        Else
                            ' On this path vboolRestaurantToppingOptionCondiment is set even when
                            ' no row matched, whereas the two query paths set it only when the
                            ' reader has rows.
                            vboolRestaurantToppingOptionCondiment = True
                            Try
                                ModProdList_RowsCount = rsdtRtModf75105Test.Length - 1

                                For iTmp = 0 To ModProdList_RowsCount
                                    NumVal = 7

                                    ' The row's MdId is checked again, trimmed and without regard
                                    ' to case, so a row that differs only in spacing or case still
                                    ' counts while any other row is ignored.
                                    If String.IsNullOrEmpty(rsdtRtModf75105Test(iTmp)("MdId").ToString) = False And rsdtRtModf75105Test(iTmp)("MdId").ToString.Trim.ToUpper = dblGroupID.Trim.ToUpper Then
                                        NumVal = 8
                                        If String.IsNullOrEmpty(rsdtRtModf75105Test(iTmp)("Itmlngnm").ToString) = False Then
                                            ' The long name is preferred and the short name is the
                                            ' fallback; both are trimmed and cut to 40 characters,
                                            ' and a row with neither gets an empty name, which is
                                            ' not on the skip list and so still takes a button.
                                            dblProductName = Strings.Left(rsdtRtModf75105Test(iTmp)("Itmlngnm").ToString.Trim, 40)
                                        Else
                                            If String.IsNullOrEmpty(rsdtRtModf75105Test(iTmp)("ItmSHnm").ToString) = False Then
                                                dblProductName = Strings.Left(rsdtRtModf75105Test(iTmp)("ItmSHnm").ToString.Trim, 40)
                                            Else
                                                dblProductName = ""
                                            End If
                                        End If
                                        ' As on the two query paths, rows named SIN, EXTRA, MUCHO,
                                        ' POCO or SOLO are skipped and take no button.
                                        NumVal = 22
                                        If dblProductName.Trim.ToUpper <> "SIN" And dblProductName.Trim.ToUpper <> "EXTRA" And dblProductName.Trim.ToUpper <> "MUCHO" And dblProductName.Trim.ToUpper <> "POCO" And dblProductName.Trim.ToUpper <> "SOLO" Then
                                        itbl = itbl + 1


                                        NumVal = 27
                                        If String.IsNullOrEmpty(rsdtRtModf75105Test(iTmp)("ItmCd").ToString) = False Then
                                            ' A missing item code is sent to the button as "0".
                                            dblProductID = rsdtRtModf75105Test(iTmp)("ItmCd").ToString.Trim()
                                        Else
                                            dblProductID = "0"
                                        End If

                                        NumVal = 28
                                        ' Rows beyond the last button are counted in z but not
                                        ' shown; they only affect the More check.
                                        If z <= vintTotalProductButtonList Then
                                            lblTMPNameButtonControlName = "btnPrd" & PADL(z.ToString.Trim, "0", 2)
                                            Try
                                                Call ObjClassDC.fnDisplayControlsInfoRecursive(Me, lblTMPNameButtonControlName, dblProductName.Trim, dblProductID, dblProductName.Trim, ctrlToolTipPrd, Me.vNewMenuOptionsButtonBackColor, Me.vNewMenuOptionsButtonForeColor)
                                            Catch ErrClassDataControles
                                                MsgBox("Error #363623 " & Err.Description & ". Please contact your system manager. " & NumVal)
                                            End Try
                                        End If
                                        ' Advanced only for kept rows, so skipped words leave no
                                        ' gap between filled buttons.
                                        z = z + 1
                                        End If '(ignore SIN, etc)
                                        ' Set for every row whose MdId matches, including rows
                                        ' skipped for their name, so a group whose cached rows are
                                        ' all skip words still does not fall back to the stored
                                        ' procedure.
                                        bolRecExist = True
                                    End If
                                Next iTmp
                            Catch ErrClassDataControles
                                MsgBox("Error #805218, " & Err.Description & ". Please contact your system manager. " & NumVal)
                            End Try

                        End If
                    Catch ErrClassDataControles
                        MsgBox("Error #515260, " & Err.Description & ". Please contact your system manager. " & NumVal)
                    End Try


                    ' The stored procedure is queried only when the cached table gave no matching
                    ' row; when it did, the cached rows alone are shown.
                    If bolRecExist = False Then
                        'End DT Products
                        'ENDS:September 20, 2018


                        If pTypeMultiCpny = 1 Then
                            ' ODBC call syntax with "?" markers; parameters bind by position, so
                            ' the group ID must be added before the company ID.
                            sqlProcString = "{call spGetSQLSpdtRtModf75105srcExt2Cpny(?,?)}"
                        Else
                            sqlProcString = "{call spGetSQLSpdtRtModf75105srcExt2(?)}"
                        End If

                        NumVal = 13
                        MyOdbcCommand = New OdbcCommand(sqlProcString, sqlConncnConEvviTix)

                        MyOdbcCommand.CommandType = CommandType.StoredProcedure
                        NumVal = 14
                        Try
                            NumVal = 15
                            ' A failure while adding parameters is reported, but execution still
                            ' goes on to open the connection and execute.
                            MyOdbcCommand.Parameters.Add("@MdId", OdbcType.NVarChar, 20).Value = dblGroupID.Trim
                            If pTypeMultiCpny = 1 Then
                                MyOdbcCommand.Parameters.Add("@cpnyID", OdbcType.Int).Value = pCpnyID
                            End If
                        Catch ErrClassDataControles
                            MsgBox("Error #363620 " & Err.Description & ". Please contact your system manager. " & NumVal)
                        End Try


                        NumVal = 13
                        Try
                            ' sqlConncnConEvviTix is not created by this method; it is opened here
                            ' and closed both after the read and in the Catch, so it ends closed
                            ' on either outcome.
                            sqlConncnConEvviTix.Open()
                            rs = MyOdbcCommand.ExecuteReader

                            NumVal = 14
                            ' When HasRows is False the loop is skipped and
                            ' vboolRestaurantToppingOptionCondiment is left as it was; the buttons
                            ' then keep the blank values from the first loop.
                            If rs.HasRows Then
                                NumVal = 19
                                vboolRestaurantToppingOptionCondiment = True
                                While rs.Read
                                    NumVal = 20
                                    ' Same trimmed, case-insensitive MdId check as the cached
                                    ' path; the name choice, skip list and slot handling below
                                    ' mirror it step for step.
                                    If String.IsNullOrEmpty(rs("MdId").ToString) = False And rs("MdId").ToString.Trim.ToUpper = dblGroupID.Trim.ToUpper Then

                                        NumVal = 21
                                        If String.IsNullOrEmpty(rs("Itmlngnm").ToString) = False Then
                                            dblProductName = Strings.Left(rs("Itmlngnm").ToString.Trim, 40)
                                        Else
                                            If String.IsNullOrEmpty(rs("ItmSHnm").ToString) = False Then
                                                dblProductName = Strings.Left(rs("ItmSHnm").ToString.Trim, 40)
                                            Else
                                                dblProductName = ""
                                            End If
                                        End If
                                        NumVal = 22
                                        If dblProductName.Trim.ToUpper <> "SIN" And dblProductName.Trim.ToUpper <> "EXTRA" And dblProductName.Trim.ToUpper <> "MUCHO" And dblProductName.Trim.ToUpper <> "POCO" And dblProductName.Trim.ToUpper <> "SOLO" Then
                                            itbl = itbl + 1


                                            NumVal = 27
                                            If String.IsNullOrEmpty(rs("ItmCd").ToString) = False Then
                                                dblProductID = rs("ItmCd").ToString.Trim()
                                            Else
                                                dblProductID = "0"
                                            End If

                                            NumVal = 28
                                            If z <= vintTotalProductButtonList Then
                                                lblTMPNameButtonControlName = "btnPrd" & PADL(z.ToString.Trim, "0", 2)
                                                Try
                                                    Call ObjClassDC.fnDisplayControlsInfoRecursive(Me, lblTMPNameButtonControlName, dblProductName.Trim, dblProductID, dblProductName.Trim, ctrlToolTipPrd, Me.vNewMenuOptionsButtonBackColor, Me.vNewMenuOptionsButtonForeColor)
                                                Catch ErrClassDataControles
                                                    MsgBox("Error #363623 " & Err.Description & ". Please contact your system manager. " & NumVal)
                                                End Try
                                            End If
                                            z = z + 1
                                        End If '(ignore SIN)
                                    End If
                                End While
                            End If
                            sqlConncnConEvviTix.Close()
                        Catch ErrClassDataControles
                            sqlConncnConEvviTix.Close()
                            MsgBox("Error #363624 " & Err.Description & ". Please contact your system manager. " & NumVal)
                        End Try
                    End If
                    NumVal = 450
                Else
                    ' sqlSelectString still holds the " Where MdId = ? order by MdId" clause here,
                    ' because only the other branch overwrites it.
                    strSQLSP = strSQLString & sqlSelectString
                    Try
                        ' A new connection from gStrConnectionStringDB1 replaces whatever
                        ' OledbConnEvviTix1 held, on every call; if construction fails the message
                        ' is shown and the command below is built on the field's current value.
                        OledbConnEvviTix1 = New OleDb.OleDbConnection(EvviTixVariables.gStrConnectionStringDB1)
                    Catch ErrClassDataControles
                        MsgBox("Error #363625 " & Err.Description & ". Please contact your system manager. " & NumVal)
                    End Try


                    MyOledbCommand = New OleDbCommand(strSQLSP, OledbConnEvviTix1)
                    MyOledbCommand.CommandType = CommandType.Text
                    ' OLE DB binds "?" markers by position, so the name "@MdId" is not matched
                    ' against the SQL text; this query has no company or page filter, so
                    ' pTypeMultiCpny and pCpnyID have no effect on this branch.
                    MyOledbCommand.Parameters.AddWithValue("@MdId", dblGroupID.Trim)
                    Try
                        OledbConnEvviTix1.Open()
                        MyDatareader = MyOledbCommand.ExecuteReader


                        NumVal = 4
                        If MyDatareader.HasRows Then
                            NumVal = 9
                            vboolRestaurantToppingOptionCondiment = True
                            While MyDatareader.Read
                                If String.IsNullOrEmpty(MyDatareader("MdId").ToString) = False And MyDatareader("MdId").ToString.Trim.ToUpper = dblGroupID.Trim.ToUpper Then
                                    'STARTS:DECEMBER 9/2016
                                    If String.IsNullOrEmpty(MyDatareader("Itmlngnm").ToString) = False Then
                                        dblProductName = Strings.Left(MyDatareader("Itmlngnm").ToString.Trim, 40)
                                    Else
                                        If String.IsNullOrEmpty(MyDatareader("ItmSHnm").ToString) = False Then
                                            dblProductName = Strings.Left(MyDatareader("ItmSHnm").ToString.Trim, 40)
                                        Else
                                            dblProductName = ""
                                        End If
                                    End If
                                    'ENDS:December 9/2016
                                    If dblProductName.Trim.ToUpper <> "SIN" And dblProductName.Trim.ToUpper <> "EXTRA" And dblProductName.Trim.ToUpper <> "MUCHO" And dblProductName.Trim.ToUpper <> "POCO" And dblProductName.Trim.ToUpper <> "SOLO" Then
                                        itbl = itbl + 1
                                        NumVal = 7


                                        If String.IsNullOrEmpty(MyDatareader("ItmCd").ToString) = False Then
                                            dblProductID = MyDatareader("ItmCd").ToString.Trim()
                                        Else
                                            dblProductID = "0"
                                        End If

                                        If z <= vintTotalProductButtonList Then
                                            lblTMPNameButtonControlName = "btnPrd" & PADL(z.ToString.Trim, "0", 2)

                                            Try
                                                ' Unlike the other two paths, a failure filling a
                                                ' button here is ignored without a message.
                                                Call ObjClassDC.fnDisplayControlsInfoRecursive(Me, lblTMPNameButtonControlName, dblProductName.Trim, dblProductID, dblProductName.Trim, ctrlToolTipPrd, Me.vNewMenuOptionsButtonBackColor, Me.vNewMenuOptionsButtonForeColor)
                                            Catch ErrClassDataControles
                                            End Try
                                        End If
                                        z = z + 1
                                    End If '(ignore SIN, etc)
                                End If
                            End While
                        End If
                        OledbConnEvviTix1.Close()
                        MyDatareader.Close()
                    Catch ErrClassDataControles
                        OledbConnEvviTix1.Close()
                        MsgBox("Error #363626 " & Err.Description & ". Please contact your system manager. " & NumVal)
                    End Try

                End If
            Catch ErrClassDataControles
                MsgBox("Error #363627 " & Err.Description & ". Please contact your system manager. " & NumVal)
            End Try

            'Checking if I shouldn't show the More button.

            If z - 1 > 30 Then
                ' The limit 30 is fixed and separate from vintTotalProductButtonList: with 35 kept
                ' rows z ends at 36 and 36 - 1 = 35 > 30, so More is enabled, while exactly 30
                ' kept rows leave it disabled. A failure in any source is caught by the inner
                ' handlers above, so this check and the loop below still run.
                btnMoreProd.Enabled = True
            Else
                btnMoreProd.Enabled = False
            End If


            ' Every button name, filled or blank, is passed to
            ' fnClearButtonsControlsEmptyInfoRecursive after the More state is set; each failure
            ' is swallowed so the remaining buttons are still passed.
            For Itbls = 1 To vintTotalProductButtonList
                lblTMPNameButtonControlName = "btnPrd" & PADL(Itbls.ToString.Trim, "0", 2)

                Try
                    Call ObjClassDC.fnClearButtonsControlsEmptyInfoRecursive(Me, lblTMPNameButtonControlName)
                Catch ex As Exception

                End Try
            Next


        Catch ErrClassDataControles
            ' Catches anything the inner handlers do not, such as a failure while building names
            ' in the first reset loop or in the final loop's header.
            MsgBox("Error #363628 " & Err.Description & ". Please contact your system manager. " & NumVal)
        End Try


    End Sub

End Class
