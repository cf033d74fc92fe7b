Imports System.Data.Odbc
Imports System.Data.OleDb

Partial Public Class frmCMS
    Inherits Form

    ''' <summary>
    ''' Fills the last-order panel for eoOrderId. It sets header fields, address text, driver
    ''' and duration, then adds one grid row per item, modifier and supplied combo modifier, and
    ''' finally adds notes and ready time from the info tables. pTypeMultiCpny and pCpnyID only
    ''' change which SQL Server procedures run for header, items and modifiers. The Access
    ''' queries and the info queries filter on the order id alone. eoOrderId is trimmed at every
    ''' use.
    ''' </summary>
    Public Sub ShowLastOrderPizza(ByVal eoOrderId As String, ByVal pTypeMultiCpny As Boolean, ByVal pCpnyID As Integer)
        ' vStrCqSlsmn holds the trimmed salesman code taken from the first header row, and it is
        ' the only key passed to FindSalesmanData for the agent name. When slsmid is null it is
        ' set to an empty string, so the lookup then runs with an empty code instead of being
        ' skipped.
        Dim vStrCqSlsmn As String = ""
        Dim vstrItemCode As String = ""
        Dim vSt13 As String = ""
        Dim vStrSqlQuery As String = ""
        Dim vStrStoreAddress As String = ""
        Dim vstrCustOther As String = ""
        Dim vStSqlGetModSel As String = ""
        Dim vlngPosition As Integer = 0
        Dim vstrCqModCode As String = ""
        ' vlngCqDrvId is set from drvrID on every header row, not only the first. It goes back to
        ' 0 when a row has no driver, so a driver id never carries over from one header row to the
        ' next.
        Dim vlngCqDrvId As Long = 0
        Dim vstrCqDvrName As String = ""
        Dim vstrDriverDuration As String = ""
        Dim vstrItemCqId As String = ""
        Dim vstrItmPrntCqId As String = ""
        Dim vStrCqItmDesc As String = ""
        Dim vStSqlGetSuppliedModifier As String = ""
        Dim vstrCqcondd2 As String = ""
        ' -1 is the no-customer value. A present idCstNm replaces it before the name and txid
        ' lookups run, and the header block sets it back to -1 when the column is null.
        Dim vLngCustNameId As Long = -1
        Dim vstrCqNm As String = ""
        Dim vLngDlvrZoneID As Long = 0
        Dim vstrCqAddress As String = ""
        Dim vStSlDtPxInfo As String = ""
        Dim vDeliveryOderType As Integer = 0
        Dim vLngLocationReceiver As Long = 0
        Dim vLngCheckId As Long = 0
        Dim vClassDataControles As New ClassDataControles
        Dim vstrCqAddressCode As String = ""
        Dim vCustNameString As String = ""
        ' Every read of vIntRow comes after a Rows.Add that assigns it, so the starting value of 1
        ' is never used as a row index. After each Add it holds the index of the row just
        ' appended, and the supplied-modifier blocks depend on that.
        Dim vIntRow As Integer = 1
        Dim vLngModId As Integer = 0
        Dim vStrCqItm As String = ""
        Dim vstrCqItemId As String = ""
        Dim vstrModModId As String = ""
        Dim vstrItemModId As String = ""
        Dim vstrCqMdSlItmCode As String = ""
        Dim vstrItemCodeCq As String = ""
        Dim vstrCqNm2 As String = ""
        Dim vstrEmlAdd As String = ""
        Dim vintCqModCodeMinMax As Integer = 0
        Dim vstrModCodeMgr As String = ""
        Dim vstrTxid As String = ""
        ' Receives the pipe-split result of the customer name lookup. Its first three slots are
        ' read by index, so the length of this array decides whether the header block finishes or
        ' throws.
        Dim vArrCustName() As String
        ' Holds the pipe-split address parts. Indexes 0 to 5 are read, each inside its own Try, so
        ' a shorter array only drops the missing parts and does not stop the address from being
        ' built.
        Dim vstrAdrRxCd() As String
        ' Receives the pipe-split result of the others lookup. Only slots 0 to 2 are read, each
        ' guarded by its own Try.
        Dim vArrCustOther() As String
        ' vstartDateTime and vendDateTime take the driver start and end values from the header row
        ' as dates. Only their time of day reaches ElapsedTimeMS, because both are formatted to
        ' HH:mm:ss and parsed again first.
        Dim vstartDateTime As Date
        Dim vendDateTime As Date
        ' Makes the header block run only once, on the first row read. Both the SQL Server branch
        ' and the Access branch clear the flag on their first row, and it is set to True before
        ' either branch starts.
        Dim vFirstInfoChangeOrderId As Boolean

        ' The grid is emptied first because every row below is appended. The address box is
        ' cleared because it is built by appending too. Other header boxes are not cleared
        ' here, so they keep the previous order's values when the query returns no rows.
        grdItemsMod2.Rows.Clear()
        txtCPInfo45LOFOrderAddress.Text = ""
        ' Set before the database branch is chosen, so whichever branch runs treats its first row
        ' as the header row. Only one of the two branches runs per call, so the flag is never
        ' shared between them.
        vFirstInfoChangeOrderId = True
        ' hh:mm is the 12-hour clock with no AM/PM marker.
        lblLabel283CurrentTime.Text = "Current Time: " & Now.ToString("hh:mm")
        ' This outer Try is the last handler. Each database branch and each info block below has
        ' its own catches, so Error 444001 appears only when something outside those inner
        ' handlers throws.
        Try

            ' Value 1 reads SQL Server through ODBC stored procedures. Any other value reads
            ' the Access tables through OleDb text queries.
            If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then

                ' vLngModId marks the step reached and is appended to every error message, so
                ' the number in a message shows where the method stopped. The values are
                ' labels, not counts.
                vLngModId = 443
                ' History mode reads the history procedures. Each multi-company variant takes
                ' @CpnyID as its second argument.
                If chkHistoryOrders.Checked Then
                    ' pTypeMultiCpny decides two things that have to agree: the procedure name and
                    ' whether a second parameter is added further down. A Cpny procedure is called
                    ' with (?,?) and receives @CpnyID. The plain procedure is called with (?) and
                    ' receives only @IdOrd.
                    If pTypeMultiCpny Then
                        vStrSqlQuery = "{call spGetvwdtSoRhRh20199OrderHeaderViewHstryViewr5Cpny(?,?)}"
                    Else
                        vStrSqlQuery = "{call spGetvwdtSoRhRh20199OrderHeaderViewHstryViewr5(?)}"
                    End If
                Else
                    If pTypeMultiCpny Then
                        vStrSqlQuery = "{call spGetSQLTablesQrydtSoRtOh20109Cpny(?,?)}"
                    Else
                        vStrSqlQuery = "{call spGetSQLTablesQrydtSoRtOh20109(?)}"
                    End If

                End If

                ' ODBC binds the ? markers by position, not by name. Parameters must be added
                ' in the order of the call text: order id first, company id second.
                Dim cmdProf As New OdbcCommand(vStrSqlQuery, sqlConnEvviTixOdbcSrc)
                cmdProf.CommandType = CommandType.StoredProcedure

                Try
                    ' The order id is sent trimmed, so " 123 " and "123" ask for the same order.
                    ' The same trimmed value is passed to the item, modifier, supplied-modifier
                    ' and info queries.
                    Dim parameterOrder As OdbcParameter = cmdProf.Parameters.Add("@IdOrd", OdbcType.NVarChar, 20)
                    parameterOrder.Value = eoOrderId.Trim()
                    If pTypeMultiCpny Then
                        ' parameterOrder is reused for the company parameter. Only the local
                        ' reference moves to the new parameter. The order-id parameter added just
                        ' before stays first in the collection, which is the position the first ?
                        ' marker needs.
                        parameterOrder = cmdProf.Parameters.Add("@CpnyID", OdbcType.Int)
                        parameterOrder.Value = pCpnyID
                    End If
                Catch ex As Exception
                    ' A failure here only shows the message. Execution goes on and the command
                    ' still runs with whatever parameters were added.
                    MsgBox("Error 445001, " & Err.Description & ". Please contact your system manager. " & vLngModId)
                End Try

                Try
                    ' The connection has to be closed on entry. Open on an already open
                    ' connection throws, which lands in the handler below and shows no order.
                    ' It is closed again after the header loop.
                    sqlConnEvviTixOdbcSrc.Open()
                    Dim pmyReaderGetOrderFields As OdbcDataReader 'Variable para Ordenes
                    ' ExecuteReader keeps sqlConnEvviTixOdbcSrc busy until the header loop ends.
                    ' That is why the items, modifiers and supplied modifiers below each run on a
                    ' separate connection.
                    pmyReaderGetOrderFields = cmdProf.ExecuteReader()
                    ' Step markers 4 and 9 show whether the reader opened and whether it had rows.
                    ' The same two values are reused in every query block, so a message ending in
                    ' 4 or 9 does not by itself tell which block failed.
                    vLngModId = 4
                    ' With no header rows the loop is skipped and no item query runs. The grid
                    ' stays as empty as the clear at the start left it, and the connection is
                    ' still closed after the If.
                    If pmyReaderGetOrderFields.HasRows Then
                        vLngModId = 9
                        ' Each pass reads one header row. The driver block and the whole item
                        ' query sit inside this loop, so they run once for every header row the
                        ' procedure returns.
                        While pmyReaderGetOrderFields.Read()
                            vLngModId = 11
                            ' Header fields are filled once, from the first row.
                            If vFirstInfoChangeOrderId Then
                                vFirstInfoChangeOrderId = False
                                ' DBNull.ToString returns an empty string, so testing
                                ' IsNullOrEmpty on ToString treats a null column and an empty
                                ' string the same way. Every optional column below is tested with
                                ' this pattern before it is read.
                                If Not String.IsNullOrEmpty(pmyReaderGetOrderFields.Item("IdOrd").ToString()) Then
                                    txtCPInfo46LOFOrderID.Text = pmyReaderGetOrderFields.Item("IdOrd").ToString().Trim()
                                Else
                                    txtCPInfo46LOFOrderID.Text = ""
                                End If
                                If Not String.IsNullOrEmpty(pmyReaderGetOrderFields.Item("OrdrId").ToString()) Then
                                    txtCPInfo47LOFOnlineOrderID.Text = pmyReaderGetOrderFields.Item("OrdrId").ToString().Trim()
                                Else
                                    txtCPInfo47LOFOnlineOrderID.Text = ""
                                End If
                                If Not String.IsNullOrEmpty(pmyReaderGetOrderFields.Item("idDlzn").ToString()) Then
                                    ' The trimmed text is converted to Long implicitly. A
                                    ' non-numeric zone id throws, which ends the read at Error
                                    ' 445105 with no items loaded, as does any failure in this
                                    ' header block.
                                    vLngDlvrZoneID = pmyReaderGetOrderFields.Item("idDlzn").ToString().Trim()
                                    ' The zone text is held until the address is built. It is
                                    ' shown only when the order has an address id.
                                    vstrCqAddress = FindDeliveryZoneByID(vLngDlvrZoneID)
                                Else
                                    ' Reset to 0 and empty, so no zone text from an earlier call
                                    ' reaches the address when idDlzn is null.
                                    vLngDlvrZoneID = 0
                                    vstrCqAddress = ""
                                End If
                                If Not String.IsNullOrEmpty(pmyReaderGetOrderFields.Item("idCstNm").ToString()) Then
                                    ' The trimmed text is converted to Long implicitly. As with
                                    ' the zone id, a non-numeric value throws and ends the header
                                    ' read at Error 445105, before the name fields are filled.
                                    vLngCustNameId = pmyReaderGetOrderFields.Item("idCstNm").ToString().Trim()
                                    vCustNameString = FindCustomerNameInfoFields(vLngCustNameId)
                                    ' FindCustomerNameInfoFields returns pipe-separated
                                    ' fields: name, second name, email. "A|B|C" gives name A,
                                    ' second name B, email C. With fewer than three fields,
                                    ' the index on the next line throws. That ends the header
                                    ' read at Error 445105, and no items are loaded. An empty
                                    ' string splits into a single empty field.
                                    vArrCustName = Split(vCustNameString.Trim(), "|")
                                    vstrCqNm = vArrCustName(0)
                                    vstrCqNm2 = vArrCustName(1) : vstrEmlAdd = vArrCustName(2)
                                    ' Only the first name field goes into the customer box. The
                                    ' second name and the email are kept in vstrCqNm2 and
                                    ' vstrEmlAdd for the address block further down.
                                    txtFPOHCusName.Text = vstrCqNm.Trim()
                                    ' txid comes from a separate lookup keyed by the same customer
                                    ' id. It is shown only when the order has an address id, as
                                    ' one line of the address box.
                                    vstrTxid = FindCustomerNameInfo(vLngCustNameId, "txid")
                                Else
                                    vLngCustNameId = -1
                                    vstrCqNm = ""
                                    txtFPOHCusName.Text = ""
                                    vstrTxid = ""
                                End If
                                ' Cleared before the test, so a null PymtTp also leaves the box
                                ' empty instead of showing the previous order's payment type.
                                txtCPInfo53LOFPaymentType.Text = ""
                                If Not String.IsNullOrEmpty(pmyReaderGetOrderFields.Item("PymtTp").ToString()) Then
                                    ' 0 shows CreditCard and 1 shows C.O.D. Any other value
                                    ' leaves the box empty, as it was cleared just before.
                                    vPeymentType = pmyReaderGetOrderFields.Item("PymtTp").ToString().Trim()
                                    Select Case vPeymentType
                                        Case 0 : txtCPInfo53LOFPaymentType.Text = "CreditCard"
                                        Case 1 : txtCPInfo53LOFPaymentType.Text = "C.O.D"
                                    End Select
                                End If

                                If Not String.IsNullOrEmpty(pmyReaderGetOrderFields.Item("idLcton").ToString()) Then
                                    ' Assigned straight from the column object and converted to
                                    ' Long. The null case is handled by the test above, since
                                    ' DBNull cannot be converted.
                                    vLngLocationReceiver = pmyReaderGetOrderFields.Item("idLcton")
                                Else
                                    vLngLocationReceiver = 0
                                End If
                                ' Without a location, 0 is still passed to both lookups. The
                                ' location code kept here is copied into column 8 of every
                                ' item row.
                                vstrNotifyOrderComplainLocationid = Modgrl.FindCustomerLocationInfo(vLngLocationReceiver, "rxcd")
                                ' A second lookup on the same location id, this time for the name.
                                ' The box text set here is later copied into column 9 of every SQL
                                ' Server item row.
                                txtCPInfo54LOFBranch.Text = Modgrl.FindCustomerLocationInfo(vLngLocationReceiver, "rxnm")

                                ' Order type is read only for current orders. In history mode
                                ' the box keeps its previous text.
                                If Not chkHistoryOrders.Checked Then
                                    If Not String.IsNullOrEmpty(pmyReaderGetOrderFields.Item("idSoTp").ToString()) Then
                                        ' idSoTp is converted to Integer, and
                                        ' FindDeliveryOrderTypeByID turns it into the text shown
                                        ' in the order-type box.
                                        vDeliveryOderType = pmyReaderGetOrderFields.Item("idSoTp")
                                        txtCPInfo56LOFOrderType.Text = FindDeliveryOrderTypeByID(vDeliveryOderType)
                                    Else
                                        txtCPInfo56LOFOrderType.Text = ""
                                    End If
                                End If

                                ' Only the last of these three assignments is in effect
                                ' afterwards, so a failure in the date block below reports marker
                                ' 12.
                                vLngModId = 30
                                vLngModId = 25
                                vLngModId = 12
                                Try
                                Catch ex As Exception

                                End Try

                                ' dt is what decides the order-time box. Without dt the box is
                                ' cleared even if tm has a value, and vstrOrderIdClient is left as
                                ' it was.
                                If Not String.IsNullOrEmpty(pmyReaderGetOrderFields.Item("dt").ToString()) Then
                                    ' vstrOrderIdClient receives the trimmed dt text whenever dt
                                    ' is present. It keeps its earlier value when dt is null.
                                    vstrOrderIdClient = pmyReaderGetOrderFields.Item("dt").ToString().Trim() ' Amarrando Ordenes del cliente con ordenes en el interface
                                    If Not String.IsNullOrEmpty(pmyReaderGetOrderFields.Item("tm").ToString()) Then
                                        Try
                                            ' dt and tm are parsed separately with CDate, which
                                            ' follows the current culture. They are shown as
                                            ' MM/dd/yyyy plus hh:mm:ss. hh is the 12-hour clock
                                            ' with no AM/PM, so 14:05:09 shows as 02:05:09. If
                                            ' either value does not parse, the empty catch
                                            ' leaves the box with its previous text.
                                            txtCPInfo49LOFOrderTime.Text = CDate(pmyReaderGetOrderFields.Item("dt").ToString().Trim()).ToString("MM/dd/yyyy") & " " & CDate(pmyReaderGetOrderFields.Item("tm").ToString().Trim()).ToString("hh:mm:ss") ' OrderDate
                                            vLngModId = 13
                                            vLngModId = 14
                                            vLngModId = 15
                                        Catch exCvtDate As Exception
                                        End Try
                                    Else
                                        ' With a date but no time, the raw dt text is shown
                                        ' without parsing or formatting, so its look depends on
                                        ' how the driver renders the column.
                                        txtCPInfo49LOFOrderTime.Text = pmyReaderGetOrderFields.Item("dt").ToString().Trim()
                                    End If
                                Else
                                    txtCPInfo49LOFOrderTime.Text = ""
                                End If
                                ' With the online interface set to 2, the readytime from the
                                ' info procedure replaces this value at the end.
                                If Not String.IsNullOrEmpty(pmyReaderGetOrderFields.Item("dtRdyTm").ToString()) Then
                                    ' dtRdyTm is shown as raw trimmed column text, without the
                                    ' CDate formatting used for the order time.
                                    txtCPInfo50LOFReadyTime.Text = pmyReaderGetOrderFields.Item("dtRdyTm").ToString().Trim()
                                Else
                                    txtCPInfo50LOFReadyTime.Text = ""
                                End If

                                vLngModId = 18
                                vLngModId = 19

                                If Not String.IsNullOrEmpty(pmyReaderGetOrderFields.Item("slsmid").ToString()) Then 'Codigo del vendedor
                                    vStrCqSlsmn = pmyReaderGetOrderFields.Item("slsmid").ToString().Trim()
                                Else
                                    vStrCqSlsmn = ""
                                End If

                                vLngModId = 20

                                If Not String.IsNullOrEmpty(pmyReaderGetOrderFields.Item("sttus").ToString()) Then
                                    ' The status is shown exactly as stored, trimmed. No lookup
                                    ' maps it to another text.
                                    txtCPInfo51LOFStatus.Text = pmyReaderGetOrderFields.Item("sttus").ToString().Trim()
                                Else
                                    txtCPInfo51LOFStatus.Text = ""
                                End If

                                vLngModId = 21
                                ' The agent name comes from the salesman lookup keyed by
                                ' slsmid, not from the order row.
                                txtCPInfo52LOFAgentName.Text = FindSalesmanData(vStrCqSlsmn.Trim(), "slsmn")
                                vLngModId = 22
                                If Not String.IsNullOrEmpty(pmyReaderGetOrderFields.Item("ID").ToString()) Then
                                    ' vLngCheckId takes the ID column converted to Long. The
                                    ' check-id box below is filled from ph, so this value does not
                                    ' appear in that box.
                                    vLngCheckId = pmyReaderGetOrderFields.Item("ID")
                                Else
                                    vLngCheckId = 0
                                End If
                                vLngModId = 23
                                If Not String.IsNullOrEmpty(pmyReaderGetOrderFields.Item("ph").ToString()) Then
                                    ' This box text becomes the key for FindCustomerOthersInfo
                                    ' inside the address block. Changing what goes into it changes
                                    ' that lookup as well.
                                    txtCPInfo48LOFCheckID.Text = pmyReaderGetOrderFields.Item("ph").ToString().Trim()
                                Else
                                    txtCPInfo48LOFCheckID.Text = ""
                                End If
                                ' Uses the customer name found above. When the order has no
                                ' customer, the label reads ": Order Informations" alone.
                                lblHInfo21LastOrderInf.Text = vstrCqNm.Trim() & ": Order Informations"
                                ' Cleared again just before the address is built, so every append
                                ' below starts from an empty box.
                                txtCPInfo45LOFOrderAddress.Text = ""
                                vLngModId = 28
                                If Not String.IsNullOrEmpty(pmyReaderGetOrderFields.Item("idAddr").ToString()) Then
                                    vstrCqAddressCode = pmyReaderGetOrderFields.Item("idAddr").ToString().Trim()
                                    ' FindCustomerAddressInfo is passed the trimmed address id,
                                    ' and its result is split on pipes below.
                                    vStrStoreAddress = FindCustomerAddressInfo(vstrCqAddressCode.Trim())
                                    ' Address parts are pipe-separated. Parts 0 and 1 share
                                    ' the first line, and parts 2 to 5 each take a line. The
                                    ' delivery zone and txid follow. Each part has its own
                                    ' Try, so a short list drops only the missing parts. Trim
                                    ' before each append removes the line break left by an
                                    ' empty part, so empty parts leave no blank lines.
                                    ' "a|b|c|d" gives "a b", "c", "d", then zone and txid on
                                    ' separate lines.
                                    vstrAdrRxCd = Split(vStrStoreAddress.Trim(), "|")
                                    vLngModId = 31
                                    Try
                                        ' Part 0 is assigned, not appended. Split returns at least
                                        ' one element even for an empty lookup result, so this
                                        ' first assignment does not throw.
                                        txtCPInfo45LOFOrderAddress.Text = vstrAdrRxCd(0)
                                    Catch ex As Exception
                                    End Try
                                    Try
                                        ' Part 1 follows part 0 after a single space on the same
                                        ' line. For "a||c" the first line becomes "a " and the
                                        ' Trim before the next append removes the trailing space,
                                        ' so the result is "a" then "c".
                                        txtCPInfo45LOFOrderAddress.Text = txtCPInfo45LOFOrderAddress.Text.Trim() & " " & vstrAdrRxCd(1)
                                    Catch ex As Exception
                                    End Try
                                    Try
                                        ' Parts 2 to 5 each start a new line. An index past the
                                        ' end of the array throws IndexOutOfRangeException, which
                                        ' the empty catch swallows, so a four-part address just
                                        ' stops after part 3 and the zone and txid still follow.
                                        txtCPInfo45LOFOrderAddress.Text = txtCPInfo45LOFOrderAddress.Text.Trim() & vbCrLf & vstrAdrRxCd(2)
                                    Catch ex As Exception
                                    End Try
                                    Try
                                        txtCPInfo45LOFOrderAddress.Text = txtCPInfo45LOFOrderAddress.Text.Trim() & vbCrLf & vstrAdrRxCd(3)
                                    Catch ex As Exception
                                    End Try
                                    Try
                                        txtCPInfo45LOFOrderAddress.Text = txtCPInfo45LOFOrderAddress.Text.Trim() & vbCrLf & vstrAdrRxCd(4)
                                    Catch ex As Exception
                                    End Try
                                    Try
                                        txtCPInfo45LOFOrderAddress.Text = txtCPInfo45LOFOrderAddress.Text.Trim() & vbCrLf & vstrAdrRxCd(5)
                                    Catch ex As Exception
                                    End Try
                                    Try
                                        ' The zone text found from idDlzn goes on its own line. It
                                        ' is empty when the header row had no zone, and the Trim
                                        ' at the next append then removes the bare line break.
                                        txtCPInfo45LOFOrderAddress.Text = txtCPInfo45LOFOrderAddress.Text.Trim() & vbCrLf & vstrCqAddress.Trim()
                                    Catch ex As Exception
                                    End Try
                                    Try
                                        ' The customer txid comes next. With no customer, vstrTxid
                                        ' is empty, so it adds only a line break that the next
                                        ' Trim removes.
                                        txtCPInfo45LOFOrderAddress.Text = txtCPInfo45LOFOrderAddress.Text.Trim() & vbCrLf & vstrTxid.Trim()
                                    Catch ex As Exception
                                    End Try
                                    Try
                                        ' Address part 3 also fills the approval number. With
                                        ' fewer than four parts, the approval box keeps
                                        ' whatever text it had before.
                                        txtCPInfo55LOFApprovalNo.Text = vstrAdrRxCd(3).Trim()
                                    Catch ex As Exception
                                    End Try
                                    Try
                                        ' The others lookup is keyed by the text in the
                                        ' check-id box, which was filled from ph earlier. That
                                        ' assignment has to stay ahead of this call.
                                        vstrCustOther = FindCustomerOthersInfo(txtCPInfo48LOFCheckID.Text.Trim())
                                        ' An empty others result splits into a single empty field.
                                        ' Field 0 is then an empty string, while fields 1 and 2
                                        ' throw and are skipped by their own catches.
                                        vArrCustOther = Split(vstrCustOther.Trim(), "|")
                                        Try
                                            ' The email from the name lookup wins. Others field
                                            ' 0 is used only when that email is blank.
                                            If vstrEmlAdd.Trim() = "" Then
                                                txtCPInfo45LOFOrderAddress.Text = txtCPInfo45LOFOrderAddress.Text.Trim() & vbCrLf & vArrCustOther(0)
                                            Else
                                                txtCPInfo45LOFOrderAddress.Text = txtCPInfo45LOFOrderAddress.Text.Trim() & vbCrLf & vstrEmlAdd.Trim()
                                            End If
                                        Catch ex As Exception
                                        End Try
                                        Try
                                            ' The second name from the name lookup wins over
                                            ' others field 1. Either one joins the previous line
                                            ' after a space, not a new line.
                                            If vstrCqNm2.Trim() = "" Then
                                                txtCPInfo45LOFOrderAddress.Text = txtCPInfo45LOFOrderAddress.Text.Trim() & " " & vArrCustOther(1)
                                            Else
                                                txtCPInfo45LOFOrderAddress.Text = txtCPInfo45LOFOrderAddress.Text.Trim() & " " & vstrCqNm2.Trim()
                                            End If
                                        Catch ex As Exception
                                        End Try
                                        Try
                                            ' Others field 2 goes on its own line. A missing
                                            ' field is skipped silently.
                                            txtCPInfo45LOFOrderAddress.Text = txtCPInfo45LOFOrderAddress.Text.Trim() & vbCrLf & vArrCustOther(2)
                                        Catch ex As Exception
                                        End Try
                                    Catch ex As Exception
                                    End Try

                                Else
                                    ' Without an address id, the zone, txid and others lines
                                    ' are not shown either.
                                    vstrCqAddressCode = ""
                                    txtCPInfo45LOFOrderAddress.Text = ""
                                End If
                                ' Only 26 remains after these two assignments. If the driver block
                                ' of the first row fails, the message shows 26, because nothing
                                ' sets a new marker until the item section sets 71.
                                vLngModId = 30
                                vLngModId = 26
                            End If
                            ' This driver block and the item query below run for every header
                            ' row the procedure returns. The fields above come from the first
                            ' row only, so with several header rows the last row sets the
                            ' driver.
                            If Not String.IsNullOrEmpty(pmyReaderGetOrderFields.Item("drvrID").ToString()) Then
                                ' drvrID is converted to Long straight from the column object. A
                                ' non-numeric value throws and ends the header loop at Error
                                ' 445105.
                                vlngCqDrvId = pmyReaderGetOrderFields.Item("drvrID")
                                vstrCqDvrName = FindDriverNameInfo(vlngCqDrvId)
                                ' The driver name is replaced on every header row, unlike the
                                ' header fields, which are filled from the first row only.
                                txtDriverName.Text = vstrCqDvrName.Trim()
                                ' Without a start time, the duration box is not touched and
                                ' keeps whatever it showed before.
                                If Not String.IsNullOrEmpty(pmyReaderGetOrderFields.Item("drvrDtIni").ToString()) Then
                                    ' The column object is converted to Date. A value that is not
                                    ' a date throws and ends the header loop at Error 445105,
                                    ' before the duration is shown.
                                    vstartDateTime = pmyReaderGetOrderFields.Item("drvrDtIni")
                                    If Not String.IsNullOrEmpty(pmyReaderGetOrderFields.Item("drvrDtEnd").ToString()) Then
                                        vendDateTime = pmyReaderGetOrderFields.Item("drvrDtEnd")
                                        ' Both ends are reduced to time of day, so the date is
                                        ' dropped. A run from 23:50:00 to 00:10:00 reaches
                                        ' ElapsedTimeMS with the end earlier than the start.
                                        ' HH keeps the afternoon; hh would turn 14:00 into
                                        ' 02:00.
                                        vstrDriverDuration = ElapsedTimeMS(CDate(vstartDateTime.ToString("HH:mm:ss")), CDate(vendDateTime.ToString("HH:mm:ss")))
                                    Else
                                        ' No end time means the driver is still out, so the
                                        ' duration runs up to the current clock time.
                                        vstrDriverDuration = ElapsedTimeMS(CDate(vstartDateTime.ToString("HH:mm:ss")), CDate(Now.ToString("HH:mm:ss")))
                                    End If
                                    ' ElapsedTimeMS's result is shown as returned. Only the time
                                    ' of day of the start and end, or of the start and now,
                                    ' reaches it.
                                    txtDriverDuration.Text = vstrDriverDuration
                                End If
                            Else
                                ' Clears both driver boxes and the id, so a row without a driver
                                ' shows no driver instead of the previous row's or the previous
                                ' order's.
                                vlngCqDrvId = 0
                                txtDriverName.Text = ""
                                txtDriverDuration.Text = ""
                            End If

                            vLngModId = 71
                            ' The item command is built again for each header row with the same
                            ' trimmed order id. Every header row therefore gets the same item set,
                            ' and each set is appended to the grid.
                            Dim StrSqlHstryWkBill As String = ""
                            Dim CmdCqItem As OdbcCommand

                            ' Current and history orders use different item procedures. The
                            ' multi-company variants again take @CpnyID second.
                            If Not chkHistoryOrders.Checked Then
                                If pTypeMultiCpny Then
                                    ' Both item procedures take the order id first. The Cpny
                                    ' variants add the company id second, the same layout as the
                                    ' header query.
                                    StrSqlHstryWkBill = "{call spGetSQLTablesQrydtSoRtrp20108Cpny(?,?)}"
                                Else
                                    StrSqlHstryWkBill = "{call spGetSQLTablesQrydtSoRtrp20108(?)}"
                                End If
                            Else
                                If pTypeMultiCpny Then
                                    StrSqlHstryWkBill = "{call spGetSQLTablesQrydtSoRhRo20198ViewHstryCpny(?,?)}"
                                Else
                                    StrSqlHstryWkBill = "{call spGetSQLTablesQrydtSoRhRo20198ViewHstry(?)}"
                                End If
                            End If

                            ' Items need their own connection. The header reader is still open
                            ' on sqlConnEvviTixOdbcSrc while items are read, and an ADO.NET
                            ' connection with an open data reader cannot run a second command.
                            CmdCqItem = New OdbcCommand(StrSqlHstryWkBill, sqlConncnConEvviTixSubdtl1)
                            CmdCqItem.CommandType = CommandType.StoredProcedure
                            Try
                                ' Same parameter layout as the header command: the trimmed order
                                ' id first, then the company id only for the multi-company
                                ' procedures.
                                Dim parameterPass As OdbcParameter = CmdCqItem.Parameters.Add("@IdOrd", OdbcType.NVarChar, 20)
                                parameterPass.Value = eoOrderId.Trim()
                                If pTypeMultiCpny Then
                                    parameterPass = CmdCqItem.Parameters.Add("@CpnyID", OdbcType.Int)
                                    parameterPass.Value = pCpnyID
                                End If
                            Catch ex As Exception
                                ' This uses the same error number as the header parameter failure.
                                ' The step marker, 71 here, is what tells the two apart.
                                MsgBox("Error 445001, " & Err.Description & ". Please contact your system manager. " & vLngModId)
                            End Try

                            Try
                                ' Opened once per header row and closed before the next one.
                                ' It must be closed on entry for Open to succeed.
                                sqlConncnConEvviTixSubdtl1.Open()
                                Dim myReaderHstryWkCqItem As OdbcDataReader
                                ' The reader holds sqlConncnConEvviTixSubdtl1 for the whole item
                                ' loop, so each item's modifiers are read on sqlConncnConEvviTix4.
                                myReaderHstryWkCqItem = CmdCqItem.ExecuteReader()
                                vLngModId = 72
                                ' With no items nothing is added for this header row. The
                                ' connection is still closed after the If.
                                If myReaderHstryWkCqItem.HasRows Then
                                    vLngModId = 73
                                    ' For each item read, its own Try builds the row and then a
                                    ' modifier query runs. Modifier rows therefore follow directly
                                    ' beneath the item row they belong to.
                                    While myReaderHstryWkCqItem.Read()
                                        vLngModId = 74
                                        Try
                                            If Not String.IsNullOrEmpty(myReaderHstryWkCqItem.Item("Itmcd").ToString()) Then
                                                ' vStrCqItm is still used after this Try ends. The
                                                ' modifier query, the FindModifierUseMinMaxSold
                                                ' calls and column 6 of supplied rows all use it
                                                ' after the item row is added.
                                                vStrCqItm = myReaderHstryWkCqItem.Item("Itmcd").ToString().Trim()
                                            Else
                                                vStrCqItm = ""
                                            End If
                                            vLngModId = 75

                                            ' CreateCells gives the row the grid's column
                                            ' layout, so every cell index used below has to
                                            ' exist in grdItemsMod2. Columns in use: 0 quantity,
                                            ' 2 description, 3 prc, 4 tt, 5 txMto, 6 item code,
                                            ' 7 szeId, 8 and 9 branch code and name, 10 cst, 16
                                            ' row type, 17 long description, 22 the row's own
                                            ' index, 27 ItmModId.
                                            Dim pFourthRowCqItm = New DataGridViewRow()
                                            pFourthRowCqItm.CreateCells(grdItemsMod2)

                                            vLngModId = 76

                                            ' ITMID and prntid are read in their own Try blocks. A
                                            ' result set without either column gives an empty id
                                            ' for it, and the row is still built.
                                            Try
                                                If Not String.IsNullOrEmpty(myReaderHstryWkCqItem.Item("ITMID").ToString()) Then
                                                    vstrItemCqId = myReaderHstryWkCqItem.Item("ITMID").ToString().Trim()
                                                Else
                                                    vstrItemCqId = ""
                                                End If
                                            Catch ex As Exception
                                                vstrItemCqId = ""
                                            End Try
                                            vLngModId = 77
                                            Try
                                                If Not String.IsNullOrEmpty(myReaderHstryWkCqItem.Item("prntid").ToString()) Then
                                                    vstrItmPrntCqId = myReaderHstryWkCqItem.Item("prntid").ToString().Trim()
                                                Else
                                                    vstrItmPrntCqId = ""
                                                End If
                                            Catch ex As Exception
                                                vstrItmPrntCqId = ""
                                            End Try

                                            vLngModId = 78
                                            ' Row type comes from tp only for current orders,
                                            ' with a null tp defaulting to "1". History rows
                                            ' leave cell 16 unset.
                                            If Not chkHistoryOrders.Checked Then
                                                If Not String.IsNullOrEmpty(myReaderHstryWkCqItem.Item("tp").ToString()) Then
                                                    ' tp is stored as trimmed text, and modifier rows
                                                    ' put "2" in the same cell. Cell 16 is how item rows
                                                    ' and modifier rows are told apart.
                                                    pFourthRowCqItm.Cells(16).Value = myReaderHstryWkCqItem.Item("tp").ToString().Trim()
                                                Else
                                                    pFourthRowCqItm.Cells(16).Value = "1"
                                                End If
                                            End If

                                            vLngModId = 79

                                            ' A row whose ITMID equals its prntid is a top-level
                                            ' item and shows its quantity, 1 when qty is null.
                                            ' Any other row is a child: it gets a blank quantity
                                            ' and an indented description. When both ids are
                                            ' empty, including when reading them failed and they
                                            ' were set to empty, the row counts as top-level.
                                            If vstrItemCqId.Trim() = vstrItmPrntCqId.Trim() Then 'Validacion
                                                If Not String.IsNullOrEmpty(myReaderHstryWkCqItem.Item("qty").ToString()) Then
                                                    ' The qty column object is stored as it comes, so
                                                    ' the cell keeps the database type rather than a
                                                    ' string.
                                                    pFourthRowCqItm.Cells(0).Value = myReaderHstryWkCqItem.Item("qty")
                                                Else
                                                    ' A null qty on a top-level item becomes the Integer
                                                    ' 1.
                                                    pFourthRowCqItm.Cells(0).Value = 1
                                                End If
                                            Else
                                                pFourthRowCqItm.Cells(0).Value = ""
                                            End If
                                            vLngModId = 80
                                            If Not String.IsNullOrEmpty(myReaderHstryWkCqItem.Item("szeId").ToString()) Then
                                                ' szeId goes into column 7 as the raw column value,
                                                ' or an empty string when null.
                                                pFourthRowCqItm.Cells(7).Value = myReaderHstryWkCqItem.Item("szeId")
                                            Else
                                                pFourthRowCqItm.Cells(7).Value = ""
                                            End If

                                            vLngModId = 56
                                            vLngModId = 57
                                            If Not String.IsNullOrEmpty(myReaderHstryWkCqItem.Item("Itmcd").ToString()) Then
                                                pFourthRowCqItm.Cells(6).Value = myReaderHstryWkCqItem.Item("Itmcd")
                                                ' The Itmcd object is converted to String
                                                ' implicitly. This untrimmed code is trimmed at each
                                                ' description lookup below.
                                                vstrItemCode = myReaderHstryWkCqItem.Item("Itmcd")
                                            Else
                                                pFourthRowCqItm.Cells(6).Value = ""
                                                vstrItemCode = ""
                                            End If
                                            vLngModId = 58

                                            ' With the online interface the grid shows the long
                                            ' description, otherwise the short one. Column 17
                                            ' always gets the long one.
                                            If m_gvintPOSOnlineInterfaceInUse = 1 Then
                                                ' FindItemsOrderInfo is keyed by the trimmed item
                                                ' code and a field name. Here the field is ItmDs,
                                                ' the same one column 17 gets below, so with the
                                                ' online interface both cells hold the same text.
                                                vStrCqItmDesc = FindItemsOrderInfo(vstrItemCode.Trim(), "ItmDs")
                                            Else
                                                ' Without the online interface the grid shows the
                                                ' short ItmDsSh text, and column 17 still gets the
                                                ' long one.
                                                vStrCqItmDesc = FindItemsOrderInfo(vstrItemCode.Trim(), "ItmDsSh")
                                            End If

                                            If vstrItemCqId.Trim() = vstrItmPrntCqId.Trim() Then 'Validacion
                                                pFourthRowCqItm.Cells(2).Value = vStrCqItmDesc.Trim()
                                            Else
                                                ' Child rows are indented 5 spaces under their
                                                ' parent item.
                                                pFourthRowCqItm.Cells(2).Value = Space(5) & vStrCqItmDesc.Trim()
                                            End If
                                            ' This is a separate lookup even when the one above
                                            ' already fetched ItmDs for the same code.
                                            pFourthRowCqItm.Cells(17).Value = FindItemsOrderInfo(vstrItemCode.Trim(), "ItmDs")
                                            vLngModId = 59
                                            If Not String.IsNullOrEmpty(myReaderHstryWkCqItem.Item("prc").ToString()) Then
                                                ' Price is stored as the raw column value, or 0 when
                                                ' null.
                                                pFourthRowCqItm.Cells(3).Value = myReaderHstryWkCqItem.Item("prc")
                                            Else
                                                pFourthRowCqItm.Cells(3).Value = 0
                                            End If
                                            vLngModId = 60
                                            If Not String.IsNullOrEmpty(myReaderHstryWkCqItem.Item("tt").ToString()) Then
                                                pFourthRowCqItm.Cells(4).Value = myReaderHstryWkCqItem.Item("tt")
                                            Else
                                                ' A null tt is stored as an empty string here, not
                                                ' 0. Modifier and supplied rows store 0 for the same
                                                ' case.
                                                pFourthRowCqItm.Cells(4).Value = ""
                                            End If
                                            vLngModId = 61
                                            If Not String.IsNullOrEmpty(myReaderHstryWkCqItem.Item("txMto").ToString()) Then
                                                pFourthRowCqItm.Cells(5).Value = myReaderHstryWkCqItem.Item("txMto")
                                            Else
                                                ' The txMto tax amount falls back to 0 when null.
                                                pFourthRowCqItm.Cells(5).Value = 0
                                            End If
                                            vLngModId = 60
                                            ' Branch code and name come from the header, so they
                                            ' are the same on every item row.
                                            pFourthRowCqItm.Cells(8).Value = vstrNotifyOrderComplainLocationid
                                            vLngModId = 62
                                            ' Taken from the branch box filled in the header, so
                                            ' in the SQL Server path every item row carries the
                                            ' branch of the first header row.
                                            pFourthRowCqItm.Cells(9).Value = txtCPInfo54LOFBranch.Text.Trim()
                                            vLngModId = 63
                                            If Not String.IsNullOrEmpty(myReaderHstryWkCqItem.Item("cst").ToString()) Then
                                                pFourthRowCqItm.Cells(10).Value = myReaderHstryWkCqItem.Item("cst")
                                            Else
                                                ' The cst cost falls back to 0 when null.
                                                pFourthRowCqItm.Cells(10).Value = 0
                                            End If

                                            If Not String.IsNullOrEmpty(myReaderHstryWkCqItem.Item("ItmModId").ToString()) Then
                                                pFourthRowCqItm.Cells(27).Value = myReaderHstryWkCqItem.Item("ItmModId").ToString().Trim()
                                                ' vstrItemModId is the third key of the modifier
                                                ' query below. It is reset to empty for a null
                                                ' column, so the previous item's id is never reused.
                                                vstrItemModId = myReaderHstryWkCqItem.Item("ItmModId").ToString().Trim()
                                            Else
                                                pFourthRowCqItm.Cells(27).Value = ""
                                                vstrItemModId = ""
                                            End If

                                            ' Rows.Add returns the new row's index, and cell 22
                                            ' stores it on the row itself. The grid is cleared
                                            ' on entry, so the first row stores 0 and the third
                                            ' stores 2.
                                            vIntRow = grdItemsMod2.Rows.Add(pFourthRowCqItm)
                                            grdItemsMod2.Rows(vIntRow).Cells(22).Value = vIntRow
                                            pFourthRowCqItm.Dispose()
                                        Catch ex As Exception
                                            ' A failure on one item row shows this message, and
                                            ' the loop moves on to the next row.
                                            MsgBox("Error 442501, " & Err.Description & ". Please contact your system manager. " & vLngModId)
                                        End Try
                                        ' 64 is set outside the row Try, so it is the marker shown
                                        ' if the modifier command for this item fails.
                                        vLngModId = 64
                                        ' This runs even when building the item row failed,
                                        ' because it sits after the row Try. vStrCqItm then holds
                                        ' the code read for this row, or the previous row's code
                                        ' if Itmcd itself could not be read.
                                        If m_gvintPOSOnlineInterfaceInUse = 1 Then
                                            ' With the online interface the reference code is
                                            ' looked up, falling back to the plain item code
                                            ' when none is found.
                                            vstrCqMdSlItmCode = FindItemsRefCode(vStrCqItm.Trim())
                                            If vstrCqMdSlItmCode.Trim() = "" Then
                                                vstrCqMdSlItmCode = vStrCqItm.Trim()
                                            End If
                                        Else
                                            ' Without the online interface the plain trimmed item
                                            ' code is the @ITEMNUMBR key.
                                            vstrCqMdSlItmCode = vStrCqItm.Trim()
                                        End If

                                        ' Modifiers and supplied combo modifiers of the item are
                                        ' read and added to the grid as in the Access branch below.
                                        If pTypeMultiCpny Then
                                            ' Four markers for the Cpny variant and three
                                            ' otherwise, matching the parameters added below.
                                            vStSqlGetModSel = "{call spGetSQLTablesOrderDetailMod3ParamsCpny(?,?,?,?)}"
                                        Else
                                            vStSqlGetModSel = "{call spGetSQLTablesOrderDetailMod3Params(?,?,?)}"
                                        End If
                                        ' The header and item readers are still open, so modifiers
                                        ' are read on a connection of their own, in the order item,
                                        ' order, ItmModId, then @CpnyID.
                                        Dim CmdGetVwdtSoRtItm As OdbcCommand = New OdbcCommand(vStSqlGetModSel, sqlConncnConEvviTix4)
                                        CmdGetVwdtSoRtItm.CommandType = CommandType.StoredProcedure
                                        ' The command and its parameters are built outside the Try
                                        ' below. A failure here is caught by the item handler,
                                        ' shows Error 445104 and ends this header row's item loop.
                                        ' @ITEMNUMBR and @SOPNUMBR are 20 characters wide and
                                        ' @ItmModId is 10.
                                        CmdGetVwdtSoRtItm.Parameters.Add("@ITEMNUMBR", OdbcType.NVarChar, 20).Value = vstrCqMdSlItmCode.Trim()
                                        CmdGetVwdtSoRtItm.Parameters.Add("@SOPNUMBR", OdbcType.NVarChar, 20).Value = eoOrderId.Trim()
                                        CmdGetVwdtSoRtItm.Parameters.Add("@ItmModId", OdbcType.NVarChar, 10).Value = vstrItemModId.Trim()
                                        If pTypeMultiCpny Then
                                            CmdGetVwdtSoRtItm.Parameters.Add("@CpnyID", OdbcType.Int).Value = pCpnyID
                                        End If
                                        Try
                                            ' Opened and closed once per item row, so it must be
                                            ' closed on entry. A failure in Open or in the reader
                                            ' shows Error 445003, and the item loop moves on to
                                            ' the next item.
                                            sqlConncnConEvviTix4.Open()
                                            Dim myReaderGetVwdtSoRtItm As OdbcDataReader = CmdGetVwdtSoRtItm.ExecuteReader()
                                            vLngModId = 4
                                            ' With no modifiers nothing is added under the item,
                                            ' and the connection is still closed after the If.
                                            If myReaderGetVwdtSoRtItm.HasRows Then
                                                vLngModId = 9
                                                ' Each modifier row is added right after the item
                                                ' row, or after the previous modifier's supplied
                                                ' rows. The grid keeps item, modifier and supplied
                                                ' modifier in the order they are read.
                                                While myReaderGetVwdtSoRtItm.Read()

                                                    ' Built with the grid's column layout, like the item
                                                    ' rows. Any cell not set below stays null, and
                                                    ' column 0, the grid quantity, is left unset on
                                                    ' modifier rows.
                                                    Dim pSeventhRowCQMod = New DataGridViewRow()

                                                    pSeventhRowCQMod.CreateCells(grdItemsMod2)
                                                    vLngModId = 93
                                                    ' Row type 2 marks a modifier row. Item rows carry
                                                    ' tp, or "1", in the same cell.
                                                    pSeventhRowCQMod.Cells(16).Value = "2"

                                                    vLngModId = 193
                                                    ' Cell 26 is 0 on ordinary modifier rows and 1 on
                                                    ' every supplied row. Cell 24 starts at 0 and
                                                    ' becomes 1 only when supplied rows are found for
                                                    ' this modifier.
                                                    pSeventhRowCQMod.Cells(26).Value = 0
                                                    vLngModId = 194
                                                    pSeventhRowCQMod.Cells(24).Value = 0
                                                    vLngModId = 195
                                                    vLngModId = 196

                                                    ' And does not short-circuit, so both tests always
                                                    ' run. ToString never returns Nothing here, so the
                                                    ' second test is the one that counts: it also
                                                    ' rejects a MODGRPID made only of spaces.
                                                    If Not String.IsNullOrEmpty(myReaderGetVwdtSoRtItm.Item("MODGRPID").ToString()) And myReaderGetVwdtSoRtItm.Item("MODGRPID").ToString().Trim() <> "" Then
                                                        vLngModId = 197
                                                        ' InStr returns a 1-based position, or 0 when there
                                                        ' is no dash, hence the minus one before Left.
                                                        vlngPosition = InStr(myReaderGetVwdtSoRtItm.Item("MODGRPID").ToString().Trim(), "-", CompareMethod.Text)
                                                        If vlngPosition > 0 Then
                                                            vstrCqModCode = Microsoft.VisualBasic.Left(myReaderGetVwdtSoRtItm.Item("MODGRPID").ToString().Trim(), vlngPosition - 1)
                                                        Else
                                                            vstrCqModCode = myReaderGetVwdtSoRtItm.Item("MODGRPID").ToString().Trim()
                                                        End If
                                                        If m_gvintPOSOnlineInterfaceInUse = 1 Then
                                                            Try
                                                                ' The string is converted to Integer implicitly. An
                                                                ' empty code, as from "-B", also throws and falls
                                                                ' back to 0.
                                                                vintCqModCodeMinMax = vstrCqModCode
                                                            Catch ex As Exception
                                                                vintCqModCodeMinMax = 0
                                                            End Try
                                                            ' FindModifierUseMinMaxSold gets the numeric group,
                                                            ' the parent item code and the order id. Its trimmed
                                                            ' result, not the group code, goes into column 19.
                                                            vstrModCodeMgr = FindModifierUseMinMaxSold(vintCqModCodeMinMax, vStrCqItm.Trim(), eoOrderId.Trim())
                                                        Else
                                                            ' Without the online interface, column 19 holds the
                                                            ' group code text itself.
                                                            vstrModCodeMgr = vstrCqModCode
                                                        End If

                                                        vLngModId = 198
                                                        pSeventhRowCQMod.Cells(19).Value = vstrModCodeMgr.Trim()
                                                    Else
                                                        vLngModId = 199
                                                        pSeventhRowCQMod.Cells(19).Value = ""
                                                    End If

                                                    vLngModId = 94
                                                    If Not String.IsNullOrEmpty(myReaderGetVwdtSoRtItm.Item("ITEMID").ToString()) Then
                                                        vLngModId = 95
                                                        ' vstrCqItemId decides whether supplied modifiers
                                                        ' are looked up for this row. The else branch resets
                                                        ' it to empty, so a value from an earlier modifier
                                                        ' cannot trigger a lookup.
                                                        vstrCqItemId = myReaderGetVwdtSoRtItm.Item("ITEMID").ToString().Trim()
                                                        vLngModId = 96

                                                        If m_gvintPOSOnlineInterfaceInUse = 1 Then
                                                            vLngModId = 197
                                                            ' With the online interface, the modifier's ITEMID
                                                            ' is mapped through FindItemsCodeId before it is
                                                            ' stored in column 20. vstrCqItemId keeps the raw id
                                                            ' for the supplied query.
                                                            vstrItemCodeCq = FindItemsCodeId(myReaderGetVwdtSoRtItm.Item("ITEMID").ToString().Trim())
                                                            vLngModId = 98
                                                            pSeventhRowCQMod.Cells(20).Value = vstrItemCodeCq.Trim()
                                                        Else
                                                            pSeventhRowCQMod.Cells(20).Value = myReaderGetVwdtSoRtItm.Item("ITEMID")
                                                        End If

                                                    Else
                                                        pSeventhRowCQMod.Cells(20).Value = ""
                                                        vstrCqItemId = ""
                                                    End If
                                                    vLngModId = 100
                                                    If Not String.IsNullOrEmpty(myReaderGetVwdtSoRtItm.Item("QTY").ToString()) Then
                                                        ' QTY goes into column 21, with 1 as the fallback.
                                                        ' The grid quantity in column 0 stays unset for
                                                        ' modifier rows.
                                                        pSeventhRowCQMod.Cells(21).Value = myReaderGetVwdtSoRtItm.Item("QTY")
                                                    Else
                                                        pSeventhRowCQMod.Cells(21).Value = 1
                                                    End If
                                                    vLngModId = 101
                                                    If Not String.IsNullOrEmpty(myReaderGetVwdtSoRtItm.Item("MODCODE").ToString()) Then
                                                        ' MODCODE goes into column 18 as the raw column
                                                        ' value, or an empty string.
                                                        pSeventhRowCQMod.Cells(18).Value = myReaderGetVwdtSoRtItm.Item("MODCODE")
                                                    Else
                                                        pSeventhRowCQMod.Cells(18).Value = ""
                                                    End If
                                                    vLngModId = 102
                                                    If Not String.IsNullOrEmpty(myReaderGetVwdtSoRtItm.Item("ITEMNUMBR").ToString()) Then
                                                        If m_gvintPOSOnlineInterfaceInUse = 1 Then
                                                            ' Trim here is the Visual Basic function, applied
                                                            ' straight to the column object, which converts it
                                                            ' to a string first.
                                                            vstrItemCodeCq = FindItemsCodeId(Trim(myReaderGetVwdtSoRtItm.Item("ITEMNUMBR")))
                                                            pSeventhRowCQMod.Cells(6).Value = vstrItemCodeCq
                                                        Else
                                                            pSeventhRowCQMod.Cells(6).Value = myReaderGetVwdtSoRtItm.Item("ITEMNUMBR")
                                                        End If
                                                    Else
                                                        pSeventhRowCQMod.Cells(6).Value = ""
                                                    End If
                                                    vLngModId = 103
                                                    If Not String.IsNullOrEmpty(myReaderGetVwdtSoRtItm.Item("ITEMMODNAME").ToString()) Then
                                                        ' Ten leading spaces put modifier names deeper than
                                                        ' the five used for child item rows.
                                                        pSeventhRowCQMod.Cells(2).Value = Space(10) & myReaderGetVwdtSoRtItm.Item("ITEMMODNAME").ToString().Trim()
                                                    Else
                                                        pSeventhRowCQMod.Cells(2).Value = ""
                                                    End If
                                                    vLngModId = 104
                                                    If Not String.IsNullOrEmpty(myReaderGetVwdtSoRtItm.Item("prc").ToString()) Then
                                                        pSeventhRowCQMod.Cells(3).Value = myReaderGetVwdtSoRtItm.Item("prc")
                                                    Else
                                                        pSeventhRowCQMod.Cells(3).Value = 0
                                                    End If
                                                    ' Column lookup by name tries an exact match first
                                                    ' and then a case-insensitive one, so "Tt" also
                                                    ' finds a column named tt. On modifier rows a null
                                                    ' value gives 0, not the empty string used on item
                                                    ' rows.
                                                    If Not String.IsNullOrEmpty(myReaderGetVwdtSoRtItm.Item("Tt").ToString()) Then
                                                        pSeventhRowCQMod.Cells(4).Value = myReaderGetVwdtSoRtItm.Item("Tt")
                                                    Else
                                                        pSeventhRowCQMod.Cells(4).Value = 0
                                                    End If

                                                    If Not String.IsNullOrEmpty(myReaderGetVwdtSoRtItm.Item("txMto").ToString()) Then
                                                        pSeventhRowCQMod.Cells(5).Value = myReaderGetVwdtSoRtItm.Item("txMto")
                                                    Else
                                                        pSeventhRowCQMod.Cells(5).Value = 0
                                                    End If

                                                    If Not String.IsNullOrEmpty(myReaderGetVwdtSoRtItm.Item("ModModId").ToString()) Then
                                                        ' The raw ModModId goes into column 28. Its trimmed
                                                        ' text, kept in vstrModModId, is the third key of
                                                        ' the supplied-modifier query.
                                                        pSeventhRowCQMod.Cells(28).Value = myReaderGetVwdtSoRtItm.Item("ModModId")
                                                        vstrModModId = myReaderGetVwdtSoRtItm.Item("ModModId").ToString().Trim()
                                                    Else
                                                        pSeventhRowCQMod.Cells(28).Value = ""
                                                        vstrModModId = ""
                                                    End If

                                                    If Not String.IsNullOrEmpty(myReaderGetVwdtSoRtItm.Item("ItmModId").ToString()) Then
                                                        pSeventhRowCQMod.Cells(27).Value = myReaderGetVwdtSoRtItm.Item("ItmModId")
                                                    Else
                                                        pSeventhRowCQMod.Cells(27).Value = ""
                                                    End If

                                                    ' After this Add, vIntRow is the modifier row's
                                                    ' index. The supplied block uses it to mark this row
                                                    ' before adding any rows of its own.
                                                    vIntRow = grdItemsMod2.Rows.Add(pSeventhRowCQMod)
                                                    grdItemsMod2.Rows(vIntRow).Cells(22).Value = vIntRow
                                                    pSeventhRowCQMod.Dispose()
                                                    ' A modifier is looked up as a combo with supplied
                                                    ' modifiers only when its ITEMID is not empty.
                                                    If vstrCqItemId.Trim() <> "" Then
                                                        If pTypeMultiCpny Then
                                                            vStSqlGetSuppliedModifier = "{call spGetSQLTablesOrderDetailModMod3ParamsCpny(?,?,?,?)}"
                                                        Else
                                                            vStSqlGetSuppliedModifier = "{call spGetSQLTablesOrderDetailModMod3Params(?,?,?)}"
                                                        End If
                                                        ' A third connection, because the modifier reader is
                                                        ' still open while supplied modifiers are read.
                                                        Dim pCmdSlItm As OdbcCommand = New OdbcCommand(vStSqlGetSuppliedModifier, sqlConncnConEvviTix5)
                                                        pCmdSlItm.CommandType = CommandType.StoredProcedure
                                                        ' The supplied query is keyed by the modifier's own
                                                        ' ITEMID, the order id and its ModModId. The widths
                                                        ' here are 100, 100 and 160, wider than in the
                                                        ' modifier query.
                                                        pCmdSlItm.Parameters.Add("@ITEMNUMBR", OdbcType.NVarChar, 100).Value = vstrCqItemId.Trim()
                                                        pCmdSlItm.Parameters.Add("@SOPNUMBR", OdbcType.NVarChar, 100).Value = eoOrderId.Trim()
                                                        pCmdSlItm.Parameters.Add("@ModModId", OdbcType.NVarChar, 160).Value = vstrModModId.Trim()
                                                        If pTypeMultiCpny Then
                                                            pCmdSlItm.Parameters.Add("@CpnyID", OdbcType.Int).Value = pCpnyID
                                                        End If
                                                        Try
                                                            ' Opened once for each modifier row that has an
                                                            ' ITEMID, and closed again before the next modifier
                                                            ' row.
                                                            sqlConncnConEvviTix5.Open()
                                                            Dim mydsrCqSlItm As OdbcDataReader = pCmdSlItm.ExecuteReader()
                                                            vLngModId = 4
                                                            ' Declared inside the Try, so it starts as True for
                                                            ' every modifier row.
                                                            Dim bolFirstSupplierModifier As Boolean = True
                                                            If mydsrCqSlItm.HasRows Then
                                                                vLngModId = 9

                                                                While mydsrCqSlItm.Read()
                                                                    ' Marks the modifier row only once, on the first
                                                                    ' supplied row. At that point vIntRow still points
                                                                    ' at the modifier row, because the first supplied
                                                                    ' row is added further down.
                                                                    If bolFirstSupplierModifier Then
                                                                        bolFirstSupplierModifier = False
                                                                        grdItemsMod2.Rows(vIntRow).Cells(24).Value = 1  'Para que se pueda expandir la fila del modificador
                                                                        vLngModId = 113
                                                                        If m_gvintPOSOnlineInterfaceInUse = 1 Then
                                                                            vstrItemCodeCq = FindItemsCodeId(vstrCqItemId.Trim())

                                                                            grdItemsMod2.Rows(vIntRow).Cells(23).Value = vstrItemCodeCq.Trim()
                                                                        Else
                                                                            grdItemsMod2.Rows(vIntRow).Cells(23).Value = vstrCqItemId.Trim()
                                                                        End If
                                                                        vLngModId = 114
                                                                    End If 'es el primer modificador 08072015

                                                                    Dim pFirstModRowCQMod = New DataGridViewRow()
                                                                    pFirstModRowCQMod.CreateCells(grdItemsMod2)
                                                                    vLngModId = 115
                                                                    pFirstModRowCQMod.Cells(16).Value = "2" 'Esto evita que se duplique el modificador cuando se hace ungroup
                                                                    ' Every supplied row gets 1 in cell 26, not only the
                                                                    ' first one read.
                                                                    pFirstModRowCQMod.Cells(26).Value = 1 'Este campo identifica el primer modificador que se adiciona 20050811
                                                                    vLngModId = 116

                                                                    If Not String.IsNullOrEmpty(mydsrCqSlItm.Item("MODGRPID").ToString()) And mydsrCqSlItm.Item("MODGRPID").ToString().Trim() <> "" Then
                                                                        vlngPosition = InStr(mydsrCqSlItm.Item("MODGRPID").ToString().Trim(), "-", CompareMethod.Text)
                                                                        If vlngPosition > 0 Then
                                                                            vstrCqModCode = Microsoft.VisualBasic.Left(mydsrCqSlItm.Item("MODGRPID").ToString().Trim(), vlngPosition - 1)
                                                                        Else
                                                                            vstrCqModCode = mydsrCqSlItm.Item("MODGRPID").ToString().Trim()
                                                                        End If
                                                                        If m_gvintPOSOnlineInterfaceInUse = 1 Then
                                                                            Try
                                                                                vintCqModCodeMinMax = vstrCqModCode
                                                                            Catch ex As Exception
                                                                                vintCqModCodeMinMax = 0
                                                                            End Try
                                                                            ' The parent item code vStrCqItm is passed, not the
                                                                            ' supplied item's code, so the result depends on the
                                                                            ' item the combo belongs to.
                                                                            vstrModCodeMgr = FindModifierUseMinMaxSold(vintCqModCodeMinMax, vStrCqItm.Trim(), eoOrderId.Trim())
                                                                        Else
                                                                            vstrModCodeMgr = vstrCqModCode
                                                                        End If

                                                                        pFirstModRowCQMod.Cells(19).Value = vstrModCodeMgr.Trim()
                                                                    Else
                                                                        pFirstModRowCQMod.Cells(19).Value = ""
                                                                    End If

                                                                    vLngModId = 117
                                                                    If Not String.IsNullOrEmpty(mydsrCqSlItm.Item("ITEMID").ToString()) Then

                                                                        If m_gvintPOSOnlineInterfaceInUse = 1 Then
                                                                            ' ITEMID is passed to FindItemsCodeId without Trim
                                                                            ' here, unlike on the modifier rows.
                                                                            vstrItemCodeCq = FindItemsCodeId(mydsrCqSlItm.Item("ITEMID").ToString())
                                                                            pFirstModRowCQMod.Cells(20).Value = vstrItemCodeCq
                                                                        Else
                                                                            pFirstModRowCQMod.Cells(20).Value = mydsrCqSlItm.Item("ITEMID")
                                                                        End If
                                                                    Else
                                                                        pFirstModRowCQMod.Cells(20).Value = ""
                                                                    End If

                                                                    vLngModId = 119
                                                                    If Not String.IsNullOrEmpty(mydsrCqSlItm.Item("QTY").ToString()) Then
                                                                        pFirstModRowCQMod.Cells(21).Value = mydsrCqSlItm.Item("QTY")
                                                                    Else
                                                                        pFirstModRowCQMod.Cells(21).Value = 1
                                                                    End If
                                                                    vLngModId = 120
                                                                    If Not String.IsNullOrEmpty(mydsrCqSlItm.Item("MODCODE").ToString()) Then
                                                                        pFirstModRowCQMod.Cells(18).Value = mydsrCqSlItm.Item("MODCODE")
                                                                    Else
                                                                        pFirstModRowCQMod.Cells(18).Value = ""
                                                                    End If
                                                                    vLngModId = 121

                                                                    If m_gvintPOSOnlineInterfaceInUse = 1 Then
                                                                        ' Column 6 of a supplied row holds the parent item
                                                                        ' code, mapped through FindItemsCodeId when the
                                                                        ' online interface is on. The supplied item's own
                                                                        ' number goes to column 23 below.
                                                                        vstrItemCodeCq = FindItemsCodeId(vStrCqItm.Trim()) 'Lo vuelve codigo propio
                                                                        pFirstModRowCQMod.Cells(6).Value = vstrItemCodeCq
                                                                    Else
                                                                        pFirstModRowCQMod.Cells(6).Value = vStrCqItm
                                                                    End If

                                                                    If Not String.IsNullOrEmpty(mydsrCqSlItm.Item("ITEMNUMBR").ToString()) Then
                                                                        If m_gvintPOSOnlineInterfaceInUse = 1 Then
                                                                            vstrItemCodeCq = FindItemsCodeId(mydsrCqSlItm.Item("ITEMNUMBR").ToString().Trim())
                                                                            ' The supplied item's number goes to column 23,
                                                                            ' mapped through FindItemsCodeId when the online
                                                                            ' interface is on.
                                                                            pFirstModRowCQMod.Cells(23).Value = vstrItemCodeCq
                                                                        Else
                                                                            pFirstModRowCQMod.Cells(23).Value = mydsrCqSlItm.Item("ITEMNUMBR")
                                                                        End If
                                                                    Else
                                                                        pFirstModRowCQMod.Cells(23).Value = ""
                                                                    End If
                                                                    vLngModId = 122
                                                                    If Not String.IsNullOrEmpty(mydsrCqSlItm.Item("ITEMMODNAME").ToString()) Then
                                                                        pFirstModRowCQMod.Cells(2).Value = Space(10) & mydsrCqSlItm.Item("ITEMMODNAME").ToString().Trim()
                                                                    Else
                                                                        pFirstModRowCQMod.Cells(2).Value = ""
                                                                    End If
                                                                    vLngModId = 123
                                                                    If Not String.IsNullOrEmpty(mydsrCqSlItm.Item("prc").ToString()) Then
                                                                        pFirstModRowCQMod.Cells(3).Value = mydsrCqSlItm.Item("prc")
                                                                    Else
                                                                        pFirstModRowCQMod.Cells(3).Value = 0
                                                                    End If
                                                                    vLngModId = 124
                                                                    If Not String.IsNullOrEmpty(mydsrCqSlItm.Item("Tt").ToString()) Then
                                                                        pFirstModRowCQMod.Cells(4).Value = mydsrCqSlItm.Item("Tt")
                                                                    Else
                                                                        pFirstModRowCQMod.Cells(4).Value = 0
                                                                    End If

                                                                    If Not String.IsNullOrEmpty(mydsrCqSlItm.Item("txMto").ToString()) Then
                                                                        pFirstModRowCQMod.Cells(5).Value = mydsrCqSlItm.Item("txMto")
                                                                    Else
                                                                        pFirstModRowCQMod.Cells(5).Value = 0
                                                                    End If
                                                                    If Not String.IsNullOrEmpty(mydsrCqSlItm.Item("ModModId").ToString()) Then
                                                                        pFirstModRowCQMod.Cells(28).Value = mydsrCqSlItm.Item("ModModId")
                                                                    Else
                                                                        pFirstModRowCQMod.Cells(28).Value = ""
                                                                    End If
                                                                    If Not String.IsNullOrEmpty(mydsrCqSlItm.Item("ItmModId").ToString()) Then
                                                                        pFirstModRowCQMod.Cells(27).Value = mydsrCqSlItm.Item("ItmModId")
                                                                    Else
                                                                        pFirstModRowCQMod.Cells(27).Value = ""
                                                                    End If
                                                                    ' After this Add, vIntRow points at the supplied row
                                                                    ' just added. The next modifier row's Add sets it
                                                                    ' again.
                                                                    vIntRow = grdItemsMod2.Rows.Add(pFirstModRowCQMod)
                                                                    grdItemsMod2.Rows(vIntRow).Cells(22).Value = vIntRow
                                                                    pFirstModRowCQMod.Dispose()
                                                                End While

                                                            End If
                                                            ' Closed on success and in the catch, so the next
                                                            ' modifier row can open it again. Failures in this
                                                            ' lookup show no message.
                                                            sqlConncnConEvviTix5.Close()
                                                        Catch ex As Exception
                                                            sqlConncnConEvviTix5.Close()
                                                        End Try

                                                    End If 'Este es el cierre del if que busca si tiene modificadores suplidos 08072015

                                                End While
                                            End If
                                            ' Closed after the last modifier of this item, so the
                                            ' next item row can open it again.
                                            sqlConncnConEvviTix4.Close()
                                        Catch ex As Exception
                                            MsgBox("Error 445003, " & Err.Description & ". Please contact your system manager. " & vLngModId)
                                            sqlConncnConEvviTix4.Close()
                                        End Try

                                    End While
                                End If
                                ' Closed after the last item of this header row, so the next
                                ' header row can open it again.
                                sqlConncnConEvviTixSubdtl1.Close()
                            Catch ex As Exception
                                ' An item query failure shows this message, and the header
                                ' loop then carries on.
                                MsgBox("Error # 445104 " & Err.Description & ". Please contact your system manager. " & vLngModId)
                                sqlConncnConEvviTixSubdtl1.Close()
                            End Try
                        End While
                    End If
                    ' Closed on success and in the catch below, so the next call to this method
                    ' finds it closed and can open it.
                    sqlConnEvviTixOdbcSrc.Close()
                Catch ex As Exception
                    MsgBox("Error 445105, " & Err.Description & ". Please contact your system manager. " & vLngModId)
                    sqlConnEvviTixOdbcSrc.Close()
                End Try
                ' 450 marks that the SQL Server order section has ended, whether or not one of its
                ' handlers fired.
                vLngModId = 450
            Else

                ' Each Access row carries both header and item columns, one row per item. The
                ' header is taken from the first row.
                vSt13 = "select * from dtSoRtOd20108 Where IdOrd =  ?"
                Try
                    ' A new connection object is made on every call. If making it fails, the
                    ' message shows and the command below gets whatever OledbConnEvviTix2 held
                    ' before.
                    OledbConnEvviTix2 = New OleDb.OleDbConnection(gStrConnectionStringDB1)
                Catch myex As Exception
                    MessageBox.Show("Error 90180,:" & vbCrLf & myex.Message)
                End Try
                ' The Access query filters on IdOrd only. The multi-company flag, the company id
                ' and history mode are not used in this branch.
                Dim CmdGetOrd As OleDbCommand = New OleDbCommand(vSt13, OledbConnEvviTix2)
                CmdGetOrd.CommandType = CommandType.Text
                ' OleDb also binds ? by position. The parameter name is not used for matching.
                CmdGetOrd.Parameters.AddWithValue("@IdOrd", eoOrderId.Trim())
                Try
                    ' Opening and every row read happen inside this Try, so any failure up to the
                    ' end of the order rows reports Error 446002.
                    OledbConnEvviTix2.Open()
                    Dim myReaderGetOrd As OleDbDataReader = CmdGetOrd.ExecuteReader()
                    vLngModId = 4
                    If myReaderGetOrd.HasRows Then
                        vLngModId = 9
                        ' Each row is both a possible header and an item. Header fields come from
                        ' the first row, and an item row is added for every row that passes the id
                        ' check further down.
                        While myReaderGetOrd.Read()
                            If vFirstInfoChangeOrderId Then
                                vFirstInfoChangeOrderId = False
                                If Not String.IsNullOrEmpty(myReaderGetOrd.Item("IdOrd").ToString()) Then
                                    txtCPInfo46LOFOrderID.Text = myReaderGetOrd.Item("IdOrd").ToString().Trim()
                                Else
                                    txtCPInfo46LOFOrderID.Text = ""
                                End If
                                If Not String.IsNullOrEmpty(myReaderGetOrd.Item("OrdrId").ToString()) Then
                                    txtCPInfo47LOFOnlineOrderID.Text = myReaderGetOrd.Item("OrdrId").ToString().Trim()
                                Else
                                    txtCPInfo47LOFOnlineOrderID.Text = ""
                                End If
                                If Not String.IsNullOrEmpty(myReaderGetOrd.Item("dt").ToString()) Then
                                    vstrOrderIdClient = myReaderGetOrd.Item("dt").ToString().Trim() ' Amarrando Ordenes del cliente con ordenes en el interface
                                    If Not String.IsNullOrEmpty(myReaderGetOrd.Item("tm").ToString()) Then
                                        ' The order time is shown as the raw dt and tm texts
                                        ' joined by a space, with no reformatting.
                                        txtCPInfo49LOFOrderTime.Text = myReaderGetOrd.Item("dt").ToString().Trim() & " " & myReaderGetOrd.Item("tm").ToString().Trim() ' OrderDate
                                        ' Markers 99, 100 and 101 bracket the parse, the DateAdd
                                        ' and the assignment. Error 446002 with 99 points at the
                                        ' CDate parse, and 100 at the DateAdd.
                                        vLngModId = 99
                                        ' dt and tm are joined and parsed as one value, then
                                        ' the branch ready time in minutes ("n") is added:
                                        ' 14:05 plus 30 gives 14:35. There is no local catch
                                        ' here. A value CDate cannot parse ends the whole
                                        ' order read at Error 446002, and no items are loaded.
                                        Dim vDateTest11 As Date = CDate(myReaderGetOrd.Item("dt").ToString().Trim() & " " & myReaderGetOrd.Item("tm").ToString().Trim())
                                        vLngModId = 100
                                        Dim vNewDateTest11 As Date = DateAdd("n", vdblBranchLocationReadyTime, vDateTest11)
                                        vLngModId = 101
                                        ' The Date is turned into text with the current culture's
                                        ' default format, so the ready time shows both date and
                                        ' time here. The SQL Server path shows raw dtRdyTm text
                                        ' instead.
                                        txtCPInfo50LOFReadyTime.Text = vNewDateTest11
                                    Else
                                        ' With dt but no tm, the ready-time box is not assigned
                                        ' here and keeps its earlier text.
                                        txtCPInfo49LOFOrderTime.Text = myReaderGetOrd.Item("dt").ToString().Trim()
                                    End If
                                Else
                                    ' Without dt, the order-time box is cleared and the ready time
                                    ' is not computed, so the ready-time box keeps its earlier
                                    ' text.
                                    txtCPInfo49LOFOrderTime.Text = ""
                                End If

                                If Not String.IsNullOrEmpty(myReaderGetOrd.Item("sttus").ToString()) Then
                                    txtCPInfo51LOFStatus.Text = myReaderGetOrd.Item("sttus").ToString().Trim()
                                Else
                                    txtCPInfo51LOFStatus.Text = ""
                                End If


                                ' The agent name is read straight from slsmn here, not looked
                                ' up from a salesman code as on SQL Server.
                                If Not String.IsNullOrEmpty(myReaderGetOrd.Item("slsmn").ToString()) Then
                                    txtCPInfo52LOFAgentName.Text = myReaderGetOrd.Item("slsmn").ToString().Trim()
                                Else
                                    txtCPInfo52LOFAgentName.Text = ""
                                End If

                                If Not String.IsNullOrEmpty(myReaderGetOrd.Item("nm").ToString()) Then
                                    ' Unlike the SQL Server path, a null nm clears the whole label
                                    ' instead of leaving ": Order Informations".
                                    lblHInfo21LastOrderInf.Text = myReaderGetOrd.Item("nm").ToString().Trim() & ": Order Informations"
                                Else
                                    lblHInfo21LastOrderInf.Text = ""
                                End If
                                txtCPInfo45LOFOrderAddress.Text = ""
                                If Not String.IsNullOrEmpty(myReaderGetOrd.Item("zpcd").ToString()) Then
                                    ' The Access address is a single line: zpcd, addr, cty and st
                                    ' joined by single spaces. Each join is trimmed, so an empty
                                    ' part adds nothing. With zpcd empty, addr "A", cty "B" and st
                                    ' "C", the box reads "A B C".
                                    txtCPInfo45LOFOrderAddress.Text = myReaderGetOrd.Item("zpcd").ToString().Trim()
                                Else
                                    txtCPInfo45LOFOrderAddress.Text = ""
                                End If
                                If Not String.IsNullOrEmpty(myReaderGetOrd.Item("addr").ToString()) Then
                                    txtCPInfo45LOFOrderAddress.Text = (txtCPInfo45LOFOrderAddress.Text.Trim() & " " & myReaderGetOrd.Item("addr").ToString().Trim()).Trim()
                                Else
                                    txtCPInfo45LOFOrderAddress.Text = txtCPInfo45LOFOrderAddress.Text.Trim()
                                End If
                                If Not String.IsNullOrEmpty(myReaderGetOrd.Item("cty").ToString()) Then
                                    txtCPInfo45LOFOrderAddress.Text = (txtCPInfo45LOFOrderAddress.Text.Trim() & " " & myReaderGetOrd.Item("cty").ToString().Trim()).Trim()
                                Else
                                    txtCPInfo45LOFOrderAddress.Text = txtCPInfo45LOFOrderAddress.Text.Trim()
                                End If
                                If Not String.IsNullOrEmpty(myReaderGetOrd.Item("st").ToString()) Then
                                    txtCPInfo45LOFOrderAddress.Text = (txtCPInfo45LOFOrderAddress.Text.Trim() & " " & myReaderGetOrd.Item("st").ToString().Trim()).Trim()
                                Else
                                    txtCPInfo45LOFOrderAddress.Text = txtCPInfo45LOFOrderAddress.Text.Trim()
                                End If
                                txtCPInfo53LOFPaymentType.Text = ""
                                If Not String.IsNullOrEmpty(myReaderGetOrd.Item("PymtTp").ToString()) Then
                                    vPeymentType = myReaderGetOrd.Item("PymtTp").ToString().Trim()
                                    Select Case vPeymentType
                                        Case 0 : txtCPInfo53LOFPaymentType.Text = "CreditCard"
                                        Case 1 : txtCPInfo53LOFPaymentType.Text = "C.O.D"
                                    End Select
                                End If

                                ' The approval number comes from CrdOrdCfrmNo here, not from
                                ' address part 3 as on SQL Server.
                                If Not String.IsNullOrEmpty(myReaderGetOrd.Item("CrdOrdCfrmNo").ToString()) Then
                                    txtCPInfo55LOFApprovalNo.Text = myReaderGetOrd.Item("CrdOrdCfrmNo").ToString().Trim()
                                Else
                                    txtCPInfo55LOFApprovalNo.Text = ""
                                End If

                                If Not String.IsNullOrEmpty(myReaderGetOrd.Item("rxcd").ToString()) Then
                                    ' The branch code kept here serves only the header. Access
                                    ' item rows read RxCd and RxNm from their own row.
                                    vstrNotifyOrderComplainLocationid = myReaderGetOrd.Item("rxcd").ToString().Trim()
                                Else
                                    vstrNotifyOrderComplainLocationid = ""
                                End If
                                If Not String.IsNullOrEmpty(myReaderGetOrd.Item("rxnm").ToString()) Then
                                    txtCPInfo54LOFBranch.Text = myReaderGetOrd.Item("rxnm").ToString().Trim()
                                Else
                                    txtCPInfo54LOFBranch.Text = ""
                                End If

                                If Not String.IsNullOrEmpty(myReaderGetOrd.Item("SoTp").ToString()) Then
                                    ' SoTp is shown as stored, with no lookup. Unlike the SQL
                                    ' Server path, it is filled in history mode as well.
                                    txtCPInfo56LOFOrderType.Text = myReaderGetOrd.Item("SoTp").ToString().Trim()
                                Else
                                    txtCPInfo56LOFOrderType.Text = ""
                                End If

                            End If

                            ' The header above comes from the first row, whatever its idOrd.
                            ' Item rows are added only for rows whose trimmed idOrd equals the
                            ' requested order id.
                            If myReaderGetOrd.Item("idOrd").ToString().Trim() = eoOrderId.Trim() Then

                                If Not String.IsNullOrEmpty(myReaderGetOrd.Item("Itmcd").ToString()) Then
                                    ' vStrCqItm is still used after the row is added: it keys the
                                    ' modifier query and fills column 6 of supplied rows. The
                                    ' query already filtered on the order id, and the check above
                                    ' compares trimmed text, so padding in idOrd does not keep a
                                    ' row out.
                                    vStrCqItm = myReaderGetOrd.Item("Itmcd").ToString().Trim()
                                Else
                                    vStrCqItm = ""
                                End If

                                Dim pFourthRowCqItm = New DataGridViewRow()
                                pFourthRowCqItm.CreateCells(grdItemsMod2)

                                vLngModId = 54

                                ' Access item rows always show a quantity and an unindented
                                ' description. There is no parent check as on SQL Server.
                                If Not String.IsNullOrEmpty(myReaderGetOrd.Item("tp").ToString()) Then
                                    pFourthRowCqItm.Cells(16).Value = myReaderGetOrd.Item("tp").ToString().Trim()
                                Else
                                    pFourthRowCqItm.Cells(16).Value = "1"
                                End If

                                If Not String.IsNullOrEmpty(myReaderGetOrd.Item("qty").ToString()) Then
                                    ' The qty column object is stored as it comes, or 1 when null.
                                    pFourthRowCqItm.Cells(0).Value = myReaderGetOrd.Item("qty")
                                Else
                                    pFourthRowCqItm.Cells(0).Value = 1
                                End If

                                vLngModId = 55
                                If Not String.IsNullOrEmpty(myReaderGetOrd.Item("szeId").ToString()) Then
                                    pFourthRowCqItm.Cells(7).Value = myReaderGetOrd.Item("szeId")
                                Else
                                    pFourthRowCqItm.Cells(7).Value = ""
                                End If
                                vLngModId = 56
                                ' Only the Access path fills the size text in column 1.
                                If Not String.IsNullOrEmpty(myReaderGetOrd.Item("sze").ToString()) Then
                                    ' sze goes to column 1 as the raw column value, or an empty
                                    ' string.
                                    pFourthRowCqItm.Cells(1).Value = myReaderGetOrd.Item("sze")
                                Else
                                    pFourthRowCqItm.Cells(1).Value = ""
                                End If

                                vLngModId = 57
                                If Not String.IsNullOrEmpty(myReaderGetOrd.Item("Itmcd").ToString()) Then
                                    pFourthRowCqItm.Cells(6).Value = myReaderGetOrd.Item("Itmcd")
                                Else
                                    pFourthRowCqItm.Cells(6).Value = ""
                                End If

                                vLngModId = 58
                                If Not String.IsNullOrEmpty(myReaderGetOrd.Item("ItmDsSh").ToString()) Then
                                    ' Descriptions come straight from the row's ItmDsSh and ItmDs
                                    ' columns. There is no FindItemsOrderInfo lookup, and the
                                    ' online interface setting has no effect on them here.
                                    pFourthRowCqItm.Cells(2).Value = myReaderGetOrd.Item("ItmDsSh")
                                Else
                                    pFourthRowCqItm.Cells(2).Value = ""
                                End If
                                If Not String.IsNullOrEmpty(myReaderGetOrd.Item("ItmDs").ToString()) Then
                                    pFourthRowCqItm.Cells(17).Value = myReaderGetOrd.Item("ItmDs")
                                Else
                                    pFourthRowCqItm.Cells(17).Value = ""
                                End If

                                vLngModId = 59
                                If Not String.IsNullOrEmpty(myReaderGetOrd.Item("prc").ToString()) Then
                                    pFourthRowCqItm.Cells(3).Value = myReaderGetOrd.Item("prc")
                                Else
                                    pFourthRowCqItm.Cells(3).Value = 0
                                End If
                                vLngModId = 60
                                If Not String.IsNullOrEmpty(myReaderGetOrd.Item("tt").ToString()) Then
                                    pFourthRowCqItm.Cells(4).Value = myReaderGetOrd.Item("tt")
                                Else
                                    ' As on SQL Server item rows, a null tt is stored as an empty
                                    ' string, not 0.
                                    pFourthRowCqItm.Cells(4).Value = ""
                                End If
                                vLngModId = 61
                                If Not String.IsNullOrEmpty(myReaderGetOrd.Item("txMto").ToString()) Then
                                    pFourthRowCqItm.Cells(5).Value = myReaderGetOrd.Item("txMto")
                                Else
                                    pFourthRowCqItm.Cells(5).Value = 0
                                End If
                                vLngModId = 60
                                If Not String.IsNullOrEmpty(myReaderGetOrd.Item("RxCd").ToString()) Then
                                    ' Branch code and name are read from each row, so Access item
                                    ' rows can show a branch different from the header's.
                                    pFourthRowCqItm.Cells(8).Value = myReaderGetOrd.Item("RxCd").ToString().Trim()
                                Else
                                    pFourthRowCqItm.Cells(8).Value = ""
                                End If

                                vLngModId = 62
                                If Not String.IsNullOrEmpty(myReaderGetOrd.Item("RxNm").ToString()) Then
                                    pFourthRowCqItm.Cells(9).Value = myReaderGetOrd.Item("RxNm").ToString().Trim()
                                Else
                                    pFourthRowCqItm.Cells(9).Value = ""
                                End If

                                vLngModId = 63
                                If Not String.IsNullOrEmpty(myReaderGetOrd.Item("cst").ToString()) Then
                                    pFourthRowCqItm.Cells(10).Value = myReaderGetOrd.Item("cst")
                                Else
                                    pFourthRowCqItm.Cells(10).Value = 0
                                End If

                                If Not String.IsNullOrEmpty(myReaderGetOrd.Item("ItmModId").ToString()) Then
                                    pFourthRowCqItm.Cells(27).Value = myReaderGetOrd.Item("ItmModId").ToString().Trim()
                                    ' vstrItemModId keys the modifier query below. It is reset to
                                    ' empty for a null column, so the previous item's id is not
                                    ' reused.
                                    vstrItemModId = myReaderGetOrd.Item("ItmModId").ToString().Trim()
                                Else
                                    pFourthRowCqItm.Cells(27).Value = ""
                                    vstrItemModId = ""
                                End If

                                vIntRow = grdItemsMod2.Rows.Add(pFourthRowCqItm)
                                grdItemsMod2.Rows(vIntRow).Cells(22).Value = vIntRow
                                pFourthRowCqItm.Dispose()

                                vLngModId = 64
                                ' With the online interface the code is mapped through
                                ' FindItemsRefCode. Unlike the SQL Server path, an empty
                                ' result is not replaced by the plain item code.
                                If m_gvintPOSOnlineInterfaceInUse = 1 Then
                                    vstrCqMdSlItmCode = FindItemsRefCode(vStrCqItm.Trim())
                                Else
                                    ' Stored untrimmed here. The parameter below trims it before
                                    ' the query runs.
                                    vstrCqMdSlItmCode = vStrCqItm
                                End If

                                ' Modifiers are matched by item code, order number and
                                ' ItmModId. Two lines of the same item on one order therefore
                                ' each get only the modifiers tied to their own ItmModId.
                                vStSqlGetModSel = "SELECT * FROM dtSoRtMd20116 WHERE ITEMNUMBR = ? AND SOPNUMBR = ? and ItmModId = ?"
                                Try
                                    ' The order reader is still open on OledbConnEvviTix2, so
                                    ' the modifier query needs a connection of its own. OleDb
                                    ' allows only one open reader per connection.
                                    OledbConnEvviTix4 = New OleDb.OleDbConnection(gStrConnectionStringDB1)
                                Catch myex As Exception
                                    MessageBox.Show("Error 90180,:" & vbCrLf & myex.Message)
                                End Try
                                ' If the connection could not be made above, the command gets the
                                ' earlier value of OledbConnEvviTix4.
                                Dim CmdGetVwdtSoRtItm As OleDbCommand = New OleDbCommand(vStSqlGetModSel, OledbConnEvviTix4)
                                CmdGetVwdtSoRtItm.CommandType = CommandType.Text
                                ' OleDb binds the ? markers by position, not by name, so these
                                ' must be added in the order item, order, ItmModId.
                                CmdGetVwdtSoRtItm.Parameters.AddWithValue("@ITEMNUMBR", vstrCqMdSlItmCode.Trim())
                                CmdGetVwdtSoRtItm.Parameters.AddWithValue("@SOPNUMBR", eoOrderId.Trim())
                                CmdGetVwdtSoRtItm.Parameters.AddWithValue("@ItmModId", vstrItemModId.Trim())
                                Try
                                    ' Opened for each matching order row and closed after its
                                    ' modifiers. A failure shows Error 446001, and the order loop
                                    ' goes on to the next row.
                                    OledbConnEvviTix4.Open()
                                    Dim myReaderGetVwdtSoRtItm As OleDbDataReader = CmdGetVwdtSoRtItm.ExecuteReader()
                                    vLngModId = 4
                                    If myReaderGetVwdtSoRtItm.HasRows Then
                                        vLngModId = 9
                                        ' Each modifier row is followed straight away by its
                                        ' supplied rows, before the next modifier is read.
                                        While myReaderGetVwdtSoRtItm.Read()


                                            Dim pSeventhRowCQMod = New DataGridViewRow()

                                            pSeventhRowCQMod.CreateCells(grdItemsMod2)
                                            vLngModId = 93
                                            ' Modifier rows are type "2". Cells 24 and 26 start
                                            ' at 0, and cell 24 becomes 1 only when a supplied
                                            ' modifier is found for this row.
                                            pSeventhRowCQMod.Cells(16).Value = "2"

                                            vLngModId = 193
                                            pSeventhRowCQMod.Cells(26).Value = 0
                                            vLngModId = 194
                                            pSeventhRowCQMod.Cells(24).Value = 0
                                            vLngModId = 195
                                            vLngModId = 196

                                            If Not String.IsNullOrEmpty(myReaderGetVwdtSoRtItm.Item("MODGRPID").ToString()) And myReaderGetVwdtSoRtItm.Item("MODGRPID").ToString().Trim() <> "" Then
                                                vLngModId = 197
                                                ' The group code is the text before the first "-".
                                                ' "12-B" gives "12", "12" stays "12", and "-B" gives
                                                ' an empty code.
                                                vlngPosition = InStr(myReaderGetVwdtSoRtItm.Item("MODGRPID").ToString().Trim(), "-", CompareMethod.Text)
                                                If vlngPosition > 0 Then
                                                    vstrCqModCode = Microsoft.VisualBasic.Left(myReaderGetVwdtSoRtItm.Item("MODGRPID").ToString().Trim(), vlngPosition - 1)
                                                Else
                                                    vstrCqModCode = myReaderGetVwdtSoRtItm.Item("MODGRPID").ToString().Trim()
                                                End If
                                                If m_gvintPOSOnlineInterfaceInUse = 1 Then
                                                    ' The group code is converted to Integer implicitly.
                                                    ' A non-numeric code such as "AB" falls back to 0
                                                    ' before FindModifierUseMinMaxSold is called.
                                                    Try
                                                        vintCqModCodeMinMax = vstrCqModCode
                                                    Catch ex As Exception
                                                        vintCqModCodeMinMax = 0
                                                    End Try
                                                    ' The second argument is the parent item's code and
                                                    ' the third is the order id. The trimmed result, not
                                                    ' the group code, fills column 19.
                                                    vstrModCodeMgr = FindModifierUseMinMaxSold(vintCqModCodeMinMax, vStrCqItm.Trim(), eoOrderId.Trim())
                                                Else
                                                    vstrModCodeMgr = vstrCqModCode
                                                End If

                                                vLngModId = 198
                                                pSeventhRowCQMod.Cells(19).Value = vstrModCodeMgr.Trim()
                                            Else
                                                vLngModId = 199
                                                pSeventhRowCQMod.Cells(19).Value = ""
                                            End If


                                            vLngModId = 94
                                            If Not String.IsNullOrEmpty(myReaderGetVwdtSoRtItm.Item("ITEMID").ToString()) Then
                                                vLngModId = 95
                                                ' vstrCqItemId is kept because a non-empty ITEMID is
                                                ' what triggers the supplied-modifier lookup once
                                                ' this row is added. It is reset to empty otherwise,
                                                ' so a previous modifier's id is not reused.
                                                vstrCqItemId = myReaderGetVwdtSoRtItm.Item("ITEMID").ToString().Trim()
                                                vLngModId = 96

                                                If m_gvintPOSOnlineInterfaceInUse = 1 Then
                                                    vLngModId = 197
                                                    ' With the online interface, ITEMID is mapped to the
                                                    ' shown code through FindItemsCodeId. vstrCqItemId
                                                    ' keeps the raw id for the supplied query.
                                                    vstrItemCodeCq = FindItemsCodeId(myReaderGetVwdtSoRtItm.Item("ITEMID").ToString().Trim())
                                                    vLngModId = 98
                                                    pSeventhRowCQMod.Cells(20).Value = vstrItemCodeCq.Trim()
                                                Else
                                                    pSeventhRowCQMod.Cells(20).Value = myReaderGetVwdtSoRtItm.Item("ITEMID")
                                                End If

                                            Else
                                                pSeventhRowCQMod.Cells(20).Value = ""
                                                vstrCqItemId = ""
                                            End If
                                            vLngModId = 100
                                            If Not String.IsNullOrEmpty(myReaderGetVwdtSoRtItm.Item("QTY").ToString()) Then
                                                ' QTY fills column 21, with 1 when null. Column 0
                                                ' stays unset on modifier rows, so they show no grid
                                                ' quantity.
                                                pSeventhRowCQMod.Cells(21).Value = myReaderGetVwdtSoRtItm.Item("QTY")
                                            Else
                                                pSeventhRowCQMod.Cells(21).Value = 1
                                            End If
                                            vLngModId = 101
                                            If Not String.IsNullOrEmpty(myReaderGetVwdtSoRtItm.Item("MODCODE").ToString()) Then
                                                ' MODCODE goes to column 18 as the raw column value,
                                                ' or an empty string.
                                                pSeventhRowCQMod.Cells(18).Value = myReaderGetVwdtSoRtItm.Item("MODCODE")
                                            Else
                                                pSeventhRowCQMod.Cells(18).Value = ""
                                            End If
                                            vLngModId = 102
                                            If Not String.IsNullOrEmpty(myReaderGetVwdtSoRtItm.Item("ITEMNUMBR").ToString()) Then
                                                If m_gvintPOSOnlineInterfaceInUse = 1 Then
                                                    vstrItemCodeCq = FindItemsCodeId(Trim(myReaderGetVwdtSoRtItm.Item("ITEMNUMBR")))
                                                    pSeventhRowCQMod.Cells(6).Value = vstrItemCodeCq
                                                Else
                                                    pSeventhRowCQMod.Cells(6).Value = myReaderGetVwdtSoRtItm.Item("ITEMNUMBR")
                                                End If
                                            Else
                                                pSeventhRowCQMod.Cells(6).Value = ""
                                            End If
                                            vLngModId = 103
                                            If Not String.IsNullOrEmpty(myReaderGetVwdtSoRtItm.Item("ITEMMODNAME").ToString()) Then
                                                ' Modifier names are indented 10 spaces, deeper than
                                                ' the 5 used for child items, so the grid reads
                                                ' item, child, modifier.
                                                pSeventhRowCQMod.Cells(2).Value = Space(10) & myReaderGetVwdtSoRtItm.Item("ITEMMODNAME").ToString().Trim()
                                            Else
                                                pSeventhRowCQMod.Cells(2).Value = ""
                                            End If
                                            vLngModId = 104
                                            If Not String.IsNullOrEmpty(myReaderGetVwdtSoRtItm.Item("prc").ToString()) Then
                                                pSeventhRowCQMod.Cells(3).Value = myReaderGetVwdtSoRtItm.Item("prc")
                                            Else
                                                pSeventhRowCQMod.Cells(3).Value = 0
                                            End If
                                            ' Tt and txMto default to 0 on modifier rows, while
                                            ' Access item rows leave tt empty.
                                            If Not String.IsNullOrEmpty(myReaderGetVwdtSoRtItm.Item("Tt").ToString()) Then
                                                pSeventhRowCQMod.Cells(4).Value = myReaderGetVwdtSoRtItm.Item("Tt")
                                            Else
                                                pSeventhRowCQMod.Cells(4).Value = 0
                                            End If

                                            If Not String.IsNullOrEmpty(myReaderGetVwdtSoRtItm.Item("txMto").ToString()) Then
                                                pSeventhRowCQMod.Cells(5).Value = myReaderGetVwdtSoRtItm.Item("txMto")
                                            Else
                                                pSeventhRowCQMod.Cells(5).Value = 0
                                            End If

                                            If Not String.IsNullOrEmpty(myReaderGetVwdtSoRtItm.Item("ModModId").ToString()) Then
                                                pSeventhRowCQMod.Cells(28).Value = myReaderGetVwdtSoRtItm.Item("ModModId")
                                                ' vstrModModId is the third key of the
                                                ' supplied-modifier query. It is reset to empty when
                                                ' the column is null, for the same reason as the
                                                ' item id.
                                                vstrModModId = myReaderGetVwdtSoRtItm.Item("ModModId").ToString().Trim()
                                            Else
                                                pSeventhRowCQMod.Cells(28).Value = ""
                                                vstrModModId = ""
                                            End If

                                            If Not String.IsNullOrEmpty(myReaderGetVwdtSoRtItm.Item("ItmModId").ToString()) Then
                                                pSeventhRowCQMod.Cells(27).Value = myReaderGetVwdtSoRtItm.Item("ItmModId")
                                            Else
                                                pSeventhRowCQMod.Cells(27).Value = ""
                                            End If

                                            ' vIntRow now points at this modifier row. The
                                            ' supplied-modifier block below relies on that to
                                            ' mark it expandable.
                                            vIntRow = grdItemsMod2.Rows.Add(pSeventhRowCQMod)
                                            grdItemsMod2.Rows(vIntRow).Cells(22).Value = vIntRow
                                            pSeventhRowCQMod.Dispose()
                                            'Buscar si el modificador tiene suplidor por ser un combo 08072015
                                            If vstrCqItemId.Trim() <> "" Then
                                                ' Supplied modifiers come from their own table. They
                                                ' are matched on the modifier's ITEMID, the order id
                                                ' and its ModModId.
                                                vStSqlGetSuppliedModifier = "SELECT * FROM dtSoRtMd20117 WHERE ITEMNUMBR = ? AND SOPNUMBR = ? and ModModId = ?"
                                                Try
                                                    ' This is a third connection, because both the order
                                                    ' reader and the modifier reader are still open
                                                    ' while supplied modifiers are read.
                                                    OledbConnEvviTix5 = New OleDb.OleDbConnection(gStrConnectionStringDB1)
                                                Catch myex As Exception
                                                    MessageBox.Show("Error 90180,:" & vbCrLf & myex.Message)
                                                End Try
                                                Dim pCmdSlItm As OleDbCommand = New OleDbCommand(vStSqlGetSuppliedModifier, OledbConnEvviTix5)
                                                pCmdSlItm.CommandType = CommandType.Text
                                                ' Added in the order of the ? markers: the
                                                ' modifier's item id, the order id, then ModModId.
                                                pCmdSlItm.Parameters.AddWithValue("@ITEMNUMBR", vstrCqItemId.Trim())
                                                pCmdSlItm.Parameters.AddWithValue("@SOPNUMBR", eoOrderId.Trim())
                                                pCmdSlItm.Parameters.AddWithValue("@ModModId", vstrModModId.Trim())
                                                Try
                                                    OledbConnEvviTix5.Open()
                                                    Dim mydsrCqSlItm As OleDbDataReader = pCmdSlItm.ExecuteReader()
                                                    vLngModId = 4
                                                    ' Declared inside the Try, so it starts as True for
                                                    ' every modifier row that reaches this lookup.
                                                    Dim bolFirstSupplierModifier As Boolean = True
                                                    If mydsrCqSlItm.HasRows Then
                                                        vLngModId = 9

                                                        While mydsrCqSlItm.Read()
                                                            ' Only the first supplied row touches the modifier
                                                            ' row. At this point vIntRow still holds the index
                                                            ' the modifier row got when it was added, because
                                                            ' the first supplied row is not added until further
                                                            ' down. After that Add, vIntRow points at the
                                                            ' supplied row, so this block has to stay ahead of
                                                            ' it.
                                                            If bolFirstSupplierModifier Then
                                                                bolFirstSupplierModifier = False
                                                                grdItemsMod2.Rows(vIntRow).Cells(24).Value = 1  'Para que se pueda expandir la fila del modificador
                                                                vLngModId = 113
                                                                If m_gvintPOSOnlineInterfaceInUse = 1 Then
                                                                    vstrItemCodeCq = FindItemsCodeId(vstrCqItemId.Trim())

                                                                    ' Cell 23 of the modifier row gets the combo item
                                                                    ' code. With the online interface it is mapped
                                                                    ' through FindItemsCodeId first.
                                                                    grdItemsMod2.Rows(vIntRow).Cells(23).Value = vstrItemCodeCq.Trim()
                                                                Else
                                                                    grdItemsMod2.Rows(vIntRow).Cells(23).Value = vstrCqItemId.Trim()
                                                                End If
                                                                vLngModId = 114
                                                            End If 'es el primer modificador 08072015

                                                            Dim pFirstModRowCQMod = New DataGridViewRow()
                                                            pFirstModRowCQMod.CreateCells(grdItemsMod2)
                                                            vLngModId = 115
                                                            pFirstModRowCQMod.Cells(16).Value = "2" 'Esto evita que se duplique el modificador cuando se hace ungroup
                                                            ' Every supplied row gets 1 in cell 26, not only the
                                                            ' first one read.
                                                            pFirstModRowCQMod.Cells(26).Value = 1 'Este campo identifica el primer modificador que se adiciona 20050811
                                                            vLngModId = 116

                                                            If Not String.IsNullOrEmpty(mydsrCqSlItm.Item("MODGRPID").ToString()) And mydsrCqSlItm.Item("MODGRPID").ToString().Trim() <> "" Then
                                                                vlngPosition = InStr(mydsrCqSlItm.Item("MODGRPID").ToString().Trim(), "-", CompareMethod.Text)
                                                                If vlngPosition > 0 Then
                                                                    vstrCqModCode = Microsoft.VisualBasic.Left(mydsrCqSlItm.Item("MODGRPID").ToString().Trim(), vlngPosition - 1)
                                                                Else
                                                                    vstrCqModCode = mydsrCqSlItm.Item("MODGRPID").ToString().Trim()
                                                                End If
                                                                If m_gvintPOSOnlineInterfaceInUse = 1 Then
                                                                    ' This is the same group-code parsing and fallback
                                                                    ' to 0 as for ordinary modifier rows.
                                                                    Try
                                                                        vintCqModCodeMinMax = vstrCqModCode
                                                                    Catch ex As Exception
                                                                        vintCqModCodeMinMax = 0
                                                                    End Try
                                                                    vstrModCodeMgr = FindModifierUseMinMaxSold(vintCqModCodeMinMax, vStrCqItm.Trim(), eoOrderId.Trim())
                                                                Else
                                                                    vstrModCodeMgr = vstrCqModCode
                                                                End If

                                                                pFirstModRowCQMod.Cells(19).Value = vstrModCodeMgr.Trim()
                                                            Else
                                                                pFirstModRowCQMod.Cells(19).Value = ""
                                                            End If

                                                            vLngModId = 117
                                                            If Not String.IsNullOrEmpty(mydsrCqSlItm.Item("ITEMID").ToString()) Then

                                                                If m_gvintPOSOnlineInterfaceInUse = 1 Then
                                                                    ' ITEMID is passed to FindItemsCodeId without Trim
                                                                    ' here, unlike on the modifier rows.
                                                                    vstrItemCodeCq = FindItemsCodeId(mydsrCqSlItm.Item("ITEMID").ToString())
                                                                    pFirstModRowCQMod.Cells(20).Value = vstrItemCodeCq
                                                                Else
                                                                    pFirstModRowCQMod.Cells(20).Value = mydsrCqSlItm.Item("ITEMID")
                                                                End If
                                                            Else
                                                                pFirstModRowCQMod.Cells(20).Value = ""
                                                            End If

                                                            vLngModId = 119
                                                            If Not String.IsNullOrEmpty(mydsrCqSlItm.Item("QTY").ToString()) Then
                                                                pFirstModRowCQMod.Cells(21).Value = mydsrCqSlItm.Item("QTY")
                                                            Else
                                                                pFirstModRowCQMod.Cells(21).Value = 1
                                                            End If
                                                            vLngModId = 120
                                                            If Not String.IsNullOrEmpty(mydsrCqSlItm.Item("MODCODE").ToString()) Then
                                                                pFirstModRowCQMod.Cells(18).Value = mydsrCqSlItm.Item("MODCODE")
                                                            Else
                                                                pFirstModRowCQMod.Cells(18).Value = ""
                                                            End If
                                                            vLngModId = 121

                                                            If m_gvintPOSOnlineInterfaceInUse = 1 Then
                                                                ' Column 6 of a supplied row holds the parent item
                                                                ' code, not the supplied item. The supplied item's
                                                                ' own number goes to column 23.
                                                                vstrItemCodeCq = FindItemsCodeId(vStrCqItm.Trim()) 'Lo vuelve codigo propio
                                                                pFirstModRowCQMod.Cells(6).Value = vstrItemCodeCq
                                                            Else
                                                                pFirstModRowCQMod.Cells(6).Value = vStrCqItm
                                                            End If

                                                            ' The supplied item's own number goes to column 23,
                                                            ' mapped through FindItemsCodeId when the online
                                                            ' interface is on.
                                                            If Not String.IsNullOrEmpty(mydsrCqSlItm.Item("ITEMNUMBR").ToString()) Then
                                                                If m_gvintPOSOnlineInterfaceInUse = 1 Then
                                                                    vstrItemCodeCq = FindItemsCodeId(mydsrCqSlItm.Item("ITEMNUMBR").ToString().Trim())
                                                                    pFirstModRowCQMod.Cells(23).Value = vstrItemCodeCq
                                                                Else
                                                                    pFirstModRowCQMod.Cells(23).Value = mydsrCqSlItm.Item("ITEMNUMBR")
                                                                End If
                                                            Else
                                                                pFirstModRowCQMod.Cells(23).Value = ""
                                                            End If
                                                            vLngModId = 122
                                                            If Not String.IsNullOrEmpty(mydsrCqSlItm.Item("ITEMMODNAME").ToString()) Then
                                                                pFirstModRowCQMod.Cells(2).Value = Space(10) & mydsrCqSlItm.Item("ITEMMODNAME").ToString().Trim()
                                                            Else
                                                                pFirstModRowCQMod.Cells(2).Value = ""
                                                            End If
                                                            vLngModId = 123
                                                            If Not String.IsNullOrEmpty(mydsrCqSlItm.Item("prc").ToString()) Then
                                                                pFirstModRowCQMod.Cells(3).Value = mydsrCqSlItm.Item("prc")
                                                            Else
                                                                pFirstModRowCQMod.Cells(3).Value = 0
                                                            End If
                                                            vLngModId = 124
                                                            If Not String.IsNullOrEmpty(mydsrCqSlItm.Item("Tt").ToString()) Then
                                                                pFirstModRowCQMod.Cells(4).Value = mydsrCqSlItm.Item("Tt")
                                                            Else
                                                                pFirstModRowCQMod.Cells(4).Value = 0
                                                            End If

                                                            If Not String.IsNullOrEmpty(mydsrCqSlItm.Item("txMto").ToString()) Then
                                                                pFirstModRowCQMod.Cells(5).Value = mydsrCqSlItm.Item("txMto")
                                                            Else
                                                                pFirstModRowCQMod.Cells(5).Value = 0
                                                            End If
                                                            If Not String.IsNullOrEmpty(mydsrCqSlItm.Item("ModModId").ToString()) Then
                                                                pFirstModRowCQMod.Cells(28).Value = mydsrCqSlItm.Item("ModModId")
                                                            Else
                                                                pFirstModRowCQMod.Cells(28).Value = ""
                                                            End If
                                                            If Not String.IsNullOrEmpty(mydsrCqSlItm.Item("ItmModId").ToString()) Then
                                                                pFirstModRowCQMod.Cells(27).Value = mydsrCqSlItm.Item("ItmModId")
                                                            Else
                                                                pFirstModRowCQMod.Cells(27).Value = ""
                                                            End If
                                                            ' After this Add, vIntRow points at this supplied
                                                            ' row. The next modifier row's Add sets it again.
                                                            vIntRow = grdItemsMod2.Rows.Add(pFirstModRowCQMod)
                                                            grdItemsMod2.Rows(vIntRow).Cells(22).Value = vIntRow
                                                            pFirstModRowCQMod.Dispose()
                                                        End While


                                                    End If
                                                    ' The connection is closed before the reader. If an
                                                    ' exception comes first, only the connection is
                                                    ' closed, in the catch.
                                                    OledbConnEvviTix5.Close()
                                                    mydsrCqSlItm.Close()
                                                Catch ex As Exception
                                                    ' Failures in the supplied-modifier lookup are
                                                    ' silent, and the modifier loop carries on.
                                                    OledbConnEvviTix5.Close()
                                                End Try

                                            End If 'Este es el cierre del if que busca si tiene modificadores suplidos 08072015


                                        End While
                                    End If
                                    ' Closed after this item's last modifier, so the next matching
                                    ' order row can open it again.
                                    OledbConnEvviTix4.Close()
                                    myReaderGetVwdtSoRtItm.Close()
                                Catch ex As Exception
                                    ' A modifier query failure shows this message, and the
                                    ' next order row is still processed.
                                    MsgBox("Error 446001, " & Err.Description & ". Please contact your system manager. " & vLngModId)
                                    OledbConnEvviTix4.Close()
                                End Try


                            End If
                        End While
                    End If
                    ' Closed once all order rows are read. The info queries below use other
                    ' connections.
                    OledbConnEvviTix2.Close()

                    myReaderGetOrd.Close()
                Catch ex As Exception
                    ' Any failure reading the order rows ends here, including the ready-time
                    ' parse. The info queries below still run.
                    MsgBox("Error 446002, " & Err.Description & ". Please contact your system manager. " & vLngModId)
                    OledbConnEvviTix2.Close()
                End Try
            End If

            '****** Manejo de la tabla potencializada de infoChange *******
            Dim vfirstinfochange As Boolean = True
            ' Online interface values 0 and 1 read the infoChange table, and 2 reads the Px
            ' table below. Any other value reads neither, and the ready time stays as set from
            ' the order.
            If m_gvintPOSOnlineInterfaceInUse = 0 Or m_gvintPOSOnlineInterfaceInUse = 1 Then
                Try
                    ' On SQL Server the info procedure runs, and Exit Try below skips the Access
                    ' query. On Access only the text query runs.
                    If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then

                        vLngModId = 443
                        ' The info procedure takes only the order id. Neither the company id nor
                        ' history mode is passed.
                        vstrCqcondd2 = "{call spGetSQLTablesQuerydtSoRtIf20115Src(?)}"
                        ' sqlConncnConEvviTix6 serves both info blocks. The interface value picks
                        ' at most one of them, so it is never opened twice in one call.
                        Dim cmdProf As New OdbcCommand(vstrCqcondd2, sqlConncnConEvviTix6)
                        cmdProf.CommandType = CommandType.StoredProcedure
                        Try
                            ' A failure adding the parameter is swallowed. The command then runs
                            ' without it, and any resulting failure shows up from ExecuteReader as
                            ' Error 447001.
                            Dim parameterOrder As OdbcParameter = cmdProf.Parameters.Add("@SOPNUMBR", OdbcType.NVarChar, 20)
                            parameterOrder.Value = eoOrderId.Trim()
                        Catch ex As Exception
                        End Try
                        Try
                            ' The order connections are closed by now, and this connection is
                            ' separate from all of them anyway.
                            sqlConncnConEvviTix6.Open()
                            Dim myReaderGetOrderFields As OdbcDataReader = cmdProf.ExecuteReader()
                            vLngModId = 4
                            If myReaderGetOrderFields.HasRows Then
                                vLngModId = 9
                                While myReaderGetOrderFields.Read()
                                    ' Notes come from the first info row only.
                                    If vfirstinfochange Then
                                        ' vfirstinfochange is declared just before this block and
                                        ' used only here, to limit the notes to the first info
                                        ' row.
                                        vfirstinfochange = False
                                        If Not String.IsNullOrEmpty(myReaderGetOrderFields.Item("note").ToString()) Then
                                            ' Notes are appended after the address text, each on
                                            ' its own line. Trim first removes a trailing line
                                            ' break, so an empty last address line does not
                                            ' stack with the new one.
                                            txtCPInfo45LOFOrderAddress.Text = txtCPInfo45LOFOrderAddress.Text.Trim() & vbCrLf & myReaderGetOrderFields.Item("note").ToString().Trim()
                                        End If
                                        ' deliverynote and itemnote follow note, each on its own
                                        ' line and always in that order.
                                        If Not String.IsNullOrEmpty(myReaderGetOrderFields.Item("deliverynote").ToString()) Then
                                            txtCPInfo45LOFOrderAddress.Text = txtCPInfo45LOFOrderAddress.Text.Trim() & vbCrLf & myReaderGetOrderFields.Item("deliverynote").ToString().Trim()
                                        End If
                                        If Not String.IsNullOrEmpty(myReaderGetOrderFields.Item("itemnote").ToString()) Then
                                            txtCPInfo45LOFOrderAddress.Text = txtCPInfo45LOFOrderAddress.Text.Trim() & vbCrLf & myReaderGetOrderFields.Item("itemnote").ToString().Trim()
                                        End If
                                        ' The postal code is added only for interface value 1.
                                        If m_gvintPOSOnlineInterfaceInUse = 1 Then
                                            If Not String.IsNullOrEmpty(myReaderGetOrderFields.Item("POSTALCODE").ToString()) Then
                                                txtCPInfo45LOFOrderAddress.Text = txtCPInfo45LOFOrderAddress.Text.Trim() & vbCrLf & myReaderGetOrderFields.Item("POSTALCODE").ToString().Trim()
                                            End If
                                        End If
                                    End If

                                End While
                            End If
                            ' Closed in both paths, so the next call can open it again.
                            sqlConncnConEvviTix6.Close()
                        Catch ex As Exception
                            MsgBox("Error 447001, " & Err.Description & ". Please contact your system manager. " & vLngModId)
                            sqlConncnConEvviTix6.Close()
                        End Try
                        ' 450 marks that the info query ended, whether or not its handler fired.
                        vLngModId = 450
                        ' Exit Try leaves the enclosing Try, so on SQL Server the Access query
                        ' below is skipped and the ready time is not changed here.
                        Exit Try
                    End If
                    ' Access path for interface values 0 and 1. Only readydatetime is read from
                    ' dtSoRtIf20115, and no notes are appended here.
                    vStSlDtPxInfo = "select * from dtSoRtIf20115 Where SOPNUMBR =  ?"
                    Try
                        ' A new connection per call, as for the order query. If making it fails,
                        ' the command below gets the earlier value of OledbConnEvviTix6.
                        OledbConnEvviTix6 = New OleDb.OleDbConnection(gStrConnectionStringDB1)
                    Catch myex As Exception
                        MessageBox.Show("Error 90180,:" & vbCrLf & myex.Message)
                    End Try
                    Dim CmdProfCmp As OleDbCommand = New OleDbCommand(vStSlDtPxInfo, OledbConnEvviTix6)
                    CmdProfCmp.CommandType = CommandType.Text
                    CmdProfCmp.Parameters.AddWithValue("@SOPNUMBR", eoOrderId.Trim())

                    Try
                        ' Any failure opening or reading shows Error 448001, and the ready time
                        ' keeps whatever it held before that point.
                        OledbConnEvviTix6.Open()
                        Dim myReaderVwdtPxInfo As OleDbDataReader = CmdProfCmp.ExecuteReader()
                        vLngModId = 4
                        If myReaderVwdtPxInfo.HasRows Then
                            vLngModId = 9
                            ' Every row overwrites the ready time, so the last row wins. An
                            ' empty value clears the box, including a time computed from the
                            ' order.
                            While myReaderVwdtPxInfo.Read()

                                ' readydatetime is shown as raw trimmed text and replaces any
                                ' ready time set from the order.
                                If Not String.IsNullOrEmpty(myReaderVwdtPxInfo.Item("readydatetime").ToString()) Then
                                    txtCPInfo50LOFReadyTime.Text = myReaderVwdtPxInfo.Item("readydatetime").ToString().Trim()
                                Else
                                    txtCPInfo50LOFReadyTime.Text = ""

                                End If
                            End While
                        End If
                        ' The connection is closed before the reader, as in the other Access
                        ' blocks.
                        OledbConnEvviTix6.Close()
                        myReaderVwdtPxInfo.Close()
                    Catch ex As Exception
                        ' The same error number is used by the Access Px query below. The
                        ' interface value shows which one ran.
                        MsgBox("Error 448001, " & Err.Description & ". Please contact your system manager. " & vLngModId)
                        OledbConnEvviTix6.Close()
                    End Try

                Catch ex As Exception
                End Try
            End If
            ' Unlike the infoChange query, every row here appends its notes, so several rows
            ' add several sets of notes.
            If m_gvintPOSOnlineInterfaceInUse = 2 Then


                ' This Try has an empty catch, so an unexpected failure outside the inner handlers
                ' ends the Px block silently.
                Try
                    If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then

                        vLngModId = 443
                        ' The Px procedure takes only the order id, bound as @sopnmbr.
                        vstrCqcondd2 = "{call spGetSQLTablesQuerydtSoRtPx20215Src(?)}"
                        ' sqlConncnConEvviTix6 is free here because the infoChange block did not
                        ' run for interface value 2.
                        Dim cmdProf As New OdbcCommand(vstrCqcondd2, sqlConncnConEvviTix6)
                        cmdProf.CommandType = CommandType.StoredProcedure
                        Try
                            Dim parameterOrder As OdbcParameter = cmdProf.Parameters.Add("@sopnmbr", OdbcType.NVarChar, 20)
                            parameterOrder.Value = eoOrderId.Trim()
                        Catch ex As Exception
                        End Try
                        Try
                            sqlConncnConEvviTix6.Open()
                            Dim myReaderGetOrderFields As OdbcDataReader = cmdProf.ExecuteReader()
                            vLngModId = 4
                            If myReaderGetOrderFields.HasRows Then
                                vLngModId = 9
                                ' Every Px row appends its three notes and sets the ready time.
                                ' With two rows, the address box gains two sets of notes.
                                While myReaderGetOrderFields.Read()
                                    If Not String.IsNullOrEmpty(myReaderGetOrderFields.Item("note").ToString()) Then
                                        txtCPInfo45LOFOrderAddress.Text = txtCPInfo45LOFOrderAddress.Text.Trim() & vbCrLf & myReaderGetOrderFields.Item("note").ToString().Trim()
                                    End If
                                    ' In this result the delivery note column is dlvrynte, not
                                    ' deliverynote as in the infoChange result.
                                    If Not String.IsNullOrEmpty(myReaderGetOrderFields.Item("dlvrynte").ToString()) Then
                                        txtCPInfo45LOFOrderAddress.Text = txtCPInfo45LOFOrderAddress.Text.Trim() & vbCrLf & myReaderGetOrderFields.Item("dlvrynte").ToString().Trim()
                                    End If
                                    If Not String.IsNullOrEmpty(myReaderGetOrderFields.Item("itemnote").ToString()) Then
                                        txtCPInfo45LOFOrderAddress.Text = txtCPInfo45LOFOrderAddress.Text.Trim() & vbCrLf & myReaderGetOrderFields.Item("itemnote").ToString().Trim()
                                    End If
                                    ' The last row's readytime wins. An empty value clears the
                                    ' box.
                                    If Not String.IsNullOrEmpty(myReaderGetOrderFields.Item("readytime").ToString()) Then
                                        txtCPInfo50LOFReadyTime.Text = myReaderGetOrderFields.Item("readytime").ToString().Trim()
                                    Else
                                        txtCPInfo50LOFReadyTime.Text = ""
                                    End If
                                End While
                            End If
                            sqlConncnConEvviTix6.Close()
                        Catch ex As Exception
                            MsgBox("Error 447001, " & Err.Description & ". Please contact your system manager. " & vLngModId)
                            sqlConncnConEvviTix6.Close()
                        End Try
                        vLngModId = 450
                        ' As above, this skips the Access query when SQL Server was used.
                        Exit Try
                    End If
                    ' Access path for interface value 2. The Px table gives only readydatetime
                    ' here, and no notes are appended.
                    vStSlDtPxInfo = "select * from dtSoRtPx20215 Where sopnmbr =  ?"
                    Try
                        OledbConnEvviTix6 = New OleDb.OleDbConnection(gStrConnectionStringDB1)
                    Catch myex As Exception
                        MessageBox.Show("Error 90180,:" & vbCrLf & myex.Message)
                    End Try
                    Dim CmdProfCmp As OleDbCommand = New OleDbCommand(vStSlDtPxInfo, OledbConnEvviTix6)
                    CmdProfCmp.CommandType = CommandType.Text
                    CmdProfCmp.Parameters.AddWithValue("@sopnmbr", eoOrderId.Trim())

                    Try
                        OledbConnEvviTix6.Open()
                        Dim myReaderVwdtPxInfo As OleDbDataReader = CmdProfCmp.ExecuteReader()
                        vLngModId = 4
                        If myReaderVwdtPxInfo.HasRows Then
                            vLngModId = 9
                            ' Every row overwrites the ready time, so the last row wins. An empty
                            ' value clears the box.
                            While myReaderVwdtPxInfo.Read()

                                If Not String.IsNullOrEmpty(myReaderVwdtPxInfo.Item("readydatetime").ToString()) Then
                                    txtCPInfo50LOFReadyTime.Text = myReaderVwdtPxInfo.Item("readydatetime").ToString().Trim()
                                Else
                                    txtCPInfo50LOFReadyTime.Text = ""

                                End If
                            End While
                        End If
                        OledbConnEvviTix6.Close()
                        myReaderVwdtPxInfo.Close()
                    Catch ex As Exception
                        ' The same error number as the Access infoChange query. Only one of the
                        ' two can run in a call.
                        MsgBox("Error 448001, " & Err.Description & ". Please contact your system manager. " & vLngModId)
                        OledbConnEvviTix6.Close()
                    End Try

                Catch ex As Exception

                End Try
            End If
            ' Runs after the grid and fields are filled. Each query block above catches its
            ' own errors, so this is reached even when one of them failed.
            RecalculateGranTotalLastOrder()

        Catch ex As Exception
            ' Reached only for errors that none of the inner handlers caught.
            MsgBox("Error 444001, " & Err.Description & ". Please contact your system manager. " & vLngModId)
        End Try
    End Sub

End Class
