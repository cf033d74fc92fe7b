' Loads the product offers for one menu group and key option into five parallel form-level arrays:
' item code, description, image path, menu group and key option. It also sets a count and resets
' an index. The working database type picks the route: value 1 reads an in-memory DataTable first
' and falls back to ODBC stored procedures, while any other value runs parameterised OleDb text
' queries built from gStrConnectionStringDB1. Each route finds a row count, returns early when it
' is zero, resizes the arrays to 0..count, then fills them in sort order. Errors show message
' boxes carrying the Errsec step marker, and no handler rethrows.
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Data.Odbc
Imports System.IO.Ports
Imports System.IO.IsolatedStorage
Imports System.Xml.Serialization


Partial Public Class frmLanneRo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' dlbMenuGroup and dlvGroupOptions are matched against grp and KeyOpt. A non-blank
    ''' dlvGroupSizeCategory adds a size filter that also accepts 'All Levels'. pTypeMultiCpny = 1
    ''' adds CpnyID = pCpnyID on the cached-table and stored-procedure routes only; the OleDb text
    ''' queries never filter by company.
    ''' </summary>
    Public Sub ShowProductMenuOptionsOffers(ByVal dlbMenuGroup As String, ByVal dlvGroupOptions As String, ByVal dlvGroupSizeCategory As String, ByVal pTypeMultiCpny As Integer, ByVal pCpnyID As Integer)
        Dim classMySQLstr As New ClassDataControles
        Dim strSQL As String = ""
        Dim strSQLFields As String
        Dim strSQLGet As String = ""
        Dim strSQLGetAll As String = ""
        Dim strSQLGetR As String = ""
        ' The ODBC reader serves the stored-procedure queries and the OleDb reader the text
        ' queries; each is reassigned for every query it reads.
        Dim dbReader As OdbcDataReader
        Dim dbReader1 As OleDbDataReader
        Dim vstrItemDescription As String = ""
        Dim vstrItemCode As String = ""
        ' vintJump is the next array slot to write, while NumfRecordsIN counts every row whose
        ' KeyOpt matched, whether or not it was stored.
        Dim vintJump As Integer = 0
        Dim NumfRecordsIN As Integer = 0
        Dim AOffer$ = ""
        Dim AOffer2$ = ""
        ' rowCount holds the result of the count step and becomes the upper bound of every offer
        ' array.
        Dim rowCount As Long = 0
        ' Errsec is overwritten as the work proceeds and appended to every error message, so a
        ' message shows the last step reached. The same value recurs at several points (7, 13 and
        ' 15 among them), so it narrows the failure to a region rather than one line.
        Dim Errsec As Integer = 0
        Dim strSQLWhere$ = ""
        ' booWhereSize records whether the OleDb WHERE text holds a third placeholder, so the
        ' OleDb commands add the sze parameter exactly when that placeholder exists.
        Dim booWhereSize As Boolean = False
        Dim strSQLGrpOrder$ = ""
        Dim strSQL_Table$ = ""
        Dim strSQLR_Table As String = ""
        Dim LengArr As Long = 0
        Dim vintcptarray As Integer = 0

        Errsec = 5
        strSQL_Table = "select * from dtRtLitm75101 "
        strSQLR_Table = "select count(*) from dtRtLitm75101 "

        ' The WHERE text built here feeds only the OleDb route, taken when the database type is
        ' not 1. Interface 2 never filters by size; other interfaces add the size condition
        ' whenever a size is given. The boolean literal follows the database type flag: 0 writes
        ' True, any other value writes 1.
        If m_gvintPOSOnlineInterfaceInUse = 2 Then
            If m_gvintWorkingDatabaseType_SQLServer_Access = 0 Then
                strSQLWhere = " Where grp = ? and KeyOpt = ? and shincld = True  "
            Else
                strSQLWhere = " Where grp = ? and KeyOpt = ? and shincld = 1  "
            End If
        Else
            If Not (dlvGroupSizeCategory.Trim = "") Then
                booWhereSize = True
                If m_gvintWorkingDatabaseType_SQLServer_Access = 0 Then
                    strSQLWhere = " Where grp = ? and KeyOpt = ? and ( sze = ? or sze = 'All Levels' ) and shincld = True  "
                Else
                    strSQLWhere = " Where grp = ? and KeyOpt = ? and ( sze = ? or sze = 'All Levels' ) and shincld = 1  "
                End If
            Else
                If m_gvintWorkingDatabaseType_SQLServer_Access = 0 Then
                    strSQLWhere = " Where grp = ? and KeyOpt = ? and shincld = True  "
                Else
                    strSQLWhere = " Where grp = ? and KeyOpt = ? and shincld = 1  "
                End If
            End If
        End If

        Errsec = 6
        ' The sort column follows the interface: 1 sorts by ItmDs, 2 by ItmDscht, any other by
        ' ItmDsSH, each after grp. The same choice is repeated for the DataTable sort and the
        ' @tblOrder parameter, so every route returns rows in the same order.
        If m_gvintPOSOnlineInterfaceInUse = 1 Then
            strSQLGrpOrder = " order by grp,ItmDs"
        ElseIf m_gvintPOSOnlineInterfaceInUse = 2 Then
            strSQLGrpOrder = " order by grp,ItmDscht"
        Else
            strSQLGrpOrder = " order by grp,ItmDsSH"
        End If

        ' Example: interface 1, size "L" and database type 0 give the WHERE with grp, KeyOpt and
        ' the sze-or-'All Levels' condition plus shincld = True, followed by " order by
        ' grp,ItmDs". The count text on the next line reuses the same WHERE with no ORDER BY.
        strSQLGetAll = strSQL_Table & strSQLWhere & strSQLGrpOrder
        strSQLGetR = strSQLR_Table & strSQLWhere
        Errsec = 7
        ' Each inner block catches its own failures, shows a message and carries on; this outer
        ' block only catches what escapes them.
        Try

            ' The cached-table pass starts writing at slot 0. The stored-procedure and
            ' local-database passes also reset this to 0 and fill slots 0 to rowCount-1.
            vintJump = 0
            ' Database type 1 takes the cached-table route with its stored-procedure fallback; any
            ' other value goes to the OleDb route in the Else branch.
            If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
                Errsec = 7
                Dim booFound As Boolean = False
                Dim dtRtLitm75101DVFlt As DataView
                Dim dtRtLitm75101DVRowsFiltered() As DataRow
                Dim strDefidtRtLitm75101IQRFiltered As String = ""
                Dim intdtRtLitm75101Cnt As Integer = 0
                Dim intdtRtLitm75101 As Integer = 0

                Errsec = 3

                Try

                    ' This is a DataTable.Select expression, not SQL, so values are embedded as
                    ' quoted literals. Doubling each apostrophe keeps a group such as Kid's Menu
                    ' inside its literal as Kid''s Menu. Unlike the OleDb route, the size
                    ' condition here applies only when the interface is 1.
                    If pTypeMultiCpny = 1 Then
                        If Not (dlvGroupSizeCategory.Trim = "") And m_gvintPOSOnlineInterfaceInUse = 1 Then
                            strDefidtRtLitm75101IQRFiltered = "grp = '" & dlbMenuGroup.Trim.Replace("'", "''") & "' and KeyOpt = '" & dlvGroupOptions.Trim.Replace("'", "''") & "' and ( sze = '" & dlvGroupSizeCategory.Trim.Replace("'", "''") & "' or sze = 'All Levels' ) and shincld = 1  and CpnyID = " & pCpnyID
                        Else
                            strDefidtRtLitm75101IQRFiltered = "grp = '" & dlbMenuGroup.Trim.Replace("'", "''") & "' and KeyOpt = '" & dlvGroupOptions.Trim.Replace("'", "''") & "' and shincld = 1  and CpnyID = " & pCpnyID
                        End If
                    Else
                        If Not (dlvGroupSizeCategory.Trim = "") And m_gvintPOSOnlineInterfaceInUse = 1 Then
                            strDefidtRtLitm75101IQRFiltered = "grp = '" & dlbMenuGroup.Trim.Replace("'", "''") & "' and KeyOpt = '" & dlvGroupOptions.Trim.Replace("'", "''") & "' and ( sze = '" & dlvGroupSizeCategory.Trim.Replace("'", "''") & "' or sze = 'All Levels' ) and shincld = 1 "
                        Else
                            strDefidtRtLitm75101IQRFiltered = "grp = '" & dlbMenuGroup.Trim.Replace("'", "''") & "' and KeyOpt = '" & dlvGroupOptions.Trim.Replace("'", "''") & "' and shincld = 1 "
                        End If
                    End If

                    ' This first Select is used only for counting, so it passes no sort order.
                    dtRtLitm75101DVRowsFiltered = dtRtLitm75101Products_DT.Select(strDefidtRtLitm75101IQRFiltered)

                    Errsec = 4
                    If Not (dtRtLitm75101DVRowsFiltered Is Nothing) Then
                        Try
                            ' Only rows with a non-empty grp are counted; a DBNull grp prints as
                            ' an empty string and is skipped. For example, three filtered rows,
                            ' one with a null grp, give intdtRtLitm75101Cnt 2 and booFound True.
                            For intdtRtLitm75101 = 0 To dtRtLitm75101DVRowsFiltered.Length - 1
                                vintcptarray = intdtRtLitm75101
                                Errsec = 7
                                If Not String.IsNullOrEmpty(dtRtLitm75101DVRowsFiltered(intdtRtLitm75101)("grp").ToString) Then
                                    Errsec = 8
                                    intdtRtLitm75101Cnt = intdtRtLitm75101Cnt + 1
                                    booFound = True
                                End If
                            Next intdtRtLitm75101
                        Catch exc As Exception
                            MsgBox("Error #745218, " & Err.Description & ". Please contact your system manager. " & Errsec)
                        End Try
                    End If
                Catch ex As Exception
                    MsgBox("Error #515256, " & Err.Description & ". Please contact your system manager. " & Errsec)
                End Try

                ' When no counted row exists, rowCount stays 0 here, and the stored-procedure
                ' count below decides the total.
                If booFound Then
                    rowCount = intdtRtLitm75101Cnt
                End If

                ' Fallback used only when the cached table gave no row with a grp. The
                ' three-parameter procedures are chosen only when a size is given and the
                ' interface is 1.
                If Not booFound Then
                    If pTypeMultiCpny = 1 Then
                        If Not (dlvGroupSizeCategory.Trim = "") And m_gvintPOSOnlineInterfaceInUse = 1 Then
                            strSQL = "{call spGetSQLTablesDetailFields3ParamShIncldCntCpny (?,?,?,?,?,?,?,?,?)}"
                        Else
                            strSQL = "{call spGetSQLTablesDetailFields2ParamShincldCntCpny (?,?,?,?,?,?,?)}"
                        End If
                    Else
                        If Not (dlvGroupSizeCategory.Trim = "") And m_gvintPOSOnlineInterfaceInUse = 1 Then
                            strSQL = "{call spGetSQLTablesDetailFields3ParamShIncldCnt (?,?,?,?,?,?,?,?)}"
                        Else
                            strSQL = "{call spGetSQLTablesDetailFields2ParamShincldCnt (?,?,?,?,?,?)}"
                        End If
                    End If
                    ' The count runs on sqlConncnConEvviTix5_4, while the row fetch below uses
                    ' sqlConncnConEvviTix. Each connection is opened and closed inside its own
                    ' block.
                    Dim sqlcmd As New OdbcCommand(strSQL, sqlConncnConEvviTix5_4)
                    ' ODBC binds the procedure's ? markers by position, so the Add calls below
                    ' must follow marker order. That order is table, select list, two field/value
                    ' pairs, the optional size pair, then the company ID. This gives 6 markers for
                    ' the plain call, 7 with company, 8 with size and 9 with both.
                    sqlcmd.CommandType = CommandType.StoredProcedure

                    Try
                        Errsec = 13
                        ' Table and column names are passed as values, and "count(*)" as the
                        ' select list, so the procedure returns one count column that is read by
                        ' ordinal below.
                        sqlcmd.Parameters.Add("@tblName", OdbcType.NVarChar, 30).Value = "dtRtLitm75101"
                        sqlcmd.Parameters.Add("@tblFieldSelect", OdbcType.NVarChar, 254).Value = "count(*)"
                        sqlcmd.Parameters.Add("@tblFieldWhere1", OdbcType.NVarChar, 80).Value = "grp"
                        sqlcmd.Parameters.Add("@tblValueWhere1", OdbcType.NVarChar, 80).Value = dlbMenuGroup.Trim
                        sqlcmd.Parameters.Add("@tblFieldWhere2", OdbcType.NVarChar, 80).Value = "KeyOpt"
                        sqlcmd.Parameters.Add("@tblValueWhere2", OdbcType.NVarChar, 80).Value = dlvGroupOptions.Trim
                        Errsec = 15
                        ' This uses the same condition as the procedure choice above, so the size
                        ' pair is added exactly when a three-parameter procedure was chosen.
                        If Not (Trim(dlvGroupSizeCategory) = "") And m_gvintPOSOnlineInterfaceInUse = 1 Then
                            sqlcmd.Parameters.Add("@tblFieldWhere3", OdbcType.NVarChar, 80).Value = "sze"
                            sqlcmd.Parameters.Add("@tblValueWhere3", OdbcType.NVarChar, 80).Value = dlvGroupSizeCategory.Trim
                        End If

                        Errsec = 16

                        ' The company parameter goes last, matching the Cpny procedures chosen
                        ' when pTypeMultiCpny is 1.
                        If pTypeMultiCpny = 1 Then
                            sqlcmd.Parameters.Add("@cpnyID", OdbcType.Int).Value = pCpnyID
                        End If

                    Catch ex As Exception
                        MsgBox("Error #3347201 " & Err.Description & ". Please contact your system manager." & Errsec)
                    End Try
                    Try
                        ' The connection is opened only for this read and is closed on both the
                        ' success path and the error path.
                        sqlConncnConEvviTix5_4.Open()
                        dbReader = sqlcmd.ExecuteReader

                        Errsec = 18
                        If dbReader.HasRows Then
                            Errsec = 19
                            While dbReader.Read
                                Errsec = 20
                                If Not String.IsNullOrEmpty(dbReader(0).ToString) Then
                                    Errsec = 21
                                    ' The first column's text is converted to the Long rowCount,
                                    ' and with several result rows the last one wins. A value that
                                    ' cannot convert lands in the catch, leaving rowCount at 0.
                                    rowCount = dbReader(0).ToString()
                                End If
                            End While
                        End If
                        sqlConncnConEvviTix5_4.Close()
                    Catch ex As Exception
                        sqlConncnConEvviTix5_4.Close()
                        MsgBox("Error #3347211 " & Err.Description & ". Please contact your system manager." & Errsec)
                    End Try
                End If

                ' With no matching rows the method returns before touching the arrays, so the
                ' earlier offer list, count and index stay as they were.
                If rowCount = 0 Then
                    Exit Sub
                End If
                ' The upper bound is rowCount, so each array holds rowCount + 1 slots; for
                ' rowCount 4 that is slots 0 to 4. Preserve keeps earlier contents in any slot the
                ' fill below does not overwrite.
                ReDim Preserve vstrNextOffersProductIDToShow(0 To rowCount)
                ReDim Preserve vstrNextOffersProductDescToShow(0 To rowCount)
                ReDim Preserve vstrNextOffersProductPathToShow(0 To rowCount)
                ReDim Preserve vstrNextOffersProductMenuToShow(0 To rowCount)
                ReDim Preserve vstrNextOffersProductKeyOptToShow(0 To rowCount)
                ' The count and a zero index are published beside the arrays for the code that
                ' reads the offer list.
                vintNextOffersProductToShowCount = rowCount
                vintNextOffersProductToShowIndex = 0
                ' booFound is reused here. It now records whether the sorted fill saw any row with
                ' a grp, which decides whether the stored-procedure fetch runs.
                booFound = False
                Dim strDefidtRtLitm75101IQRSort As String = ""
                Errsec = 3
                Try
                    ' The filter is rebuilt with the same rules as the counting pass, so both
                    ' passes see the same rows.
                    If pTypeMultiCpny = 1 Then
                        If Not (dlvGroupSizeCategory.Trim = "") And m_gvintPOSOnlineInterfaceInUse = 1 Then
                            strDefidtRtLitm75101IQRFiltered = "grp = '" & dlbMenuGroup.Trim.Replace("'", "''") & "' and KeyOpt = '" & dlvGroupOptions.Trim.Replace("'", "''") & "' and ( sze = '" & dlvGroupSizeCategory.Trim.Replace("'", "''") & "' or sze = 'All Levels' ) and shincld = 1  and CpnyID = " & pCpnyID
                        Else
                            strDefidtRtLitm75101IQRFiltered = "grp = '" & dlbMenuGroup.Trim.Replace("'", "''") & "' and KeyOpt = '" & dlvGroupOptions.Trim.Replace("'", "''") & "' and shincld = 1  and CpnyID = " & pCpnyID
                        End If
                    Else
                        If Not (dlvGroupSizeCategory.Trim = "") And m_gvintPOSOnlineInterfaceInUse = 1 Then
                            strDefidtRtLitm75101IQRFiltered = "grp = '" & dlbMenuGroup.Trim.Replace("'", "''") & "' and KeyOpt = '" & dlvGroupOptions.Trim.Replace("'", "''") & "' and ( sze = '" & dlvGroupSizeCategory.Trim.Replace("'", "''") & "' or sze = 'All Levels' ) and shincld = 1 "
                        Else
                            strDefidtRtLitm75101IQRFiltered = "grp = '" & dlbMenuGroup.Trim.Replace("'", "''") & "' and KeyOpt = '" & dlvGroupOptions.Trim.Replace("'", "''") & "' and shincld = 1 "
                        End If
                    End If

                    ' The DataTable sort string mirrors strSQLGrpOrder, keeping this route's order
                    ' equal to the OleDb and procedure routes.
                    If m_gvintPOSOnlineInterfaceInUse = 1 Then
                        strDefidtRtLitm75101IQRSort = "grp,ItmDs"
                    ElseIf m_gvintPOSOnlineInterfaceInUse = 2 Then
                        strDefidtRtLitm75101IQRSort = "grp,ItmDscht"
                    Else
                        strDefidtRtLitm75101IQRSort = "grp,ItmDsSH"
                    End If
                    ' This Select adds the sort string, so rows arrive in the order chosen for the
                    ' interface.
                    dtRtLitm75101DVRowsFiltered = dtRtLitm75101Products_DT.Select(strDefidtRtLitm75101IQRFiltered, strDefidtRtLitm75101IQRSort)
                    Errsec = 4
                    If Not (dtRtLitm75101DVRowsFiltered Is Nothing) Then
                        Try
                            For intdtRtLitm75101 = 0 To dtRtLitm75101DVRowsFiltered.Length - 1
                                vintcptarray = intdtRtLitm75101
                                Errsec = 7
                                If Not String.IsNullOrEmpty(dtRtLitm75101DVRowsFiltered(intdtRtLitm75101)("grp").ToString) Then
                                    Errsec = 8
                                    ' Beyond the filter, a row is stored only when its trimmed
                                    ' KeyOpt equals dlvGroupOptions ignoring case. As a result,
                                    ' the number stored can be lower than rowCount.
                                    If Not String.IsNullOrEmpty(dtRtLitm75101DVRowsFiltered(intdtRtLitm75101)("KeyOpt").ToString) And dtRtLitm75101DVRowsFiltered(intdtRtLitm75101)("KeyOpt").ToString.Trim.ToUpper = dlvGroupOptions.Trim.ToUpper Then
                                        NumfRecordsIN = NumfRecordsIN + 1
                                        Errsec = 47
                                        If m_gvintPOSOnlineInterfaceInUse = 1 Then
                                            ' Interface 1 prefers ItmDs and falls back to
                                            ' ItmDsSH. Interface 2 prefers ItmDscht and falls
                                            ' back to ItmDs. Any other interface prefers
                                            ' ItmDsSH and falls back to ItmDs. Descriptions are
                                            ' cut to 40 characters.
                                            If Not String.IsNullOrEmpty(dtRtLitm75101DVRowsFiltered(intdtRtLitm75101)("ItmDs").ToString) And Not dtRtLitm75101DVRowsFiltered(intdtRtLitm75101)("ItmDs").ToString.Trim = "" Then
                                                ' Example: a 55-character ItmDs is trimmed and cut
                                                ' to its first 40 characters. An ItmDs of spaces
                                                ' fails the second test and moves to ItmDsSH, which
                                                ' is only checked for being non-empty, so spaces
                                                ' there give an empty description after trimming.
                                                vstrItemDescription = Microsoft.VisualBasic.Left(dtRtLitm75101DVRowsFiltered(intdtRtLitm75101)("ItmDs").ToString.Trim, 40)
                                            ElseIf Not String.IsNullOrEmpty(dtRtLitm75101DVRowsFiltered(intdtRtLitm75101)("ItmDsSH").ToString) Then
                                                vstrItemDescription = Microsoft.VisualBasic.Left(dtRtLitm75101DVRowsFiltered(intdtRtLitm75101)("ItmDsSH").ToString.Trim, 40)
                                            Else
                                                vstrItemDescription = ""
                                            End If
                                        ElseIf m_gvintPOSOnlineInterfaceInUse = 2 Then
                                            If Not String.IsNullOrEmpty(dtRtLitm75101DVRowsFiltered(intdtRtLitm75101)("ItmDscht").ToString) And Not dtRtLitm75101DVRowsFiltered(intdtRtLitm75101)("ItmDscht").ToString.Trim = "" Then
                                                vstrItemDescription = Microsoft.VisualBasic.Left(dtRtLitm75101DVRowsFiltered(intdtRtLitm75101)("ItmDscht").ToString.Trim, 40)
                                            ElseIf Not String.IsNullOrEmpty(dtRtLitm75101DVRowsFiltered(intdtRtLitm75101)("ItmDs").ToString) Then
                                                vstrItemDescription = Microsoft.VisualBasic.Left(dtRtLitm75101DVRowsFiltered(intdtRtLitm75101)("ItmDs").ToString.Trim, 40)
                                            Else
                                                vstrItemDescription = ""
                                            End If
                                        Else
                                            ' For interfaces other than 1 and 2, the raw ItmDsSH
                                            ' and ItmDs values go to ShortOrFullItemName. Its
                                            ' result is stored without the 40-character cut
                                            ' applied in the other branches.
                                            vstrItemDescription = ShortOrFullItemName(dtRtLitm75101DVRowsFiltered(intdtRtLitm75101)("ItmDsSH"), dtRtLitm75101DVRowsFiltered(intdtRtLitm75101)("ItmDs"))
                                        End If
                                        ' A missing or null ItmCd becomes "0", so the ID slot and
                                        ' the image path are never built from an empty code.
                                        If (Not String.IsNullOrEmpty(dtRtLitm75101DVRowsFiltered(intdtRtLitm75101)("ItmCd").ToString)) Then
                                            vstrItemCode = dtRtLitm75101DVRowsFiltered(intdtRtLitm75101)("ItmCd").ToString.Trim
                                        Else
                                            vstrItemCode = "0"
                                        End If
                                        AOffer = ""
                                        If (Not String.IsNullOrEmpty(dtRtLitm75101DVRowsFiltered(intdtRtLitm75101)("phtopth").ToString)) Then
                                            AOffer = dtRtLitm75101DVRowsFiltered(intdtRtLitm75101)("phtopth").ToString.Trim
                                        End If
                                        ' Rows beyond the counted total are still counted in
                                        ' NumfRecordsIN but are not stored. For example, with
                                        ' rowCount 3 and a start at 0, slots 0 to 3 are
                                        ' filled and a fifth matching row is dropped.
                                        If vintJump <= rowCount Then
                                            vstrNextOffersProductIDToShow(vintJump) = vstrItemCode.Trim
                                            vstrNextOffersProductDescToShow(vintJump) = vstrItemDescription.Trim
                                            ' The image path is the trimmed policy path, a
                                            ' backslash, then the item code. For a policy path
                                            ' "Promo" and code 123 it is "Promo\123", and a null
                                            ' code gives "Promo\0".
                                            vstrNextOffersProductPathToShow(vintJump) = m_vstrPolicyPromoCategoryPath.Trim + "\" + vstrItemCode.Trim
                                            vstrNextOffersProductMenuToShow(vintJump) = dlbMenuGroup.Trim
                                            vstrNextOffersProductKeyOptToShow(vintJump) = dlvGroupOptions.Trim
                                        End If

                                        vintJump = vintJump + 1
                                    End If
                                    ' booFound is set for any row with a grp, even one whose
                                    ' KeyOpt did not match, so such a row still keeps the
                                    ' stored-procedure fetch from running.
                                    booFound = True
                                End If
                            Next intdtRtLitm75101
                        Catch exc As Exception
                            MsgBox("Error #755218, " & Err.Description & ". Please contact your system manager. " & Errsec)
                        End Try
                    End If
                Catch ex As Exception
                    MsgBox("Error #515257, " & Err.Description & ". Please contact your system manager. " & Errsec)
                End Try

                ' The fetch runs only when the cached table yielded no row with a grp, pairing
                ' with the fallback count above.
                If Not booFound Then
                    If pTypeMultiCpny = 1 Then
                        If Not (dlvGroupSizeCategory.Trim = "") And m_gvintPOSOnlineInterfaceInUse = 1 Then
                            strSQL = "{call spGetSQLTablesDetailFields3ParamShIncldCpny (?,?,?,?,?,?,?,?,?,?)}"
                        Else
                            strSQL = "{call spGetSQLTablesDetailFields2ParamShincldCpny (?,?,?,?,?,?,?,?)}"
                        End If
                    Else
                        If Not (dlvGroupSizeCategory.Trim = "") And m_gvintPOSOnlineInterfaceInUse = 1 Then
                            strSQL = "{call spGetSQLTablesDetailFields3ParamShIncld (?,?,?,?,?,?,?,?,?)}"
                        Else
                            strSQL = "{call spGetSQLTablesDetailFields2ParamShincld (?,?,?,?,?,?,?)}"
                        End If
                    End If

                    ' This row fetch runs on sqlConncnConEvviTix. Its parameters follow the count
                    ' call's order with @tblOrder inserted before the company ID, giving 7, 8, 9
                    ' or 10 markers.
                    Dim sqlcmd As New OdbcCommand(strSQL, sqlConncnConEvviTix)
                    sqlcmd.CommandType = CommandType.StoredProcedure
                    ' The stored-procedure fill starts at slot 0, like the cached-table
                    ' fill.
                    vintJump = 0
                    Try
                        sqlcmd.Parameters.Add("@tblName", OdbcType.NVarChar, 30).Value = "dtRtLitm75101"
                        ' The select list names the columns the loop below reads by name, so each
                        ' column read there must appear in this list.
                        sqlcmd.Parameters.Add("@tblFieldSelect", OdbcType.NVarChar, 254).Value = "ItmCd , ItmDs,ItmDscht, ItmDsSH, KeyOpt, grp, phtopth"
                        sqlcmd.Parameters.Add("@tblFieldWhere1", OdbcType.NVarChar, 80).Value = "grp"
                        sqlcmd.Parameters.Add("@tblValueWhere1", OdbcType.NVarChar, 80).Value = dlbMenuGroup.Trim
                        sqlcmd.Parameters.Add("@tblFieldWhere2", OdbcType.NVarChar, 80).Value = "KeyOpt"
                        sqlcmd.Parameters.Add("@tblValueWhere2", OdbcType.NVarChar, 80).Value = dlvGroupOptions.Trim
                        If Not (Trim(dlvGroupSizeCategory) = "") And m_gvintPOSOnlineInterfaceInUse = 1 Then
                            sqlcmd.Parameters.Add("@tblFieldWhere3", OdbcType.NVarChar, 80).Value = "sze"
                            sqlcmd.Parameters.Add("@tblValueWhere3", OdbcType.NVarChar, 80).Value = dlvGroupSizeCategory.Trim
                        End If

                        ' The order parameter mirrors strSQLGrpOrder, so fetched rows arrive
                        ' sorted like the cached-table rows.
                        If m_gvintPOSOnlineInterfaceInUse = 1 Then
                            sqlcmd.Parameters.Add("@tblOrder", OdbcType.NVarChar, 80).Value = "grp,ItmDs"
                        ElseIf m_gvintPOSOnlineInterfaceInUse = 2 Then
                            sqlcmd.Parameters.Add("@tblOrder", OdbcType.NVarChar, 80).Value = "grp,ItmDscht"
                        Else
                            sqlcmd.Parameters.Add("@tblOrder", OdbcType.NVarChar, 80).Value = "grp,ItmDsSH"
                        End If

                        If pTypeMultiCpny = 1 Then
                            sqlcmd.Parameters.Add("@cpnyID", OdbcType.Int).Value = pCpnyID
                        End If

                    Catch ex As Exception
                        MsgBox("Error #3247212 " & Err.Description & ". Please contact your system manager." & Errsec)
                    End Try

                    Try
                        ' As with the count, this connection is opened for this read alone and
                        ' closed on both the success and error paths.
                        sqlConncnConEvviTix.Open()
                        dbReader = sqlcmd.ExecuteReader
                        Errsec = 44
                        If dbReader.HasRows Then
                            Errsec = 49
                            While dbReader.Read
                                ' Each row follows the same rules as the cached pass. KeyOpt must
                                ' match ignoring case and surrounding spaces, each match raises
                                ' NumfRecordsIN, and the description, code and path rules repeat
                                ' those above.
                                If Not String.IsNullOrEmpty(dbReader("KeyOpt").ToString) And dbReader("KeyOpt").ToString.Trim.ToUpper = dlvGroupOptions.Trim.ToUpper Then
                                    NumfRecordsIN = NumfRecordsIN + 1
                                    Errsec = 47
                                    If m_gvintPOSOnlineInterfaceInUse = 1 Then
                                        If Not String.IsNullOrEmpty(dbReader("ItmDs").ToString) And Not dbReader("ItmDs").ToString.Trim = "" Then
                                            vstrItemDescription = Microsoft.VisualBasic.Left(dbReader("ItmDs").ToString.Trim, 40)
                                        ElseIf Not String.IsNullOrEmpty(dbReader("ItmDsSH").ToString) Then
                                            vstrItemDescription = Microsoft.VisualBasic.Left(dbReader("ItmDsSH").ToString.Trim, 40)
                                        Else
                                            vstrItemDescription = ""
                                        End If
                                    ElseIf m_gvintPOSOnlineInterfaceInUse = 2 Then
                                        If Not String.IsNullOrEmpty(dbReader("ItmDscht").ToString) And Not dbReader("ItmDscht").ToString.Trim = "" Then
                                            vstrItemDescription = Microsoft.VisualBasic.Left(dbReader("ItmDscht").ToString.Trim, 40)
                                        ElseIf Not String.IsNullOrEmpty(dbReader("ItmDs").ToString) Then
                                            vstrItemDescription = Microsoft.VisualBasic.Left(dbReader("ItmDs").ToString.Trim, 40)
                                        Else
                                            vstrItemDescription = ""
                                        End If
                                    Else
                                        vstrItemDescription = ShortOrFullItemName(dbReader("ItmDsSH"), dbReader("ItmDs"))
                                    End If
                                    If (Not String.IsNullOrEmpty(dbReader("ItmCd").ToString)) Then
                                        vstrItemCode = dbReader("ItmCd").ToString.Trim
                                    Else
                                        vstrItemCode = "0"
                                    End If
                                    AOffer = ""
                                    If (Not String.IsNullOrEmpty(dbReader("phtopth").ToString)) Then
                                        AOffer = dbReader("phtopth").ToString.Trim
                                    End If
                                    If vintJump <= rowCount Then
                                        vstrNextOffersProductIDToShow(vintJump) = vstrItemCode.Trim
                                        vstrNextOffersProductDescToShow(vintJump) = vstrItemDescription.Trim
                                        vstrNextOffersProductPathToShow(vintJump) = m_vstrPolicyPromoCategoryPath.Trim + "\" + vstrItemCode.Trim
                                        vstrNextOffersProductMenuToShow(vintJump) = dlbMenuGroup.Trim
                                        vstrNextOffersProductKeyOptToShow(vintJump) = dlvGroupOptions.Trim
                                    End If

                                    vintJump = vintJump + 1
                                End If

                            End While
                        End If
                        sqlConncnConEvviTix.Close()

                    Catch ex As Exception
                        sqlConncnConEvviTix.Close()
                        MsgBox("Error #3247202 " & Err.Description & ". Please contact your system manager." & Errsec)
                    End Try
                End If

                Errsec = 450
            Else
                ' The OleDb route counts first, using the WHERE text with no ORDER BY. It runs on
                ' a connection created fresh from gStrConnectionStringDB1 and held in
                ' OledbConnEvviTix5.
                strSQLGet = strSQLGetR
                Errsec = 12
                rowCount = 0

                Try
                    OledbConnEvviTix5 = New OleDbConnection(gStrConnectionStringDB1)
                Catch ex As Exception
                    MsgBox("Error #7257204 " & Err.Description & ". Please contact your system manager." & Errsec)
                End Try

                Errsec = 13
                ' OleDb text commands bind ? markers by position, so parameters must be added as
                ' grp, KeyOpt, then sze. The names given to AddWithValue do not steer the binding.
                Dim sqlcmduno1 As New OleDbCommand(strSQLGet, OledbConnEvviTix5)
                sqlcmduno1.CommandType = CommandType.Text
                sqlcmduno1.Parameters.AddWithValue("@grp", dlbMenuGroup.Trim)
                sqlcmduno1.Parameters.AddWithValue("@KeyOpt", dlvGroupOptions.Trim)
                ' sze is added only when the WHERE text holds a third marker, keeping the marker
                ' count and parameter count equal.
                If booWhereSize Then
                    sqlcmduno1.Parameters.AddWithValue("@sze", dlvGroupSizeCategory.Trim)
                End If

                Try
                    Errsec = 14
                    OledbConnEvviTix5.Open()
                    Errsec = 15
                    dbReader1 = sqlcmduno1.ExecuteReader()
                    If dbReader1.HasRows Then
                        Errsec = 19
                        While dbReader1.Read
                            Errsec = 20
                            If Not String.IsNullOrEmpty(dbReader1(0).ToString) Then
                                Errsec = 21
                                ' As on the ODBC route, the count text becomes the Long rowCount.
                                ' A value that cannot convert goes to the catch with rowCount left
                                ' at 0.
                                rowCount = dbReader1(0).ToString()
                            End If
                        End While
                    End If

                    OledbConnEvviTix5.Close()
                    dbReader1.Close()
                Catch ex As Exception
                    OledbConnEvviTix5.Close()
                    MsgBox("Error #7257115 " & Err.Description & ". Please contact your system manager." & Errsec)
                End Try

                ' Returning here leaves the earlier list untouched, just as on the cached route.
                If rowCount = 0 Then
                    Exit Sub
                End If
                ' Sizing matches the cached route: rowCount + 1 slots, with the count and a zero
                ' index published beside them.
                ReDim Preserve vstrNextOffersProductIDToShow(0 To rowCount)
                ReDim Preserve vstrNextOffersProductDescToShow(0 To rowCount)
                ReDim Preserve vstrNextOffersProductPathToShow(0 To rowCount)
                ReDim Preserve vstrNextOffersProductMenuToShow(0 To rowCount)
                ReDim Preserve vstrNextOffersProductKeyOptToShow(0 To rowCount)
                vintNextOffersProductToShowCount = rowCount
                vintNextOffersProductToShowIndex = 0

                ' The fill reuses the count's WHERE text and parameters plus the ORDER BY, so it
                ' reads the counted rows in sorted order.
                strSQLGet = strSQLGetAll


                Errsec = 22

                Try
                    ' A second connection, held in OledbConnEvviTix1, serves the fill; both
                    ' connections are built from the same connection string.
                    OledbConnEvviTix1 = New OleDbConnection(gStrConnectionStringDB1)
                Catch ex As Exception
                    MsgBox("Error #3247204 " & Err.Description & ". Please contact your system manager." & Errsec)
                End Try

                Errsec = 23

                Dim sqlcmduno As New OleDbCommand(strSQLGet, OledbConnEvviTix1)
                sqlcmduno.CommandType = CommandType.Text
                sqlcmduno.Parameters.AddWithValue("@grp", dlbMenuGroup.Trim)
                sqlcmduno.Parameters.AddWithValue("@KeyOpt", dlvGroupOptions.Trim)
                If booWhereSize Then
                    sqlcmduno.Parameters.AddWithValue("@sze", dlvGroupSizeCategory.Trim)
                End If
                ' The fill starts at slot 0, matching the other routes.
                vintJump = 0

                Try
                    OledbConnEvviTix1.Open()
                    dbReader1 = sqlcmduno.ExecuteReader()
                    Errsec = 24
                    If dbReader1.HasRows Then
                        Errsec = 25
                        While dbReader1.Read
                            ' Rows are kept only when KeyOpt matches dlvGroupOptions after
                            ' trimming and ignoring case, so fewer slots may be filled than
                            ' rowCount.
                            If Not String.IsNullOrEmpty(dbReader1("KeyOpt").ToString) And dbReader1("KeyOpt").ToString.Trim.ToUpper = dlvGroupOptions.Trim.ToUpper Then
                                NumfRecordsIN = NumfRecordsIN + 1
                                Errsec = 27
                                ' Interface 1 prefers ItmDs and falls back to ItmDsSH.
                                ' Interface 2 prefers ItmDscht and falls back to ItmDs. Any
                                ' other interface prefers ItmDsSH and falls back to ItmDs.
                                If m_gvintPOSOnlineInterfaceInUse = 1 Then
                                    Errsec = 28
                                    If Not String.IsNullOrEmpty(dbReader1("ItmDs").ToString) And Not dbReader1("ItmDs").ToString.Trim = "" Then
                                        vstrItemDescription = Microsoft.VisualBasic.Left(dbReader1("ItmDs").ToString.Trim, 40)
                                    Else
                                        Errsec = 29
                                        If Not String.IsNullOrEmpty(dbReader1("ItmDsSH").ToString) Then
                                            vstrItemDescription = Microsoft.VisualBasic.Left(dbReader1("ItmDsSH").ToString.Trim, 40)
                                        Else
                                            vstrItemDescription = ""
                                        End If
                                    End If
                                Else
                                    Errsec = 30
                                    If m_gvintPOSOnlineInterfaceInUse = 2 Then
                                        If Not String.IsNullOrEmpty(dbReader1("ItmDscht").ToString) And Not dbReader1("ItmDscht").ToString.Trim = "" Then
                                            vstrItemDescription = Microsoft.VisualBasic.Left(dbReader1("ItmDscht").ToString.Trim, 40)
                                        Else
                                            Errsec = 31
                                            If Not String.IsNullOrEmpty(dbReader1("ItmDs").ToString) Then
                                                vstrItemDescription = Microsoft.VisualBasic.Left(dbReader1("ItmDs").ToString.Trim, 40)
                                            Else
                                                vstrItemDescription = ""
                                            End If
                                        End If
                                    Else
                                        vstrItemDescription = ShortOrFullItemName(dbReader1("ItmDsSH"), dbReader1("ItmDs"))
                                    End If
                                End If
                                Errsec = 32
                                ' Code and path follow the same rules as the other routes. An
                                ' empty ItmCd becomes "0", and the path is the policy path plus a
                                ' backslash and the code.
                                If (Not String.IsNullOrEmpty(dbReader1("ItmCd").ToString)) Then
                                    vstrItemCode = dbReader1("ItmCd").ToString.Trim
                                Else
                                    vstrItemCode = "0"
                                End If
                                AOffer = ""
                                Errsec = 33
                                If (Not String.IsNullOrEmpty(dbReader1("phtopth").ToString)) Then
                                    AOffer = dbReader1("phtopth").ToString.Trim
                                End If
                                Errsec = 34
                                ' Here vintJump and NumfRecordsIN both start at 0 and rise
                                ' together for each match, but only vintJump decides whether a
                                ' slot is written.
                                If vintJump <= rowCount Then
                                    vstrNextOffersProductIDToShow(vintJump) = vstrItemCode.Trim
                                    vstrNextOffersProductDescToShow(vintJump) = vstrItemDescription.Trim
                                    vstrNextOffersProductPathToShow(vintJump) = m_vstrPolicyPromoCategoryPath.Trim + "\" + vstrItemCode.Trim
                                    vstrNextOffersProductMenuToShow(vintJump) = dlbMenuGroup.Trim
                                    vstrNextOffersProductKeyOptToShow(vintJump) = dlvGroupOptions.Trim
                                End If

                                vintJump = vintJump + 1
                            End If
                        End While
                    End If

                    ' The fill connection is closed on both the success path and the error path.
                    OledbConnEvviTix1.Close()
                    dbReader1.Close()

                Catch ex As Exception
                    OledbConnEvviTix1.Close()
                    MsgBox("Error #3247505 " & Err.Description & ". Please contact your system manager." & Errsec)
                End Try
            End If
        Catch ex As Exception
            ' This is the last-resort handler; its message carries the last Errsec value reached.
            MsgBox("Error #3257305 " & Err.Description & ". Please contact your system manager." & Errsec)
        End Try
    End Sub

End Class
