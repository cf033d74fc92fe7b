' Fills the form's numbered product buttons (names built from "btnPrdFC" and a padded index) with
' the items whose MdId equals a given value, optionally limited to one company. Each button is
' first passed to fnDisplayControlsInfoRecursiveImg with empty arguments. Rows are then read from
' one of two places. When the database type flag is 1, they come from the in-memory DataTable
' dtRtModf75105ModProdList_DT, with an ODBC stored procedure used only if that table yields no
' match. Otherwise they come from an OLE DB text query. Each matching row takes the next slot
' number, and its item code and label go to that button through fnDisplayControlsInfoRecursive.
' Finally btnMoreProd is enabled from the row count, and every button is passed to
' fnClearButtonsControlsEmptyInfoRecursive.
Imports System
Imports System.Drawing
Imports System.Security.Cryptography

Imports System.Data
Imports System.Data.SqlTypes

Imports System.Net.Mail

Imports MySql.Data
Imports MySql.Data.MySqlClient
Imports AxVAXSIPUSERAGENTOCXLib

Imports System.Resources
Imports System.ComponentModel


Imports System.Net.Sockets

Partial Public Class frmLanneRo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' pbmShiftOrdrPgeMod is matched against the MdId column. pTypeMultiCpny = 1 adds a CpnyID =
    ''' pCpnyID condition on every route. Errors are shown as message boxes and never rethrown, so
    ''' callers get no failure signal.
    ''' </summary>
    Public Sub DisplayProductPixelFeatureCode(ByVal pbmShiftOrdrPgeMod As String, ByVal pTypeMultiCpny As Integer, ByVal pCpnyID As Integer)

        ' One helper instance serves every button call in this method, so all control lookups go
        ' through the same ClassDataControles object.
        Dim mclsClassDataControles As New ClassDataControles

        Dim strSQL As String = ""
        Dim strSQLExt2 As String = ""

        Dim vstrButtonControlName As String
        Dim vstrItemLngnm As String = ""
        Dim strItmId As String = ""

        ' vintpos is only a progress marker appended to each error message. The same value is
        ' reused in several places, so it identifies a rough region rather than a unique step.
        Dim vintpos As Integer = 0

        vintpos = 0
        vintpos = 1
        vintpos = 2

        Dim i As Integer = 0

        i = 0

        vintpos = 3
        Try

            Dim vintTotalProductButtonListTMP As Integer


            vintTotalProductButtonListTMP = vintTotalProductButtonList
            ' The first pass runs before any item is known. It sends each button in
            ' 1..vintTotalProductButtonList to the Img variant with empty text, id and tooltip and
            ' Nothing as the last argument.
            For i = 1 To vintTotalProductButtonListTMP

                vstrButtonControlName = "btnPrdFC" & Modgrl.PADL(i.ToString.Trim, "0", 2)
                ' A failure on one button is swallowed so the remaining buttons are still
                ' processed.
                Try
                    mclsClassDataControles.fnDisplayControlsInfoRecursiveImg(Me, vstrButtonControlName, "", "", "", ctrlToolTipPrd, vNewMenuOptionsButtonBackColor, vNewMenuOptionsButtonForeColor, Nothing)

                Catch ex As Exception
                End Try
                If vstrMenuOptionsButtonBackColor.Trim <> "" And vstrMenuOptionsButtonForeColor.Trim <> "" Then
                End If
            Next


            For Each ItemToolStrip As ToolStripItem In Me.tstoptPeymentType.Items
                If TypeOf ItemToolStrip Is ToolStripButton Then
                    If vstrMenuOptionsButtonBackColor.Trim <> "" And vstrMenuOptionsButtonForeColor.Trim <> "" Then
                    End If
                End If
            Next

            '----
            vintpos = 6

            Dim intQty As Integer = 0
            Dim intCnt As Integer = 0
            Dim strSQLs As String = ""
            Dim strSQLRstrnts As String = ""


            Dim vstrItmcdWhere As String
            Dim vboolComboDfltSelect As Boolean

            vstrItmcdWhere = ""
            vboolComboDfltSelect = False

            ' The flag is reset on every call and only set again on the ODBC stored-procedure
            ' route. After this method it is True only when the in-memory table had no match and
            ' the procedure returned rows.
            vboolRestaurantToppingOptionCondiment = False
            ' The "?" placeholders are positional and are used only by the Access query below.
            strSQLRstrnts = " Where MdId = ? order by id"
            ' The multi-company form needs two parameters, supplied in the order MdId, then
            ' CpnyID.
            If pTypeMultiCpny = 1 Then strSQLRstrnts = " Where MdId = ? and CpnyID = ? order by id"

            vintpos = 7
            Dim mstrSQLs As String = "select * from dtRtModf75105 "
            strSQLRstrnts = mstrSQLs & strSQLRstrnts

            Try
                ' intQty is the next button slot to fill. Starting at 1 lines it up with the
                ' 1-based button names.
                intQty = 1
                ' A value of 1 selects the DataTable-then-stored-procedure route. Any other value
                ' selects the OLE DB route in the Else branch.
                If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
                    vintpos = 443

                    Dim boolProdFounded As Boolean = False

                    Dim i1 As Integer = 0

                    vintpos = 3
                    Try

                        Dim rowsModDesc2 As DataRow()
                        If pTypeMultiCpny = 1 Then
                            ' Doubling apostrophes keeps the DataTable filter expression valid
                            ' when MdId contains a quote, e.g. O'K becomes 'O''K'. The second
                            ' argument sorts the matches by id, so buttons follow id order.
                            rowsModDesc2 = dtRtModf75105ModProdList_DT.Select("MdId = '" & pbmShiftOrdrPgeMod.Trim.Replace("'", "''") & "' and CpnyID = " & pCpnyID, "id")
                        Else
                            rowsModDesc2 = dtRtModf75105ModProdList_DT.Select("MdId = '" & pbmShiftOrdrPgeMod.Trim.Replace("'", "''") & "'", "id")
                        End If

                        vintpos = 4
                        If Not rowsModDesc2 Is Nothing Then

                            Try
                                For i1 = 0 To rowsModDesc2.Length - 1
                                    vintpos = 7
                                    ' The trimmed, upper-cased MdId of the row is compared again
                                    ' with the trimmed, upper-cased parameter. Only rows equal
                                    ' under that rule take a slot. Because And evaluates both
                                    ' sides, the ToString calls run even for empty values, which
                                    ' for DBNull produce an empty string.
                                    If Not String.IsNullOrEmpty(rowsModDesc2(i1).Item("MdId").ToString()) And rowsModDesc2(i1).Item("MdId").ToString.Trim.ToUpper = pbmShiftOrdrPgeMod.Trim.ToUpper Then

                                        vintpos = 8
                                        intCnt = intCnt + 1

                                        ' A missing item code is sent to the button as "0" rather
                                        ' than as an empty string.
                                        If Not String.IsNullOrEmpty(rowsModDesc2(i1).Item("ItmCd").ToString()) Then
                                            strItmId = rowsModDesc2(i1).Item("ItmCd").ToString.Trim
                                        Else
                                            strItmId = "0"
                                        End If

                                        vboolComboDfltSelect = False


                                        If vboolComboDfltSelect = True Then
                                            vstrItmcdWhere = strItmId
                                        End If

                                        If Not String.IsNullOrEmpty(rowsModDesc2(i1).Item("Itmlngnm").ToString()) Then
                                            ' The label prefers the long name and falls back to
                                            ' the short name, trimmed and cut to 40 characters. A
                                            ' 55-character name shows its first 40; a name of 40
                                            ' or fewer characters is kept whole.
                                            vstrItemLngnm = Microsoft.VisualBasic.Left(rowsModDesc2(i1).Item("Itmlngnm").ToString.Trim, 40)
                                        Else
                                            If Not String.IsNullOrEmpty(rowsModDesc2(i1).Item("ItmSHnm").ToString()) Then
                                                vstrItemLngnm = Microsoft.VisualBasic.Left(rowsModDesc2(i1).Item("ItmSHnm").ToString.Trim, 40)
                                            Else
                                                vstrItemLngnm = ""
                                            End If
                                        End If


                                        ' Only the first vintTotalProductButtonList slots are
                                        ' written. Further matches still advance intQty, which is
                                        ' what later drives btnMoreProd.
                                        If intQty <= vintTotalProductButtonList Then
                                            If vstrItemLngnm.Trim <> "" Then
                                                vstrButtonControlName = "btnPrdFC" & Modgrl.PADL(intQty.ToString.Trim, "0", 2)
                                                Try
                                                    mclsClassDataControles.fnDisplayControlsInfoRecursive(Me, vstrButtonControlName, vstrItemLngnm.Trim, strItmId, vstrItemLngnm.Trim, ctrlToolTipPrd, vNewMenuOptionsButtonBackColor, vNewMenuOptionsButtonForeColor)
                                                Catch ex As Exception
                                                End Try
                                            End If
                                        End If
                                        ' The slot advances for every matching row, even one with
                                        ' no name. For rows named A, blank and C, A goes to slot 1
                                        ' and slot 2 is left untouched. C goes to slot 3, and
                                        ' intQty ends at 4.
                                        intQty = intQty + 1

                                        ' Set by any matching row, named or not, so the
                                        ' stored-procedure fallback below runs only when the table
                                        ' had zero matches.
                                        boolProdFounded = True

                                    End If
                                Next
                            Catch ex As Exception
                                ' Errors inside the row loop stop the remaining rows but not the
                                ' fallback check or the final button passes.
                                MsgBox("Error #825218, " & Err.Description & ". Please contact your system manager. " & CStr(vintpos))
                            End Try
                        End If
                    Catch ex As Exception
                        MsgBox("Error #515262, " & Err.Description & ". Please contact your system manager. " & CStr(vintpos))
                    End Try

                    ' Because nothing matched, intQty is still 1 here, so the procedure's rows
                    ' fill the buttons from slot 1.
                    If Not boolProdFounded Then


                        If pTypeMultiCpny = 1 Then
                            ' ODBC call escape syntax binds by position. The "?" count must match
                            ' the parameters added below, which follow the same two-form rule as
                            ' pTypeMultiCpny.
                            strSQLs = "{call spGetSQLSpdtRtModf75105srcExt2Cpny(?,?)}"
                        Else
                            strSQLs = "{call spGetSQLSpdtRtModf75105srcExt2(?)}"
                        End If

                        Dim sqlComm As New Odbc.OdbcCommand(strSQLs, ModuloConexion.sqlConncnConEvviTix)
                        sqlComm.CommandType = CommandType.StoredProcedure

                        Try
                            ' The parameter is declared as NVarChar with size 20 and is added
                            ' first, matching the first "?".
                            sqlComm.Parameters.Add("@MdId", Odbc.OdbcType.NVarChar, 20).Value = pbmShiftOrdrPgeMod.Trim
                            If pTypeMultiCpny = 1 Then
                                sqlComm.Parameters.Add("@cpnyID", Odbc.OdbcType.Int).Value = pCpnyID
                            End If
                        Catch ex As Exception
                            MsgBox("Error #596946 " & Err.Description & ". Please contact your system manager. " & CStr(vintpos))
                        End Try

                        Dim sqlrecordRecentTrans As Odbc.OdbcDataReader
                        Try
                            ' The connection lives in ModuloConexion and is shared with other
                            ' code. It is opened here and closed on both the success and the error
                            ' path below.
                            ModuloConexion.sqlConncnConEvviTix.Open()
                            sqlrecordRecentTrans = sqlComm.ExecuteReader

                            vintpos = 4
                            If sqlrecordRecentTrans.HasRows = True Then
                                vintpos = 9

                                ' The flag is raised as soon as the procedure returns any row,
                                ' before checking whether any row's MdId actually matches.
                                vboolRestaurantToppingOptionCondiment = True

                                While (sqlrecordRecentTrans.Read = True)

                                    ' The same MdId check, item-code default, label fallback and
                                    ' slot rules as the DataTable loop apply to each procedure
                                    ' row.
                                    If Not String.IsNullOrEmpty(sqlrecordRecentTrans.Item("MdId").ToString()) And sqlrecordRecentTrans.Item("MdId").ToString.Trim.ToUpper = pbmShiftOrdrPgeMod.Trim.ToUpper Then

                                        intCnt = intCnt + 1

                                        vintpos = 7
                                        If Not String.IsNullOrEmpty(sqlrecordRecentTrans.Item("ItmCd").ToString()) Then
                                            strItmId = sqlrecordRecentTrans.Item("ItmCd").ToString.Trim
                                        Else
                                            strItmId = "0"
                                        End If

                                        vboolComboDfltSelect = False


                                        If vboolComboDfltSelect = True Then
                                            vstrItmcdWhere = strItmId
                                        End If

                                        If Not String.IsNullOrEmpty(sqlrecordRecentTrans.Item("Itmlngnm").ToString()) Then
                                            vstrItemLngnm = Microsoft.VisualBasic.Left(sqlrecordRecentTrans.Item("Itmlngnm").ToString.Trim, 40)
                                        Else
                                            If Not String.IsNullOrEmpty(sqlrecordRecentTrans.Item("ItmSHnm").ToString()) Then
                                                vstrItemLngnm = Microsoft.VisualBasic.Left(sqlrecordRecentTrans.Item("ItmSHnm").ToString.Trim, 40)
                                            Else
                                                vstrItemLngnm = ""
                                            End If
                                        End If

                                        If intQty <= vintTotalProductButtonList Then
                                            If vstrItemLngnm.Trim <> "" Then
                                                vstrButtonControlName = "btnPrdFC" & Modgrl.PADL(intQty.ToString.Trim, "0", 2)
                                                Try
                                                    mclsClassDataControles.fnDisplayControlsInfoRecursive(Me, vstrButtonControlName, vstrItemLngnm.Trim, strItmId, vstrItemLngnm.Trim, ctrlToolTipPrd, vNewMenuOptionsButtonBackColor, vNewMenuOptionsButtonForeColor)
                                                Catch ex As Exception
                                                End Try
                                            End If

                                        End If

                                        ' The slot counter continues across all matching procedure
                                        ' rows, including those past the last button.
                                        intQty = intQty + 1

                                    End If

                                End While
                            End If

                            ModuloConexion.sqlConncnConEvviTix.Close()
                        Catch ex As Exception
                            ' Closing in the handler keeps the shared connection from being left
                            ' open after a failed execute or read.
                            ModuloConexion.sqlConncnConEvviTix.Close()
                            MsgBox("Error #596947 " & Err.Description & ". Please contact your system manager. " & CStr(vintpos))
                        End Try

                    End If


                    ' Marks the end of the DataTable/procedure route for any error raised after
                    ' this point.
                    vintpos = 450

                Else
                    ' Access path: a plain text query against the table, filtered by company
                    ' when pTypeMultiCpny is 1.
                    strSQL = strSQLRstrnts

                    Try
                        ' A new OleDbConnection object is assigned to the shared ModuloConexion
                        ' field on each call, built from gStrConnectionStringDB1.
                        ModuloConexion.OledbConnEvviTix1 = New Data.OleDb.OleDbConnection(gStrConnectionStringDB1)
                    Catch ex As Exception
                        MsgBox("Error #596948 " & Err.Description & ". Please contact your system manager. " & CStr(vintpos))
                    End Try

                    Dim sqlComm3 As New Data.OleDb.OleDbCommand(strSQL, ModuloConexion.OledbConnEvviTix1)
                    sqlComm3.CommandType = CommandType.Text
                    ' OLE DB ignores the parameter name. The values bind to the "?" marks in the
                    ' query by position.
                    sqlComm3.Parameters.AddWithValue("@MdId", pbmShiftOrdrPgeMod.Trim)
                    ' CpnyID must be added after MdId because the query's second "?" is the
                    ' company condition.
                    If pTypeMultiCpny = 1 Then sqlComm3.Parameters.AddWithValue("@CpnyID", pCpnyID)


                    Dim sqlrecordRecentTrans3 As Data.OleDb.OleDbDataReader

                    Try
                        ModuloConexion.OledbConnEvviTix1.Open()
                        ' The query's order by id makes the buttons follow id order, as on the
                        ' other route.
                        sqlrecordRecentTrans3 = sqlComm3.ExecuteReader

                        vintpos = 4
                        If sqlrecordRecentTrans3.HasRows = True Then
                            vintpos = 9

                            While (sqlrecordRecentTrans3.Read = True)

                                ' Rows are filtered again by trimmed, case-insensitive MdId
                                ' equality, as on the other routes.
                                If Not String.IsNullOrEmpty(sqlrecordRecentTrans3.Item("MdId").ToString()) And sqlrecordRecentTrans3.Item("MdId").ToString.Trim.ToUpper = pbmShiftOrdrPgeMod.Trim.ToUpper Then

                                    intCnt = intCnt + 1

                                    vintpos = 7


                                    If Not String.IsNullOrEmpty(sqlrecordRecentTrans3.Item("ItmCd").ToString()) Then
                                        strItmId = sqlrecordRecentTrans3.Item("ItmCd").ToString.Trim
                                    Else
                                        strItmId = "0"
                                    End If

                                    vboolComboDfltSelect = False


                                    If vboolComboDfltSelect = True Then
                                        vstrItmcdWhere = strItmId
                                    End If


                                    If Not String.IsNullOrEmpty(sqlrecordRecentTrans3.Item("Itmlngnm").ToString()) Then
                                        vstrItemLngnm = Microsoft.VisualBasic.Left(sqlrecordRecentTrans3.Item("Itmlngnm").ToString.Trim, 40)
                                    Else
                                        If Not String.IsNullOrEmpty(sqlrecordRecentTrans3.Item("ItmSHnm").ToString()) Then
                                            vstrItemLngnm = Microsoft.VisualBasic.Left(sqlrecordRecentTrans3.Item("ItmSHnm").ToString.Trim, 40)
                                        Else
                                            vstrItemLngnm = ""
                                        End If
                                    End If

                                    If intQty <= vintTotalProductButtonList Then
                                        If vstrItemLngnm.Trim <> "" Then
                                            vstrButtonControlName = "btnPrdFC" & Modgrl.PADL(intQty.ToString.Trim, "0", 2)
                                            Try
                                                mclsClassDataControles.fnDisplayControlsInfoRecursive(Me, vstrButtonControlName, vstrItemLngnm.Trim, strItmId, vstrItemLngnm.Trim, ctrlToolTipPrd, vNewMenuOptionsButtonBackColor, vNewMenuOptionsButtonForeColor)
                                            Catch ex As Exception
                                            End Try
                                        End If

                                    End If

                                    ' The slot counter advances for each matching row whether or
                                    ' not it had a label.
                                    intQty = intQty + 1

                                End If

                            End While

                        End If

                        ' On success both the connection and the reader are closed. The error
                        ' handler closes only the connection.
                        ModuloConexion.OledbConnEvviTix1.Close()
                        sqlrecordRecentTrans3.Close()
                    Catch ex As Exception
                        ModuloConexion.OledbConnEvviTix1.Close()
                        MsgBox("Error #596949 " & Err.Description & ". Please contact your system manager. " & CStr(vintpos))
                    End Try

                End If


            Catch ex As Exception
                ' Catches failures from either route that were not handled by the inner blocks, so
                ' the final button passes below still run.
                MsgBox("Error #596950 " & Err.Description & ". Please contact your system manager. " & CStr(vintpos))
            End Try

            ' intQty starts at 1 and is one past the number of matching items. The button is
            ' enabled only when there are more than 30 items.
            Me.btnMoreProd.Enabled = (intQty - 1 > 30)

            ' This pass runs after filling, so it sees each button's final state, including slots
            ' that were skipped for blank names or lay beyond the matched rows.
            For i = 1 To vintTotalProductButtonList
                vstrButtonControlName = "btnPrdFC" & Modgrl.PADL(i.ToString.Trim, "0", 2)
                Try
                    mclsClassDataControles.fnClearButtonsControlsEmptyInfoRecursive(Me, vstrButtonControlName)
                Catch ex As Exception
                    MsgBox("Error #596951 " & Err.Description & ". Please contact your system manager. " & CStr(vintpos))
                End Try

            Next

            If vboolComboDfltSelect = True Then
                mvboolComboProductDefaultSelect = True
                mvstrComboProductItemIdDefaultSelect = vstrItmcdWhere.Trim
            End If


        Catch ex As Exception
            ' The outermost handler covers the first button pass and anything else not caught
            ' above, reporting the last vintpos reached.
            MsgBox("Error #596952 " & Err.Description & ". Please contact your system manager. " & CStr(vintpos))
        End Try

    End Sub


End Class
