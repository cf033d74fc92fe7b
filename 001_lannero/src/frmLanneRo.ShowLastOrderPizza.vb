Imports System.Data.OleDb
Imports System.Data.Odbc

Partial Public Class frmLanneRo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills the last-order panel for one order. It clears the item grid, loads the header, then
    ''' adds each item line, the modifiers under it and the sub-modifiers under each modifier to
    ''' grdItemsMod2 in display order. Finally it appends order notes and recalculates the totals.
    ''' m_gvintWorkingDatabaseType_SQLServer_Access = 1 reads through ODBC stored procedures; any
    ''' other value reads the Access tables with plain SQL. With pTypeMultiCpny = 1 and the store
    ''' filter enabled, every SQL Server call switches to its "Cpny" procedure and passes pCpnyID.
    ''' Errors are shown in message boxes, and no handler here rethrows.
    ''' </summary>
    Public Sub ShowLastOrderPizza(ByVal eoOrderId As String,
                                  ByVal eoLastOrder As Boolean,
                                  ByVal pTypeMultiCpny As Integer,
                                  ByVal pCpnyID As Integer)
        Dim sCustomName As String = ""
        ' The four ODBC readers follow the nesting of the SQL Server load. readerItems walks the
        ' header rows, readerItemsMod the item lines of the order, readerItemsMod2 the modifiers
        ' of one item line and readerItemsModMod2OneItem the sub-modifiers of one modifier.
        Dim readerItems As OdbcDataReader
        Dim readerItemsMod As OdbcDataReader
        Dim readerItemsMod2 As OdbcDataReader
        Dim readerItemsModMod2OneItem As OdbcDataReader
        ' Commands for the SQL Server path: sqlCmdODBCEx1 runs the header procedure,
        ' sqlCmdODBCsubdtl1 the item procedure, sqlCmdODBCEx4 the modifier procedure and
        ' sqlCmdODBCEx2 the notes procedure at the end. The sub-modifier command is declared
        ' locally inside the modifier loop.
        Dim sqlCmdODBCEx1 As OdbcCommand
        Dim sqlCmdODBCEx2 As OdbcCommand
        Dim sqlCmdODBCEx4 As OdbcCommand
        Dim sqlCmdODBCsubdtl1 As OdbcCommand
        ' OleDb commands for the Access path: OleCmdEx2 reads the combined header and item table,
        ' OleCmdEx4 the modifiers, OleCmdEx5 the sub-modifiers and OleCmdEx6 the notes table. Each
        ' reader below pairs with the command of the same number.
        Dim OleCmdEx2 As OleDbCommand
        Dim OleCmdEx4 As OleDbCommand
        Dim OleCmdEx5 As OleDbCommand
        Dim OleCmdEx6 As OleDbCommand
        Dim OleDBReaderex2 As OleDbDataReader
        Dim OleDBReaderex4 As OleDbDataReader
        Dim OleDBReaderex5 As OleDbDataReader
        Dim OleDBReaderex6 As OleDbDataReader
        ' sAddress holds the "|"-separated fields of FindCustomerAddressInfo, and sAddress2 those
        ' of FindCustomerOthersInfo. Both are read by index inside Try blocks, so a short reply
        ' loses fields instead of stopping the load.
        Dim sAddress() As String
        Dim sAddress2() As String
        ' Call texts use the ODBC escape form "{call name(?,...)}". The number of "?" markers in
        ' each text must equal the number of parameters added to its command, because ODBC fills
        ' the markers in order.
        Dim sSQLQrySqlSrv As String = ""
        Dim sSQLQrySqlSrv2 As String = ""
        ' Salesman id from the header's slsmid column. It is passed to FindSalesmanData to fill
        ' the agent box.
        Dim sSlmn As String = ""
        ' Notes reader used at the end of the method. The dtSoRtIf20115 block and the
        ' dtSoRtPx20215 block both use it, and their interface tests do not overlap, so at most
        ' one of them runs per call.
        Dim readerex2ODBC As OdbcDataReader
        ' sSQLQrysubDtl is reused: it holds the Access header query first and the Access notes
        ' query later. sSQLQrysubDtl2 and sSQLQrysubDtl3 hold the Access modifier and sub-modifier
        ' queries.
        Dim sSQLQrysubDtl As String = ""
        Dim sSQLQrysubDtl2 As String = ""
        Dim sSQLQrysubDtl3 As String = ""
        ' nDrvrID is the numeric driver id sent to FindDriverNameInfo, and sDrvrNm receives its
        ' "name|geocode" reply.
        Dim nDrvrID As Long
        Dim sDrvrNm As String = ""
        ' Access counterpart of bBndHds. It is set to True before each sub-modifier query and
        ' cleared by the first row read, so only that row marks the parent modifier.
        Dim vFoundsubItem As Boolean = True
        Dim cCLILocMSDE As New ClassDataControles
        ' The driver reply split on "|": element 0 is the driver name and element 1 the driver
        ' geocode.
        Dim sFile() As String
        ' Apart from this starting value, nIDLctNcr only ever receives Rows.Add results, so it
        ' holds the grid index of the row added last. The sub-modifier steps rely on it still
        ' pointing at the parent modifier when their first row is read.
        Dim nIDLctNcr As Integer = 0
        nIDLctNcr = 1
        ' Starts at 0, so an Access-branch error raised before its first step marker shows 0 at
        ' the end of the message.
        Dim nTimrasp As Integer = 0
        ' dTimeOrderc and dPrepTime are used only in the Access branch, to turn the order date and
        ' time into an estimated ready time.
        Dim dTimeOrderc As DateTime
        Dim dPrepTime As Date
        ' Minutes added to the order time in the Access branch. The SQL Server branch reads the
        ' ready time from dtRdyTm and does not use this value.
        Dim nOrderPrepMnit As Long = 30
        ' Total of the current item line, parsed with CDbl from Tt. Only its sign is used: a
        ' negative total chooses the coupon name for the line's displayed text.
        Dim vTotalChargeC1 As Double = 0
        ' Location id from idLcton. It keys the three FindCustomerLocationInfo calls that give the
        ' branch code, branch name and store geocode.
        Dim vAddressIdCli As Long = 0
        ' SQL Server flag for the first sub-modifier row of each modifier. It is set back to True
        ' before every sub-modifier query.
        Dim bBndHds As Boolean = True
        ' Customer email from FindCustomerNameInfo with the key "eml". It is appended to the
        ' address block once per header row, after the notes and tax lines.
        Dim sEmail As String = ""
        ' 1-based position of the first "-" in MODGRPID as returned by InStr, or 0 when the text
        ' has none.
        Dim pGrpLstMod As Integer = 0
        ' Numeric form of the modifier group prefix. Only interface 1 uses it, and a prefix CInt
        ' cannot read gives 0.
        Dim nLevelModifier As Integer = 0
        ' sModGroupId is the MODGRPID text before the first "-". sModGroupIDSold is what lands in
        ' column 19: that prefix, or on interface 1 the FindModifierUseMinMaxSold result.
        Dim sModGroupId As String = ""
        Dim sModGroupIDSold As String = ""
        ' Delivery zone text from FindDeliveryZoneByID. It becomes the last line of the address
        ' fields, and stays empty when the header has no zone id.
        Dim vZonaID As String = ""
        ' Item code sent as @ITEMNUMBR to the modifier procedure, the sub-modifier procedure and
        ' the Access modifier query. On interface 1 it is the FindItemsRefCode result; on other
        ' interfaces it is the code as read.
        Dim sRefCode As String = ""
        ' ITEMID of the current modifier row. While it is empty, no sub-modifier query runs for
        ' that modifier.
        Dim sIDItmPosC As String = ""
        ' ItmModId of the current item line. It narrows the modifier query to the modifiers
        ' recorded for that line.
        Dim sIDLttnd As String = ""
        ' ModModId of the current modifier. It narrows the sub-modifier query to that one
        ' modifier.
        Dim sIDttndSubDetlSubModifCmponent As String = ""
        ' Scratch value that holds each FindItemsCodeId result before it is stored in a grid cell.
        Dim sRefCodeLstOrd As String = ""
        ' Call text of the sub-modifier procedure, chosen again for each modifier.
        Dim sWNameitem As String = ""
        ' Item code of the current line as read from Itmcd. It keys FindItemsOrderInfo and
        ' FindCouponDiscountName for the displayed name and for column 17.
        Dim vItemsNameClient As String = ""
        ' Call text of the modifier procedure. The Cpny form has a fourth marker for @CpnyID.
        Dim sQueryMod3Params As String = ""
        ' Item code of the current line. It stays set through that line's whole modifier and
        ' sub-modifier pass, because every FindModifierUseMinMaxSold call and the interface 1
        ' reference-code lookups read it.
        Dim sItemFoundModfySize As String = ""
        ' Order type id from idSoTp, which FindDeliveryOrderTypeByID turns into the text shown in
        ' the order type box.
        Dim vOrderType As Integer = 0
        Dim vCmpnyID As Integer = -1
        Dim vIDOrInternet As Long
        ' Driver start and end times from drvrDtIni and drvrDtEnd. They are used only to compute
        ' the trip duration.
        Dim sDrvrDtIni As Date
        Dim sDrvrDtEnd As Date
        ' Duration text from ElapsedTimeMS. It is written to txtDriverDuration only when a start
        ' time exists.
        Dim sTmElap As String = ""

        ' Only the grid and the address box are reset up front. The other header boxes are written
        ' only when the header query returns a row, so an order with no header row leaves them
        ' holding whatever they showed before.
        grdItemsMod2.Rows.Clear()
        txtCPInfo45LOFOrderAddress.Text = ""
        ' Both database branches use this flag: the first row read in either one fills the header
        ' boxes and clears it.
        Dim vBndHds As Boolean = True

        ' "hh" is the 12-hour clock with no AM/PM marker, so 14:05 shows as "02:05".
        lblLabel283CurrentTime.Text = "Current Time: " & Now.ToString("hh:mm")

        ' The tip box appears only for POS interface 4 with web integration enabled and web
        ' interface 9. Elsewhere it is hidden, though the tip is still appended to the address
        ' text further down.
        If m_gvintPOSOnlineInterfaceInUse = 4 And m_vboolPolicyEnabledSubPosOptionWebIntegreation = True Then
            ' With this nested test, the tip box stays hidden for every other web interface value,
            ' even while web integration is on.
            If m_gvintPolicyWebIPOSOnlineInterfaceInUse = 9 Then
                lblLastOrderTip.Visible = True
                txtLastOrderTip.Visible = True
            Else
                lblLastOrderTip.Visible = False
                txtLastOrderTip.Visible = False
            End If
        Else
            lblLastOrderTip.Visible = False
            txtLastOrderTip.Visible = False
        End If

        ' Most database steps below have their own handlers, which show a message and let the
        ' method go on to the notes and totals. Only errors that escape them reach the Error
        ' 444001 handler at the end.
        Try

            ' 1 selects SQL Server through ODBC stored procedures. Any other value selects the
            ' Access database through OleDb.
            If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
                ' nTimrasp records the last step reached, and every error box appends it, so a
                ' reported number points to where the failure happened. Some values are reused in
                ' several places (4, 9, 59 and 60 among them), so one number can match more than
                ' one step.
                nTimrasp = 443
                ' The history checkbox selects the history procedures. The item query below tests
                ' the same checkbox, so header and item lines come from the same source.
                If chkHistoryOrders.Checked Then
                    ' Both non-Cpny paths produce the same one-marker call, so the company id
                    ' matters only when pTypeMultiCpny is 1 and the store filter is enabled
                    ' together. The same three-way test is repeated before every procedure call
                    ' below.
                    If pTypeMultiCpny = 1 Then
                        If m_gvboolEnabledStoreFilterByCompany = True Then
                            sSQLQrySqlSrv = "{call spGetvwdtSoRhRh20199OrderHeaderViewHstryViewr5Cpny(?,?)}"
                        Else
                            sSQLQrySqlSrv = "{call spGetvwdtSoRhRh20199OrderHeaderViewHstryViewr5(?)}"
                        End If
                    Else
                        sSQLQrySqlSrv = "{call spGetvwdtSoRhRh20199OrderHeaderViewHstryViewr5(?)}"
                    End If
                Else
                    If pTypeMultiCpny = 1 Then
                        If m_gvboolEnabledStoreFilterByCompany = True Then
                            sSQLQrySqlSrv = "{call spGetSQLTablesQrydtSoRtOh20109Cpny(?,?)}"
                        Else
                            sSQLQrySqlSrv = "{call spGetSQLTablesQrydtSoRtOh20109(?)}"
                        End If
                    Else
                        sSQLQrySqlSrv = "{call spGetSQLTablesQrydtSoRtOh20109(?)}"
                    End If
                End If
                ' Building the command sits outside any inner Try, so a failure here goes straight
                ' to the Error 444001 handler. The header connection is opened only after the
                ' parameters are added.
                sqlCmdODBCEx1 = New OdbcCommand(sSQLQrySqlSrv, sqlConnEvviTixOdbcSrc)
                sqlCmdODBCEx1.CommandType = CommandType.StoredProcedure
                ' 120 seconds, against the ODBC command default of 30.
                sqlCmdODBCEx1.CommandTimeout = 120
                Try
                    ' ODBC binds parameters to the "?" markers by position, not by name, so @IdOrd
                    ' must stay first and @CpnyID second. @CpnyID is added under exactly the
                    ' condition that picks the two-marker "Cpny" procedure above, which keeps the
                    ' parameter count equal to the marker count.
                    sqlCmdODBCEx1.Parameters.Add("@IdOrd", Odbc.OdbcType.NVarChar, 20).Value = eoOrderId.Trim
                    If pTypeMultiCpny = 1 Then
                        If m_gvboolEnabledStoreFilterByCompany = True Then
                            sqlCmdODBCEx1.Parameters.Add("@CpnyID", Odbc.OdbcType.Int).Value = pCpnyID
                        End If
                    End If
                Catch ex As Exception
                    ' A parameter error is shown, but execution goes on to open the connection and
                    ' run the query.
                    MsgBox("Error 445001, " & Err.Description & ". Please contact your system manager. " & CStr(nTimrasp))
                End Try
                Try
                    ' Open throws when this connection is already open, and that error lands in
                    ' the Error 445105 handler, which closes the header and item-line connections.
                    ' Close on a connection that is already closed does nothing, so that handler
                    ' can close both whatever step failed.
                    sqlConnEvviTixOdbcSrc.Open()
                    readerItems = sqlCmdODBCEx1.ExecuteReader()
                    nTimrasp = 4
                    ' With no header row, no item lines are read and the grid stays empty. The
                    ' notes query and the total recalculation further down still run.
                    If readerItems.HasRows Then
                        nTimrasp = 9
                        Do While readerItems.Read
                            nTimrasp = 11
                            ' vBndHds lets only the first header row fill the header boxes.
                            ' Everything after the End If below runs again for every header row:
                            ' the notes, the charges, the driver and the whole item query. A
                            ' header result with more than one row therefore appends its notes
                            ' again and adds its item lines to the grid once more.
                            If vBndHds = True Then
                                vBndHds = False
                                ' DBNull.ToString returns an empty string, so this test treats a
                                ' NULL column and an empty string the same way. Every column read
                                ' in this method uses the same test.
                                If Not String.IsNullOrEmpty(readerItems("IdOrd").ToString) Then
                                    ' The order id is shown as stored in the header, trimmed.
                                    txtCPInfo46LOFOrderID.Text = readerItems("IdOrd").ToString.Trim
                                Else
                                    txtCPInfo46LOFOrderID.Text = ""
                                End If
                                ' vCmpnyID stays -1 unless company ids are enabled and the header
                                ' returns one. It is passed to the driver lookup below.
                                If m_vboolEnabledCompanyID = True Then
                                    If Not String.IsNullOrEmpty(readerItems("CpnyID").ToString) Then
                                        ' CInt throws on a company id that is not numeric, and the
                                        ' load ends in the Error 445105 handler.
                                        vCmpnyID = CInt(readerItems("CpnyID"))
                                    End If
                                End If
                                If Not String.IsNullOrEmpty(readerItems("OrdrId").ToString) Then
                                    ' The header's OrdrId is shown as the online order id,
                                    ' separate from IdOrd above.
                                    txtCPInfo47LOFOnlineOrderID.Text = readerItems("OrdrId").ToString.Trim
                                Else
                                    txtCPInfo47LOFOnlineOrderID.Text = ""
                                End If
                                If Not String.IsNullOrEmpty(readerItems("idDlzn").ToString) Then
                                    ' The zone id passes through CLng and then CInt, so a value
                                    ' that does not fit in an Integer throws OverflowException and
                                    ' ends the load in the Error 445105 handler.
                                    vZonaID = FindDeliveryZoneByID(CInt(readerItems("idDlzn").ToString.Trim), pTypeMultiCpny, pCpnyID)
                                Else
                                    vZonaID = ""
                                End If
                                If Not String.IsNullOrEmpty(readerItems("idCstNm").ToString) Then
                                    ' CLng throws when idCstNm is not numeric, which also ends the
                                    ' load in the Error 445105 handler.
                                    Dim m_DtIdClt As Long = CLng(readerItems("idCstNm").ToString.Trim)
                                    ' The lookup must return at least three "|"-separated fields:
                                    ' name, extension and department. With fewer, indexing throws
                                    ' and the whole load stops in the Error 445105 handler. For
                                    ' example, "Name|204|Sales" gives extension "204" and
                                    ' department "Sales".
                                    Dim sCrrrFoundr() As String = Split(FindCustomerNameInfoFields(m_DtIdClt).Trim, "|")
                                    sCustomName = sCrrrFoundr(0)
                                    txtClientExtension.Text = sCrrrFoundr(1)
                                    txtDepartmentClient.Text = sCrrrFoundr(2)
                                    txtFPOHCusName.Text = sCustomName.Trim
                                    ' sEmail is set only here, so an order without a customer id
                                    ' gets no email line.
                                    sEmail = FindCustomerNameInfo(m_DtIdClt, "eml")
                                Else
                                    ' Clearing extension and department here makes the address
                                    ' step below take both of them from the phone-number lookup.
                                    sCustomName = ""
                                    txtFPOHCusName.Text = ""
                                    txtClientExtension.Text = ""
                                    txtDepartmentClient.Text = ""
                                End If
                                txtCPInfo53LOFPaymentType.Text = ""
                                ' 0 shows as CreditCard and 1 as C.O.D. Any other value leaves the
                                ' box blank but is still kept in vPeymentType.
                                If Not String.IsNullOrEmpty(readerItems("PymtTp").ToString) Then
                                    ' CInt throws on a payment type that is not numeric and ends
                                    ' the load in the Error 445105 handler. vPeymentType is not
                                    ' declared in this method, so its value remains after the call
                                    ' returns.
                                    vPeymentType = CInt(readerItems("PymtTp").ToString.Trim)
                                    If vPeymentType = 0 Then
                                        txtCPInfo53LOFPaymentType.Text = "CreditCard"
                                    ElseIf vPeymentType = 1 Then
                                        txtCPInfo53LOFPaymentType.Text = "C.O.D"
                                    End If
                                End If
                                ' vAddressIdCli is 0 when the order has no location, and the three
                                ' location lookups still run with 0.
                                If Not String.IsNullOrEmpty(readerItems("idLcton").ToString) Then
                                    ' CLng throws on a location id that is not numeric.
                                    vAddressIdCli = CLng(readerItems("idLcton"))
                                Else
                                    vAddressIdCli = 0
                                End If
                                ' The branch code goes into vstrNotifyOrderComplainLocationid,
                                ' which every item row below copies into column 8. The branch name
                                ' goes into the box that column 9 copies.
                                vstrNotifyOrderComplainLocationid = FindCustomerLocationInfo(vAddressIdCli, "rxcd", pTypeMultiCpny, pCpnyID)
                                txtCPInfo54LOFBranch.Text = FindCustomerLocationInfo(vAddressIdCli, "rxnm", pTypeMultiCpny, pCpnyID)
                                txtStoreGeoCode.Text = FindCustomerLocationInfo(vAddressIdCli, "geocode", pTypeMultiCpny, pCpnyID)
                                ' In history mode the order type is not read, and the box keeps
                                ' whatever it held before.
                                If Not chkHistoryOrders.Checked Then
                                    If Not String.IsNullOrEmpty(readerItems("idSoTp").ToString) Then
                                        ' CInt throws on an order type id that is not numeric.
                                        vOrderType = CInt(readerItems("idSoTp"))
                                        txtCPInfo56LOFOrderType.Text = FindDeliveryOrderTypeByID(vOrderType, pTypeMultiCpny, pCpnyID)
                                    Else
                                        txtCPInfo56LOFOrderType.Text = ""
                                    End If
                                End If
                                ' Consecutive assignments leave only the last value, so after
                                ' these lines the step marker reads 12.
                                nTimrasp = 30
                                nTimrasp = 25

                                nTimrasp = 12
                                If Not String.IsNullOrEmpty(readerItems("dt").ToString) Then

                                    ' vstrOrderIdClient receives the order date text from column
                                    ' dt.
                                    vstrOrderIdClient = readerItems("dt").ToString.Trim
                                    If Not String.IsNullOrEmpty(readerItems("tm").ToString) Then
                                        ' The date comes from dt and the time of day from tm, each
                                        ' parsed with CDate and reformatted. If either value
                                        ' cannot be parsed, the handler below ignores it and the
                                        ' box keeps its previous text.
                                        Try
                                            ' Both parts go through CDate and are reformatted: the
                                            ' date as MM/dd/yyyy and the time on the 24-hour clock
                                            ' as HH:mm:ss. A time of 2:05 PM therefore shows as
                                            ' 14:05:00.
                                            txtCPInfo49LOFOrderTime.Text = CDate(readerItems("dt").ToString.Trim).ToString("MM/dd/yyyy") & " " & CDate(readerItems("tm").ToString.Trim).ToString("HH:mm:ss")
                                            nTimrasp = 13
                                            nTimrasp = 14
                                            nTimrasp = 15
                                        Catch ex As Exception

                                        End Try
                                    Else
                                        ' With no tm value, the raw dt text is shown without any
                                        ' reformatting.
                                        txtCPInfo49LOFOrderTime.Text = readerItems("dt").ToString.Trim
                                    End If
                                Else
                                    txtCPInfo49LOFOrderTime.Text = ""
                                End If
                                If Not String.IsNullOrEmpty(readerItems("dtRdyTm").ToString) Then
                                    ' Unlike the order time, this parse is not guarded. A ready
                                    ' time CDate cannot read ends the load in the Error 445105
                                    ' handler.
                                    txtCPInfo50LOFReadyTime.Text = CDate(readerItems("dtRdyTm").ToString.Trim).ToString("MM/dd/yyyy") & " " & CDate(readerItems("dtRdyTm").ToString.Trim).ToString("HH:mm:ss")
                                Else
                                    txtCPInfo50LOFReadyTime.Text = ""
                                End If
                                nTimrasp = 18
                                nTimrasp = 19
                                If Not String.IsNullOrEmpty(readerItems("slsmid").ToString) Then
                                    ' The salesman id is kept as text and trimmed; it is only used
                                    ' for the agent lookup below.
                                    sSlmn = readerItems("slsmid").ToString.Trim
                                Else
                                    sSlmn = ""
                                End If
                                nTimrasp = 20
                                If Not String.IsNullOrEmpty(readerItems("sttus").ToString) Then
                                    txtCPInfo51LOFStatus.Text = readerItems("sttus").ToString.Trim
                                    ' vstrStatusOrder must be set here, before the future-date
                                    ' check below compares it with "FUTURE".
                                    vstrStatusOrder = readerItems("sttus").ToString.Trim
                                Else
                                    txtCPInfo51LOFStatus.Text = ""
                                    vstrStatusOrder = ""
                                End If
                                nTimrasp = 21
                                ' The lookup runs even when sSlmn is empty, and the agent box
                                ' takes whatever FindSalesmanData returns for the empty id.
                                txtCPInfo52LOFAgentName.Text = FindSalesmanData(sSlmn.Trim, "slsmn")
                                nTimrasp = 22
                                If Not String.IsNullOrEmpty(readerItems("ID").ToString) Then
                                    vIDOrInternet = CLng(readerItems("ID"))
                                End If
                                nTimrasp = 23
                                If Not String.IsNullOrEmpty(readerItems("ph").ToString) Then
                                    ' The phone number must be in txtCPInfo48LOFCheckID before the
                                    ' address is built. The address step reads that box to look up
                                    ' fallback department and extension values.
                                    txtCPInfo48LOFCheckID.Text = readerItems("ph").ToString.Trim
                                Else
                                    txtCPInfo48LOFCheckID.Text = ""
                                End If
                                ' With no customer id, sCustomName is empty and the caption reads
                                ' just ": Order Informations".
                                lblHInfo21LastOrderInf.Text = sCustomName.Trim & ": Order Informations"
                                txtFPOHCusName.Text = sCustomName.Trim
                                ' The address block is rebuilt from empty. Everything appended
                                ' after this point, including notes, email, tip and future date,
                                ' goes into this same box.
                                txtCPInfo45LOFOrderAddress.Text = ""
                                nTimrasp = 28
                                nTimrasp = 29
                                If Not String.IsNullOrEmpty(readerItems("idAddr").ToString) Then
                                    ' The address lookup returns "|"-separated fields, and each
                                    ' one is appended in its own Try. A reply with fewer fields
                                    ' drops only the missing parts instead of stopping the load.
                                    ' Fields 0, 1 and 6 form the first line, separated by spaces.
                                    ' Fields 2 to 6 follow, each on a new line, then the delivery
                                    ' zone. Each append trims the text first, so a blank field
                                    ' leaves no empty line behind unless nothing is appended after
                                    ' it.
                                    sAddress = Split(FindCustomerAddressInfo(readerItems("idAddr").ToString.Trim.Trim).Trim, "|")
                                    nTimrasp = 31
                                    Try
                                        ' For example, a reply "a|b|c|d|e|f|g" gives the first
                                        ' line "a b g", then the lines c, d, e, f and g, then the
                                        ' zone, so field 6 is shown twice.
                                        txtCPInfo45LOFOrderAddress.Text = sAddress(0)
                                    Catch ex As Exception

                                    End Try
                                    Try
                                        ' If field 1 is missing, the index error skips only this
                                        ' append, and the next Try still runs.
                                        txtCPInfo45LOFOrderAddress.Text = txtCPInfo45LOFOrderAddress.Text.Trim & " " & sAddress(1)
                                    Catch ex As Exception
                                    End Try
                                    Try
                                        txtCPInfo45LOFOrderAddress.Text = txtCPInfo45LOFOrderAddress.Text.Trim & " " & sAddress(6)
                                    Catch ex As Exception

                                    End Try
                                    Try
                                        txtCPInfo45LOFOrderAddress.Text = txtCPInfo45LOFOrderAddress.Text.Trim & ControlChars.NewLine & sAddress(2)
                                    Catch ex As Exception

                                    End Try
                                    Try
                                        txtCPInfo45LOFOrderAddress.Text = txtCPInfo45LOFOrderAddress.Text.Trim & ControlChars.NewLine & sAddress(3)
                                    Catch ex As Exception

                                    End Try
                                    Try
                                        txtCPInfo45LOFOrderAddress.Text = txtCPInfo45LOFOrderAddress.Text.Trim & ControlChars.NewLine & sAddress(4)
                                    Catch ex As Exception

                                    End Try
                                    Try
                                        txtCPInfo45LOFOrderAddress.Text = txtCPInfo45LOFOrderAddress.Text.Trim & ControlChars.NewLine & sAddress(5)
                                    Catch ex As Exception

                                    End Try
                                    Try
                                        txtCPInfo45LOFOrderAddress.Text = txtCPInfo45LOFOrderAddress.Text.Trim & ControlChars.NewLine & sAddress(6)
                                    Catch ex As Exception

                                    End Try
                                    Try
                                        ' An empty zone adds a trailing line break, and the next
                                        ' append's Trim removes it again.
                                        txtCPInfo45LOFOrderAddress.Text = txtCPInfo45LOFOrderAddress.Text.Trim & ControlChars.NewLine & vZonaID.Trim
                                    Catch ex As Exception

                                    End Try
                                    Try
                                        ' Department and extension come from the customer record
                                        ' when present. Otherwise fields 0 and 1 of
                                        ' FindCustomerOthersInfo for this phone number fill them
                                        ' in. Field 2 of that reply is always appended on its own
                                        ' line. If the reply has fewer than three fields, the rest
                                        ' of this block is skipped together.
                                        sAddress2 = Split(FindCustomerOthersInfo(txtCPInfo48LOFCheckID.Text.Trim).Trim, "|")
                                        If txtDepartmentClient.Text.Trim = "" Then
                                            ' Fallback department: field 0 of the phone-number
                                            ' lookup, used only when the customer record gave
                                            ' none.
                                            txtCPInfo45LOFOrderAddress.Text = txtCPInfo45LOFOrderAddress.Text.Trim & ControlChars.NewLine & sAddress2(0)
                                        Else
                                            txtCPInfo45LOFOrderAddress.Text = txtCPInfo45LOFOrderAddress.Text.Trim & ControlChars.NewLine & txtDepartmentClient.Text.Trim
                                        End If
                                        If txtClientExtension.Text.Trim = "" Then
                                            txtCPInfo45LOFOrderAddress.Text = txtCPInfo45LOFOrderAddress.Text.Trim & " " & sAddress2(1)
                                        Else
                                            txtCPInfo45LOFOrderAddress.Text = txtCPInfo45LOFOrderAddress.Text.Trim & " " & txtClientExtension.Text.Trim
                                        End If
                                        ' With a two-field reply, the department and extension are
                                        ' already appended when this index throws, so only field 2
                                        ' is lost.
                                        txtCPInfo45LOFOrderAddress.Text = txtCPInfo45LOFOrderAddress.Text.Trim & ControlChars.NewLine & sAddress2(2)
                                    Catch ex As Exception

                                    End Try
                                Else
                                    ' No address id leaves the address block empty before the
                                    ' notes below are appended.
                                    txtCPInfo45LOFOrderAddress.Text = ""
                                End If
                                nTimrasp = 30
                            End If

                            ' The ordrnte and dlvrynte texts each go on a new line of the address
                            ' block, ordrnte first. Because this part runs for every header row, a
                            ' second header row appends them again.
                            If Not String.IsNullOrEmpty(readerItems("ordrnte").ToString) Then
                                txtCPInfo45LOFOrderAddress.Text = txtCPInfo45LOFOrderAddress.Text.Trim & ControlChars.NewLine & readerItems("ordrnte").ToString.Trim
                            End If
                            If Not String.IsNullOrEmpty(readerItems("dlvrynte").ToString) Then
                                txtCPInfo45LOFOrderAddress.Text = txtCPInfo45LOFOrderAddress.Text.Trim & ControlChars.NewLine & readerItems("dlvrynte").ToString.Trim
                            End If
                            ' Each of these columns is read inside a Try. Reading a column the
                            ' result does not contain throws, so a result without one of them
                            ' skips that line instead of ending the load. The two notes above are
                            ' read unguarded, so the header result must return ordrnte and
                            ' dlvrynte.
                            Try
                                ' TxID and txCpnyNm each add one line when present, TxID first.
                                If Not String.IsNullOrEmpty(readerItems("TxID").ToString) Then
                                    txtCPInfo45LOFOrderAddress.Text = txtCPInfo45LOFOrderAddress.Text.Trim & ControlChars.NewLine & readerItems("TxID").ToString.Trim
                                End If
                            Catch ex As Exception

                            End Try
                            Try
                                If Not String.IsNullOrEmpty(readerItems("txCpnyNm").ToString) Then
                                    txtCPInfo45LOFOrderAddress.Text = txtCPInfo45LOFOrderAddress.Text.Trim & ControlChars.NewLine & readerItems("txCpnyNm").ToString.Trim
                                End If
                            Catch ex As Exception

                            End Try
                            ' sEmail keeps the value from the first header row, so each further
                            ' header row appends the same email line again.
                            If sEmail.Trim <> "" Then
                                txtCPInfo45LOFOrderAddress.Text = txtCPInfo45LOFOrderAddress.Text.Trim & ControlChars.NewLine & "Email: " & sEmail.Trim
                            End If
                            Try
                                ' The Trim test also drops values made only of blanks, which the
                                ' IsNullOrEmpty test lets through.
                                If Not String.IsNullOrEmpty(readerItems("LyltyID").ToString) AndAlso readerItems("LyltyID").ToString.Trim <> "" Then
                                    ' The member id gets a "Member ID: " prefix on its own line.
                                    txtCPInfo45LOFOrderAddress.Text = txtCPInfo45LOFOrderAddress.Text.Trim & ControlChars.NewLine & "Member ID: " & readerItems("LyltyID").ToString.Trim
                                End If
                            Catch ex As Exception
                            End Try
                            Try
                                ' The token gets a "Token No: " prefix on its own line.
                                If Not String.IsNullOrEmpty(readerItems("tkn").ToString) AndAlso readerItems("tkn").ToString.Trim <> "" Then
                                    txtCPInfo45LOFOrderAddress.Text = txtCPInfo45LOFOrderAddress.Text.Trim & ControlChars.NewLine & "Token No: " & readerItems("tkn").ToString.Trim
                                End If
                            Catch ex As Exception
                            End Try
                            Try
                                ' The future date is shown only when the status is FUTURE, in any
                                ' letter case.
                                If Not String.IsNullOrEmpty(readerItems("dtftrd").ToString) AndAlso vstrStatusOrder.Trim.ToUpper = "FUTURE" Then
                                    txtCPInfo45LOFOrderAddress.Text = txtCPInfo45LOFOrderAddress.Text.Trim & ControlChars.NewLine & "Future Date: " & readerItems("dtftrd").ToString.Trim
                                End If
                            Catch ex As Exception
                            End Try
                            Try
                                ' The tip is both appended to the address text and put in the tip
                                ' box. The box is not cleared when the column is empty.
                                If Not String.IsNullOrEmpty(readerItems("GttPBen").ToString) Then
                                    txtCPInfo45LOFOrderAddress.Text = txtCPInfo45LOFOrderAddress.Text.Trim & ControlChars.NewLine & "Tip: " & readerItems("GttPBen").ToString.Trim
                                    txtLastOrderTip.Text = readerItems("GttPBen").ToString.Trim
                                End If
                            Catch ex As Exception
                            End Try

                            Try
                                ' Discount and other charges are cleared when their column is
                                ' empty.
                                If Not String.IsNullOrEmpty(readerItems("GttBen").ToString) Then
                                    ' The discount is copied as text, with no numeric check.
                                    txtLastDiscount.Text = readerItems("GttBen").ToString.Trim
                                Else
                                    txtLastDiscount.Text = ""
                                End If
                            Catch ex As Exception
                            End Try
                            Try
                                If Not String.IsNullOrEmpty(readerItems("GttSh").ToString) Then
                                    txtLastOtherCharges.Text = readerItems("GttSh").ToString.Trim
                                Else
                                    txtLastOtherCharges.Text = ""
                                End If
                            Catch ex As Exception
                            End Try
                            Try
                                If Not String.IsNullOrEmpty(readerItems("CrdOrdCfrmNo").ToString) Then
                                    ' The approval number is cleared when the column is empty, so
                                    ' no value from a previously shown order remains.
                                    txtCPInfo55LOFApprovalNo.Text = readerItems("CrdOrdCfrmNo").ToString.Trim
                                Else
                                    txtCPInfo55LOFApprovalNo.Text = ""
                                End If
                            Catch ex As Exception
                            End Try

                            nTimrasp = 26
                            nTimrasp = 33
                            ' The driver lookup returns "name|geocode". A reply without "|" still
                            ' sets the name, and the geocode box keeps its previous value.
                            If Not String.IsNullOrEmpty(readerItems("drvrID").ToString) Then
                                ' CLng throws on a driver id that is not numeric and ends the load
                                ' in the Error 445105 handler.
                                nDrvrID = CLng(readerItems("drvrID"))
                                txtOrderDriverID.Text = readerItems("drvrID")
                                ' vCmpnyID is -1 unless the header gave a company id while company
                                ' ids were enabled.
                                sDrvrNm = FindDriverNameInfo(nDrvrID, m_vboolEnabledCompanyID, vCmpnyID)
                                Try
                                    sFile = Split(sDrvrNm.Trim, "|")
                                    txtDriverName.Text = sFile(0)
                                    txtOrderDriverGeoCode.Text = sFile(1)
                                Catch ex As Exception

                                End Try
                                ' Without a start time the duration box is not touched and keeps
                                ' its previous text.
                                If Not String.IsNullOrEmpty(readerItems("drvrDtIni").ToString) Then
                                    ' CDate converts the column value directly; the date part is
                                    ' dropped when it is passed on below.
                                    sDrvrDtIni = CDate(readerItems("drvrDtIni"))
                                    If Not String.IsNullOrEmpty(readerItems("drvrDtEnd").ToString) Then
                                        sDrvrDtEnd = CDate(readerItems("drvrDtEnd"))
                                        ' Only the time of day reaches ElapsedTimeMS: each date is
                                        ' formatted as "HH:mm:ss" and parsed back, which drops the
                                        ' date part. A trip from 23:50 to 00:10 therefore arrives
                                        ' with its end earlier than its start. With no end time,
                                        ' the trip is measured up to the current time.
                                        sTmElap = ElapsedTimeMS(CDate(sDrvrDtIni.ToString("HH:mm:ss")), CDate(sDrvrDtEnd.ToString("HH:mm:ss")))
                                    Else
                                        ' For a trip with no end time, the current time of day is
                                        ' taken as the end point.
                                        sTmElap = ElapsedTimeMS(CDate(sDrvrDtIni.ToString("HH:mm:ss")), CDate(Now.ToString("HH:mm:ss")))
                                    End If
                                    txtDriverDuration.Text = sTmElap
                                End If
                            Else
                                ' No driver clears all four driver boxes, so nothing from a
                                ' previously shown order remains.
                                txtOrderDriverID.Text = ""
                                txtOrderDriverGeoCode.Text = ""
                                txtDriverName.Text = ""
                                txtDriverDuration.Text = ""
                            End If
                            nTimrasp = 34
                            ' The geocode is read for every header row, so the last row's value is
                            ' the one left in the box.
                            If Not String.IsNullOrEmpty(readerItems("geocode").ToString) Then
                                txtOrderGeoCode.Text = readerItems("geocode").ToString.Trim
                            Else
                                txtOrderGeoCode.Text = ""
                            End If
                            nTimrasp = 331

                            ' The item procedure uses the same checkbox and company tests as the
                            ' header, so the item lines come from the same source as the header
                            ' row that triggered them.
                            Dim sOrdrTspsPos As String = ""
                            If chkHistoryOrders.Checked Then
                                If pTypeMultiCpny = 1 Then
                                    If m_gvboolEnabledStoreFilterByCompany = True Then
                                        sOrdrTspsPos = "{call spGetSQLTablesQrydtSoRhRo20198ViewHstryCpny(?,?)}"
                                    Else
                                        sOrdrTspsPos = "{call spGetSQLTablesQrydtSoRhRo20198ViewHstry(?)}"
                                    End If
                                Else
                                    sOrdrTspsPos = "{call spGetSQLTablesQrydtSoRhRo20198ViewHstry(?)}"
                                End If
                            Else
                                If pTypeMultiCpny = 1 Then
                                    If m_gvboolEnabledStoreFilterByCompany = True Then
                                        sOrdrTspsPos = "{call spGetSQLTablesQrydtSoRtOd20108Cpny(?,?)}"
                                    Else
                                        sOrdrTspsPos = "{call spGetSQLTablesQrydtSoRtOd20108(?)}"
                                    End If
                                Else
                                    sOrdrTspsPos = "{call spGetSQLTablesQrydtSoRtOd20108(?)}"
                                End If
                            End If
                            ' Each nesting level has its own connection: the header on
                            ' sqlConnEvviTixOdbcSrc, item lines on sqlConncnConEvviTixSubdtl1,
                            ' modifiers on sqlConncnConEvviTix4 and sub-modifiers on
                            ' sqlConncnConEvviTix5_2. The outer reader stays open while the inner
                            ' query runs, and a connection with an open data reader cannot run
                            ' another command. Moving two levels onto one connection would
                            ' therefore fail on the first nested call.
                            sqlCmdODBCsubdtl1 = New OdbcCommand(sOrdrTspsPos, sqlConncnConEvviTixSubdtl1)
                            sqlCmdODBCsubdtl1.CommandType = CommandType.StoredProcedure
                            sqlCmdODBCsubdtl1.CommandTimeout = 120
                            ' As with the header, the parameter list must match the markers:
                            ' @IdOrd first, and @CpnyID only for the Cpny procedure.
                            Try
                                sqlCmdODBCsubdtl1.Parameters.Add("@IdOrd", Odbc.OdbcType.NVarChar, 20).Value = eoOrderId.Trim
                                If pTypeMultiCpny = 1 Then
                                    If m_gvboolEnabledStoreFilterByCompany = True Then
                                        sqlCmdODBCsubdtl1.Parameters.Add("@CpnyID", Odbc.OdbcType.Int).Value = pCpnyID
                                    End If
                                End If
                            Catch ex As Exception
                                MsgBox("Error 445001, " & Err.Description & ". Please contact your system manager. " & CStr(nTimrasp))
                            End Try
                            ' This connection is opened once per header row and closed after that
                            ' row's item loop. Open on a connection that is already open throws,
                            ' so any new way out of the item loop must close it first.
                            sqlConncnConEvviTixSubdtl1.Open()
                            ' Item rows are read one at a time. Each one builds its grid row and
                            ' runs its own modifier query before the next item row is read, which
                            ' keeps every modifier directly under its item in the grid.
                            readerItemsMod = sqlCmdODBCsubdtl1.ExecuteReader()
                            If readerItemsMod.HasRows Then
                                Do While readerItemsMod.Read

                                    ' If building the row fails before Rows.Add, Error 442501 is
                                    ' shown and the row is missing. The modifier query below still
                                    ' runs for this line, with whatever sItemFoundModfySize and
                                    ' sIDLttnd hold at that moment.
                                    Try
                                        ' sItemFoundModfySize keeps this line's item code. The
                                        ' modifier and sub-modifier queries use it, and so does
                                        ' every FindModifierUseMinMaxSold call for modifiers under
                                        ' this line.
                                        If Not String.IsNullOrEmpty(readerItemsMod("Itmcd").ToString) Then
                                            ' An empty Itmcd leaves the item code empty, and the
                                            ' modifier and sub-modifier lookups for this line are
                                            ' then sent an empty code.
                                            sItemFoundModfySize = readerItemsMod("Itmcd").ToString.Trim
                                        Else
                                            sItemFoundModfySize = ""
                                        End If
                                        ' CreateCells builds the cells from the grid's own
                                        ' columns, so every index below follows the grid's column
                                        ' order. Layout used in this method: 0 qty, 1 sze, 2
                                        ' displayed name, 3 prc, 4 tt, 5 txMto, 6 item code, 7
                                        ' szeId, 8 and 9 branch code and name, 10 cst, 16 row
                                        ' type, 17 ItmDs, 18 MODCODE, 19 modifier group, 20
                                        ' modifier ITEMID, 21 modifier QTY, 22 own row index, 23
                                        ' sub-item code, 24 has-sub-modifier mark, 26 level, 27
                                        ' ItmModId, 28 ModModId.
                                        Dim newDataGridViewRow1 As New DataGridViewRow()

                                        ' CreateCells gives the row one cell per grid column. The
                                        ' indexes used below, up to 28, require the grid to have
                                        ' at least 29 columns in this order.
                                        newDataGridViewRow1.CreateCells(grdItemsMod2)

                                        nTimrasp = 34

                                        ' Current orders take the row type from tp, defaulting to
                                        ' "1"; modifier rows below always get "2". In history
                                        ' mode, item rows leave column 16 empty.
                                        If Not chkHistoryOrders.Checked Then
                                            If Not String.IsNullOrEmpty(readerItemsMod("tp").ToString) Then
                                                newDataGridViewRow1.Cells(16).Value = readerItemsMod("tp").ToString.Trim
                                            Else
                                                newDataGridViewRow1.Cells(16).Value = "1"
                                            End If
                                        End If

                                        ' A missing quantity counts as 1.
                                        If Not String.IsNullOrEmpty(readerItemsMod("qty").ToString) Then
                                            ' The quantity is stored as the column's own value,
                                            ' not converted to a number.
                                            newDataGridViewRow1.Cells(0).Value = readerItemsMod("qty")
                                        Else
                                            newDataGridViewRow1.Cells(0).Value = 1
                                        End If
                                        nTimrasp = 55
                                        ' szeId goes in column 7. This branch leaves column 1
                                        ' empty for item rows.
                                        If Not String.IsNullOrEmpty(readerItemsMod("szeId").ToString) Then
                                            newDataGridViewRow1.Cells(7).Value = readerItemsMod("szeId")
                                        Else
                                            newDataGridViewRow1.Cells(7).Value = ""
                                        End If
                                        nTimrasp = 56
                                        nTimrasp = 57
                                        ' The same Itmcd value goes into column 6 and into
                                        ' vItemsNameClient for the name lookups below.
                                        If Not String.IsNullOrEmpty(readerItemsMod("Itmcd").ToString) Then
                                            newDataGridViewRow1.Cells(6).Value = readerItemsMod("Itmcd")
                                            vItemsNameClient = readerItemsMod("Itmcd")
                                        Else
                                            newDataGridViewRow1.Cells(6).Value = ""
                                            vItemsNameClient = ""
                                        End If
                                        nTimrasp = 58
                                        If Not String.IsNullOrEmpty(readerItemsMod("Tt").ToString) Then
                                            ' A negative total takes its name from
                                            ' FindCouponDiscountName instead of the item
                                            ' description.
                                            vTotalChargeC1 = CDbl(readerItemsMod("Tt"))
                                        Else
                                            vTotalChargeC1 = 0
                                        End If

                                        ' Interfaces 0 to 4 show the long description ItmDs, and
                                        ' any other interface shows ItmDsSh. Either way, a blank
                                        ' name or "CUSTOM NOTES" is replaced by the line's own
                                        ' note from Nte.
                                        If m_gvintPOSOnlineInterfaceInUse = 0 Or m_gvintPOSOnlineInterfaceInUse = 1 Or m_gvintPOSOnlineInterfaceInUse = 2 Or m_gvintPOSOnlineInterfaceInUse = 3 Or m_gvintPOSOnlineInterfaceInUse = 4 Then
                                            If vTotalChargeC1 < 0 Then
                                                newDataGridViewRow1.Cells(2).Value = FindCouponDiscountName(vItemsNameClient.Trim)
                                            Else
                                                newDataGridViewRow1.Cells(2).Value = FindItemsOrderInfo(vItemsNameClient.Trim, "ItmDs")
                                            End If

                                            nTimrasp = 59
                                            ' Both comparisons are trimmed, so a name made only of
                                            ' blanks also counts as empty and takes the note.
                                            If newDataGridViewRow1.Cells(2).Value.ToString.Trim = "CUSTOM NOTES" Or newDataGridViewRow1.Cells(2).Value.ToString.Trim = "" Then
                                                If Not String.IsNullOrEmpty(readerItemsMod("Nte").ToString) Then
                                                    newDataGridViewRow1.Cells(2).Value = readerItemsMod("Nte").ToString.Trim
                                                End If
                                            End If

                                        Else
                                            If vTotalChargeC1 < 0 Then
                                                newDataGridViewRow1.Cells(2).Value = FindCouponDiscountName(vItemsNameClient.Trim)
                                            Else
                                                newDataGridViewRow1.Cells(2).Value = FindItemsOrderInfo(vItemsNameClient.Trim, "ItmDsSh")
                                            End If
                                            nTimrasp = 59
                                            If newDataGridViewRow1.Cells(2).Value.ToString.Trim = "CUSTOM NOTES" Or newDataGridViewRow1.Cells(2).Value.ToString.Trim = "" Then
                                                If Not String.IsNullOrEmpty(readerItemsMod("Nte").ToString) Then
                                                    newDataGridViewRow1.Cells(2).Value = readerItemsMod("Nte").ToString.Trim
                                                End If
                                            Else
                                                If Not String.IsNullOrEmpty(readerItemsMod("Nte").ToString) Then
                                                End If
                                            End If

                                        End If
                                        ' Column 17 always holds ItmDs, whatever column 2 shows.
                                        newDataGridViewRow1.Cells(17).Value = FindItemsOrderInfo(vItemsNameClient.Trim, "ItmDs")
                                        nTimrasp = 59
                                        If Not String.IsNullOrEmpty(readerItemsMod("prc").ToString) Then
                                            ' A missing price becomes 0 in column 3.
                                            newDataGridViewRow1.Cells(3).Value = readerItemsMod("prc")
                                        Else
                                            newDataGridViewRow1.Cells(3).Value = 0
                                        End If
                                        'in case of modifiers ... price
                                        nTimrasp = 60
                                        ' An item line with no total gets an empty string here,
                                        ' while modifier rows below get 0.
                                        If Not String.IsNullOrEmpty(readerItemsMod("tt").ToString) Then
                                            ' The line total is copied as read from tt.
                                            newDataGridViewRow1.Cells(4).Value = readerItemsMod("tt")
                                        Else

                                            newDataGridViewRow1.Cells(4).Value = ""
                                        End If
                                        nTimrasp = 61
                                        If Not String.IsNullOrEmpty(readerItemsMod("txMto").ToString) Then
                                            newDataGridViewRow1.Cells(5).Value = readerItemsMod("txMto")
                                        Else
                                            newDataGridViewRow1.Cells(5).Value = 0
                                        End If
                                        nTimrasp = 60
                                        ' Every item row repeats the branch code and name taken
                                        ' from the header. The header block above must therefore
                                        ' run before the first item row is built.
                                        newDataGridViewRow1.Cells(8).Value = vstrNotifyOrderComplainLocationid
                                        nTimrasp = 62
                                        ' Column 9 copies the branch name from its box, so it
                                        ' matches what the header step wrote there.
                                        newDataGridViewRow1.Cells(9).Value = txtCPInfo54LOFBranch.Text.Trim
                                        nTimrasp = 63
                                        If Not String.IsNullOrEmpty(readerItemsMod("cst").ToString) Then
                                            newDataGridViewRow1.Cells(10).Value = readerItemsMod("cst")
                                        Else
                                            newDataGridViewRow1.Cells(10).Value = 0

                                        End If

                                        ' sIDLttnd holds this line's ItmModId. It is passed to the
                                        ' modifier query together with the item code and order id.
                                        If Not String.IsNullOrEmpty(readerItemsMod("ItmModId").ToString) Then
                                            ' Column 27 keeps the line's ItmModId for later use by
                                            ' the grid.
                                            newDataGridViewRow1.Cells(27).Value = readerItemsMod("ItmModId").ToString.Trim
                                            sIDLttnd = readerItemsMod("ItmModId").ToString.Trim
                                        Else
                                            newDataGridViewRow1.Cells(27).Value = ""
                                            sIDLttnd = ""
                                        End If
                                        ' Rows.Add returns the index of the new row. Column 22
                                        ' stores that index in the row itself, and nIDLctNcr keeps
                                        ' it so the nested queries below can reach this row again.
                                        nIDLctNcr = grdItemsMod2.Rows.Add(newDataGridViewRow1)
                                        ' Every row this method adds stores its own index in
                                        ' column 22 the same way.
                                        grdItemsMod2.Rows(nIDLctNcr).Cells(22).Value = nIDLctNcr

                                        newDataGridViewRow1.Dispose()

                                    Catch ex As Exception
                                        MsgBox("Error 442501, " & Err.Description & ". Please contact your system manager. " & CStr(nTimrasp))
                                    End Try
                                    nTimrasp = 164
                                    ' Interface 1 looks up the item's reference code before
                                    ' querying modifiers. Other interfaces query with the item
                                    ' code as stored.
                                    If m_gvintPOSOnlineInterfaceInUse = 1 Then
                                        ' Interface 1 translates the line's item code with
                                        ' FindItemsRefCode before it is sent as @ITEMNUMBR.
                                        sRefCode = FindItemsRefCode(sItemFoundModfySize.Trim)
                                    Else
                                        sRefCode = sItemFoundModfySize
                                    End If
                                    If pTypeMultiCpny = 1 Then
                                        If m_gvboolEnabledStoreFilterByCompany = True Then
                                            sQueryMod3Params = "{call spGetSQLTablesOrderDetailMod3ParamsCpny(?,?,?,?)}"
                                        Else
                                            sQueryMod3Params = "{call spGetSQLTablesOrderDetailMod3Params(?,?,?)}"
                                        End If
                                    Else
                                        sQueryMod3Params = "{call spGetSQLTablesOrderDetailMod3Params(?,?,?)}"
                                    End If
                                    ' The command is built again for every item line. Only the
                                    ' connection object sqlConncnConEvviTix4 is reused.
                                    sqlCmdODBCEx4 = New OdbcCommand(sQueryMod3Params, sqlConncnConEvviTix4)
                                    sqlCmdODBCEx4.CommandType = CommandType.StoredProcedure
                                    sqlCmdODBCEx4.CommandTimeout = 120
                                    Try
                                        ' Positional order: ITEMNUMBR, SOPNUMBR, ItmModId, then
                                        ' CpnyID only for the four-marker procedure.
                                        sqlCmdODBCEx4.Parameters.Add("@ITEMNUMBR", Odbc.OdbcType.NVarChar, 20).Value = sRefCode.Trim
                                        sqlCmdODBCEx4.Parameters.Add("@SOPNUMBR", Odbc.OdbcType.NVarChar, 20).Value = eoOrderId.Trim
                                        sqlCmdODBCEx4.Parameters.Add("@ItmModId", Odbc.OdbcType.NVarChar, 10).Value = sIDLttnd.Trim
                                        If pTypeMultiCpny = 1 Then
                                            If m_gvboolEnabledStoreFilterByCompany = True Then
                                                sqlCmdODBCEx4.Parameters.Add("@CpnyID", Odbc.OdbcType.Int).Value = pCpnyID
                                            End If
                                        End If
                                    Catch ex As Exception
                                        MsgBox("Error 442301," & Err.Description & ". Please contact your system manager. " & CStr(nTimrasp))
                                    End Try
                                    Try
                                        ' This connection is opened and closed once per item line.
                                        ' The handler below also closes it, so the next item line
                                        ' can open it again.
                                        sqlConncnConEvviTix4.Open()
                                        readerItemsMod2 = sqlCmdODBCEx4.ExecuteReader()
                                        nTimrasp = 71
                                        ' An item line with no modifiers adds no rows here, and
                                        ' the connection is closed right after.
                                        If readerItemsMod2.HasRows Then
                                            nTimrasp = 72
                                            Do While readerItemsMod2.Read
                                                ' If building a modifier row fails, Error 442503 is
                                                ' shown and the sub-modifier step after it still
                                                ' runs. That step uses whatever sIDItmPosC and
                                                ' sIDttndSubDetlSubModifCmponent hold at that
                                                ' moment.
                                                Try
                                                    Dim newDataGridViewRow As New DataGridViewRow()
                                                    newDataGridViewRow.CreateCells(grdItemsMod2)
                                                    nTimrasp = 73
                                                    ' Modifier rows get type "2" and level 0 in column
                                                    ' 26. Column 24 starts at 0 and becomes 1 once a
                                                    ' sub-modifier is found for the row.
                                                    newDataGridViewRow.Cells(16).Value = "2"
                                                    nTimrasp = 73
                                                    newDataGridViewRow.Cells(26).Value = 0
                                                    nTimrasp = 74
                                                    newDataGridViewRow.Cells(24).Value = 0
                                                    nTimrasp = 75
                                                    nTimrasp = 76

                                                    ' Only the part of MODGRPID before the first "-" is
                                                    ' kept: "12-3" gives "12", "12" stays "12" and "-3"
                                                    ' gives "". Interface 1 converts that part to a
                                                    ' number (0 when it is not numeric) and passes it to
                                                    ' FindModifierUseMinMaxSold together with the
                                                    ' top-level item code. Other interfaces show the
                                                    ' part as it is.
                                                    If Not String.IsNullOrEmpty(readerItemsMod2("MODGRPID").ToString) And readerItemsMod2("MODGRPID").ToString.Trim <> "" Then
                                                        ' The value is tested again for blanks, so a
                                                        ' MODGRPID of only spaces gives an empty column 19.
                                                        ' vbTextCompare makes the search ignore letter case.
                                                        pGrpLstMod = InStr(readerItemsMod2("MODGRPID").ToString.Trim, "-", vbTextCompare)
                                                        If pGrpLstMod > 0 Then
                                                            ' Left$ with pGrpLstMod - 1 keeps everything before
                                                            ' the dash. A dash in first place keeps zero
                                                            ' characters.
                                                            sModGroupId = Microsoft.VisualBasic.Left$(readerItemsMod2("MODGRPID").ToString.Trim, pGrpLstMod - 1)
                                                        Else
                                                            sModGroupId = readerItemsMod2("MODGRPID").ToString.Trim
                                                        End If
                                                        If m_gvintPOSOnlineInterfaceInUse = 1 Then
                                                            Try
                                                                ' For "A7" CInt throws and nLevelModifier becomes 0.
                                                                ' A MODGRPID "-3" leaves an empty prefix, which also
                                                                ' gives 0.
                                                                nLevelModifier = CInt(sModGroupId)
                                                            Catch ex As Exception
                                                                nLevelModifier = 0
                                                            End Try
                                                            ' The lookup takes the group number, the line's
                                                            ' top-level item code and the order id. Its result
                                                            ' replaces the prefix in column 19.
                                                            sModGroupIDSold = FindModifierUseMinMaxSold(nLevelModifier, sItemFoundModfySize.Trim, eoOrderId.Trim)
                                                        Else
                                                            sModGroupIDSold = sModGroupId
                                                        End If
                                                        newDataGridViewRow.Cells(19).Value = sModGroupIDSold.Trim
                                                    Else
                                                        newDataGridViewRow.Cells(19).Value = ""
                                                    End If
                                                    nTimrasp = 94
                                                    If Not String.IsNullOrEmpty(readerItemsMod2("ITEMID").ToString) Then
                                                        nTimrasp = 95
                                                        sIDItmPosC = readerItemsMod2("ITEMID").ToString.Trim
                                                        nTimrasp = 96

                                                        If m_gvintPOSOnlineInterfaceInUse = 1 Then
                                                            nTimrasp = 197
                                                            ' Interface 1 stores the FindItemsCodeId translation
                                                            ' of ITEMID in column 20, and other interfaces store
                                                            ' the raw value.
                                                            sRefCodeLstOrd = FindItemsCodeId(readerItemsMod2("ITEMID").ToString.Trim)
                                                            nTimrasp = 98
                                                            newDataGridViewRow.Cells(20).Value = sRefCodeLstOrd.Trim
                                                        Else
                                                            newDataGridViewRow.Cells(20).Value = readerItemsMod2("ITEMID")
                                                        End If
                                                    Else
                                                        newDataGridViewRow.Cells(20).Value = ""
                                                        sIDItmPosC = ""
                                                    End If
                                                    nTimrasp = 100
                                                    If Not String.IsNullOrEmpty(readerItemsMod2("QTY").ToString) Then
                                                        newDataGridViewRow.Cells(21).Value = readerItemsMod2("QTY")
                                                    Else
                                                        newDataGridViewRow.Cells(21).Value = 1
                                                    End If
                                                    nTimrasp = 101
                                                    If Not String.IsNullOrEmpty(readerItemsMod2("MODCODE").ToString) Then
                                                        newDataGridViewRow.Cells(18).Value = readerItemsMod2("MODCODE")
                                                    Else
                                                        newDataGridViewRow.Cells(18).Value = ""
                                                    End If
                                                    nTimrasp = 102
                                                    If Not String.IsNullOrEmpty(readerItemsMod2("ITEMNUMBR").ToString) Then
                                                        If m_gvintPOSOnlineInterfaceInUse = 1 Then
                                                            sRefCodeLstOrd = FindItemsCodeId(Trim(readerItemsMod2("ITEMNUMBR")))
                                                            ' Column 6 of a modifier row holds its ITEMNUMBR,
                                                            ' translated on interface 1, while column 20 holds
                                                            ' its ITEMID.
                                                            newDataGridViewRow.Cells(6).Value = sRefCodeLstOrd
                                                        Else
                                                            newDataGridViewRow.Cells(6).Value = readerItemsMod2("ITEMNUMBR")
                                                        End If
                                                    Else
                                                        newDataGridViewRow.Cells(6).Value = ""
                                                    End If
                                                    nTimrasp = 103
                                                    If Not String.IsNullOrEmpty(readerItemsMod2("ITEMMODNAME").ToString) Then
                                                        ' Ten leading spaces indent modifier and
                                                        ' sub-modifier names under their item in column 2.
                                                        ' Column 26 tells the two levels apart, not the
                                                        ' indent.
                                                        newDataGridViewRow.Cells(2).Value = Space(10) & readerItemsMod2("ITEMMODNAME").ToString.Trim
                                                    Else
                                                        newDataGridViewRow.Cells(2).Value = ""
                                                    End If
                                                    nTimrasp = 104
                                                    If Not String.IsNullOrEmpty(readerItemsMod2("prc").ToString) Then
                                                        newDataGridViewRow.Cells(3).Value = readerItemsMod2("prc")
                                                    Else
                                                        newDataGridViewRow.Cells(3).Value = 0
                                                    End If
                                                    'in case of modifiers ... price
                                                    If Not String.IsNullOrEmpty(readerItemsMod2("Tt").ToString) Then
                                                        ' Modifier totals default to 0, while an item line
                                                        ' with no total gets an empty string.
                                                        newDataGridViewRow.Cells(4).Value = readerItemsMod2("Tt")
                                                    Else
                                                        newDataGridViewRow.Cells(4).Value = 0
                                                    End If
                                                    If Not String.IsNullOrEmpty(readerItemsMod2("txMto").ToString) Then
                                                        newDataGridViewRow.Cells(5).Value = readerItemsMod2("txMto")
                                                    Else
                                                        newDataGridViewRow.Cells(5).Value = 0
                                                    End If
                                                    ' The ModModId of this modifier keys its
                                                    ' sub-modifier query.
                                                    If Not String.IsNullOrEmpty(readerItemsMod2("ModModId").ToString) Then
                                                        newDataGridViewRow.Cells(28).Value = readerItemsMod2("ModModId")
                                                        sIDttndSubDetlSubModifCmponent = readerItemsMod2("ModModId").ToString.Trim
                                                    Else
                                                        newDataGridViewRow.Cells(28).Value = ""
                                                        sIDttndSubDetlSubModifCmponent = ""
                                                    End If
                                                    If Not String.IsNullOrEmpty(readerItemsMod2("ItmModId").ToString) Then
                                                        newDataGridViewRow.Cells(27).Value = readerItemsMod2("ItmModId")
                                                    Else
                                                        newDataGridViewRow.Cells(27).Value = ""
                                                    End If

                                                    ' The row is added before its sub-modifiers are
                                                    ' queried, so the sub-modifier rows appear under it
                                                    ' in the grid.
                                                    nIDLctNcr = grdItemsMod2.Rows.Add(newDataGridViewRow)
                                                    grdItemsMod2.Rows(nIDLctNcr).Cells(22).Value = nIDLctNcr
                                                    newDataGridViewRow.Dispose()
                                                Catch ex As Exception
                                                    MsgBox("Error 442503," & Err.Description & ". Please contact your system manager. " & CStr(nTimrasp))
                                                End Try

                                                nTimrasp = 445
                                                ' Sub-modifiers are looked up only for a modifier
                                                ' with an ITEMID. Interface 1 passes the reference
                                                ' code of the top-level item; other interfaces pass
                                                ' the modifier's own ITEMID.
                                                If sIDItmPosC.Trim <> "" Then
                                                    If m_gvintPOSOnlineInterfaceInUse = 1 Then
                                                        ' On interface 1, FindItemsRefCode is called again
                                                        ' for every modifier with the same top-level item
                                                        ' code, so each modifier of the line sends the same
                                                        ' reference code.
                                                        sRefCode = FindItemsRefCode(sItemFoundModfySize.Trim)
                                                    Else
                                                        sRefCode = sIDItmPosC.Trim
                                                    End If
                                                    nTimrasp = 446
                                                    If pTypeMultiCpny = 1 Then
                                                        If m_gvboolEnabledStoreFilterByCompany = True Then
                                                            sWNameitem = "{call spGetSQLTablesOrderDetailModMod3ParamsCpny(?,?,?,?)}"
                                                        Else
                                                            sWNameitem = "{call spGetSQLTablesOrderDetailModMod3Params(?,?,?)}"
                                                        End If
                                                    Else
                                                        sWNameitem = "{call spGetSQLTablesOrderDetailModMod3Params(?,?,?)}"
                                                    End If
                                                    ' No CommandTimeout is set on this command, so the
                                                    ' ODBC default of 30 seconds applies instead of 120.
                                                    Dim oDbCmd8 As OdbcCommand = New OdbcCommand(sWNameitem, sqlConncnConEvviTix5_2)
                                                    oDbCmd8.CommandType = CommandType.StoredProcedure
                                                    nTimrasp = 446
                                                    ' Unlike the other parameter blocks, a failure here
                                                    ' shows no message. The query still runs with
                                                    ' whatever parameters were added before the failure.
                                                    Try
                                                        ' The parameter sizes here are 100, 100 and 160,
                                                        ' wider than the 20, 20 and 10 used for the modifier
                                                        ' call.
                                                        oDbCmd8.Parameters.Add("@ITEMNUMBR", Odbc.OdbcType.NVarChar, 100).Value = sRefCode.Trim
                                                        oDbCmd8.Parameters.Add("@SOPNUMBR", Odbc.OdbcType.NVarChar, 100).Value = eoOrderId.Trim
                                                        oDbCmd8.Parameters.Add("@ModModId", Odbc.OdbcType.NVarChar, 160).Value = sIDttndSubDetlSubModifCmponent.Trim
                                                        If pTypeMultiCpny = 1 Then
                                                            If m_gvboolEnabledStoreFilterByCompany = True Then
                                                                oDbCmd8.Parameters.Add("@CpnyID", Odbc.OdbcType.Int).Value = pCpnyID
                                                            End If
                                                        End If
                                                    Catch ex As Exception

                                                    End Try
                                                    Try
                                                        ' This connection is opened and closed once per
                                                        ' modifier row, on both the normal and the error
                                                        ' path, so the next modifier can reopen it.
                                                        sqlConncnConEvviTix5_2.Open()
                                                        ' This reader stays open only for one modifier. No
                                                        ' other rows are added to the grid while it is open.
                                                        readerItemsModMod2OneItem = oDbCmd8.ExecuteReader()
                                                        nTimrasp = 4
                                                        bBndHds = True
                                                        If readerItemsModMod2OneItem.HasRows Then
                                                            nTimrasp = 9
                                                            Do While readerItemsModMod2OneItem.Read
                                                                ' Mark the parent modifier on the first sub-modifier
                                                                ' row only, while nIDLctNcr still holds that
                                                                ' modifier's grid index. Every Rows.Add further down
                                                                ' moves nIDLctNcr to the row just added. If this
                                                                ' marking ran after the first add, it would land on
                                                                ' a sub-modifier instead of its parent. bBndHds is
                                                                ' reset before each sub-modifier query, so each
                                                                ' modifier gets its own first-row marking.
                                                                If bBndHds = True Then
                                                                    bBndHds = False
                                                                    ' On the first sub-modifier, column 24 of the parent
                                                                    ' modifier becomes 1. Its column 23 receives the
                                                                    ' modifier's ITEMID, translated through
                                                                    ' FindItemsCodeId on interface 1.
                                                                    grdItemsMod2.Rows(nIDLctNcr).Cells(24).Value = 1
                                                                    nTimrasp = 113
                                                                    If m_gvintPOSOnlineInterfaceInUse = 1 Then
                                                                        sRefCodeLstOrd = FindItemsCodeId(sIDItmPosC.Trim)
                                                                        grdItemsMod2.Rows(nIDLctNcr).Cells(23).Value = sRefCodeLstOrd.Trim
                                                                    Else
                                                                        grdItemsMod2.Rows(nIDLctNcr).Cells(23).Value = sIDItmPosC.Trim
                                                                    End If
                                                                    nTimrasp = 114
                                                                End If
                                                                Dim newDataGridViewRow2 As New DataGridViewRow()
                                                                newDataGridViewRow2.CreateCells(grdItemsMod2)

                                                                nTimrasp = 115
                                                                ' Sub-modifier rows get type "2" and level 1 in
                                                                ' column 26.
                                                                newDataGridViewRow2.Cells(16).Value = "2"
                                                                newDataGridViewRow2.Cells(26).Value = 1
                                                                nTimrasp = 116
                                                                ' The group id follows the same rule as for
                                                                ' modifiers: the prefix before "-", replaced on
                                                                ' interface 1 by FindModifierUseMinMaxSold's result
                                                                ' for the top-level item.
                                                                If Not String.IsNullOrEmpty(readerItemsModMod2OneItem("MODGRPID").ToString) And readerItemsModMod2OneItem("MODGRPID").ToString.Trim <> "" Then
                                                                    pGrpLstMod = InStr(readerItemsModMod2OneItem("MODGRPID").ToString.Trim, "-", vbTextCompare)
                                                                    If pGrpLstMod > 0 Then
                                                                        sModGroupId = Microsoft.VisualBasic.Left$(readerItemsModMod2OneItem("MODGRPID").ToString.Trim, pGrpLstMod - 1)
                                                                    Else
                                                                        sModGroupId = readerItemsModMod2OneItem("MODGRPID").ToString.Trim
                                                                    End If
                                                                    If m_gvintPOSOnlineInterfaceInUse = 1 Then
                                                                        Try
                                                                            nLevelModifier = CInt(sModGroupId)
                                                                        Catch ex As Exception
                                                                            nLevelModifier = 0
                                                                        End Try
                                                                        sModGroupIDSold = FindModifierUseMinMaxSold(nLevelModifier, sItemFoundModfySize.Trim, eoOrderId.Trim)
                                                                    Else
                                                                        sModGroupIDSold = sModGroupId
                                                                    End If
                                                                    newDataGridViewRow2.Cells(19).Value = sModGroupIDSold.Trim
                                                                Else
                                                                    newDataGridViewRow2.Cells(19).Value = ""
                                                                End If
                                                                nTimrasp = 117
                                                                If Not String.IsNullOrEmpty(readerItemsModMod2OneItem("ITEMID").ToString) Then
                                                                    If m_gvintPOSOnlineInterfaceInUse = 1 Then
                                                                        ' At this level ITEMID goes to FindItemsCodeId
                                                                        ' without Trim, while the modifier level trims it
                                                                        ' first.
                                                                        sRefCodeLstOrd = FindItemsCodeId(readerItemsModMod2OneItem("ITEMID").ToString)
                                                                        newDataGridViewRow2.Cells(20).Value = sRefCodeLstOrd
                                                                    Else
                                                                        newDataGridViewRow2.Cells(20).Value = readerItemsModMod2OneItem("ITEMID")
                                                                    End If
                                                                Else
                                                                    newDataGridViewRow2.Cells(20).Value = ""
                                                                End If
                                                                nTimrasp = 119
                                                                If Not String.IsNullOrEmpty(readerItemsModMod2OneItem("QTY").ToString) Then
                                                                    newDataGridViewRow2.Cells(21).Value = readerItemsModMod2OneItem("QTY")
                                                                Else
                                                                    newDataGridViewRow2.Cells(21).Value = 1
                                                                End If
                                                                nTimrasp = 120
                                                                If Not String.IsNullOrEmpty(readerItemsModMod2OneItem("MODCODE").ToString) Then
                                                                    newDataGridViewRow2.Cells(18).Value = readerItemsModMod2OneItem("MODCODE")
                                                                Else
                                                                    newDataGridViewRow2.Cells(18).Value = ""
                                                                End If
                                                                nTimrasp = 121
                                                                ' Column 6 of a sub-modifier row holds the
                                                                ' modifier's ITEMID, or the top-level item code for
                                                                ' interface 1. Column 23 holds the sub-modifier's
                                                                ' own ITEMNUMBR.
                                                                If m_gvintPOSOnlineInterfaceInUse = 1 Then
                                                                    sRefCodeLstOrd = FindItemsCodeId(sItemFoundModfySize.Trim)
                                                                    ' For example, on interface 3 a modifier with ITEMID
                                                                    ' "M1" gives each of its sub-modifier rows "M1" in
                                                                    ' column 6.
                                                                    newDataGridViewRow2.Cells(6).Value = sRefCodeLstOrd
                                                                Else
                                                                    newDataGridViewRow2.Cells(6).Value = sIDItmPosC
                                                                End If
                                                                If Not String.IsNullOrEmpty(readerItemsModMod2OneItem("ITEMNUMBR").ToString) Then
                                                                    If m_gvintPOSOnlineInterfaceInUse = 1 Then
                                                                        sRefCodeLstOrd = FindItemsCodeId(readerItemsModMod2OneItem("ITEMNUMBR").ToString.Trim)
                                                                        newDataGridViewRow2.Cells(23).Value = sRefCodeLstOrd
                                                                    Else
                                                                        newDataGridViewRow2.Cells(23).Value = readerItemsModMod2OneItem("ITEMNUMBR")
                                                                    End If
                                                                Else
                                                                    newDataGridViewRow2.Cells(23).Value = ""
                                                                End If
                                                                nTimrasp = 122
                                                                If Not String.IsNullOrEmpty(readerItemsModMod2OneItem("ITEMMODNAME").ToString) Then
                                                                    newDataGridViewRow2.Cells(2).Value = Space(10) & readerItemsModMod2OneItem("ITEMMODNAME").ToString.Trim
                                                                Else
                                                                    newDataGridViewRow2.Cells(2).Value = ""
                                                                End If
                                                                nTimrasp = 123
                                                                If Not String.IsNullOrEmpty(readerItemsModMod2OneItem("prc").ToString) Then
                                                                    newDataGridViewRow2.Cells(3).Value = readerItemsModMod2OneItem("prc")
                                                                Else
                                                                    newDataGridViewRow2.Cells(3).Value = 0
                                                                End If
                                                                nTimrasp = 124
                                                                If Not String.IsNullOrEmpty(readerItemsModMod2OneItem("Tt").ToString) Then
                                                                    newDataGridViewRow2.Cells(4).Value = readerItemsModMod2OneItem("Tt")
                                                                Else
                                                                    newDataGridViewRow2.Cells(4).Value = 0
                                                                End If
                                                                If Not String.IsNullOrEmpty(readerItemsModMod2OneItem("txMto").ToString) Then
                                                                    newDataGridViewRow2.Cells(5).Value = readerItemsModMod2OneItem("txMto")
                                                                Else
                                                                    newDataGridViewRow2.Cells(5).Value = 0
                                                                End If
                                                                If Not String.IsNullOrEmpty(readerItemsModMod2OneItem("ModModId").ToString) Then
                                                                    newDataGridViewRow2.Cells(28).Value = readerItemsModMod2OneItem("ModModId")
                                                                Else
                                                                    newDataGridViewRow2.Cells(28).Value = ""
                                                                End If
                                                                If Not String.IsNullOrEmpty(readerItemsModMod2OneItem("ItmModId").ToString) Then
                                                                    newDataGridViewRow2.Cells(27).Value = readerItemsModMod2OneItem("ItmModId")
                                                                Else
                                                                    newDataGridViewRow2.Cells(27).Value = ""
                                                                End If
                                                                ' Each sub-modifier row follows its parent modifier
                                                                ' and its earlier siblings, because nothing else is
                                                                ' added to the grid while this reader is open.
                                                                nIDLctNcr = grdItemsMod2.Rows.Add(newDataGridViewRow2)
                                                                grdItemsMod2.Rows(nIDLctNcr).Cells(22).Value = nIDLctNcr
                                                                newDataGridViewRow2.Dispose()
                                                            Loop

                                                        End If

                                                        sqlConncnConEvviTix5_2.Close()
                                                    Catch ex As Exception
                                                        sqlConncnConEvviTix5_2.Close()
                                                        ' After this message the modifier loop goes on with
                                                        ' the next modifier of the same item line.
                                                        MsgBox("Error 445002, " & Err.Description & ". Please contact your system manager. " & CStr(nTimrasp))
                                                    End Try
                                                End If
                                            Loop
                                        End If

                                        sqlConncnConEvviTix4.Close()
                                    Catch ex As Exception
                                        ' After this message the item loop goes on with the next
                                        ' item line. Modifiers of this line that had not yet been
                                        ' read are not shown.
                                        MsgBox("Error 445003, " & Err.Description & ". Please contact your system manager. " & CStr(nTimrasp))
                                        sqlConncnConEvviTix4.Close()
                                    End Try

                                Loop
                            End If

                            sqlConncnConEvviTixSubdtl1.Close()
                        Loop
                    End If
                    sqlConnEvviTixOdbcSrc.Close()
                Catch ex As Exception

                    ' This handler covers the header rows, the item query and the item loop. It
                    ' closes the header and item connections; the modifier and sub-modifier
                    ' connections are closed by their own handlers.
                    MsgBox("Error 445105, " & Err.Description & ". Please contact your system manager. " & CStr(nTimrasp))
                    sqlConnEvviTixOdbcSrc.Close()
                    sqlConncnConEvviTixSubdtl1.Close()
                End Try

                nTimrasp = 450

            Else 'MDE DATABASE

                ' In the Access database one table serves both header and items. Every row carries
                ' the order's header columns as well as one item line, and only the first row
                ' fills the header boxes. OleDb also binds "?" by position and ignores the names
                ' given to AddWithValue, so the AddWithValue calls here and below must follow the
                ' order of the markers in each SQL text.
                sSQLQrysubDtl = "select * from dtSoRtOd20108 Where IdOrd = ?"
                Try
                    ' Each Access query gets a new connection object stored in the form field. The
                    ' modifier and sub-modifier queries below therefore run on their own
                    ' connections while this reader stays open.
                    OledbConnEvviTix2 = New OleDbConnection(gStrConnectionStringDB1)

                Catch ex As Exception
                    ' If creating the connection fails, only this message appears. The command
                    ' below is still built on whatever OledbConnEvviTix2 holds.
                    MessageBox.Show("Error 90180,:" & vbNewLine & ex.Message)
                End Try
                ' Command setup here sits outside an inner Try, so a failure while building it
                ' goes straight to the Error 444001 handler.
                OleCmdEx2 = New OleDbCommand(sSQLQrysubDtl, OledbConnEvviTix2)
                OleCmdEx2.CommandType = CommandType.Text
                ' The SQL text has one marker, so this single parameter fills the IdOrd test.
                OleCmdEx2.Parameters.AddWithValue("@IdOrd", eoOrderId.Trim)

                Try
                    OledbConnEvviTix2.Open()
                    OleDBReaderex2 = OleCmdEx2.ExecuteReader()
                    nTimrasp = 4
                    If OleDBReaderex2.HasRows Then
                        nTimrasp = 9
                        Do While OleDBReaderex2.Read

                            If vBndHds = True Then
                                vBndHds = False

                                If Not String.IsNullOrEmpty(OleDBReaderex2.Item("IdOrd").ToString) Then
                                    txtCPInfo46LOFOrderID.Text = OleDBReaderex2.Item("IdOrd").ToString.Trim
                                Else
                                    txtCPInfo46LOFOrderID.Text = ""
                                End If
                                If Not String.IsNullOrEmpty(OleDBReaderex2.Item("OrdrId").ToString) Then
                                    txtCPInfo47LOFOnlineOrderID.Text = OleDBReaderex2.Item("OrdrId").ToString.Trim
                                Else
                                    txtCPInfo47LOFOnlineOrderID.Text = ""
                                End If
                                If Not String.IsNullOrEmpty(OleDBReaderex2.Item("dt").ToString) Then

                                    vstrOrderIdClient = OleDBReaderex2.Item("dt").ToString.Trim
                                    If Not String.IsNullOrEmpty(OleDBReaderex2.Item("tm").ToString) Then
                                        ' Unlike the SQL Server branch, dt and tm are joined as
                                        ' raw text without reformatting. The CDate parse below is
                                        ' not guarded, so text it cannot read ends the Access load
                                        ' in the Error 446002 handler.
                                        txtCPInfo49LOFOrderTime.Text = OleDBReaderex2.Item("dt").ToString.Trim & " " & OleDBReaderex2.Item("tm").ToString.Trim

                                        nTimrasp = 99
                                        ' This branch has no ready-time column. The ready time is
                                        ' the order date and time plus nOrderPrepMnit minutes, so
                                        ' an order at 10:15 shows 10:45. For interfaces 0 to 4,
                                        ' the ready-time step near the end overwrites this value
                                        ' when its query returns rows.
                                        dTimeOrderc = CDate(OleDBReaderex2.Item("dt").ToString.Trim & " " & OleDBReaderex2.Item("tm").ToString.Trim)
                                        nTimrasp = 100
                                        ' DateAdd with the interval "n" adds whole minutes, here
                                        ' nOrderPrepMnit.
                                        dPrepTime = DateAdd("n", nOrderPrepMnit, dTimeOrderc)
                                        nTimrasp = 101
                                        ' The Date is turned into text by VB's default conversion,
                                        ' so its format follows the current culture, not the
                                        ' MM/dd/yyyy HH:mm:ss used in the SQL Server branch.
                                        txtCPInfo50LOFReadyTime.Text = dPrepTime
                                    Else
                                        txtCPInfo49LOFOrderTime.Text = OleDBReaderex2.Item("dt").ToString.Trim
                                    End If
                                Else
                                    txtCPInfo49LOFOrderTime.Text = ""
                                End If
                                ' Only the status box is set here. vstrStatusOrder is not assigned
                                ' in this branch.
                                If Not String.IsNullOrEmpty(OleDBReaderex2.Item("sttus").ToString) Then

                                    txtCPInfo51LOFStatus.Text = OleDBReaderex2.Item("sttus").ToString.Trim
                                Else
                                    txtCPInfo51LOFStatus.Text = ""
                                End If
                                ' The agent name comes straight from the slsmn column, with no
                                ' salesman lookup.
                                If Not String.IsNullOrEmpty(OleDBReaderex2.Item("slsmn").ToString) Then
                                    txtCPInfo52LOFAgentName.Text = OleDBReaderex2.Item("slsmn").ToString.Trim
                                Else
                                    txtCPInfo52LOFAgentName.Text = ""
                                End If
                                ' Without nm the caption is cleared, where the SQL Server branch
                                ' would show ": Order Informations".
                                If Not String.IsNullOrEmpty(OleDBReaderex2.Item("nm").ToString) Then
                                    lblHInfo21LastOrderInf.Text = OleDBReaderex2.Item("nm").ToString.Trim & ": Order Informations"
                                Else
                                    lblHInfo21LastOrderInf.Text = ""
                                End If
                                txtCPInfo45LOFOrderAddress.Text = ""
                                ' The address is built from zpcd, addr, cty and st on one line,
                                ' each joined with a space and trimmed. For example, "P", "A", an
                                ' empty cty and "S" give "P A S", with no doubled space.
                                If Not String.IsNullOrEmpty(OleDBReaderex2.Item("zpcd").ToString) Then
                                    txtCPInfo45LOFOrderAddress.Text = OleDBReaderex2.Item("zpcd").ToString.Trim
                                Else
                                    txtCPInfo45LOFOrderAddress.Text = ""
                                End If
                                If Not String.IsNullOrEmpty(OleDBReaderex2.Item("addr").ToString) Then
                                    txtCPInfo45LOFOrderAddress.Text = (txtCPInfo45LOFOrderAddress.Text.Trim & " " & OleDBReaderex2.Item("addr").ToString.Trim).Trim
                                Else
                                    txtCPInfo45LOFOrderAddress.Text = txtCPInfo45LOFOrderAddress.Text.Trim
                                End If
                                If Not String.IsNullOrEmpty(OleDBReaderex2.Item("cty").ToString) Then
                                    txtCPInfo45LOFOrderAddress.Text = (txtCPInfo45LOFOrderAddress.Text.Trim & " " & OleDBReaderex2.Item("cty").ToString.Trim).Trim
                                Else
                                    txtCPInfo45LOFOrderAddress.Text = txtCPInfo45LOFOrderAddress.Text.Trim
                                End If
                                If Not String.IsNullOrEmpty(OleDBReaderex2.Item("st").ToString) Then
                                    txtCPInfo45LOFOrderAddress.Text = (txtCPInfo45LOFOrderAddress.Text.Trim & " " & OleDBReaderex2.Item("st").ToString.Trim).Trim
                                Else
                                    txtCPInfo45LOFOrderAddress.Text = txtCPInfo45LOFOrderAddress.Text.Trim
                                End If
                                txtCPInfo53LOFPaymentType.Text = ""
                                If Not String.IsNullOrEmpty(OleDBReaderex2.Item("PymtTp").ToString) Then
                                    ' CInt throws on a payment type that is not numeric, ending
                                    ' the Access load in the Error 446002 handler.
                                    vPeymentType = CInt(OleDBReaderex2.Item("PymtTp").ToString.Trim)
                                    If vPeymentType = 0 Then
                                        txtCPInfo53LOFPaymentType.Text = "CreditCard"
                                    ElseIf vPeymentType = 1 Then
                                        txtCPInfo53LOFPaymentType.Text = "C.O.D"
                                    End If
                                End If
                                If Not String.IsNullOrEmpty(OleDBReaderex2.Item("CrdOrdCfrmNo").ToString) Then
                                    txtCPInfo55LOFApprovalNo.Text = OleDBReaderex2.Item("CrdOrdCfrmNo").ToString.Trim
                                Else
                                    txtCPInfo55LOFApprovalNo.Text = ""
                                End If
                                ' Access rows carry the branch code and name themselves, so item
                                ' rows take them from their own columns.
                                If Not String.IsNullOrEmpty(OleDBReaderex2.Item("rxcd").ToString) Then
                                    vstrNotifyOrderComplainLocationid = OleDBReaderex2.Item("rxcd").ToString.Trim
                                Else
                                    vstrNotifyOrderComplainLocationid = ""
                                End If
                                If Not String.IsNullOrEmpty(OleDBReaderex2.Item("rxnm").ToString) Then
                                    txtCPInfo54LOFBranch.Text = OleDBReaderex2.Item("rxnm").ToString.Trim
                                Else
                                    txtCPInfo54LOFBranch.Text = ""
                                End If
                                ' The order type text is shown as stored in SoTp, without the
                                ' FindDeliveryOrderTypeByID lookup.
                                If Not String.IsNullOrEmpty(OleDBReaderex2.Item("SoTp").ToString) Then
                                    txtCPInfo56LOFOrderType.Text = OleDBReaderex2.Item("SoTp").ToString.Trim
                                Else
                                    txtCPInfo56LOFOrderType.Text = ""
                                End If

                            End If
                            ' The query already filters on IdOrd; this repeats the test on trimmed
                            ' values before building an item row.
                            If OleDBReaderex2.Item("idOrd").ToString.Trim = eoOrderId.Trim Then
                                If Not String.IsNullOrEmpty(OleDBReaderex2.Item("Itmcd").ToString) Then
                                    sItemFoundModfySize = OleDBReaderex2.Item("Itmcd").ToString.Trim
                                Else
                                    sItemFoundModfySize = ""
                                End If
                                Dim newDataGridViewRow1 As New DataGridViewRow()
                                newDataGridViewRow1.CreateCells(grdItemsMod2)
                                nTimrasp = 54
                                ' Unlike the SQL Server branch, Access item rows always get a row
                                ' type: tp, or "1" when it is empty.
                                If Not String.IsNullOrEmpty(OleDBReaderex2.Item("tp").ToString) Then
                                    newDataGridViewRow1.Cells(16).Value = OleDBReaderex2.Item("tp").ToString.Trim
                                Else
                                    newDataGridViewRow1.Cells(16).Value = "1"
                                End If
                                If Not String.IsNullOrEmpty(OleDBReaderex2.Item("qty").ToString) Then
                                    newDataGridViewRow1.Cells(0).Value = OleDBReaderex2.Item("qty")
                                Else
                                    newDataGridViewRow1.Cells(0).Value = 1
                                End If
                                nTimrasp = 55
                                If Not String.IsNullOrEmpty(OleDBReaderex2.Item("szeId").ToString) Then
                                    newDataGridViewRow1.Cells(7).Value = OleDBReaderex2.Item("szeId")
                                Else
                                    newDataGridViewRow1.Cells(7).Value = ""
                                End If
                                nTimrasp = 56
                                If Not String.IsNullOrEmpty(OleDBReaderex2.Item("sze").ToString) Then
                                    ' Only this branch fills column 1, with the size text from
                                    ' sze.
                                    newDataGridViewRow1.Cells(1).Value = OleDBReaderex2.Item("sze")
                                Else
                                    newDataGridViewRow1.Cells(1).Value = ""
                                End If
                                nTimrasp = 57
                                If Not String.IsNullOrEmpty(OleDBReaderex2.Item("Itmcd").ToString) Then
                                    newDataGridViewRow1.Cells(6).Value = OleDBReaderex2.Item("Itmcd")
                                Else
                                    newDataGridViewRow1.Cells(6).Value = ""
                                End If
                                nTimrasp = 58
                                If Not String.IsNullOrEmpty(OleDBReaderex2.Item("ItmDsSh").ToString) Then
                                    ' Column 2 takes ItmDsSh straight from the row on every
                                    ' interface. There is no coupon name or custom-note
                                    ' substitution here.
                                    newDataGridViewRow1.Cells(2).Value = OleDBReaderex2.Item("ItmDsSh")
                                Else
                                    newDataGridViewRow1.Cells(2).Value = ""
                                End If
                                If Not String.IsNullOrEmpty(OleDBReaderex2.Item("ItmDs").ToString) Then
                                    newDataGridViewRow1.Cells(17).Value = OleDBReaderex2.Item("ItmDs")
                                Else
                                    newDataGridViewRow1.Cells(17).Value = ""
                                End If
                                nTimrasp = 59
                                If Not String.IsNullOrEmpty(OleDBReaderex2.Item("prc").ToString) Then
                                    newDataGridViewRow1.Cells(3).Value = OleDBReaderex2.Item("prc")
                                Else
                                    newDataGridViewRow1.Cells(3).Value = 0
                                End If
                                'in case of modifiers ... price
                                nTimrasp = 60
                                If Not String.IsNullOrEmpty(OleDBReaderex2.Item("tt").ToString) Then
                                    newDataGridViewRow1.Cells(4).Value = OleDBReaderex2.Item("tt")
                                Else

                                    newDataGridViewRow1.Cells(4).Value = ""
                                End If
                                nTimrasp = 61
                                If Not String.IsNullOrEmpty(OleDBReaderex2.Item("txMto").ToString) Then
                                    newDataGridViewRow1.Cells(5).Value = OleDBReaderex2.Item("txMto")
                                Else
                                    newDataGridViewRow1.Cells(5).Value = 0
                                End If
                                nTimrasp = 60
                                If Not String.IsNullOrEmpty(OleDBReaderex2.Item("RxCd").ToString) Then
                                    ' The branch code and name come from each row's own RxCd and
                                    ' RxNm, not from the header boxes.
                                    newDataGridViewRow1.Cells(8).Value = OleDBReaderex2.Item("RxCd").ToString.Trim
                                Else
                                    newDataGridViewRow1.Cells(8).Value = ""
                                End If
                                nTimrasp = 62
                                If Not String.IsNullOrEmpty(OleDBReaderex2.Item("RxNm").ToString) Then
                                    newDataGridViewRow1.Cells(9).Value = OleDBReaderex2.Item("RxNm").ToString.Trim
                                Else
                                    newDataGridViewRow1.Cells(9).Value = ""
                                End If
                                nTimrasp = 63
                                If Not String.IsNullOrEmpty(OleDBReaderex2.Item("cst").ToString) Then
                                    newDataGridViewRow1.Cells(10).Value = OleDBReaderex2.Item("cst")
                                Else
                                    newDataGridViewRow1.Cells(10).Value = 0

                                End If
                                If Not String.IsNullOrEmpty(OleDBReaderex2.Item("ItmModId").ToString) Then
                                    newDataGridViewRow1.Cells(27).Value = OleDBReaderex2.Item("ItmModId").ToString.Trim
                                    sIDLttnd = OleDBReaderex2.Item("ItmModId").ToString.Trim
                                Else
                                    newDataGridViewRow1.Cells(27).Value = ""
                                    sIDLttnd = ""
                                End If

                                nIDLctNcr = grdItemsMod2.Rows.Add(newDataGridViewRow1)
                                grdItemsMod2.Rows(nIDLctNcr).Cells(22).Value = nIDLctNcr

                                newDataGridViewRow1.Dispose()
                                nTimrasp = 64
                                If m_gvintPOSOnlineInterfaceInUse = 1 Then
                                    sRefCode = FindItemsRefCode(sItemFoundModfySize.Trim)
                                Else
                                    sRefCode = sItemFoundModfySize
                                End If
                                ' The filter on ItmModId, together with item and order, limits the
                                ' result to the modifiers recorded with this line's ItmModId.
                                sSQLQrysubDtl2 = "SELECT * FROM dtSoRtMd20116 WHERE ITEMNUMBR = ? AND SOPNUMBR = ? and ItmModId = ?"

                                Try
                                    ' A new connection object for each item line replaces the
                                    ' previous one in OledbConnEvviTix4.
                                    OledbConnEvviTix4 = New OleDbConnection(gStrConnectionStringDB1)
                                Catch ex As Exception
                                    MessageBox.Show("Error 90180,:" & vbNewLine & ex.Message)
                                End Try
                                OleCmdEx4 = New OleDbCommand(sSQLQrysubDtl2, OledbConnEvviTix4)
                                OleCmdEx4.CommandType = CommandType.Text
                                ' The three AddWithValue calls follow the markers ITEMNUMBR,
                                ' SOPNUMBR and ItmModId in that order.
                                OleCmdEx4.Parameters.AddWithValue("@ITEMNUMBR", sRefCode.Trim)
                                OleCmdEx4.Parameters.AddWithValue("@SOPNUMBR", eoOrderId.Trim)
                                OleCmdEx4.Parameters.AddWithValue("@ItmModId", sIDLttnd.Trim)

                                Try
                                    OledbConnEvviTix4.Open()
                                    OleDBReaderex4 = OleCmdEx4.ExecuteReader()
                                    nTimrasp = 4
                                    If OleDBReaderex4.HasRows Then
                                        nTimrasp = 9
                                        Do While OleDBReaderex4.Read()

                                            ' In this branch modifier rows are built without a Try
                                            ' of their own. An error here ends the modifier loop
                                            ' for the line through the Error 446001 handler.
                                            Dim newDataGridViewRow As New DataGridViewRow()

                                            newDataGridViewRow.CreateCells(grdItemsMod2)
                                            nTimrasp = 93

                                            newDataGridViewRow.Cells(16).Value = "2"
                                            nTimrasp = 193

                                            newDataGridViewRow.Cells(26).Value = 0

                                            nTimrasp = 194

                                            newDataGridViewRow.Cells(24).Value = 0

                                            nTimrasp = 195

                                            nTimrasp = 196
                                            If Not String.IsNullOrEmpty(OleDBReaderex4.Item("MODGRPID").ToString) And OleDBReaderex4.Item("MODGRPID").ToString.Trim <> "" Then

                                                nTimrasp = 197

                                                pGrpLstMod = InStr(OleDBReaderex4.Item("MODGRPID").ToString.Trim, "-", vbTextCompare)
                                                If pGrpLstMod > 0 Then
                                                    sModGroupId = Microsoft.VisualBasic.Left$(OleDBReaderex4.Item("MODGRPID").ToString.Trim, pGrpLstMod - 1)
                                                Else
                                                    sModGroupId = OleDBReaderex4.Item("MODGRPID").ToString.Trim
                                                End If
                                                If m_gvintPOSOnlineInterfaceInUse = 1 Then
                                                    Try
                                                        nLevelModifier = CInt(sModGroupId)
                                                    Catch ex As Exception
                                                        nLevelModifier = 0
                                                    End Try
                                                    sModGroupIDSold = FindModifierUseMinMaxSold(nLevelModifier, sItemFoundModfySize.Trim, eoOrderId.Trim)
                                                Else
                                                    sModGroupIDSold = sModGroupId
                                                End If
                                                nTimrasp = 198

                                                newDataGridViewRow.Cells(19).Value = sModGroupIDSold.Trim
                                            Else

                                                nTimrasp = 199

                                                newDataGridViewRow.Cells(19).Value = ""
                                            End If
                                            nTimrasp = 94
                                            If Not String.IsNullOrEmpty(OleDBReaderex4.Item("ITEMID").ToString) Then
                                                nTimrasp = 95
                                                sIDItmPosC = OleDBReaderex4.Item("ITEMID").ToString.Trim
                                                nTimrasp = 96

                                                ' In this branch, ITEMID is translated through
                                                ' FindItemsCodeId for interfaces 0 to 4, and
                                                ' ITEMNUMBR below only for interfaces 0 to 2.
                                                If m_gvintPOSOnlineInterfaceInUse = 0 Or m_gvintPOSOnlineInterfaceInUse = 1 Or m_gvintPOSOnlineInterfaceInUse = 2 Or m_gvintPOSOnlineInterfaceInUse = 3 Or m_gvintPOSOnlineInterfaceInUse = 4 Then
                                                    nTimrasp = 197
                                                    sRefCodeLstOrd = FindItemsCodeId(OleDBReaderex4.Item("ITEMID").ToString.Trim)
                                                    nTimrasp = 98
                                                    newDataGridViewRow.Cells(20).Value = sRefCodeLstOrd.Trim
                                                Else

                                                    newDataGridViewRow.Cells(20).Value = OleDBReaderex4.Item("ITEMID")
                                                End If
                                            Else
                                                newDataGridViewRow.Cells(20).Value = ""
                                                sIDItmPosC = ""
                                            End If
                                            nTimrasp = 100
                                            If Not String.IsNullOrEmpty(OleDBReaderex4.Item("QTY").ToString) Then
                                                newDataGridViewRow.Cells(21).Value = OleDBReaderex4.Item("QTY")
                                            Else
                                                newDataGridViewRow.Cells(21).Value = 1
                                            End If
                                            nTimrasp = 101
                                            If Not String.IsNullOrEmpty(OleDBReaderex4.Item("MODCODE").ToString) Then
                                                newDataGridViewRow.Cells(18).Value = OleDBReaderex4.Item("MODCODE")
                                            Else
                                                newDataGridViewRow.Cells(18).Value = ""
                                            End If
                                            nTimrasp = 102
                                            If Not String.IsNullOrEmpty(OleDBReaderex4.Item("ITEMNUMBR").ToString) Then
                                                If m_gvintPOSOnlineInterfaceInUse = 0 Or m_gvintPOSOnlineInterfaceInUse = 1 Or m_gvintPOSOnlineInterfaceInUse = 2 Then
                                                    sRefCodeLstOrd = FindItemsCodeId(Trim(OleDBReaderex4.Item("ITEMNUMBR")))
                                                    newDataGridViewRow.Cells(6).Value = sRefCodeLstOrd
                                                Else
                                                    newDataGridViewRow.Cells(6).Value = OleDBReaderex4.Item("ITEMNUMBR")
                                                End If
                                            Else

                                                newDataGridViewRow.Cells(6).Value = ""
                                            End If
                                            nTimrasp = 103
                                            If Not String.IsNullOrEmpty(OleDBReaderex4.Item("ITEMMODNAME").ToString) Then
                                                newDataGridViewRow.Cells(2).Value = Space(10) & OleDBReaderex4.Item("ITEMMODNAME").ToString.Trim
                                            Else
                                                newDataGridViewRow.Cells(2).Value = ""
                                            End If
                                            nTimrasp = 104
                                            If Not String.IsNullOrEmpty(OleDBReaderex4.Item("prc").ToString) Then
                                                newDataGridViewRow.Cells(3).Value = OleDBReaderex4.Item("prc")
                                            Else
                                                newDataGridViewRow.Cells(3).Value = 0
                                            End If
                                            'in case of modifiers ... price
                                            If Not String.IsNullOrEmpty(OleDBReaderex4.Item("Tt").ToString) Then
                                                newDataGridViewRow.Cells(4).Value = OleDBReaderex4.Item("Tt")
                                            Else
                                                newDataGridViewRow.Cells(4).Value = 0
                                            End If
                                            If Not String.IsNullOrEmpty(OleDBReaderex4.Item("txMto").ToString) Then
                                                newDataGridViewRow.Cells(5).Value = OleDBReaderex4.Item("txMto")
                                            Else
                                                newDataGridViewRow.Cells(5).Value = 0
                                            End If
                                            If Not String.IsNullOrEmpty(OleDBReaderex4.Item("ModModId").ToString) Then
                                                newDataGridViewRow.Cells(28).Value = OleDBReaderex4.Item("ModModId")
                                                sIDttndSubDetlSubModifCmponent = OleDBReaderex4.Item("ModModId").ToString.Trim
                                            Else
                                                newDataGridViewRow.Cells(28).Value = ""
                                                sIDttndSubDetlSubModifCmponent = ""
                                            End If
                                            If Not String.IsNullOrEmpty(OleDBReaderex4.Item("ItmModId").ToString) Then
                                                newDataGridViewRow.Cells(27).Value = OleDBReaderex4.Item("ItmModId")
                                            Else
                                                newDataGridViewRow.Cells(27).Value = ""
                                            End If

                                            ' The modifier row is added before its sub-modifier
                                            ' query, so the sub-modifier rows follow it in the
                                            ' grid.
                                            nIDLctNcr = grdItemsMod2.Rows.Add(newDataGridViewRow)
                                            grdItemsMod2.Rows(nIDLctNcr).Cells(22).Value = nIDLctNcr
                                            newDataGridViewRow.Dispose()
                                            ' The sub-modifier query uses the modifier's own
                                            ' ITEMID and ModModId for every interface.
                                            If sIDItmPosC.Trim <> "" Then
                                                sSQLQrysubDtl3 = "SELECT * FROM dtSoRtMd20117 WHERE ITEMNUMBR = ? AND SOPNUMBR = ? and ModModId = ?"

                                                Try
                                                    ' Each modifier gets a new connection object in
                                                    ' OledbConnEvviTix5.
                                                    OledbConnEvviTix5 = New OleDbConnection(gStrConnectionStringDB1)
                                                Catch ex As Exception
                                                    MessageBox.Show("Error 90180,:" & vbNewLine & ex.Message)
                                                End Try
                                                OleCmdEx5 = New OleDbCommand(sSQLQrysubDtl3, OledbConnEvviTix5)
                                                OleCmdEx5.CommandType = CommandType.Text
                                                ' Here @ITEMNUMBR is the modifier's ITEMID on every
                                                ' interface, with no FindItemsRefCode step.
                                                OleCmdEx5.Parameters.AddWithValue("@ITEMNUMBR", sIDItmPosC.Trim)
                                                OleCmdEx5.Parameters.AddWithValue("@SOPNUMBR", eoOrderId.Trim)
                                                OleCmdEx5.Parameters.AddWithValue("@ModModId", sIDttndSubDetlSubModifCmponent.Trim)

                                                Try
                                                    OledbConnEvviTix5.Open()
                                                    OleDBReaderex5 = OleCmdEx5.ExecuteReader()
                                                    nTimrasp = 4
                                                    vFoundsubItem = True
                                                    If OleDBReaderex5.HasRows Then
                                                        nTimrasp = 9
                                                        Do While OleDBReaderex5.Read()
                                                            ' As in the SQL Server branch, the parent modifier
                                                            ' is marked before the first Rows.Add below moves
                                                            ' nIDLctNcr away from it. vFoundsubItem is reset
                                                            ' before each sub-modifier query.
                                                            If vFoundsubItem = True Then
                                                                vFoundsubItem = False
                                                                grdItemsMod2.Rows(nIDLctNcr).Cells(24).Value = 1
                                                                nTimrasp = 113
                                                                If m_gvintPOSOnlineInterfaceInUse = 0 Or m_gvintPOSOnlineInterfaceInUse = 1 Or m_gvintPOSOnlineInterfaceInUse = 2 Then
                                                                    sRefCodeLstOrd = FindItemsCodeId(sIDItmPosC.Trim)
                                                                    grdItemsMod2.Rows(nIDLctNcr).Cells(23).Value = sRefCodeLstOrd.Trim
                                                                Else
                                                                    grdItemsMod2.Rows(nIDLctNcr).Cells(23).Value = sIDItmPosC.Trim
                                                                End If
                                                                nTimrasp = 114
                                                            End If
                                                            Dim newDataGridViewRow2 As New DataGridViewRow()

                                                            newDataGridViewRow2.CreateCells(grdItemsMod2)

                                                            nTimrasp = 115
                                                            newDataGridViewRow2.Cells(16).Value = "2"

                                                            newDataGridViewRow2.Cells(26).Value = 1
                                                            nTimrasp = 116
                                                            If Not String.IsNullOrEmpty(OleDBReaderex5.Item("MODGRPID").ToString) And OleDBReaderex5.Item("MODGRPID").ToString.Trim <> "" Then
                                                                pGrpLstMod = InStr(OleDBReaderex5.Item("MODGRPID").ToString.Trim, "-", vbTextCompare)
                                                                If pGrpLstMod > 0 Then
                                                                    sModGroupId = Microsoft.VisualBasic.Left$(OleDBReaderex5.Item("MODGRPID").ToString.Trim, pGrpLstMod - 1)
                                                                Else
                                                                    sModGroupId = OleDBReaderex5.Item("MODGRPID").ToString.Trim
                                                                End If
                                                                If m_gvintPOSOnlineInterfaceInUse = 1 Then
                                                                    Try
                                                                        nLevelModifier = CInt(sModGroupId)
                                                                    Catch ex As Exception
                                                                        nLevelModifier = 0
                                                                    End Try
                                                                    sModGroupIDSold = FindModifierUseMinMaxSold(nLevelModifier, sItemFoundModfySize.Trim, eoOrderId.Trim)
                                                                Else
                                                                    sModGroupIDSold = sModGroupId
                                                                End If
                                                                newDataGridViewRow2.Cells(19).Value = sModGroupIDSold.Trim
                                                            Else
                                                                newDataGridViewRow2.Cells(19).Value = ""
                                                            End If
                                                            nTimrasp = 117
                                                            If Not String.IsNullOrEmpty(OleDBReaderex5.Item("ITEMID").ToString) Then
                                                                If m_gvintPOSOnlineInterfaceInUse = 0 Or m_gvintPOSOnlineInterfaceInUse = 1 Or m_gvintPOSOnlineInterfaceInUse = 2 Then
                                                                    sRefCodeLstOrd = FindItemsCodeId(OleDBReaderex5.Item("ITEMID").ToString)
                                                                    newDataGridViewRow2.Cells(20).Value = sRefCodeLstOrd
                                                                Else
                                                                    newDataGridViewRow2.Cells(20).Value = OleDBReaderex5.Item("ITEMID")
                                                                End If
                                                            Else
                                                                newDataGridViewRow2.Cells(20).Value = ""
                                                            End If
                                                            nTimrasp = 119
                                                            If Not String.IsNullOrEmpty(OleDBReaderex5.Item("QTY").ToString) Then
                                                                newDataGridViewRow2.Cells(21).Value = OleDBReaderex5.Item("QTY")
                                                            Else
                                                                newDataGridViewRow2.Cells(21).Value = 1
                                                            End If
                                                            nTimrasp = 120
                                                            If Not String.IsNullOrEmpty(OleDBReaderex5.Item("MODCODE").ToString) Then
                                                                newDataGridViewRow2.Cells(18).Value = OleDBReaderex5.Item("MODCODE")
                                                            Else
                                                                newDataGridViewRow2.Cells(18).Value = ""
                                                            End If
                                                            nTimrasp = 121

                                                            ' Here column 6 holds the top-level item code for
                                                            ' every interface. For interfaces 0 to 2 it goes
                                                            ' through FindItemsCodeId first.
                                                            If m_gvintPOSOnlineInterfaceInUse = 0 Or m_gvintPOSOnlineInterfaceInUse = 1 Or m_gvintPOSOnlineInterfaceInUse = 2 Then
                                                                sRefCodeLstOrd = FindItemsCodeId(sItemFoundModfySize.Trim)
                                                                newDataGridViewRow2.Cells(6).Value = sRefCodeLstOrd
                                                            Else
                                                                newDataGridViewRow2.Cells(6).Value = sItemFoundModfySize
                                                            End If

                                                            If Not String.IsNullOrEmpty(OleDBReaderex5.Item("ITEMNUMBR").ToString) Then
                                                                If m_gvintPOSOnlineInterfaceInUse = 0 Or m_gvintPOSOnlineInterfaceInUse = 1 Or m_gvintPOSOnlineInterfaceInUse = 2 Then
                                                                    sRefCodeLstOrd = FindItemsCodeId(OleDBReaderex5.Item("ITEMNUMBR").ToString.Trim)
                                                                    newDataGridViewRow2.Cells(23).Value = sRefCodeLstOrd
                                                                Else
                                                                    newDataGridViewRow2.Cells(23).Value = OleDBReaderex5.Item("ITEMNUMBR")
                                                                End If
                                                            Else
                                                                newDataGridViewRow2.Cells(23).Value = ""
                                                            End If
                                                            nTimrasp = 122
                                                            If Not String.IsNullOrEmpty(OleDBReaderex5.Item("ITEMMODNAME").ToString) Then
                                                                newDataGridViewRow2.Cells(2).Value = Space(10) & OleDBReaderex5.Item("ITEMMODNAME").ToString.Trim
                                                            Else
                                                                newDataGridViewRow2.Cells(2).Value = ""
                                                            End If
                                                            nTimrasp = 123
                                                            If Not String.IsNullOrEmpty(OleDBReaderex5.Item("prc").ToString) Then
                                                                newDataGridViewRow2.Cells(3).Value = OleDBReaderex5.Item("prc")
                                                            Else
                                                                newDataGridViewRow2.Cells(3).Value = 0
                                                            End If
                                                            nTimrasp = 124
                                                            If Not String.IsNullOrEmpty(OleDBReaderex5.Item("Tt").ToString) Then
                                                                newDataGridViewRow2.Cells(4).Value = OleDBReaderex5.Item("Tt")
                                                            Else
                                                                newDataGridViewRow2.Cells(4).Value = 0
                                                            End If
                                                            If Not String.IsNullOrEmpty(OleDBReaderex5.Item("txMto").ToString) Then
                                                                newDataGridViewRow2.Cells(5).Value = OleDBReaderex5.Item("txMto")
                                                            Else
                                                                newDataGridViewRow2.Cells(5).Value = 0
                                                            End If
                                                            If Not String.IsNullOrEmpty(OleDBReaderex5.Item("ModModId").ToString) Then
                                                                newDataGridViewRow2.Cells(28).Value = OleDBReaderex5.Item("ModModId")
                                                            Else
                                                                newDataGridViewRow2.Cells(28).Value = ""
                                                            End If
                                                            If Not String.IsNullOrEmpty(OleDBReaderex5.Item("ItmModId").ToString) Then
                                                                newDataGridViewRow2.Cells(27).Value = OleDBReaderex5.Item("ItmModId")
                                                            Else
                                                                newDataGridViewRow2.Cells(27).Value = ""
                                                            End If
                                                            nIDLctNcr = grdItemsMod2.Rows.Add(newDataGridViewRow2)
                                                            grdItemsMod2.Rows(nIDLctNcr).Cells(22).Value = nIDLctNcr
                                                            newDataGridViewRow2.Dispose()
                                                        Loop

                                                    End If
                                                    OledbConnEvviTix5.Close()
                                                    OleDBReaderex5.Close()
                                                Catch ex As Exception
                                                    ' A failure in the sub-modifier step is dropped
                                                    ' without a message, and the modifier loop moves on
                                                    ' to the next modifier.
                                                    OledbConnEvviTix5.Close()
                                                End Try

                                            End If

                                        Loop
                                    End If

                                    OledbConnEvviTix4.Close()
                                    OleDBReaderex4.Close()
                                Catch ex As Exception

                                    ' An error in the modifier loop ends it for this item line.
                                    ' The item loop then goes on with the next row of the header
                                    ' table.
                                    MsgBox("Error 446001, " & Err.Description & ". Please contact your system manager. " & CStr(nTimrasp))
                                    OledbConnEvviTix4.Close()
                                End Try

                            End If
                        Loop

                    End If

                    OledbConnEvviTix2.Close()
                    OleDBReaderex2.Close()
                Catch ex As Exception

                    ' After this message the notes query and the total recalculation still run.
                    MsgBox("Error 446002, " & Err.Description & ". Please contact your system manager. " & CStr(nTimrasp))
                    OledbConnEvviTix2.Close()
                End Try

            End If
            ' vBndIItem lets only the first row of the notes query add to the address text.
            Dim vBndIItem As Boolean = True
            ' Interfaces 0 and 1 take order notes from the dtSoRtIf20115 data; other interface
            ' values skip this block. On SQL Server only the first row's itemnote is appended. On
            ' Access only the ready time is read from this table.
            If m_gvintPOSOnlineInterfaceInUse = 0 Or m_gvintPOSOnlineInterfaceInUse = 1 Then
                ' This Try has an empty handler, so any failure that escapes the inner handlers of
                ' this block is dropped without a message.
                Try
                    If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
                        nTimrasp = 443
                        If pTypeMultiCpny = 1 Then
                            If m_gvboolEnabledStoreFilterByCompany = True Then
                                sSQLQrySqlSrv2 = "{call spGetSQLTablesQuerydtSoRtIf20115SrcCpny(?,?)}"
                            Else
                                sSQLQrySqlSrv2 = "{call spGetSQLTablesQuerydtSoRtIf20115Src(?)}"
                            End If
                        Else
                            sSQLQrySqlSrv2 = "{call spGetSQLTablesQuerydtSoRtIf20115Src(?)}"
                        End If

                        ' sqlConncnConEvviTix6 serves both notes blocks. Each block opens and
                        ' closes it within its own call, and no CommandTimeout is set, so the ODBC
                        ' default applies.
                        sqlCmdODBCEx2 = New OdbcCommand(sSQLQrySqlSrv2, sqlConncnConEvviTix6)
                        sqlCmdODBCEx2.CommandType = CommandType.StoredProcedure
                        Try
                            ' @SOPNUMBR comes first, and @CpnyID is added only for the two-marker
                            ' procedure.
                            sqlCmdODBCEx2.Parameters.Add("@SOPNUMBR", Odbc.OdbcType.NVarChar, 20).Value = eoOrderId.Trim
                            If pTypeMultiCpny = 1 Then
                                If m_gvboolEnabledStoreFilterByCompany = True Then
                                    sqlCmdODBCEx2.Parameters.Add("@CpnyID", Odbc.OdbcType.Int).Value = pCpnyID
                                End If
                            End If
                        Catch ex As Exception

                        End Try
                        Try

                            sqlConncnConEvviTix6.Open()
                            readerex2ODBC = sqlCmdODBCEx2.ExecuteReader()
                            nTimrasp = 4
                            If readerex2ODBC.HasRows Then
                                nTimrasp = 9
                                ' The reader is read to the end even though only its first row is
                                ' used.
                                Do While readerex2ODBC.Read
                                    If vBndIItem = True Then
                                        vBndIItem = False
                                        If Not String.IsNullOrEmpty(readerex2ODBC.Item("itemnote").ToString) Then
                                            txtCPInfo45LOFOrderAddress.Text = txtCPInfo45LOFOrderAddress.Text.Trim & ControlChars.NewLine & readerex2ODBC.Item("itemnote").ToString.Trim

                                        End If
                                        ' The postal code is appended for interfaces 0 and 1.
                                        If m_gvintPOSOnlineInterfaceInUse = 0 Or m_gvintPOSOnlineInterfaceInUse = 1 Or m_gvintPOSOnlineInterfaceInUse = 2 Then
                                            If Not String.IsNullOrEmpty(readerex2ODBC.Item("POSTALCODE").ToString) Then
                                                txtCPInfo45LOFOrderAddress.Text = txtCPInfo45LOFOrderAddress.Text.Trim & ControlChars.NewLine & readerex2ODBC.Item("POSTALCODE").ToString.Trim

                                            End If
                                        End If

                                    End If
                                Loop

                            End If
                            sqlConncnConEvviTix6.Close()
                        Catch ex As Exception
                            MsgBox("Error 447001, " & Err.Description & ". Please contact your system manager. " & CStr(nTimrasp))
                            sqlConncnConEvviTix6.Close()
                        End Try

                        nTimrasp = 450
                    Else

                        sSQLQrysubDtl = "select * from dtSoRtIf20115 Where SOPNUMBR = ?"

                        Try
                            OledbConnEvviTix6 = New OleDbConnection(gStrConnectionStringDB1)

                        Catch ex As Exception
                            MessageBox.Show("Error 90180,:" & vbNewLine & ex.Message)
                        End Try
                        OleCmdEx6 = New OleDbCommand(sSQLQrysubDtl, OledbConnEvviTix6)
                        OleCmdEx6.CommandType = CommandType.Text
                        OleCmdEx6.Parameters.AddWithValue("@SOPNUMBR", eoOrderId.Trim)

                        Try
                            OledbConnEvviTix6.Open()
                            OleDBReaderex6 = OleCmdEx6.ExecuteReader()
                            nTimrasp = 4
                            If OleDBReaderex6.HasRows Then
                                nTimrasp = 9
                                Do While OleDBReaderex6.Read
                                    ' Every row overwrites the ready time, so the last row read
                                    ' wins. An empty value clears the time computed from the order
                                    ' time.
                                    If Not String.IsNullOrEmpty(OleDBReaderex6.Item("readydatetime").ToString) Then
                                        ' readydatetime is shown as raw text, not reformatted.
                                        txtCPInfo50LOFReadyTime.Text = OleDBReaderex6.Item("readydatetime").ToString.Trim
                                    Else
                                        txtCPInfo50LOFReadyTime.Text = ""
                                    End If
                                Loop
                            End If
                            OledbConnEvviTix6.Close()
                            OleDBReaderex6.Close()
                        Catch ex As Exception
                            MsgBox("Error 448001, " & Err.Description & ". Please contact your system manager. " & CStr(nTimrasp))
                            OledbConnEvviTix6.Close()

                        End Try

                    End If
                Catch ex As Exception

                End Try
            End If
            ' Interfaces 2, 3 and 4 use the dtSoRtPx20215 procedures and table. Only the first
            ' row's itemnote is appended, with no postal code. vBndIItem is reset because the
            ' block above may have cleared it.
            If m_gvintPOSOnlineInterfaceInUse = 2 Or m_gvintPOSOnlineInterfaceInUse = 3 Or m_gvintPOSOnlineInterfaceInUse = 4 Then
                vBndIItem = True
                Try
                    If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
                        nTimrasp = 443
                        If pTypeMultiCpny = 1 Then
                            If m_gvboolEnabledStoreFilterByCompany = True Then
                                sSQLQrySqlSrv2 = "{call spGetSQLTablesQuerydtSoRtPx20215SrcCpny(?,?)}"
                            Else
                                sSQLQrySqlSrv2 = "{call spGetSQLTablesQuerydtSoRtPx20215Src(?)}"
                            End If
                        Else
                            sSQLQrySqlSrv2 = "{call spGetSQLTablesQuerydtSoRtPx20215Src(?)}"
                        End If
                        ' No CommandTimeout is set on this command either, so the ODBC default
                        ' applies here too.
                        sqlCmdODBCEx2 = New OdbcCommand(sSQLQrySqlSrv2, sqlConncnConEvviTix6)
                        sqlCmdODBCEx2.CommandType = CommandType.StoredProcedure
                        Try

                            ' The parameter name's spelling differs from the other notes block,
                            ' but ODBC binds by position, so only its place as the first parameter
                            ' matters.
                            sqlCmdODBCEx2.Parameters.Add("@sopnmbr", Odbc.OdbcType.NVarChar, 20).Value = eoOrderId.Trim
                            ' AndAlso joins the two company tests that appear elsewhere as nested
                            ' Ifs; the outcome is the same.
                            If pTypeMultiCpny = 1 AndAlso m_gvboolEnabledStoreFilterByCompany = True Then
                                sqlCmdODBCEx2.Parameters.Add("@CpnyID", Odbc.OdbcType.Int).Value = pCpnyID
                            End If
                        Catch ex As Exception

                        End Try
                        Try

                            sqlConncnConEvviTix6.Open()
                            readerex2ODBC = sqlCmdODBCEx2.ExecuteReader()
                            nTimrasp = 4
                            If readerex2ODBC.HasRows Then
                                nTimrasp = 9
                                Do While readerex2ODBC.Read
                                    If vBndIItem = True Then
                                        vBndIItem = False
                                        If Not String.IsNullOrEmpty(readerex2ODBC.Item("itemnote").ToString) Then
                                            txtCPInfo45LOFOrderAddress.Text = txtCPInfo45LOFOrderAddress.Text.Trim & ControlChars.NewLine & readerex2ODBC.Item("itemnote").ToString.Trim

                                        End If

                                    End If
                                Loop

                            End If
                            sqlConncnConEvviTix6.Close()
                        Catch ex As Exception
                            MsgBox("Error 447001, " & Err.Description & ". Please contact your system manager. " & CStr(nTimrasp))
                            sqlConncnConEvviTix6.Close()
                        End Try

                        nTimrasp = 450
                    Else

                        sSQLQrysubDtl = "select * from dtSoRtPx20215 Where sopnmbr = ?"

                        Try
                            OledbConnEvviTix6 = New OleDbConnection(gStrConnectionStringDB1)

                        Catch ex As Exception
                            MessageBox.Show("Error 90180,:" & vbNewLine & ex.Message)
                        End Try
                        OleCmdEx6 = New OleDbCommand(sSQLQrysubDtl, OledbConnEvviTix6)
                        OleCmdEx6.CommandType = CommandType.Text
                        OleCmdEx6.Parameters.AddWithValue("@sopnmbr", eoOrderId.Trim)

                        Try
                            OledbConnEvviTix6.Open()
                            OleDBReaderex6 = OleCmdEx6.ExecuteReader()
                            nTimrasp = 4
                            If OleDBReaderex6.HasRows Then
                                nTimrasp = 9
                                Do While OleDBReaderex6.Read
                                    ' As in the dtSoRtIf20115 block, every row overwrites the
                                    ' ready time, and an empty value clears it.
                                    If Not String.IsNullOrEmpty(OleDBReaderex6.Item("readydatetime").ToString) Then
                                        txtCPInfo50LOFReadyTime.Text = OleDBReaderex6.Item("readydatetime").ToString.Trim
                                    Else
                                        txtCPInfo50LOFReadyTime.Text = ""
                                    End If
                                Loop
                            End If
                            OledbConnEvviTix6.Close()
                            OleDBReaderex6.Close()
                        Catch ex As Exception
                            MsgBox("Error 448001, " & Err.Description & ". Please contact your system manager. " & CStr(nTimrasp))
                            OledbConnEvviTix6.Close()

                        End Try

                    End If
                Catch ex As Exception

                End Try

            End If

            ' Totals are recalculated only after every row is in the grid. An error that reaches
            ' the outer handler below skips this step.
            RecalculateGranTotalLastOrder()

        Catch ex As Exception

            ' Reaching this handler means an error escaped every inner handler, for example while
            ' building a command outside its Try. Any later notes step and the total recalculation
            ' are then skipped.
            MsgBox("Error 444001, " & Err.Description & ". Please contact your system manager. " & CStr(nTimrasp))
        End Try
    End Sub
End Class
