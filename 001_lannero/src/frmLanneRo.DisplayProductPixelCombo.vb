' Fills the form's numbered btnPrdFC buttons with the combo items linked to one product.
' DisplayProductPixelCombo first resets every slot. It then reads the linked rows, ordered by seq,
' from one source. Type 1 tries an in-memory DataTable and falls back to a stored procedure over
' ODBC when that table yields no match; any other type runs a parameterised query over OleDb. Each
' matching row's ItmCd is resolved to a name by FindItemNameInfo and written to the button
' numbered by the row's running position. Finally btnMoreProd is enabled from the row count, and
' every slot is passed once more to a clearing helper.
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.Math
Imports System.Data.Odbc
Imports System.Drawing.Printing
Imports NAudio.Wave
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.EventArgs
Imports System.Data
Imports NAudio
Imports System.Web.Script.Serialization
Imports System.Security.Cryptography
Imports System.Drawing
Imports System.Drawing.Design
Imports System.Windows.Forms
Partial Public Class frmLanneRo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' dblProdLnkNo is a string and is compared trimmed and upper-cased against each row's
    ''' PrdLnkNo. pTypeMultiCpny = 1 adds a pCpnyID filter in the DataTable and stored-procedure
    ''' paths; the OleDb path ignores both company arguments. Errors are shown in message boxes and
    ''' never rethrown, so the caller gets no failure signal.
    ''' </summary>
    Public Sub DisplayProductPixelCombo(ByVal dblProdLnkNo As String, ByVal pTypeMultiCpny As Integer _
                                        , ByVal pCpnyID As Integer)
        Dim ObjDataControl As New ClassDataControles
        Dim stSQL As String = ""
        Dim StrSQLDetail As String = ""
        Dim drItem() As DataRow
        Dim strPldItemNameSelect As String = ""
        Dim strPldItemIDSelect As String = ""

        Dim oleDRItem As OleDb.OleDbDataReader
        ' intStart is only a progress marker appended to every error message. The same values (3,
        ' 4, 7) are set at several stages, so the number narrows down where a failure happened but
        ' does not pin it to one spot.
        Dim intStart As Integer = 0
        Dim intCount As Integer
        Dim strButtonName As String
        Dim sqlDRItem As Odbc.OdbcDataReader

        Dim intButton As Integer
        Dim boolComboDefaultSelect As Boolean
        Dim strComboDefaultItemId As String
        intStart = 0

        intStart = 1

        intStart = 2

        Dim intPos As Integer = 0
        intPos = 0

        intStart = 3
        Try

            ' Each slot from 1 to vintTotalProductButtonList is sent empty caption, value and
            ' tooltip strings before any row is read. Later writes only touch slots that receive a
            ' named item.
            For intButton = 1 To vintTotalProductButtonList
                strButtonName = "btnPrdFC" & PADL(intButton.ToString.Trim, "0", 2)
                Try
                    ' The per-button Try swallows its exception, so a failure on one slot does not
                    ' stop the remaining slots from being processed.
                    ObjDataControl.fnDisplayControlsInfoRecursive(Me, strButtonName, _
                   "", "", "", ctrlToolTipPrd, vNewMenuOptionsButtonBackColor, vNewMenuOptionsButtonForeColor)
                Catch ex As Exception

                End Try

                If vstrMenuOptionsButtonBackColor.Trim = "" Then

                Else

                End If
                If vstrMenuOptionsButtonForeColor.Trim = "" Then

                Else

                End If

            Next
            Dim item As ToolStripItem
            For Each item In tstoptPeymentType.Items
                If TypeOf item Is ToolStripButton Then

                    If vstrMenuOptionsButtonBackColor.Trim = "" Then

                    Else

                    End If
                    If vstrMenuOptionsButtonForeColor.Trim = "" Then

                    Else

                    End If
                End If

            Next

            intStart = 6
            intPos = 0
            intCount = 0
            stSQL = ""
            StrSQLDetail = ""
            boolComboDefaultSelect = False
            strComboDefaultItemId = ""
            intStart = 7
            ' This text query, with a positional ? placeholder, is executed only in the OleDb
            ' branch; the DataTable and stored-procedure paths build their own filters.
            stSQL = "select * from dtRtPxCb75805 "


            vboolRestaurantToppingOptionCondiment = False
            StrSQLDetail = " Where PrdLnkNo = ? order by seq"
            stSQL = stSQL & StrSQLDetail

            Try
                intCount = 1
                ' intCount starts at 1 and is shared by whichever path runs. It serves both as the
                ' next button number and as one more than the number of matching rows.
                If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then

                    intStart = 443
                    Dim boolDatatableProceed As Boolean = False
                    Dim intrnw As Integer = 0

                    intStart = 3
                    Try
                        If pTypeMultiCpny = 1 Then
                            ' Single quotes in the link number are doubled so the value stays a
                            ' valid string literal inside the DataTable filter expression. pCpnyID
                            ' is an Integer and is concatenated unquoted. The second argument
                            ' sorts the returned rows by seq, matching the ORDER BY of the SQL
                            ' paths.
                            drItem = dtRtPxCb75805PixelComboItemDef_DT.Select("PrdLnkNo = '" & dblProdLnkNo.Trim.Replace("'", "''") & "' and CpnyID = " & pCpnyID, "seq")
                        Else
                            drItem = dtRtPxCb75805PixelComboItemDef_DT.Select("PrdLnkNo = '" & dblProdLnkNo.Trim.Replace("'", "''") & "'", "seq")
                        End If
                        intStart = 4
                        If Not drItem Is Nothing Then

                            Try

                                For intrnw = 0 To drItem.Length - 1
                                    intStart = 7
                                    ' Each row is checked again against the trimmed, upper-cased
                                    ' link number, the same test the two database paths apply.
                                    ' Only rows passing it advance intPos and intCount. Because
                                    ' `And` is used, both sides are evaluated.
                                    If Not String.IsNullOrEmpty(drItem(intrnw).Item("PrdLnkNo").ToString) And _
                                            (drItem(intrnw).Item("PrdLnkNo").ToString.Trim.ToUpper = dblProdLnkNo.Trim.ToUpper) Then
                                        intStart = 8
                                        intPos = intPos + 1


                                        If Not String.IsNullOrEmpty(drItem(intrnw).Item("ItmCd").ToString) Then

                                            strPldItemIDSelect = drItem(intrnw).Item("ItmCd").ToString.Trim
                                        Else

                                            ' A blank ItmCd becomes "0", so FindItemNameInfo is
                                            ' always called with a non-empty code. If that lookup
                                            ' returns a blank name, the button is not filled.
                                            strPldItemIDSelect = "0"
                                        End If

                                        boolComboDefaultSelect = False

                                        If boolComboDefaultSelect = True Then

                                            strComboDefaultItemId = strPldItemIDSelect
                                        End If
                                        strPldItemNameSelect = FindItemNameInfo(strPldItemIDSelect.Trim)

                                        ' intCount advances for every matching row, even when the
                                        ' name is blank or the slot number exceeds the button
                                        ' count, so gaps are left rather than closed. Example:
                                        ' rows named "Fries", "" and "Cola" fill slots 1 and 3,
                                        ' and slot 2 keeps the empty reset values. A matching row
                                        ' beyond vintTotalProductButtonList writes nothing but
                                        ' still counts toward btnMoreProd.
                                        If intCount <= vintTotalProductButtonList AndAlso strPldItemNameSelect.Trim <> "" Then
                                            strButtonName = "btnPrdFC" & PADL(intCount.ToString.Trim, "0", 2)

                                            Try
                                                ' This path passes ctrlToolTipPrdFC as the tooltip
                                                ' control, while the reset loop and the ODBC and
                                                ' OleDb paths pass ctrlToolTipPrd.
                                                ObjDataControl.fnDisplayControlsInfoRecursive(Me, strButtonName, _
                                              strPldItemNameSelect.Trim, strPldItemIDSelect, _
                                              strPldItemNameSelect.Trim, ctrlToolTipPrdFC, vNewMenuOptionsButtonBackColor, vNewMenuOptionsButtonForeColor)

                                            Catch ex As Exception

                                            End Try

                                        End If

                                        intCount = intCount + 1


                                        ' Set only when at least one cached row matched. Because
                                        ' intCount also moves only on a match, the fallback below
                                        ' always starts with intCount still at 1, so its slot
                                        ' numbering begins at 1.
                                        boolDatatableProceed = True



                                    End If
                                Next
                            Catch ex As Exception

                                MsgBox("Error #825218, " & Err.Description & ". Please contact your system manager. " & intStart)

                            End Try

                        End If
                    Catch ex As Exception
                        MsgBox("Error #515262, " & Err.Description & ". Please contact your system manager. " & intStart)

                    End Try

                    ' The database is queried whenever no cached row matched, including when the
                    ' Select or the row loop failed before the first match.
                    If boolDatatableProceed = False Then


                        If pTypeMultiCpny = 1 Then
                            ' The ODBC call escape runs the stored procedure with positional ?
                            ' markers. The parameters must therefore be added in this order: link
                            ' number first, then the company id for the multi-company variant.
                            StrSQLDetail = "{call spGetItmCatdtRtPxCb75805Src2Cpny(?,?)}"
                        Else
                            StrSQLDetail = "{call spGetItmCatdtRtPxCb75805Src2(?)}"
                        End If

                        Dim SqlCmd As New Odbc.OdbcCommand(StrSQLDetail, sqlConncnConEvviTix)
                        SqlCmd.CommandType = CommandType.StoredProcedure

                        Try

                            ' ODBC binds by position, so the parameter names are only labels. The
                            ' link number is sent as NVarChar of size 20.
                            SqlCmd.Parameters.Add("@PrdLnkNo", Odbc.OdbcType.NVarChar, 20).Value = dblProdLnkNo.Trim
                            If pTypeMultiCpny = 1 Then

                                SqlCmd.Parameters.Add("@cpnyID", Odbc.OdbcType.Int).Value = pCpnyID
                            End If

                        Catch ex As Exception
                            MsgBox("Error #596946 " & Err.Description & ". Please contact your system manager. " & intStart)
                        End Try



                        Try
                            ' Open throws on a connection that is already open, so the shared
                            ' sqlConncnConEvviTix must be closed when this runs. It is closed
                            ' again on both success and failure.
                            sqlConncnConEvviTix.Open()

                            sqlDRItem = SqlCmd.ExecuteReader
                            intStart = 4

                            ' Rows are consumed forward-only in the procedure's returned order,
                            ' with the same match, name lookup and slot logic as the cached path.
                            If sqlDRItem.HasRows Then
                                intStart = 9
                                Do While sqlDRItem.Read()

                                    If Not String.IsNullOrEmpty(sqlDRItem.Item("PrdLnkNo").ToString) And _
                                    (sqlDRItem.Item("PrdLnkNo").ToString.Trim.ToUpper = dblProdLnkNo.Trim.ToUpper) Then
                                        intPos = intPos + 1
                                        intStart = 7


                                        If Not String.IsNullOrEmpty(sqlDRItem.Item("ItmCd").ToString) Then

                                            strPldItemIDSelect = sqlDRItem.Item("ItmCd").ToString.Trim
                                        Else

                                            strPldItemIDSelect = "0"
                                        End If

                                        boolComboDefaultSelect = False

                                        If boolComboDefaultSelect = True Then

                                            strComboDefaultItemId = strPldItemIDSelect
                                        End If
                                        strPldItemNameSelect = FindItemNameInfo(strPldItemIDSelect.Trim)

                                        If intCount <= vintTotalProductButtonList AndAlso strPldItemNameSelect.Trim <> "" Then
                                            strButtonName = "btnPrdFC" & PADL(intCount.ToString.Trim, "0", 2)

                                            Try
                                                ObjDataControl.fnDisplayControlsInfoRecursive(Me, strButtonName, _
                                              strPldItemNameSelect.Trim, strPldItemIDSelect, _
                                              strPldItemNameSelect.Trim, ctrlToolTipPrd, vNewMenuOptionsButtonBackColor, vNewMenuOptionsButtonForeColor)

                                            Catch ex As Exception

                                            End Try

                                        End If

                                        intCount = intCount + 1

                                    End If
                                Loop
                            End If
                            sqlConncnConEvviTix.Close()

                        Catch ex As Exception
                            ' Close does not throw on a connection that is already closed, so this
                            ' line also runs cleanly when the failure came from Open itself.
                            sqlConncnConEvviTix.Close()
                            MsgBox("Error #596947 " & Err.Description & ". Please contact your system manager. " & intStart)
                        End Try


                    End If
                    intStart = 450

                Else
                    Dim strSQL As String
                    strSQL = stSQL

                    Try

                        ' A new OleDb connection is created from gStrConnectionStringDB1 on every
                        ' call and stored in the OledbConnEvviTix1 field. If construction fails,
                        ' the command below is built with whatever that field held before.
                        OledbConnEvviTix1 = New System.Data.OleDb.OleDbConnection(gStrConnectionStringDB1)
                    Catch ex As Exception
                        MsgBox("Error #596948 " & Err.Description & ". Please contact your system manager. " & intStart)
                    End Try
                    Dim OledbCmdLoyPrmSup1 As New System.Data.OleDb.OleDbCommand(strSQL, OledbConnEvviTix1)
                    OledbCmdLoyPrmSup1.CommandType = CommandType.Text
                    ' OleDb binds parameters by position, so this single value fills the one ? in
                    ' the WHERE clause; the given name is not matched against the SQL text.
                    OledbCmdLoyPrmSup1.Parameters.AddWithValue("@PrdLnkNo", dblProdLnkNo.Trim)

                    Try
                        OledbConnEvviTix1.Open()

                        oleDRItem = OledbCmdLoyPrmSup1.ExecuteReader
                        intStart = 4

                        If oleDRItem.HasRows Then
                            intStart = 9
                            Do While oleDRItem.Read()

                                ' Access rows are matched on PrdLnkNo, the same column the
                                ' query filters on, as in the other two paths.
                                If Not String.IsNullOrEmpty(oleDRItem.Item("PrdLnkNo").ToString) And _
                   (oleDRItem.Item("PrdLnkNo").ToString.Trim.ToUpper = dblProdLnkNo.Trim.ToUpper) Then
                                    intPos = intPos + 1
                                    intStart = 7


                                    If Not String.IsNullOrEmpty(oleDRItem.Item("ItmCd").ToString) Then

                                        strPldItemIDSelect = oleDRItem.Item("ItmCd").ToString.Trim
                                    Else

                                        strPldItemIDSelect = "0"
                                    End If

                                    boolComboDefaultSelect = False

                                    If boolComboDefaultSelect = True Then

                                        strComboDefaultItemId = strPldItemIDSelect
                                    End If
                                    strPldItemNameSelect = FindItemNameInfo(strPldItemIDSelect.Trim)

                                    If intCount <= vintTotalProductButtonList AndAlso strPldItemNameSelect.Trim <> "" Then
                                        strButtonName = "btnPrdFC" & PADL(intCount.ToString.Trim, "0", 2)

                                        Try
                                            ObjDataControl.fnDisplayControlsInfoRecursive(Me, strButtonName, _
                                          strPldItemNameSelect.Trim, strPldItemIDSelect, _
                                          strPldItemNameSelect.Trim, ctrlToolTipPrd, vNewMenuOptionsButtonBackColor, vNewMenuOptionsButtonForeColor)

                                        Catch ex As Exception

                                        End Try

                                    End If

                                    intCount = intCount + 1

                                End If
                            Loop
                        End If
                        ' On success the connection is closed before the reader; on failure only
                        ' the connection is closed.
                        OledbConnEvviTix1.Close()
                        oleDRItem.Close()
                    Catch ex As Exception
                        OledbConnEvviTix1.Close()

                        MsgBox("Error #596949 " & Err.Description & ". Please contact your system manager. " & intStart)
                    End Try
                End If


            Catch ex As Exception

                MsgBox("Error #596950 " & Err.Description & ". Please contact your system manager. " & intStart)


            End Try

            ' intCount starts at 1, so this is true from 31 matching rows (31 rows give 32).
            ' The test does not depend on vintTotalProductButtonList.
            If intCount - 1 > 30 Then
                btnMoreProd.Enabled = True
            Else
                btnMoreProd.Enabled = False
            End If

            ' This runs after all sources are read, so fnClearButtonsControlsEmptyInfoRecursive
            ' receives every slot in its final state, whether filled or still holding the empty
            ' reset values.
            For intButton = 1 To vintTotalProductButtonList
                strButtonName = "btnPrdFC" & PADL(intButton.ToString.Trim, "0", 2)
                Try
                    ObjDataControl.fnClearButtonsControlsEmptyInfoRecursive(Me, strButtonName)
                Catch ex As Exception
                    MsgBox("Error #596951 " & Err.Description & ". Please contact your system manager. " & intStart)
                End Try
            Next

            If boolComboDefaultSelect = True Then
                mvboolComboProductDefaultSelect = True
                mvstrComboProductItemIdDefaultSelect = strComboDefaultItemId.Trim
            End If


        Catch ex As Exception

            MsgBox("Error #596952 " & Err.Description & ". Please contact your system manager. " & intStart)

        End Try

    End Sub

End Class
