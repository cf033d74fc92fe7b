Imports System.Data.OleDb
Imports System.Data.Odbc
Imports System.Data.Sql
Imports System.Data.SqlClient
Imports System.Data.SqlTypes
Imports Microsoft.VisualBasic.ControlChars

Imports Microsoft.Win32
Imports EvviTix
Imports MySql.Data.MySqlClient

Partial Public Class frmLanneRo
    Inherits Form


    ''' <summary>
    ''' Saves one order's line items as detail-report records, one record per shopping-cart grid row
    ''' whose cell 2 is not blank. When pEnabledUpdate is True, the order's existing report rows are
    ''' first deleted on the local ODBC connection. The same delete runs on the online connection
    ''' when both online flags are set. Each row's cells are then normalised into local variables.
    ''' When the working database type is 1, those values go to a stored procedure on the local
    ''' connection and, if online is enabled, again on the online connection. Otherwise one
    ''' parameterised INSERT goes through OleDb. A final pass uploads to the online database any
    ''' product it does not yet hold. The counter i records progress so every error box shows how
    ''' far the save got.
    ''' </summary>
    Private Sub SaveOrderDataDetailsReport(ByVal pOrderSelId As String, ByVal pstrSelIdClient As String, ByVal pstrStatus As String, _
                                        ByVal pEnabledUpdate As Boolean, ByVal pTypeMultiCpny As Integer, _
                                        ByVal pCpnyID As Integer)
        '*****************************************************
        'SAVE ORDER DATA DETAILS
        '*****************************************************
        Dim i As Integer = 0
        ' stringFields collects the column list and stringValues the matching "?" placeholders or
        ' inline literals for the OleDb INSERT. Both are cleared at the start of every row, so
        ' each row produces its own statement.
        Dim stringFields As String = ""
        Dim stringValues As String = ""

        ' strUpdate collects "column = 'value'" fragments in the OleDb path (only tp is appended
        ' there). sUpdate is reset to "Update" for every row.
        Dim strUpdate As String = ""
        Dim sUpdate As String = ""

        ' Quantity, price and total for the current row, each read from its grid cell after a
        ' blank or zero cell has been forced to 0 (or, for a sale quantity, to 1).
        Dim dblItmPrc As Double = 0
        Dim dblItmTt As Double = 0
        Dim dblItmQty As Double = 0
        ' Size id for the stored-procedure path, taken from cell 7. The letter "E" or a blank cell
        ' both end up as 0.
        Dim SzeIdCmb As Integer = 0

        ' dblItmProductPriceCmb is a staging variable reused for quantity, then price, then total,
        ' each loaded just before its parameter or literal is added. The other two hold tax (cell
        ' 5) and the charged amount (cell 10).
        Dim dblItmProductPriceCmb As Double = 0
        Dim dblItmProductTaxChargedCmb As Double = 0
        Dim dblItmProductAmountChargedByCmb As Double = 0

        ' Flags sent to the bit parameters or inline columns. With working database type 0 a set
        ' flag becomes -1 (how Access stores True); with any other type it becomes 1; a cleared
        ' flag is always 0.
        Dim OnmtoCod As Integer = 0
        Dim OnmtoCrdt As Integer = 0
        Dim OnmtoeChk As Integer = 0

        Dim QId As String = ""

        ' Ids parsed from grid cells 29 to 34. They are filled by implicit string-to-number
        ' conversion, so a non-numeric cell raises an exception that the outer handler catches.
        Dim intItmId As Integer = 0
        Dim intPrntId As Integer = 0
        Dim intAnsId As Long = 0
        Dim intAnsPrc As Integer = 0
        Dim intFrcdAns As Integer = 0
        Dim intPrcApld As Integer = 0
        Dim lngPrcApld As Long = 0
        Dim strItmMdCpnyID As String = ""
        Dim strKeyOpt As String = ""

        ' Group values read from cells 36 to 39 and the payment type from cell 35. The three text
        ' values are cut to 20 characters when sent.
        Dim strItmMdGrp As String = ""
        Dim intItmMdGrpOj As Long = 0
        Dim strItmMdMulInf1 As String = ""
        Dim strItmMdGrpItm As String = ""
        Dim intPaymentType As Integer = 0

        ' Cost value for the OleDb INSERT, read from cell 10 and written as an invariant-culture
        ' literal.
        Dim dblCstBk As Double = 0
        ' Points at the online ODBC connection while the online copy of a stored-procedure row is
        ' sent.
        Dim odbcConnOLTP As Data.Odbc.OdbcConnection
        ' strProductIDClient is the company's product-id prefix, which is stripped from ids in
        ' cells 31, 33 and 34. strProductId holds the product checked in the final upload pass.
        Dim strProductIDClient As String = ""
        Dim strProductId As String = ""

        ' i starts at 35, so a failure in the delete block reports 35 in its message.
        i = 35
        Dim strFrmIDTmp As String = ""
        Dim strFrmIDFromDb As String = ""
        ' Set only when an online stored-procedure copy is sent (True only for multi-company),
        ' then passed to the product existence check and upload after the loop. It stays False on
        ' every other path.
        Dim blnUpdateItemsKitchen As Boolean = False

        ' Looks up the company's product-id prefix, using the _DT lookup when the working database
        ' type is 1 and the other lookup otherwise.
        If (EvviTixVariables.m_gvintWorkingDatabaseType_SQLServer_Access = 1) Then
            strProductIDClient = FindProductIDByCpnyID_DT(pCpnyID)
        Else
            strProductIDClient = FindProductIDByCpnyID(pCpnyID)
        End If

        ' The delete step has its own handler. If it fails, error 708002 is shown and the Sub
        ' exits before any row is written, so no new rows are mixed with old rows the delete did
        ' not remove.
        Try
            ' Old rows are removed only when the caller is editing an existing order; a new order
            ' skips straight to the inserts.
            If pEnabledUpdate Then
                ' The existence check guards the delete so that an order with no report rows yet
                ' is not sent a delete. Both calls take the same trimmed order id and connection.
                If (Modgrl.fnValidateIfOrderDetailsReprtExists(pOrderSelId.Trim, False, 0, _
                               ModuloConexion.sqlConnEvviTixOdbcUpdate16Src) = True) Then
                    Modgrl.fnDeleteOrderDetailsReprtModifying(pOrderSelId.Trim, False, 0, _
                                       ModuloConexion.sqlConnEvviTixOdbcUpdate16Src)
                End If
                ' The online copy is cleared only when placing online is enabled and the server is
                ' flagged online. VB's And evaluates both flags, and both must be True.
                If ((vgboolConnectionPlaceOrderOnlineEnabled = True) And _
                        (vgboolConnectionPlaceOrderServerOnline = True)) Then
                    If (Modgrl.fnValidateIfOrderDetailsReprtExists(pOrderSelId.Trim, False, 0, _
                                   ModuloConexion.sqlConncnConEvviTixOnlineMSA12Src) = True) Then
                        Modgrl.fnDeleteOrderDetailsReprtModifying(pOrderSelId.Trim, False, 0, ModuloConexion.sqlConncnConEvviTixOnlineMSA12Src)
                    End If
                End If
            End If
        Catch ex As Exception
            ' Err.Description reports the exception caught just above, and i (35 here) marks the
            ' step.
            MsgBox("Error 708002, " & Err.Description & _
                ". Please contact your system manager. " & i)
            Exit Sub
        End Try

        ' This handler wraps the whole row loop and the upload pass. An exception not caught
        ' inside ends the loop, leaving the rows already written in place and skipping the rest.
        Try
            i = 30
            'Order items
            i = 39
            ' A blank client id becomes "0". The parameter is ByVal, so the caller's variable
            ' keeps its original value.
            If pstrSelIdClient = "" Then
                pstrSelIdClient = "0"
            End If

            ' Rows are visited in grid order and each qualifying row is written immediately, with
            ' one database round trip per row per target.
            For Each rowDG As DataGridViewRow In grdShoppingCar.Rows
                ' Cell 2 holds the short item description (stored as ItmDsSh below). A row with it
                ' blank is not saved at all.
                If rowDG.Cells(2).Value <> "" Then

                    ' Per-row reset, so a row's column and value lists never carry text from the
                    ' previous row.
                    stringFields = ""
                    stringValues = ""
                    strUpdate = ""
                    sUpdate = "Update"
                    i = 40
                    ' Cell 16 selects the mode. With 1 (sale) the quantity comes from cell 0, and
                    ' a blank or zero cell is written back to the grid as 1. With 2 (void) it
                    ' comes from cell 21, and a blank becomes 0. For any other mode value, or if
                    ' the read throws, dblItmQty keeps the previous row's quantity because the
                    ' exception is swallowed.
                    Try
                        If (rowDG.Cells(16).Value = 1) Then  'A Sale is Active
                            If ((rowDG.Cells(0).Value.ToString.Trim = "") OrElse (rowDG.Cells(0).Value = 0)) Then
                                rowDG.Cells(0).Value = 1
                            End If
                            dblItmQty = rowDG.Cells(0).Value
                        ElseIf (rowDG.Cells(16).Value = 2) Then   'A Void is Active
                            If ((rowDG.Cells(21).Value.ToString.Trim = "") OrElse (rowDG.Cells(21).Value = 0)) Then
                                rowDG.Cells(21).Value = 0
                            End If
                            dblItmQty = rowDG.Cells(21).Value
                        End If
                    Catch ex As Exception

                    End Try

                    ' OrElse short-circuits. A blank cell is caught by the string test and never
                    ' reaches the numeric comparison with 0, which could not convert an empty
                    ' string. A blank price is written back to the grid as 0.
                    i = 41
                    If ((rowDG.Cells(3).Value.ToString.Trim = "") OrElse (rowDG.Cells(3).Value = 0)) Then
                        rowDG.Cells(3).Value = 0
                    End If
                    dblItmPrc = rowDG.Cells(3).Value


                    ' Same rule for the line total in cell 4: blank or zero becomes 0 in both the
                    ' grid and dblItmTt.
                    i = 42
                    If ((rowDG.Cells(4).Value.ToString.Trim = "") OrElse (rowDG.Cells(4).Value = 0)) Then
                        rowDG.Cells(4).Value = 0
                    End If
                    dblItmTt = rowDG.Cells(4).Value


                    ' Cells 24 and 26 are normalised in the grid: blank or "0" becomes "0" for
                    ' cell 24 and numeric 0 for cell 26. Or evaluates both tests, but both are
                    ' plain string comparisons.
                    i = 433
                    If (rowDG.Cells(24).Value.ToString.Trim = "" Or rowDG.Cells(24).Value.ToString.Trim = "0") Then
                        rowDG.Cells(24).Value = "0"
                    End If

                    i = 44
                    If (rowDG.Cells(26).Value.ToString.Trim = "" Or rowDG.Cells(26).Value.ToString.Trim = "0") Then
                        rowDG.Cells(26).Value = 0
                    End If
                    i = 45
                    Dim strAddr1 As String = ""
                    strAddr1 = rowDG.Cells(6).Value.ToString.Trim
                    ' Today's date (yyyyMMdd) and time (HH:mm:ss) are refreshed in the shared
                    ' variables for every row. The OleDb path later overwrites the date using
                    ' FormatDateInUse.
                    EvviTixVariables.m_gvstrTodayDate = Now.ToString("yyyyMMdd")
                    EvviTixVariables.m_gvstrTodayTime = Now.ToString("HH:mm:ss")
                    i = 47
                    ' Reads the payment type from the toolbar. Every checked button overwrites
                    ' vPeymentType, so the last checked button wins. If none is checked, the
                    ' form-level value from earlier stays in effect. The same scan runs again
                    ' below.
                    For Each item As ToolStripItem In tstoptPeymentType.Items
                        If TypeOf item Is ToolStripButton Then
                            Dim currentButton As ToolStripButton = DirectCast(item, ToolStripButton)
                            If currentButton.Checked Then
                                vPeymentType = currentButton.Tag
                            End If
                        End If
                    Next

                    ' The staging variable starts out holding the quantity. It is reloaded before
                    ' each use, so this value is not the one sent.
                    dblItmProductPriceCmb = dblItmQty

                    i = 48
                    ' Tax is taken from cell 5 only when it is numeric, otherwise 0. And evaluates
                    ' IsNumeric even for a blank cell, which is harmless because it just returns
                    ' False.
                    If ((rowDG.Cells(5).Value.ToString.Trim <> "") And (IsNumeric(rowDG.Cells(5).Value))) Then
                        dblItmProductTaxChargedCmb = rowDG.Cells(5).Value
                    Else
                        dblItmProductTaxChargedCmb = 0
                    End If
                    ' The charged amount from cell 10 follows the same numeric-or-zero rule and is
                    ' what the stored procedure receives as @cst.
                    If ((rowDG.Cells(10).Value.ToString.Trim <> "") And (IsNumeric(rowDG.Cells(10).Value))) Then
                        dblItmProductAmountChargedByCmb = rowDG.Cells(10).Value
                    Else
                        dblItmProductAmountChargedByCmb = 0
                    End If

                    ' The item id from cell 29 is converted implicitly from text. For example,
                    ' "125" becomes 125, and a blank cell gives 0.
                    If (rowDG.Cells(29).Value.ToString.Trim.Trim <> "") Then
                        intItmId = rowDG.Cells(29).Value.ToString.Trim
                    Else
                        intItmId = 0
                    End If
                    i = 58

                    ' The parent id from cell 30 follows the same rule: text converted to Integer,
                    ' blank gives 0.
                    If (rowDG.Cells(30).Value.ToString.Trim <> "") Then
                        intPrntId = rowDG.Cells(30).Value.ToString.Trim
                    Else
                        intPrntId = 0
                    End If
                    ' The answer id in cell 31 may carry the company prefix. When company ids are
                    ' enabled and the prefix occurs in the value (case-insensitive), as many
                    ' leading characters as the prefix is long are dropped. For example, prefix
                    ' "AB" and "AB123" keep Right("AB123", 5 - 2) = "123", giving 123.
                    If (rowDG.Cells(31).Value.ToString.Trim <> "") Then
                        strFrmIDFromDb = rowDG.Cells(31).Value.ToString.Trim
                        If m_vboolEnabledCompanyID Then
                            If InStr(strFrmIDFromDb.Trim, strProductIDClient.Trim, CompareMethod.Text) > 0 Then
                                strFrmIDFromDb = (Microsoft.VisualBasic.Right(strFrmIDFromDb.Trim, _
                                                strFrmIDFromDb.Length - strProductIDClient.Length))
                            End If
                        End If

                        ' CInt converts the stripped text. A value that is still not numeric
                        ' throws, and the outer handler catches it.
                        intAnsId = CInt(strFrmIDFromDb)
                    Else
                        intAnsId = 0
                    End If
                    ' The answer price from cell 32 is converted implicitly to Integer. A blank
                    ' cell gives 0.
                    If (rowDG.Cells(32).Value.ToString.Trim <> "") Then
                        intAnsPrc = rowDG.Cells(32).Value.ToString.Trim
                    Else
                        intAnsPrc = 0
                    End If
                    ' The forced-answer id in cell 33 is stripped of the company prefix the same
                    ' way as cell 31, then converted implicitly to Integer.
                    If (rowDG.Cells(33).Value.ToString.Trim <> "") Then
                        strFrmIDFromDb = rowDG.Cells(33).Value.ToString.Trim
                        If m_vboolEnabledCompanyID Then
                            If InStr(strFrmIDFromDb.Trim, strProductIDClient.Trim, CompareMethod.Text) > 0 Then
                                strFrmIDFromDb = (Microsoft.VisualBasic.Right(strFrmIDFromDb.Trim, _
                                                strFrmIDFromDb.Length - strProductIDClient.Length))
                            End If
                        End If
                        intFrcdAns = strFrmIDFromDb
                    Else
                        intFrcdAns = 0
                    End If
                    ' Cell 34 goes through the same prefix stripping. This branch has no Else, so
                    ' a blank cell leaves intPrcApld at the previous row's value.
                    If (rowDG.Cells(34).Value.ToString.Trim <> "") Then
                        strFrmIDFromDb = rowDG.Cells(34).Value.ToString.Trim
                        If m_vboolEnabledCompanyID Then
                            If InStr(strFrmIDFromDb.Trim, strProductIDClient.Trim, CompareMethod.Text) > 0 Then
                                strFrmIDFromDb = (Microsoft.VisualBasic.Right(strFrmIDFromDb.Trim, _
                                                strFrmIDFromDb.Length - strProductIDClient.Length))
                            End If
                        End If
                        intPrcApld = strFrmIDFromDb
                    End If

                    ' Reads cell 29 again into a local whose conversion errors are swallowed, so a
                    ' bad value leaves it at 0 instead of aborting the row.
                    Dim intItmOD As Integer = 0
                    Try
                        intItmOD = rowDG.Cells(29).Value.ToString.Trim
                    Catch ex As Exception

                    End Try

                    ' Cell 35 feeds intPaymentType, which the stored procedure receives as
                    ' @cbitmtp.
                    If (rowDG.Cells(35).Value.ToString.Trim <> "") Then
                        intPaymentType = rowDG.Cells(35).Value.ToString.Trim
                    Else
                        intPaymentType = 0
                    End If
                    ' Cells 36 to 39 carry the group id, the group object number (Long), one extra
                    ' info text and the group item text. Blanks become "" or 0.
                    If (rowDG.Cells(36).Value.ToString.Trim <> "") Then
                        strItmMdGrp = rowDG.Cells(36).Value.ToString.Trim
                    Else
                        strItmMdGrp = ""
                    End If

                    If (rowDG.Cells(37).Value.ToString.Trim <> "") Then
                        intItmMdGrpOj = rowDG.Cells(37).Value.ToString.Trim
                    Else
                        intItmMdGrpOj = 0
                    End If

                    If (rowDG.Cells(38).Value.ToString.Trim <> "") Then
                        strItmMdMulInf1 = rowDG.Cells(38).Value.ToString.Trim
                    Else
                        strItmMdMulInf1 = ""
                    End If

                    If (rowDG.Cells(39).Value.ToString.Trim <> "") Then
                        strItmMdGrpItm = rowDG.Cells(39).Value.ToString.Trim
                    Else
                        strItmMdGrpItm = ""
                    End If

                    ' The key option in cell 25 has its own handler because ToString on a cell
                    ' whose Value is Nothing throws. In that case, and for a blank cell, strKeyOpt
                    ' becomes "".
                    Try
                        If (rowDG.Cells(25).Value.ToString.Trim <> "") Then
                            strKeyOpt = rowDG.Cells(25).Value.ToString.Trim
                        Else
                            strKeyOpt = ""
                        End If
                    Catch ex As Exception
                        strKeyOpt = ""
                    End Try
                    i = 51

                    ' The payment-type scan repeats with the same last-checked-wins rule, so
                    ' vPeymentType is current when the parameters are built.
                    For Each item As ToolStripItem In tstoptPeymentType.Items
                        If TypeOf item Is ToolStripButton Then
                            Dim currentButton As ToolStripButton = DirectCast(item, ToolStripButton)
                            If currentButton.Checked Then
                                vPeymentType = currentButton.Tag
                            End If
                        End If
                    Next

                    i = 52
                    ' Working database type 1 sends each row to a stored procedure over ODBC. Any
                    ' other type builds a plain INSERT through OleDb.
                    If (EvviTixVariables.m_gvintWorkingDatabaseType_SQLServer_Access = 1) Then
                        Dim pProductId As String = ""
                        Dim sSQLStrProcPO1 As String = ""
                        ' The product code comes from cell 6 for a sale and from cell 20 for a
                        ' void. Every use of the item code below makes the same choice.
                        If (rowDG.Cells(16).Value = 1) Then   'A Sale is Active
                            pProductId = rowDG.Cells(6).Value.ToString.Trim
                        ElseIf (rowDG.Cells(16).Value = 2) Then   'A Void is Active
                            pProductId = rowDG.Cells(20).Value.ToString.Trim
                        End If

                        ' The multi-company procedure has one more "?" (33 against 32) because
                        ' @CpnyID is appended last. ODBC binds parameters by position, not by
                        ' name, so the order of the Add calls below must match the procedure's
                        ' argument order exactly.
                        If (pTypeMultiCpny = 1) Then
                            sSQLStrProcPO1 = "{call SpInserDatadtSoRtrp20108NR3v4Cpny(?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?)}"
                        Else
                            sSQLStrProcPO1 = "{call SpInserDatadtSoRtrp20108NR3v4(?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?)}"
                        End If

                        ' The command is bound to the local update connection. The {call ...}
                        ' escape together with CommandType.StoredProcedure makes the driver run it
                        ' as a procedure call.
                        Dim cmdSSQLSPrIn1 As New Data.Odbc.OdbcCommand(sSQLStrProcPO1, ModuloConexion.sqlConnEvviTixOdbcUpdate16)
                        ' 1 DataSet command type.
                        cmdSSQLSPrIn1.CommandType = System.Data.CommandType.StoredProcedure
                        ' If anything fails while the parameters are being added, error 7080101 is
                        ' shown, but the code still goes on to execute the command with the
                        ' parameters added so far.
                        Try
                            i = 54
                            cmdSSQLSPrIn1.Parameters.Add("@IdOrd", Data.Odbc.OdbcType.NVarChar, 20).Value = pOrderSelId.Trim
                            cmdSSQLSPrIn1.Parameters.Add("@tp", Data.Odbc.OdbcType.NVarChar, 20).Value = rowDG.Cells(16).Value.ToString.Trim
                            ' @dt and @tm both receive the current DateTime. The time part is what
                            ' @tm carries.
                            cmdSSQLSPrIn1.Parameters.Add("@dt", Data.Odbc.OdbcType.DateTime).Value = Now
                            cmdSSQLSPrIn1.Parameters.Add("@tm", Data.Odbc.OdbcType.DateTime).Value = Now
                            ' vstrOrderIdClient is form-level, so these rewrites persist after the
                            ' Sub. Blank text, text that parses as a date, and text containing "/"
                            ' all become "0". For example, "3/4" becomes "0".
                            If vstrOrderIdClient.Trim = "" Then
                                vstrOrderIdClient = "0"
                            End If
                            If IsDate(vstrOrderIdClient.Trim) Then
                                vstrOrderIdClient = "0"
                            End If
                            If (InStr(vstrOrderIdClient.Trim, "/", CompareMethod.Text) > 0) Then
                                vstrOrderIdClient = "0"
                            End If
                            Dim lngvstrOrderIdClient As Long = 0
                            ' This implicit conversion throws for non-numeric text such as "A12".
                            ' The 7080101 handler then catches it, and every parameter from @Qty
                            ' on is skipped for this row.
                            lngvstrOrderIdClient = vstrOrderIdClient
                            dblItmProductPriceCmb = Nothing
                            dblItmProductPriceCmb = dblItmQty
                            cmdSSQLSPrIn1.Parameters.Add("@Qty", Data.Odbc.OdbcType.Double).Value = dblItmProductPriceCmb
                            ' Size from cell 7: "E" means 0. A blank cell is written back to the
                            ' grid as 0 before CInt. For example, "12" gives 12.
                            If rowDG.Cells(7).Value.ToString.Trim <> "E" Then
                                If rowDG.Cells(7).Value.ToString.Trim = "" Then
                                    rowDG.Cells(7).Value = 0
                                End If
                                SzeIdCmb = CInt(rowDG.Cells(7).Value.ToString.Trim)
                            Else
                                SzeIdCmb = 0
                            End If
                            cmdSSQLSPrIn1.Parameters.Add("@szeId", Data.Odbc.OdbcType.Int).Value = SzeIdCmb
                            If (rowDG.Cells(16).Value = 1) Then
                                cmdSSQLSPrIn1.Parameters.Add("@itmcd", Data.Odbc.OdbcType.NVarChar, 50).Value = rowDG.Cells(6).Value.ToString.Trim
                            ElseIf (rowDG.Cells(16).Value = 2) Then
                                cmdSSQLSPrIn1.Parameters.Add("@itmcd", Data.Odbc.OdbcType.NVarChar, 50).Value = rowDG.Cells(20).Value.ToString.Trim
                            End If

                            ' The staging variable is loaded with the price and then the total,
                            ' each added as a Double parameter right after loading.
                            dblItmProductPriceCmb = Nothing
                            dblItmProductPriceCmb = dblItmPrc
                            cmdSSQLSPrIn1.Parameters.Add("@Prc", Data.Odbc.OdbcType.Double).Value = dblItmProductPriceCmb
                            dblItmProductPriceCmb = Nothing
                            dblItmProductPriceCmb = dblItmTt
                            cmdSSQLSPrIn1.Parameters.Add("@Tt", Data.Odbc.OdbcType.Double).Value = dblItmProductPriceCmb


                            'TaxChrg
                            i = 61
                            ' Tax is re-read from cell 5 here without the IsNumeric test used
                            ' earlier. Non-numeric text throws into the 7080101 handler, while
                            ' blank gives 0.
                            dblItmProductTaxChargedCmb = Nothing
                            If rowDG.Cells(5).Value.ToString.Trim <> "" Then
                                dblItmProductTaxChargedCmb = rowDG.Cells(5).Value.ToString.Trim
                            Else
                                dblItmProductTaxChargedCmb = 0
                            End If
                            i = 62
                            cmdSSQLSPrIn1.Parameters.Add("@txMto", Data.Odbc.OdbcType.Double).Value = dblItmProductTaxChargedCmb

                            i = 63
                            ' The charged amount read earlier from cell 10 is sent as @cst.
                            cmdSSQLSPrIn1.Parameters.Add("@cst", Data.Odbc.OdbcType.Double).Value = dblItmProductAmountChargedByCmb
                            i = 64
                            ' The order note is cut to 40 characters, although the parameter is
                            ' declared with size 254.
                            cmdSSQLSPrIn1.Parameters.Add("@Nte", Data.Odbc.OdbcType.NVarChar, 254).Value = Microsoft.VisualBasic.Left(vstrSOPOrderNote.Trim, 40)
                            i = 65
                            ' This branch runs only for working database type 1, so the 1/0
                            ' encoding is the one sent as the bit value here.
                            If (EvviTixVariables.m_gvintWorkingDatabaseType_SQLServer_Access = 0) Then
                                If vboolAmounChargedBycodOn = True Then
                                    OnmtoCod = -1
                                Else
                                    OnmtoCod = 0
                                End If
                            Else
                                If vboolAmounChargedBycodOn = True Then
                                    OnmtoCod = 1
                                Else
                                    OnmtoCod = 0
                                End If
                            End If
                            i = 67
                            cmdSSQLSPrIn1.Parameters.Add("@OnmtoCod", Data.Odbc.OdbcType.Bit).Value = OnmtoCod

                            If (EvviTixVariables.m_gvintWorkingDatabaseType_SQLServer_Access = 0) Then
                                If vboolAmounChargedByCrdtOn = True Then
                                    OnmtoCrdt = -1
                                Else
                                    OnmtoCrdt = 0
                                End If
                            Else
                                If vboolAmounChargedByCrdtOn = True Then
                                    OnmtoCrdt = 1
                                Else
                                    OnmtoCrdt = 0
                                End If
                            End If

                            i = 68
                            ' The credit and check flags use the same -1/1/0 encoding, each taken
                            ' from its own form-level switch.
                            cmdSSQLSPrIn1.Parameters.Add("@OnmtoCrdt", Data.Odbc.OdbcType.Bit).Value = OnmtoCrdt
                            i = 69
                            If (EvviTixVariables.m_gvintWorkingDatabaseType_SQLServer_Access = 0) Then
                                If vboolAmounChargedByeChkOn = True Then
                                    OnmtoeChk = -1
                                Else
                                    OnmtoeChk = 0
                                End If
                            Else
                                If vboolAmounChargedByeChkOn = True Then
                                    OnmtoeChk = 1
                                Else
                                    OnmtoeChk = 0
                                End If
                            End If

                            cmdSSQLSPrIn1.Parameters.Add("@OnmtoeChk", Data.Odbc.OdbcType.Bit).Value = OnmtoeChk
                            i = 70
                            ' vdblAmountChargedBy is a form-level amount shared by every row of
                            ' the order.
                            cmdSSQLSPrIn1.Parameters.Add("@mtoChrgeBy", Data.Odbc.OdbcType.Double).Value = vdblAmountChargedBy
                            ' Cell 15 containing "%" sets the charge type to 9, otherwise -1. A
                            ' cell that throws on ToString, for example a Value of Nothing, also
                            ' gives -1. The result is stored in the form-level
                            ' vintAmountChargedTp.
                            Try
                                If (InStr(1, rowDG.Cells(15).Value.ToString.Trim, "%", CompareMethod.Text) > 0) Then
                                    vintAmountChargedTp = 9
                                Else
                                    vintAmountChargedTp = -1
                                End If
                            Catch ex As Exception
                                vintAmountChargedTp = -1
                            End Try
                            i = 71

                            cmdSSQLSPrIn1.Parameters.Add("@mtoChrgeTp", Data.Odbc.OdbcType.Int).Value = vintAmountChargedTp
                            i = 72
                            ' Cell 27 is sent as the item modifier id, trimmed, limited by the
                            ' 30-character parameter size.
                            cmdSSQLSPrIn1.Parameters.Add("@ItmModid", Data.Odbc.OdbcType.NVarChar, 30).Value = rowDG.Cells(27).Value.ToString.Trim
                            i = 73
                            cmdSSQLSPrIn1.Parameters.Add("@itmid", Data.Odbc.OdbcType.Int).Value = intItmId
                            i = 74
                            cmdSSQLSPrIn1.Parameters.Add("@prntid", Data.Odbc.OdbcType.Int).Value = intPrntId
                            i = 75
                            cmdSSQLSPrIn1.Parameters.Add("@answid", Data.Odbc.OdbcType.Int).Value = intAnsId
                            i = 76
                            cmdSSQLSPrIn1.Parameters.Add("@answprc", Data.Odbc.OdbcType.Int).Value = intAnsPrc
                            i = 77
                            cmdSSQLSPrIn1.Parameters.Add("@frcdansw", Data.Odbc.OdbcType.Int).Value = intFrcdAns
                            i = 78
                            cmdSSQLSPrIn1.Parameters.Add("@prcappld", Data.Odbc.OdbcType.Int).Value = lngPrcApld

                            i = 79
                            ' @cbitmid is always sent as 0 from this method.
                            cmdSSQLSPrIn1.Parameters.Add("@cbitmid", Data.Odbc.OdbcType.Int).Value = 0
                            i = 80
                            ' A blank company text is turned into "0" before CInt, so the
                            ' conversion gets a number for an empty value.
                            If strItmMdCpnyID.Trim = "" Then
                                strItmMdCpnyID = "0"
                            End If
                            cmdSSQLSPrIn1.Parameters.Add("@tpCpn", Data.Odbc.OdbcType.Int).Value = CInt(strItmMdCpnyID)
                            i = 81
                            cmdSSQLSPrIn1.Parameters.Add("@cbitmtp", Data.Odbc.OdbcType.Int).Value = intPaymentType
                            'CbGrpId()
                            i = 82
                            cmdSSQLSPrIn1.Parameters.Add("@cbGrpid", Data.Odbc.OdbcType.NVarChar, 20).Value = Microsoft.VisualBasic.Left(strItmMdGrp.Trim, 20)
                            'CboGrpObj
                            i = 83
                            ' The group object is the only BigInt argument, matching the Long read
                            ' from cell 37.
                            cmdSSQLSPrIn1.Parameters.Add("@CboGrpObj", Data.Odbc.OdbcType.BigInt).Value = intItmMdGrpOj
                            'CboMlInf1
                            i = 84
                            cmdSSQLSPrIn1.Parameters.Add("@cboMlInf1", Data.Odbc.OdbcType.NVarChar, 20).Value = Microsoft.VisualBasic.Left(strItmMdMulInf1.Trim, 20)
                            'cbgrpitm
                            i = 85
                            cmdSSQLSPrIn1.Parameters.Add("@cbgrpitm", Data.Odbc.OdbcType.NVarChar, 20).Value = Microsoft.VisualBasic.Left(strItmMdGrpItm.Trim, 20)

                            cmdSSQLSPrIn1.Parameters.Add("@Keyopt", Data.Odbc.OdbcType.NVarChar, 60).Value = strKeyOpt.Trim

                            ' @CpnyID is added only for the multi-company procedure and is the
                            ' last positional argument, filling its 33rd placeholder.
                            If (pTypeMultiCpny = 1) Then
                                cmdSSQLSPrIn1.Parameters.Add("@CpnyID", Data.Odbc.OdbcType.Int).Value = pCpnyID
                            End If

                        Catch ex As Exception
                            MsgBox("Error 7080101, " & Err.Description & _
                                ". Please contact your system manager. " & i)
                        End Try
                        ' For the local Azure SQL database, parameters 2 and 3 (zero-based, @dt
                        ' and @tm) get Scale 7, the fractional-second precision of datetime2.
                        If (EvviTixVariables.m_vboolEnabledSQLAzureDbLocal = True) Then
                            cmdSSQLSPrIn1.Parameters(2).Scale = 7
                            cmdSSQLSPrIn1.Parameters(3).Scale = 7
                        End If

                        i = 79
                        Try
                            i = 80
                            ' The connection is opened and closed around each row's call. On
                            ' failure error 7080103 is shown and the connection is closed in the
                            ' handler, so the next row can open it again.
                            ModuloConexion.sqlConnEvviTixOdbcUpdate16.Open()
                            cmdSSQLSPrIn1.ExecuteReader()
                            i = 84
                            ModuloConexion.sqlConnEvviTixOdbcUpdate16.Close()
                        Catch ex As Exception
                            MsgBox("Error 7080103, " & Err.Description & _
                            ". Please contact your system manager. " & i)
                            ModuloConexion.sqlConnEvviTixOdbcUpdate16.Close()
                        End Try


                        ' When online placing is enabled and the server is flagged online, the
                        ' same row is sent a second time to the online connection.
                        If ((vgboolConnectionPlaceOrderOnlineEnabled = True) And _
                        (vgboolConnectionPlaceOrderServerOnline = True)) Then
                            ' A separate command is built for the online connection with the same
                            ' procedure text and an identical sequence of Add calls. Any change to
                            ' one parameter list must be made to both, in the same position.
                            odbcConnOLTP = ModuloConexion.sqlConncnConEvviTixOnlineMSA12
                            Dim cmdSSQLSPrIn1g As New Data.Odbc.OdbcCommand(sSQLStrProcPO1, odbcConnOLTP)
                            ' 1 DataSet command type.
                            cmdSSQLSPrIn1g.CommandType = System.Data.CommandType.StoredProcedure

                            Try
                                i = 54
                                cmdSSQLSPrIn1g.Parameters.Add("@IdOrd", Data.Odbc.OdbcType.NVarChar, 20).Value = pOrderSelId.Trim
                                cmdSSQLSPrIn1g.Parameters.Add("@tp", Data.Odbc.OdbcType.NVarChar, 20).Value = rowDG.Cells(16).Value.ToString.Trim
                                cmdSSQLSPrIn1g.Parameters.Add("@dt", Data.Odbc.OdbcType.DateTime).Value = Now
                                cmdSSQLSPrIn1g.Parameters.Add("@tm", Data.Odbc.OdbcType.DateTime).Value = Now
                                ' The order-id normalisation is repeated so the online copy
                                ' applies the same blank, date-like and "/" rules before the Long
                                ' conversion.
                                If vstrOrderIdClient.Trim = "" Then
                                    vstrOrderIdClient = "0"
                                End If
                                If IsDate(vstrOrderIdClient.Trim) Then
                                    vstrOrderIdClient = "0"
                                End If
                                If (InStr(vstrOrderIdClient.Trim, "/", CompareMethod.Text) > 0) Then
                                    vstrOrderIdClient = "0"
                                End If
                                Dim lngvstrOrderIdClient As Long = 0
                                lngvstrOrderIdClient = vstrOrderIdClient
                                dblItmProductPriceCmb = Nothing
                                dblItmProductPriceCmb = dblItmQty
                                cmdSSQLSPrIn1g.Parameters.Add("@Qty", Data.Odbc.OdbcType.Double).Value = dblItmProductPriceCmb
                                If rowDG.Cells(7).Value.ToString.Trim <> "E" Then
                                    If rowDG.Cells(7).Value.ToString.Trim = "" Then
                                        rowDG.Cells(7).Value = 0
                                    End If
                                    SzeIdCmb = CInt(rowDG.Cells(7).Value.ToString.Trim)
                                Else
                                    SzeIdCmb = 0
                                End If
                                cmdSSQLSPrIn1g.Parameters.Add("@szeId", Data.Odbc.OdbcType.Int).Value = SzeIdCmb
                                If (rowDG.Cells(16).Value = 1) Then
                                    cmdSSQLSPrIn1g.Parameters.Add("@itmcd", Data.Odbc.OdbcType.NVarChar, 50).Value = rowDG.Cells(6).Value.ToString.Trim
                                ElseIf (rowDG.Cells(16).Value = 2) Then
                                    cmdSSQLSPrIn1g.Parameters.Add("@itmcd", Data.Odbc.OdbcType.NVarChar, 50).Value = rowDG.Cells(20).Value.ToString.Trim
                                End If

                                dblItmProductPriceCmb = Nothing
                                dblItmProductPriceCmb = dblItmPrc
                                cmdSSQLSPrIn1g.Parameters.Add("@Prc", Data.Odbc.OdbcType.Double).Value = dblItmProductPriceCmb
                                dblItmProductPriceCmb = Nothing
                                dblItmProductPriceCmb = dblItmTt
                                cmdSSQLSPrIn1g.Parameters.Add("@Tt", Data.Odbc.OdbcType.Double).Value = dblItmProductPriceCmb


                                'TaxChrg
                                i = 61
                                ' Tax is read again from cell 5 with the same blank-gives-0 rule
                                ' as the local call, so both databases receive equal values.
                                dblItmProductTaxChargedCmb = Nothing
                                If rowDG.Cells(5).Value.ToString.Trim <> "" Then
                                    dblItmProductTaxChargedCmb = rowDG.Cells(5).Value.ToString.Trim
                                Else
                                    dblItmProductTaxChargedCmb = 0
                                End If
                                i = 62
                                cmdSSQLSPrIn1g.Parameters.Add("@txMto", Data.Odbc.OdbcType.Double).Value = dblItmProductTaxChargedCmb

                                i = 63
                                cmdSSQLSPrIn1g.Parameters.Add("@cst", Data.Odbc.OdbcType.Double).Value = dblItmProductAmountChargedByCmb
                                i = 64
                                cmdSSQLSPrIn1g.Parameters.Add("@Nte", Data.Odbc.OdbcType.NVarChar, 254).Value = Microsoft.VisualBasic.Left(vstrSOPOrderNote.Trim, 40)
                                i = 65
                                If (EvviTixVariables.m_gvintWorkingDatabaseType_SQLServer_Access = 0) Then
                                    If vboolAmounChargedBycodOn = True Then
                                        OnmtoCod = -1
                                    Else
                                        OnmtoCod = 0
                                    End If
                                Else
                                    If vboolAmounChargedBycodOn = True Then
                                        OnmtoCod = 1
                                    Else
                                        OnmtoCod = 0
                                    End If
                                End If
                                i = 67
                                cmdSSQLSPrIn1g.Parameters.Add("@OnmtoCod", Data.Odbc.OdbcType.Bit).Value = OnmtoCod

                                If (EvviTixVariables.m_gvintWorkingDatabaseType_SQLServer_Access = 0) Then
                                    If vboolAmounChargedByCrdtOn = True Then
                                        OnmtoCrdt = -1
                                    Else
                                        OnmtoCrdt = 0
                                    End If
                                Else
                                    If vboolAmounChargedByCrdtOn = True Then
                                        OnmtoCrdt = 1
                                    Else
                                        OnmtoCrdt = 0
                                    End If
                                End If

                                i = 68
                                cmdSSQLSPrIn1g.Parameters.Add("@OnmtoCrdt", Data.Odbc.OdbcType.Bit).Value = OnmtoCrdt
                                i = 69
                                If (EvviTixVariables.m_gvintWorkingDatabaseType_SQLServer_Access = 0) Then
                                    If vboolAmounChargedByeChkOn = True Then
                                        OnmtoeChk = -1
                                    Else
                                        OnmtoeChk = 0
                                    End If
                                Else
                                    If vboolAmounChargedByeChkOn = True Then
                                        OnmtoeChk = 1
                                    Else
                                        OnmtoeChk = 0
                                    End If
                                End If
                                cmdSSQLSPrIn1g.Parameters.Add("@OnmtoeChk", Data.Odbc.OdbcType.Bit).Value = OnmtoeChk
                                i = 70
                                cmdSSQLSPrIn1g.Parameters.Add("@mtoChrgeBy", Data.Odbc.OdbcType.Double).Value = vdblAmountChargedBy
                                Try
                                    If (InStr(1, rowDG.Cells(15).Value.ToString.Trim, "%", CompareMethod.Text) > 0) Then
                                        vintAmountChargedTp = 9
                                    Else
                                        vintAmountChargedTp = -1
                                    End If
                                Catch ex As Exception
                                    vintAmountChargedTp = -1
                                End Try
                                i = 71

                                cmdSSQLSPrIn1g.Parameters.Add("@mtoChrgeTp", Data.Odbc.OdbcType.Int).Value = vintAmountChargedTp
                                i = 72
                                cmdSSQLSPrIn1g.Parameters.Add("@ItmModid", Data.Odbc.OdbcType.NVarChar, 30).Value = rowDG.Cells(27).Value.ToString.Trim
                                i = 73
                                cmdSSQLSPrIn1g.Parameters.Add("@itmid", Data.Odbc.OdbcType.Int).Value = intItmId
                                i = 74
                                cmdSSQLSPrIn1g.Parameters.Add("@prntid", Data.Odbc.OdbcType.Int).Value = intPrntId
                                i = 75
                                cmdSSQLSPrIn1g.Parameters.Add("@answid", Data.Odbc.OdbcType.Int).Value = intAnsId
                                i = 76
                                cmdSSQLSPrIn1g.Parameters.Add("@answprc", Data.Odbc.OdbcType.Int).Value = intAnsPrc
                                i = 77
                                cmdSSQLSPrIn1g.Parameters.Add("@frcdansw", Data.Odbc.OdbcType.Int).Value = intFrcdAns
                                i = 78
                                cmdSSQLSPrIn1g.Parameters.Add("@prcappld", Data.Odbc.OdbcType.Int).Value = lngPrcApld

                                i = 79
                                cmdSSQLSPrIn1g.Parameters.Add("@cbitmid", Data.Odbc.OdbcType.Int).Value = 0
                                i = 80
                                If strItmMdCpnyID.Trim = "" Then
                                    strItmMdCpnyID = "0"
                                End If
                                cmdSSQLSPrIn1g.Parameters.Add("@tpCpn", Data.Odbc.OdbcType.Int).Value = CInt(strItmMdCpnyID)
                                i = 81
                                cmdSSQLSPrIn1g.Parameters.Add("@cbitmtp", Data.Odbc.OdbcType.Int).Value = intPaymentType
                                'CbGrpId()
                                i = 82
                                cmdSSQLSPrIn1g.Parameters.Add("@cbGrpid", Data.Odbc.OdbcType.NVarChar, 20).Value = Microsoft.VisualBasic.Left(strItmMdGrp.Trim, 20)
                                'CboGrpObj
                                i = 83
                                cmdSSQLSPrIn1g.Parameters.Add("@CboGrpObj", Data.Odbc.OdbcType.BigInt).Value = intItmMdGrpOj
                                'CboMlInf1
                                i = 84
                                cmdSSQLSPrIn1g.Parameters.Add("@cboMlInf1", Data.Odbc.OdbcType.NVarChar, 20).Value = Microsoft.VisualBasic.Left(strItmMdMulInf1.Trim, 20)
                                'cbgrpitm
                                i = 85
                                cmdSSQLSPrIn1g.Parameters.Add("@cbgrpitm", Data.Odbc.OdbcType.NVarChar, 20).Value = Microsoft.VisualBasic.Left(strItmMdGrpItm.Trim, 20)

                                cmdSSQLSPrIn1g.Parameters.Add("@Keyopt", Data.Odbc.OdbcType.NVarChar, 60).Value = strKeyOpt.Trim
                                If (pTypeMultiCpny = 1) Then
                                    cmdSSQLSPrIn1g.Parameters.Add("@CpnyID", Data.Odbc.OdbcType.Int).Value = pCpnyID
                                End If

                            Catch ex As Exception
                                MsgBox("Error 7080101, " & Err.Description & _
                                    ". Please contact your system manager. " & i)
                            End Try
                            ' Unlike the local call, the online command also sets Scale 7 when the
                            ' cloud Azure flag is on.
                            If (EvviTixVariables.m_vboolEnabledSQLAzureDbCloud = True) Or (EvviTixVariables.m_vboolEnabledSQLAzureDbLocal = True) Then
                                cmdSSQLSPrIn1g.Parameters(2).Scale = 7
                                cmdSSQLSPrIn1g.Parameters(3).Scale = 7
                            End If

                            i = 79
                            Try
                                i = 80
                                ' A failure on the online connection shows 7080102, distinct from
                                ' the local 7080103, and the connection is closed so later rows
                                ' can reopen it.
                                odbcConnOLTP.Open()
                                cmdSSQLSPrIn1g.ExecuteReader()
                                i = 84
                                odbcConnOLTP.Close()
                            Catch ex As Exception
                                MsgBox("Error 7080102, " & Err.Description & _
                                ". Please contact your system manager. " & i)
                                odbcConnOLTP.Close()
                            End Try
                            ' Multi-company mode marks the product upload to run with the
                            ' kitchen-items option. The flag keeps its value across later rows.
                            If (pTypeMultiCpny = 1) Then
                                blnUpdateItemsKitchen = True
                            Else
                                blnUpdateItemsKitchen = False
                            End If
                        End If
                    Else
                        ' OleDb placeholders are positional, so each "?" appended to stringValues
                        ' must be matched by one entry added to lstInsertValues in the same order.
                        ' Numeric values are concatenated as literals instead and get no list
                        ' entry.
                        Dim lstInsertValues As New List(Of String)

                        i = 90
                        ' The row mode from cell 16 goes into the INSERT as a parameter and is
                        ' also recorded in the strUpdate fragment.
                        stringFields = stringFields & ",tp"
                        stringValues = stringValues & ",?"
                        lstInsertValues.Add(rowDG.Cells(16).Value.ToString.Trim)
                        strUpdate = strUpdate & ", tp = '" & rowDG.Cells(16).Value.ToString.Trim & "'"


                        stringFields = stringFields & ",IdOrd"
                        stringValues = stringValues & ",?"
                        ' In this path the order id comes from the form-level vstrOrderId, and the
                        ' status comes from vstrStatusOrder.
                        lstInsertValues.Add(vstrOrderId.ToString.Trim)


                        stringFields = stringFields & ",sttus"
                        stringValues = stringValues & ",?"
                        lstInsertValues.Add(vstrStatusOrder.ToString.Trim)

                        stringFields = stringFields & ",SlsmId"
                        stringValues = stringValues & ",?"
                        lstInsertValues.Add(EvviTixVariables.varSalesmanId.ToString.Trim)

                        stringFields = stringFields & ",slsmn"
                        stringValues = stringValues & ",?"
                        lstInsertValues.Add(EvviTixVariables.varSalesmanName.ToString.Trim)

                        stringFields = stringFields & ",cab"
                        stringValues = stringValues & ",?"
                        lstInsertValues.Add(lblStationInf.Text.Trim)

                        ' The date is concatenated into the VALUES text exactly as FormatDateInUse
                        ' returns it, with no placeholder and no list entry. That text must
                        ' therefore already be a valid literal for the target database.
                        EvviTixVariables.m_gvstrTodayDate = ConnModule.FormatDateInUse(Now)
                        stringFields = stringFields & ",dt"
                        stringValues = stringValues & "," & EvviTixVariables.m_gvstrTodayDate

                        EvviTixVariables.m_gvstrTodayTime = Now.ToString("HH:mm:ss")
                        stringFields = stringFields & ",tm"
                        stringValues = stringValues & ",?"
                        lstInsertValues.Add(EvviTixVariables.m_gvstrTodayTime)

                        stringFields = stringFields & ",CrdOrdCfrmNo"
                        stringValues = stringValues & ",?"
                        lstInsertValues.Add(txtApprovalNo.Text.Trim)


                        ' The client id column and its value are added together only when the
                        ' form-level id is non-empty, so the column list and the parameter list
                        ' stay aligned.
                        If vstrOrderIdClient <> "" Then
                            stringFields = stringFields & ",IdClt"
                            stringValues = stringValues & ",?"
                            lstInsertValues.Add(vstrOrderIdClient.Trim)
                        End If

                        ' Client contact and address fields are read straight from the form's text
                        ' boxes, trimmed. cmbAddressClient feeds both addr and mpaddr.
                        stringFields = stringFields & ",ph"
                        stringValues = stringValues & ",?"
                        lstInsertValues.Add(txtPhoneClient.Text.Trim)

                        stringFields = stringFields & ",nm"
                        stringValues = stringValues & ",?"
                        lstInsertValues.Add(txtClientName.Text.Trim)

                        stringFields = stringFields & ",zpcd"
                        stringValues = stringValues & ",?"
                        lstInsertValues.Add(txtCustomerProfileInf58ZpCd.Text.Trim)

                        stringFields = stringFields & ",addr"
                        stringValues = stringValues & ",?"
                        lstInsertValues.Add(cmbAddressClient.Text.Trim)

                        'addr2
                        stringFields = stringFields & ",addr2"
                        stringValues = stringValues & ",?"
                        lstInsertValues.Add(txtAddressClient2.Text.Trim)

                        stringFields = stringFields & ",mpaddr"
                        stringValues = stringValues & ",?"
                        lstInsertValues.Add(cmbAddressClient.Text.Trim)

                        stringFields = stringFields & ",cty"
                        stringValues = stringValues & ",?"
                        lstInsertValues.Add(cmbCityClient0.Text.Trim)

                        stringFields = stringFields & ",st"
                        stringValues = stringValues & ",?"
                        lstInsertValues.Add(txtCustomerProfileInf59State.Text.Trim)

                        stringFields = stringFields & ",eml"
                        stringValues = stringValues & ",?"
                        lstInsertValues.Add(txtEmailClient.Text.Trim)

                        i = 324

                        ' Payment-card fields are taken from the payment controls. The expiration
                        ' text is added without trimming.
                        stringFields = stringFields & ",CrdtCrd"
                        stringValues = stringValues & ",?"
                        lstInsertValues.Add(txtPymCreditCardNumber.Text.Trim)

                        stringFields = stringFields & ",CrdHlder"
                        stringValues = stringValues & ",?"
                        lstInsertValues.Add(txtCreditCardName.Text.Trim)

                        stringFields = stringFields & ",CrdTp"
                        stringValues = stringValues & ",?"
                        lstInsertValues.Add(vstrOrderCreditCardType.Trim)

                        stringFields = stringFields & ",CrdTpNm"
                        stringValues = stringValues & ",?"
                        lstInsertValues.Add(cmbPymCreditCardType.Text.Trim)

                        stringFields = stringFields & ",Exprtion"
                        stringValues = stringValues & ",?"
                        lstInsertValues.Add(txtExpirationDate.Text)

                        stringFields = stringFields & ",cvv"
                        stringValues = stringValues & ",?"
                        lstInsertValues.Add("")

                        dblItmProductPriceCmb = Nothing
                        dblItmProductPriceCmb = dblItmQty
                        stringFields = stringFields & ",qty"
                        ' The quantity goes in as a literal formatted with the invariant culture,
                        ' so the decimal separator is always a point. For example, 1.5 becomes
                        ' "1.5", not "1,5", which would add an extra value to the comma-separated
                        ' list.
                        stringValues = stringValues & "," & Convert.ToString(dblItmProductPriceCmb, System.Globalization.CultureInfo.InvariantCulture)


                        ' szeId is included only when cell 7 has text. When it is omitted, neither
                        ' a column nor a placeholder is added, and alignment holds.
                        If rowDG.Cells(7).Value.ToString.Trim <> "" Then
                            stringFields = stringFields & ",szeId"
                            stringValues = stringValues & ",?"
                            lstInsertValues.Add(rowDG.Cells(7).Value.ToString.Trim)
                        End If

                        ' Cell 1 provides the size text stored as sze.
                        stringFields = stringFields & ",sze"
                        stringValues = stringValues & ",?"
                        lstInsertValues.Add(rowDG.Cells(1).Value.ToString.Trim)

                        ' Item code from cell 6 for a sale or cell 20 for a void. For any other
                        ' mode value the Itmcd column is left out entirely.
                        If rowDG.Cells(16).Value = 1 Then
                            stringFields = stringFields & ",Itmcd"
                            stringValues = stringValues & ",?"
                            lstInsertValues.Add(rowDG.Cells(6).Value.ToString.Trim)
                        ElseIf rowDG.Cells(16).Value = 2 Then
                            stringFields = stringFields & ",Itmcd"
                            stringValues = stringValues & ",?"
                            lstInsertValues.Add(rowDG.Cells(20).Value.ToString.Trim)
                        End If

                        ' Cell 17 supplies the long description and cell 2 the short one.
                        stringFields = stringFields & ",ItmDs"
                        stringValues = stringValues & ",?"
                        lstInsertValues.Add(rowDG.Cells(17).Value.ToString.Trim)


                        stringFields = stringFields & ",ItmDsSh"
                        stringValues = stringValues & ",?"
                        lstInsertValues.Add(rowDG.Cells(2).Value.ToString.Trim)

                        dblItmProductPriceCmb = Nothing
                        dblItmProductPriceCmb = dblItmPrc
                        stringFields = stringFields & ",prc"
                        ' Price and total are written as invariant-culture literals, using the
                        ' same formatting as the quantity.
                        stringValues = stringValues & "," & Convert.ToString(dblItmProductPriceCmb, System.Globalization.CultureInfo.InvariantCulture)

                        dblItmProductPriceCmb = Nothing
                        dblItmProductPriceCmb = dblItmTt
                        stringFields = stringFields & ",tt"
                        stringValues = stringValues & "," & Convert.ToString(dblItmProductPriceCmb, System.Globalization.CultureInfo.InvariantCulture)


                        'TaxChrg
                        dblItmProductTaxChargedCmb = Nothing
                        ' Tax text from cell 5 is converted to Double using the current culture.
                        ' It is then written back with the invariant culture, so in a
                        ' comma-decimal locale "2,5" is stored as 2.5.
                        If rowDG.Cells(5).Value.ToString.Trim <> "" Then
                            dblItmProductTaxChargedCmb = rowDG.Cells(5).Value.ToString.Trim
                        Else
                            dblItmProductTaxChargedCmb = 0
                        End If

                        stringFields = stringFields & ",txMto"
                        stringValues = stringValues & "," & Convert.ToString(dblItmProductTaxChargedCmb, System.Globalization.CultureInfo.InvariantCulture)

                        stringFields = stringFields & ",RxCd"
                        stringValues = stringValues & ",?"
                        ' Store code and store name come from the two store combo boxes.
                        lstInsertValues.Add(cmbStoresId.Text.Trim)

                        stringFields = stringFields & ",RxNm"
                        stringValues = stringValues & ",?"
                        lstInsertValues.Add(cmbStores.Text.Trim)

                        dblCstBk = 0
                        ' The cost from cell 10 is converted from text and written as an invariant
                        ' literal. A blank cell gives 0.
                        If rowDG.Cells(10).Value.ToString.Trim <> "" Then
                            dblCstBk = rowDG.Cells(10).Value.ToString.Trim
                        Else
                            dblCstBk = 0
                        End If
                        stringFields = stringFields & ",cst"
                        stringValues = stringValues & "," & Convert.ToString(dblCstBk, System.Globalization.CultureInfo.InvariantCulture)
                        stringFields = stringFields & ",Nte"
                        stringValues = stringValues & ",?"
                        lstInsertValues.Add(vstrSOPOrderNote.Trim)

                        Dim strPymDesc As String = ""
                        ' This scan also records the checked button's text as the payment
                        ' description stored in tppym. If several buttons are checked, the last
                        ' one sets both values.
                        For Each item As ToolStripItem In tstoptPeymentType.Items
                            If TypeOf item Is ToolStripButton Then
                                Dim currentButton As ToolStripButton = DirectCast(item, ToolStripButton)
                                If currentButton.Checked Then
                                    vPeymentType = currentButton.Tag
                                    strPymDesc = currentButton.Text.Trim
                                End If
                            End If
                        Next
                        stringFields = stringFields & ",PymtTp"
                        ' The payment type from the button Tag is concatenated directly as a
                        ' literal, not as a parameter.
                        stringValues = stringValues & "," & vPeymentType

                        ' In this path the working database type is not 1. Type 0 stores a set
                        ' flag as -1, and any other type stores it as 1.
                        If (EvviTixVariables.m_gvintWorkingDatabaseType_SQLServer_Access = 0) Then
                            If vboolAmounChargedBycodOn = True Then
                                OnmtoCod = -1
                            Else
                                OnmtoCod = 0
                            End If
                        Else
                            If vboolAmounChargedBycodOn = True Then
                                OnmtoCod = 1
                            Else
                                OnmtoCod = 0
                            End If
                        End If

                        stringFields = stringFields & ",OnmtoCod"
                        stringValues = stringValues & "," & OnmtoCod

                        If (EvviTixVariables.m_gvintWorkingDatabaseType_SQLServer_Access = 0) Then
                            If vboolAmounChargedByCrdtOn = True Then
                                OnmtoCrdt = -1
                            Else
                                OnmtoCrdt = 0
                            End If
                        Else
                            If vboolAmounChargedByCrdtOn = True Then
                                OnmtoCrdt = 1
                            Else
                                OnmtoCrdt = 0
                            End If
                        End If
                        stringFields = stringFields & ",OnmtoCrdt"
                        stringValues = stringValues & "," & OnmtoCrdt

                        If (EvviTixVariables.m_gvintWorkingDatabaseType_SQLServer_Access = 0) Then
                            If vboolAmounChargedByeChkOn = True Then
                                OnmtoeChk = -1
                            Else
                                OnmtoeChk = 0
                            End If
                        Else
                            If vboolAmounChargedByeChkOn = True Then
                                OnmtoeChk = 1
                            Else
                                OnmtoeChk = 0
                            End If
                        End If

                        stringFields = stringFields & ",OnmtoeChk"
                        stringValues = stringValues & "," & OnmtoeChk

                        ' The form-level charged amount is written as an invariant literal,
                        ' identical for every row of the order.
                        stringFields = stringFields & ",mtoChrgeBy"
                        stringValues = stringValues & "," & Convert.ToString(vdblAmountChargedBy, System.Globalization.CultureInfo.InvariantCulture)
                        Try
                            ' The "%" test on cell 15 gives charge type 9 or -1, the same rule as
                            ' the stored-procedure path. A cell that throws also gives -1.
                            If (InStr(1, rowDG.Cells(15).Value.ToString, "%", CompareMethod.Text) > 0) Then
                                vintAmountChargedTp = 9
                            Else
                                vintAmountChargedTp = -1
                            End If
                        Catch ex As Exception
                            vintAmountChargedTp = -1
                        End Try

                        stringFields = stringFields & ",mtoChrgeTp"
                        stringValues = stringValues & "," & vintAmountChargedTp

                        stringFields = stringFields & ",trxTp"
                        stringValues = stringValues & ",?"
                        lstInsertValues.Add(QId.Trim)

                        stringFields = stringFields & ",SoTp"
                        stringValues = stringValues & ",?"
                        ' Order type and payment description are taken as displayed text from the
                        ' form.
                        lstInsertValues.Add(cmbOrderType.Text.Trim)

                        stringFields = stringFields & ",tppym"
                        stringValues = stringValues & ",?"
                        lstInsertValues.Add(strPymDesc.Trim)

                        stringFields = stringFields & ",ItmModId"
                        stringValues = stringValues & ",?"
                        lstInsertValues.Add(rowDG.Cells(27).Value.ToString.Trim)

                        stringFields = stringFields & ",addr3"
                        stringValues = stringValues & ",?"
                        ' The third address line is cut to 250 characters before it is added.
                        lstInsertValues.Add(Microsoft.VisualBasic.Left(txtCustomerProfileInf64Addr3.Text.Trim, 250))

                        stringFields = stringFields & ",usrdf3"
                        stringValues = stringValues & ",?"
                        lstInsertValues.Add(ctCmbDeliveryZone.Text.Trim)

                        ' Every append above starts with a comma, so the leading one is removed.
                        ' For example, ",tp,IdOrd" becomes "tp,IdOrd" by taking Right(text, 10 -
                        ' 1).
                        If Microsoft.VisualBasic.Left(stringFields.Trim, 1) = "," Then
                            stringFields = Microsoft.VisualBasic.Right(stringFields.Trim, stringFields.Length - 1)
                        End If

                        If Microsoft.VisualBasic.Left(stringValues.Trim, 1) = "," Then
                            stringValues = Microsoft.VisualBasic.Right(stringValues.Trim, stringValues.Length - 1)
                        End If

                        ' sqlString is form-level. The final text looks like "Insert into
                        ' dtSoRtrp20108 ( tp,IdOrd,... ) values (?,?,...)", with numeric literals
                        ' and the date mixed in among the placeholders.
                        sqlString = "Insert into dtSoRtrp20108 ( " & stringFields & " )  values (" & stringValues & ")"
                        Try
                            ' A new OleDb connection is created for each row from the shared
                            ' connection string. If creation fails, error 90180 is shown and the
                            ' code continues with whatever connection object the module already
                            ' holds.
                            ModuloConexion.OledbConnEvviTix1 = New OleDbConnection(EvviTixVariables.gStrConnectionStringDB1)
                        Catch ex As Exception
                            MessageBox.Show("Error 90180,:" & vbNewLine & ex.Message)
                        End Try
                        Dim cmd1 As New OleDbCommand(sqlString, ModuloConexion.OledbConnEvviTix1)
                        cmd1.CommandType = CommandType.Text
                        ' Every value is added as a string named "?". OleDb matches parameters by
                        ' order, and the provider converts each string to its column's type.
                        For Each strInsertValue As String In lstInsertValues
                            cmd1.Parameters.AddWithValue("?", strInsertValue)
                        Next
                        Try
                            ModuloConexion.OledbConnEvviTix1.Open()
                            cmd1.ExecuteNonQuery()
                            ' i is set to 4 after a successful insert. A failure shows 7080104 and
                            ' closes the connection so the next row can reopen it.
                            i = 4
                            ModuloConexion.OledbConnEvviTix1.Close()
                        Catch ex As Exception
                            MsgBox("Error 7080104, " & Err.Description & _
                            ". Please contact your system manager. " & i)
                            ModuloConexion.OledbConnEvviTix1.Close()
                        End Try
                    End If

                End If

            Next

            '***********************************************************************************
            'CHECK AND LOAD PRODUCTS TO NEW BRANCH DATABASES BEFORE START PLACEING ORDER
            '***********************************************************************************
            If ((vgboolConnectionPlaceOrderOnlineEnabled = True) And _
                        (vgboolConnectionPlaceOrderServerOnline = True)) Then
                ' A second pass over the same rows runs only when online placing is active. For
                ' each saved row with a product code in cell 6, it checks whether the online
                ' database has the product and uploads it from the local database when it is
                ' missing.
                For Each rowDG As DataGridViewRow In grdShoppingCar.Rows
                    ' The product id comes from cell 6 for a sale and cell 20 for a void. For any
                    ' other mode value, strProductId keeps the previous row's id.
                    If rowDG.Cells(2).Value <> "" AndAlso (rowDG.Cells(6).Value.ToString.Trim.Trim <> "") Then
                        'Check if Product ID Exist
                        If rowDG.Cells(16).Value = 1 Then   'A Sale is Active
                            strProductId = rowDG.Cells(6).Value.ToString.Trim
                        ElseIf rowDG.Cells(16).Value = 2 Then   'A Void is Active
                            strProductId = rowDG.Cells(20).Value.ToString.Trim
                        End If

                        Try
                            ' The existence check uses the MSA18 online connection. The upload
                            ' reads through the Update18 local connection and writes through MSA17
                            ' and MSA18. Any error in a row is swallowed, so one failed upload
                            ' does not stop the others.
                            If Not (Modgrl.FindIfProductIDExist(strProductId.Trim, _
                                                                blnUpdateItemsKitchen, pCpnyID, _
                                                                ModuloConexion.sqlConncnConEvviTixOnlineMSA18)) Then
                                'Upload Products
                                Modgrl.UploadProductsCloud(strProductId.Trim, blnUpdateItemsKitchen, _
                                                           pCpnyID, ModuloConexion.sqlConnEvviTixOdbcUpdate18, _
                                                           ModuloConexion.sqlConncnConEvviTixOnlineMSA17, _
                                                           ModuloConexion.sqlConncnConEvviTixOnlineMSA18)
                            End If
                        Catch ex As Exception

                        End Try
                    End If
                Next
            End If

        Catch ex As Exception
            ' Reached only for exceptions not handled inside the loop. The i value shows the last
            ' step marker set before the failure.
            MsgBox("Error 708001, " & Err.Description & _
                ". Please contact your system manager. " & i)
        End Try

    End Sub

End Class
