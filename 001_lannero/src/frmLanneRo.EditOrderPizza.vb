Imports System.Data.Odbc
Imports System.Data.OleDb

Partial Public Class frmLanneRo
    Inherits System.Windows.Forms.Form

#Region "Recover Order"
    ''' <summary>
    ''' EditOrderPizza loads the order numbered eoOrderId into the form so it can be edited. It
    ''' clears the cart and reads the header once, from the first row, to fill the customer,
    ''' address, store, order type, zone, note and payment fields. For each item row it adds a grid
    ''' row, then that item's modifier rows, then under each modifier its sub-modifier rows, so
    ''' every child row sits directly below its parent. It then reads the delivery note and
    ''' recomputes the total. pCpnyID is sent only to the company variants of the procedures, which
    ''' are chosen when pTypeMultiCpny is 1.
    ''' </summary>
    Public Sub EditOrderPizza(ByVal eoOrderId As String, ByVal pTypeMultiCpny As Integer, ByVal pCpnyID As Integer)
        Dim strSQLSop As String = ""
        Dim strSQLSopPOS As String = ""
        Dim sqlConsultOdbcEt As OdbcDataReader
        Dim oleDbConsultOleDb As OleDbDataReader
        Dim sqlConsultOdbcEtDtl08 As OdbcDataReader
        Dim strSQLDtl0109 As String = ""
        Dim stsqlStoreProcedureDtl0109 As String = ""
        Dim sqlConsultOdbcEtDtl09 As OdbcDataReader
        Dim oleDbConsultDtl0109OleDb As OleDbDataReader
        Dim strSQLDtl0117 As String = ""
        Dim stsqlStoreProcedureDtl0117 As String = ""
        Dim sqlConsultDtl0109POS As OdbcDataReader
        Dim oleDbConsultDtl0117OleDb As OleDbDataReader
        Dim strSQLShipPOS As String = ""
        Dim sqlConsultDtlNote As OdbcDataReader
        ' vintIndex is shared by the store lookup, the zone lookup and the added-store path. Each
        ' of them assigns it before reading it, and a value is only used after the range check or
        ' a fresh BuscarIndiceCombo call. So a position found for the store cannot leak into the
        ' zone selection, even though the same variable serves both.
        Dim vintIndex As Integer = 0
        Dim strSQLShip As String = ""
        Dim oleDbConsultDtlNote As OleDbDataReader
        ' ofCntv serves the ODBC sub-modifier loop and vBoolMdGrp the OLE DB one. Neither is read
        ' outside its loop, and each is set to True again just before its loop starts, so these
        ' starting values have no effect on the result.
        Dim ofCntv As Boolean = True
        Dim vBoolMdGrp As Boolean = True
        ' aPos holds the 1-based position of the first "-" in a MODGRPID, or 0 when there is none.
        ' strModIdPart then receives the text in front of that dash, or the whole trimmed value
        ' when there is no dash. Both are rewritten for each modifier and sub-modifier row.
        Dim aPos As Integer = 0
        Dim strModIdPart As String = ""
        Dim vstrCstEmail As String = ""
        ' aReturn1 and aReturn2 hold the "|"-split results of the customer name lookup and the
        ' customer address lookup. They are read by fixed index right after each split, so the
        ' number of parts the lookup returns decides whether the header read survives.
        Dim aReturn1() As String
        Dim vstrCstNm As String = ""
        Dim aReturn2() As String
        Dim strKeyOption As String = ""
        Dim vintIdDlzn As Integer = 0
        Dim vstrDllZnDs As String = ""
        ' vlngCustId is the customer id parsed from idCstNm. The same id is passed to
        ' FindCustomerNameInfo once per field ("eml", "dob" and "txid") and to
        ' FindCustomerNameInfoFields for the name, extension and department. It is only set in the
        ' ODBC branch; the OLE DB branch reads customer fields straight from the order row and
        ' leaves it at 0.
        Dim vlngCustId As Long = 0
        ' vintCustLocn holds idLcton from the header, or 0 when that column is empty. It keys the
        ' location lookups for the notify location, the geocode, the store code and the store
        ' name, all of which also receive pTypeMultiCpny and pCpnyID.
        Dim vintCustLocn As Integer = 0
        ' vstrCstmRx and vstrCstmRxNm are assigned only inside the first-row block. Item rows of
        ' later header rows, if the header procedure returns more than one, reuse the store code
        ' and name found on the first row.
        Dim vstrCstmRx As String = ""
        Dim vstrCstmRxNm As String = ""
        Dim vstrOrderType As String = ""
        Dim vstrSalesDOB As String = ""
        ' strCdge is the trimmed Itmcd of the current ODBC item row. It drives the coupon name,
        ' short description and long description lookups. strItmCode holds the same code but is
        ' read before the row is built, so it is still set when building the row fails.
        Dim strCdge As String = ""
        Dim varItem_Description_In_Library As String = ""
        ' objClsCustomer supplies BuscarIndiceCombo, which turns a text into a combo position. The
        ' result is assigned straight to SelectedIndex throughout, and the OLE DB zone code checks
        ' for -1 after such an assignment to decide whether the zone must be added.
        Dim objClsCustomer As New ClassDataControles
        Dim vintRowIndex As Integer = 0
        ' Each Rows.Add below overwrites vintRowIndex with the position of the row just added. The
        ' sub-modifier marking later writes into whatever row vintRowIndex names at that moment,
        ' which is why the modifier row must be added before its sub-modifier query runs.
        vintRowIndex = 1
        Dim vintCaller As Integer = 0
        Dim vstrCstAddr As String = ""
        Dim vintTabPos As Integer = 0
        Dim strItmCode As String = ""
        ' varPopCode is the item code sent as ITEMNUMBR to the modifier query and to the ODBC
        ' sub-modifier query. Under interface 1 it is FindItemsRefCode of the code; under any
        ' other interface it is the code itself. varPopCodeSalesModifier holds the FindItemsCodeId
        ' results that are shown in the grid.
        Dim varPopCodeSalesModifier As String = ""
        Dim varPopCode As String = ""
        Dim strItmPopMod As String = ""
        Dim strModModId As String = ""
        Dim strItmModId As String = ""
        ' strModIdPartModName is the text stored in column 19 of a modifier or sub-modifier row.
        ' Under interface 1 it is the result of FindModifierUseMinMaxSold for the numeric group
        ' prefix; under other interfaces it is the prefix text itself. varInStrDinrs is the
        ' integer form of that prefix, 0 when it does not convert.
        Dim strModIdPartModName As String
        Dim varInStrDinrs As Integer = 0

        'set Pixel Link id
        Dim vlngLastPixelAdded As Long = 0
        ' vLngItemParentId is the numbering base for child rows that have no itmid. It is reset to
        ' the item's id after each item row and moves up by one for each modifier or sub-modifier
        ' without a stored id, so children are numbered right after their item.
        Dim vLngItemParentId As Long = 0
        ' vintPixelLinkItemId takes the value of vlngLastPixelAdded just before a child row gets
        ' its own id, so it names the row added before that child. It becomes the child's parent
        ' in column 30 when the child has no prntid.
        Dim vintPixelLinkItemId As Long = 0
        ' All three counters start at 0, so the first item row without itmid takes 1 from the "<=
        ' 0" branch. They are not reset between items, so ids keep rising across the whole order
        ' rather than restarting at each item.
        vlngLastPixelAdded = 0
        vintPixelLinkItemId = 0
        vLngItemParentId = 0

        ' These are cleared first, so an order number that returns no header leaves an empty cart
        ' and no current order number.
        m_vstrCurrentIdOrderNoInUse = ""
        ' After this clear, Rows.Add returns 0 for the first row added, so column 22 of the cart
        ' runs 0, 1, 2 and so on in the order rows are appended: item, then its modifiers, then
        ' their sub-modifiers.
        grdShoppingCar.Rows.Clear()
        ' Header columns are read only from the first row the reader returns. Later rows skip that
        ' block and only contribute items.
        Dim vboolFirstTime As Boolean = True
        ' varFtrPriceExtent holds the current ODBC item's Tt as a Double and is read only to
        ' choose the source of the description. For example, a Tt of -2.5 makes the row take its
        ' description from FindCouponDiscountName, while a Tt of 0 or a missing Tt uses the item
        ' description lookup.
        Dim varFtrPriceExtent As Double = 0

        ' The Catch of this outermost Try is empty. An error that escapes the inner handlers ends
        ' the method without a message, and the form keeps every field and every grid row filled
        ' up to that point, so a partly loaded cart can remain.
        Try
            ' A working database type of 1 reads through ODBC stored procedures on form-level
            ' connections that are opened and closed inside this method. Any other value reads
            ' through OLE DB text queries on connections built from gStrConnectionStringDB1. Both
            ' branches then share the delivery-note read and the final total.
            If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then

                ' vintCaller is a step marker appended to each error message. The same numbers (4,
                ' 9, 15, 60 and others) are reused in several sections, so a marker identifies a
                ' step only together with the error number.
                vintCaller = 443
                ' The history checkbox is read again at each later decision (the item procedure,
                ' the row kind and the order type) rather than once here, so each of them follows
                ' the checkbox state at the moment it runs.
                If chkHistoryOrders.Checked = True Then
                    If pTypeMultiCpny = 1 Then
                        ' For example, pTypeMultiCpny = 1 with m_gvboolEnabledStoreFilterByCompany
                        ' False selects the one-argument procedure, and pCpnyID is then not sent
                        ' at all. Only the pair 1 and True selects the two-argument procedure.
                        If m_gvboolEnabledStoreFilterByCompany Then
                            strSQLSopPOS = "{call spGetvwdtSoRhRh20199OrderHeaderViewHstryViewr5Cpny(?,?)}"
                        Else
                            strSQLSopPOS = "{call spGetvwdtSoRhRh20199OrderHeaderViewHstryViewr5(?)}"
                        End If
                    Else
                        strSQLSopPOS = "{call spGetvwdtSoRhRh20199OrderHeaderViewHstryViewr5(?)}"
                    End If
                Else
                    If pTypeMultiCpny = 1 Then
                        If m_gvboolEnabledStoreFilterByCompany Then
                            strSQLSopPOS = "{call spGetSQLTablesQrydtSoRtOh20109Cpny(?,?)}"
                        Else
                            strSQLSopPOS = "{call spGetSQLTablesQrydtSoRtOh20109(?)}"
                        End If
                    Else
                        strSQLSopPOS = "{call spGetSQLTablesQrydtSoRtOh20109(?)}"
                    End If

                End If

                ' The header command is built on sqlConnEvviTixOdbcSrc2 before that connection is
                ' opened. Opening happens inside the next Try, so a failure to open reaches the
                ' 443939 handler, which also closes the connection again.
                Dim sqlCmdOdbcEt As OdbcCommand

                sqlCmdOdbcEt = New OdbcCommand(strSQLSopPOS, sqlConnEvviTixOdbcSrc2)
                ' With CommandType StoredProcedure and the ODBC "{call ...}" escape, the driver
                ' runs the named procedure and fills its "?" markers from the parameter collection
                ' in the order the parameters were added.
                sqlCmdOdbcEt.CommandType = CommandType.StoredProcedure
                Try
                    ' ODBC binds "?" markers by position, not by name. Parameters must be added in
                    ' the order of the procedure's arguments, and only when the chosen procedure
                    ' takes them; here @CpnyID is added under exactly the condition that picked a
                    ' Cpny procedure above. The order id is sent as NVarChar 20, so a longer id is
                    ' cut to 20 characters.
                    sqlCmdOdbcEt.Parameters.Add("@IdOrd", OdbcType.NVarChar, 20).Value = eoOrderId.Trim()
                    If pTypeMultiCpny = 1 Then
                        If m_gvboolEnabledStoreFilterByCompany Then
                            sqlCmdOdbcEt.Parameters.Add("@CpnyID", OdbcType.Int).Value = pCpnyID
                        End If
                    End If
                Catch ex As Exception
                    ' A failure while adding parameters is reported, but the command still runs
                    ' with whatever was added.
                    MsgBox("Error 6050102, " & Err.Description & ". Please contact your system manager. " & vintCaller)
                End Try


                Try
                    ' Each nesting level reads through its own connection: Src2 for the header,
                    ' ShowDet01 for items, Ex4 for modifiers and Ex5_2 for sub-modifiers. An
                    ' ADO.NET connection carries only one open data reader at a time, so a nested
                    ' query cannot reuse the connection of the loop around it.
                    sqlConnEvviTixOdbcSrc2.Open()
                    ' The header reader stays open for the whole loop below while items, modifiers
                    ' and sub-modifiers are read through other connections. Header columns are
                    ' taken from the row the reader is on, and only while vboolFirstTime is still
                    ' True.
                    sqlConsultOdbcEt = sqlCmdOdbcEt.ExecuteReader

                    vintCaller = 4
                    ' With no header rows nothing below runs, but the connection is still closed
                    ' afterwards, and the delivery-note read and the total still run for
                    ' eoOrderId.
                    If sqlConsultOdbcEt.HasRows Then
                        vintCaller = 9
                        While sqlConsultOdbcEt.Read

                            vintCaller = 10

                            If vboolFirstTime Then
                                vboolFirstTime = False

                                vintCaller = 11
                                ' tstBtnShowTokens is enabled as soon as a header row is found.
                                ' This method never disables it, so an order number that returns
                                ' no header leaves the button in its previous state.
                                tstBtnShowTokens.Enabled = True
                                ' Set Order ID.
                                If Not String.IsNullOrEmpty(sqlConsultOdbcEt.Item("IdOrd").ToString) Then
                                    ' The order number kept in vstrOrderId and
                                    ' m_vstrCurrentIdOrderNoInUse comes from the stored IdOrd, but
                                    ' every query in this method keeps sending eoOrderId.Trim(),
                                    ' the value passed in.
                                    vstrOrderId = sqlConsultOdbcEt.Item("IdOrd").ToString.Trim()
                                    m_vstrCurrentIdOrderNoInUse = sqlConsultOdbcEt.Item("IdOrd").ToString.Trim()
                                Else
                                    vstrOrderId = ""
                                    m_vstrCurrentIdOrderNoInUse = ""
                                End If

                                ' vstrStatusOrder is a form field, so the status outlives this
                                ' call. An empty or null sttus stores "" and lands in the Sales
                                ' case of the Select below.
                                If Not String.IsNullOrEmpty(sqlConsultOdbcEt.Item("sttus").ToString) Then
                                    vstrStatusOrder = sqlConsultOdbcEt.Item("sttus").ToString.Trim()
                                Else
                                    vstrStatusOrder = ""
                                End If

                                ' The status picks the order-mode radio button. DRAFT and FUTURE
                                ' have their own buttons; NEW through DELIVERED, and any other
                                ' text including empty, select Sales.
                                Select Case vstrStatusOrder.Trim()
                                    Case "NEW", "RECEIVED", "ON DISPATCHER", "ON ROUTE", "DELIVERED"
                                        rdbOrderModeSales.Checked = True
                                    Case "DRAFT"
                                        rdbOrderModeDraft.Checked = True
                                    Case "FUTURE"
                                        rdbOrderModeFuture.Checked = True
                                    Case Else
                                        rdbOrderModeSales.Checked = True
                                End Select

                                ' An unreadable future date, or one outside the picker's range,
                                ' falls back to Now.
                                Try
                                    If Not String.IsNullOrEmpty(sqlConsultOdbcEt.Item("dtftrd").ToString) Then
                                        ' A DBNull future date reaches the Now branch through
                                        ' ToString returning "", not through the Catch; the Catch
                                        ' only handles a value that does not convert to a date or
                                        ' that the picker rejects.
                                        dtpFutureOrderDate.Value = sqlConsultOdbcEt.Item("dtftrd")
                                    Else
                                        dtpFutureOrderDate.Value = Now
                                    End If
                                Catch ex As Exception
                                    dtpFutureOrderDate.Value = Now
                                End Try


                                ' The customer block runs only when idCstNm has text. Otherwise
                                ' the name, extension, department and email boxes are cleared, but
                                ' the date-of-birth picker and the tax id box keep the values they
                                ' held before this load.
                                If Not String.IsNullOrEmpty(sqlConsultOdbcEt.Item("idCstNm").ToString) Then
                                    ' CLng on a non-numeric idCstNm also throws into the 443939
                                    ' catch and ends the load.
                                    vlngCustId = CLng(sqlConsultOdbcEt.Item("idCstNm").ToString.Trim())
                                    ' The result of FindCustomerNameInfoFields is split on "|":
                                    ' part 0 is the name, 1 the extension and 2 the department.
                                    ' With fewer than three parts this throws into the catch at
                                    ' the end of the header read (error 443939), which ends the
                                    ' whole load of header and items.
                                    aReturn1 = Split(FindCustomerNameInfoFields(vlngCustId).Trim(), "|")

                                    vstrCstNm = aReturn1(0)
                                    txtClientExtension.Text = aReturn1(1)
                                    txtDepartmentClient.Text = aReturn1(2)

                                    ' The name box is written after the extension and department
                                    ' boxes, from part 0 trimmed. The parts written to the
                                    ' extension and department boxes are taken as split, without
                                    ' trimming.
                                    txtClientName.Text = vstrCstNm.Trim()

                                    ' The email box is written only when the lookup returns text.
                                    ' An empty result leaves whatever the box held before.
                                    vstrCstEmail = FindCustomerNameInfo(vlngCustId, "eml")

                                    If vstrCstEmail.Trim() <> "" Then
                                        txtEmailClient.Text = vstrCstEmail.Trim()
                                    End If

                                    Try
                                        ' The date of birth arrives as text and is converted
                                        ' implicitly when assigned to the picker. An unreadable
                                        ' date, or one outside the picker's range, falls back to
                                        ' Now.
                                        vstrSalesDOB = FindCustomerNameInfo(vlngCustId, "dob")

                                        If Not String.IsNullOrEmpty(vstrSalesDOB) Then
                                            dtpDateCustomer1.Value = vstrSalesDOB.Trim()
                                        Else
                                            dtpDateCustomer1.Value = Now
                                        End If
                                    Catch ex As Exception
                                        dtpDateCustomer1.Value = Now
                                    End Try

                                    ' The tax id box takes the lookup result as returned, even
                                    ' when it is empty. Unlike the email box, it therefore cannot
                                    ' keep text from an earlier order once a customer id is
                                    ' present.
                                    txtCustomerProfileInf57CmpnyRnc.Text = FindCustomerNameInfo(vlngCustId, "txid")

                                    'call this method to display the customer token number
                                    If m_gvintPOSOnlineInterfaceInUse = 4 And m_vboolPolicyEnabledSubPosOptionWebIntegreation = True And m_gvintPolicyWebIPOSOnlineInterfaceInUse = 9 Then
                                        DisplayTokenNumberBluePayByPhoneAndName(txtPhoneClient.Text.Trim(), txtClientName.Text.Trim(), sqlConnEvviTixOdbcUpdate19_4)
                                    End If
                                Else
                                    ' -1 marks that the order has no customer.
                                    vlngCustId = -1
                                    vstrCstNm = ""
                                    txtClientName.Text = ""
                                    txtClientExtension.Text = ""
                                    txtDepartmentClient.Text = ""
                                    txtEmailClient.Text = ""
                                End If

                                ' The selected-email box copies whatever the email box holds after
                                ' either path. It therefore mirrors a fresh email, a cleared email
                                ' and a carried-over email alike.
                                txtSelectedEmail.Text = txtEmailClient.Text.Trim()

                                vintCaller = 12
                                If Not String.IsNullOrEmpty(sqlConsultOdbcEt.Item("IdClt").ToString) Then
                                    vstrOrderIdClient = sqlConsultOdbcEt.Item("IdClt").ToString.Trim()
                                Else
                                    vstrOrderIdClient = ""
                                End If

                                ' The phone box is filled here, after the customer lookups and the
                                ' token display above. The sales-type lookup at the end of the
                                ' method reads this box, so that lookup sees the phone of this
                                ' order.
                                If Not String.IsNullOrEmpty(sqlConsultOdbcEt.Item("ph").ToString) Then
                                    txtPhoneClient.Text = sqlConsultOdbcEt.Item("ph").ToString.Trim()
                                Else
                                    txtPhoneClient.Text = ""
                                End If


                                ' idLcton is assigned to an Integer through implicit conversion. A
                                ' value that does not convert throws into the 443939 handler and
                                ' ends the whole load, while an empty value gives 0.
                                If Not String.IsNullOrEmpty(sqlConsultOdbcEt.Item("idLcton").ToString) Then
                                    vintCustLocn = sqlConsultOdbcEt.Item("idLcton")
                                Else
                                    vintCustLocn = 0
                                End If

                                ' When the header has no location, location 0 is passed to these
                                ' lookups.
                                vstrNotifyOrderComplainLocationid = FindCustomerLocationInfo(vintCustLocn, "rxcd", pTypeMultiCpny, pCpnyID)
                                txtStoreGeoCode.Text = FindCustomerLocationInfo(vintCustLocn, "geocode", pTypeMultiCpny, pCpnyID)


                                vintCaller = 15
                                ' The address lookup receives idAddr trimmed. Without an idAddr,
                                ' the zip, address, second and third address lines, city, state
                                ' and house number keep whatever the previous order left in them.
                                If Not String.IsNullOrEmpty(sqlConsultOdbcEt.Item("idAddr").ToString) Then
                                    ' The address info is split on "|": 0 zip, 1 address, 2
                                    ' address 2, 3 address 3, 4 city, 5 state, 6 house number.
                                    ' Parts 0 to 5 must exist or the load stops at error 443939.
                                    ' Part 6 is optional and is guarded below.
                                    aReturn2 = Split(FindCustomerAddressInfo(sqlConsultOdbcEt.Item("idAddr").ToString.Trim().Trim()).Trim(), "|")

                                    vintCaller = 31
                                    txtCustomerProfileInf58ZpCd.Text = aReturn2(0)

                                    vstrCstAddr = (aReturn2(1))
                                    ' Part 2 goes to the second address line before the tab split,
                                    ' so the split below can test whether that line is empty
                                    ' before putting the text after the tab into it.
                                    txtAddressClient2.Text = aReturn2(2)

                                    If vstrCstAddr.Trim() <> "" Then
                                        ' The address line may hold two parts separated by a tab.
                                        ' InStr is 1-based and returns 0 when there is no tab. For
                                        ' example, in "12 Main St" + tab + "Apt 4" the tab is at
                                        ' position 11, so Left keeps 11 characters including the
                                        ' tab, and Right takes 16 - 11 = 5 characters, "Apt 4".
                                        vintTabPos = InStr(1, vstrCstAddr, vbTab, 1)

                                        If vintTabPos > 0 Then
                                            cmbAddressClient.Text = Microsoft.VisualBasic.Left(vstrCstAddr.Trim(), vintTabPos)

                                            ' The part after the tab goes into txtAddressClient2
                                            ' only when the address has no second line.
                                            If txtAddressClient2.Text.Trim() = "" Then
                                                txtAddressClient2.Text = Microsoft.VisualBasic.Right(vstrCstAddr.Trim(), vstrCstAddr.Trim().Length - vintTabPos)
                                            End If
                                        Else
                                            cmbAddressClient.Text = vstrCstAddr.Trim()
                                        End If

                                    Else
                                        cmbAddressClient.Text = ""
                                    End If

                                    ' aReturn0 holds the city text from part 4 of the split. It is
                                    ' only compared with "" and handed to the city combo, never
                                    ' stored elsewhere.
                                    Dim aReturn0 As String = ""
                                    txtCustomerProfileInf64Addr3.Text = aReturn2(3)
                                    aReturn0 = aReturn2(4)

                                    If aReturn0.Trim() <> "" Then
                                        ' With an empty city list, the city is added and shown as
                                        ' text; otherwise it is looked up by name in the list.
                                        If cmbCityClient0.Items.Count > 0 Then
                                            ' When the list has entries, the city is only searched
                                            ' for and never added. The index returned by
                                            ' BuscarIndiceCombo is assigned as is, so a city
                                            ' missing from the list leaves whatever selection that
                                            ' index produces.
                                            cmbCityClient0.SelectedIndex = objClsCustomer.BuscarIndiceCombo(Me.cmbCityClient0, aReturn0.Trim())
                                        Else
                                            cmbCityClient0.Items.Add(aReturn0.Trim())
                                            cmbCityClient0.Text = aReturn0.Trim()
                                        End If
                                    Else
                                        cmbCityClient0.SelectedIndex = -1
                                    End If

                                    txtCustomerProfileInf59State.Text = aReturn2(5)

                                    Try
                                        ' Part 6 may be missing from the split. Its absence only
                                        ' clears the house number.
                                        txtAddressNo.Text = aReturn2(6)
                                    Catch ex As Exception
                                        txtAddressNo.Text = ""
                                    End Try

                                Else
                                    ' This box is cleared only when there is no address id; with
                                    ' an address it keeps its earlier text. The ODBC delivery-note
                                    ' read for interfaces 2 to 4 puts its text in front of the
                                    ' note.
                                    txtCPInfo45LOFOrderAddress.Text = ""
                                End If

                                vintCaller = 16

                                vintCaller = 18


                                vintCaller = 20

                                ' The ODBC branch clears the stored card number and does not read
                                ' one back, so after an ODBC load it is empty. The card number box
                                ' txtPymCreditCardNumber is not touched in this branch.
                                vstrSelectedCreditCardNumber = ""

                                ' Card holder and card type are read only while the history
                                ' checkbox is disabled. Otherwise both keep their previous values.
                                If chkHistoryOrders.Enabled = False Then
                                    If Not String.IsNullOrEmpty(sqlConsultOdbcEt.Item("CrdHlder").ToString) Then
                                        txtCreditCardName.Text = sqlConsultOdbcEt.Item("CrdHlder").ToString.Trim()
                                    Else
                                        txtCreditCardName.Text = ""
                                    End If

                                    ' vstrOrderCreditCardType takes CrdTp only. The card type
                                    ' combo is not moved in this branch, whereas the OLE DB branch
                                    ' matches CrdTpNm in cmbPymCreditCardType.
                                    If Not String.IsNullOrEmpty(sqlConsultOdbcEt.Item("CrdTp").ToString) Then
                                        vstrOrderCreditCardType = sqlConsultOdbcEt.Item("CrdTp").ToString.Trim()
                                    Else
                                        vstrOrderCreditCardType = ""
                                    End If
                                End If


                                vintCaller = 24

                                'payment type
                                vintCaller = 25
                                ' When PymtTp is empty, no payment button changes.
                                If Not String.IsNullOrEmpty(sqlConsultOdbcEt.Item("PymtTp").ToString) Then
                                    vPeymentType = sqlConsultOdbcEt.Item("PymtTp").ToString.Trim()

                                    ' vPeymentType holds the text from PymtTp and is compared with
                                    ' 0, 1 and 2 through implicit conversion. The "creditcard"
                                    ' button is checked when the type is 0, "c.o.d" when it is 1 and
                                    ' "echeck" when it is 2; any other type leaves the buttons as
                                    ' they are.
                                    For Each vLbl1 As ToolStripItem In tstoptPeymentType.Items
                                        ' Only ToolStripButton items are tested; labels and other
                                        ' strip items are skipped. Button text is lowercased and
                                        ' trimmed before comparing, so "CreditCard" or " C.O.D "
                                        ' also match.
                                        If TypeOf (vLbl1) Is ToolStripButton Then
                                            Dim vBtn31 As ToolStripButton = DirectCast(vLbl1, ToolStripButton)
                                            ' The matching button is checked, but other buttons in
                                            ' the strip are not unchecked here. Only the three
                                            ' named buttons tsbCreditCard, tsbCash and tsbeCheck
                                            ' are set as a group, one True and two False.
                                            If vBtn31.Text.ToLower().Trim() = "creditcard" Then
                                                If vPeymentType = 0 Then
                                                    vBtn31.Checked = True
                                                    tsbCreditCard.Checked = True
                                                    tsbCash.Checked = False
                                                    tsbeCheck.Checked = False

                                                    Exit For
                                                End If

                                            ElseIf vBtn31.Text.ToLower().Trim() = "c.o.d" Then
                                                If vPeymentType = 1 Then
                                                    vBtn31.Checked = True
                                                    tsbCash.Checked = True
                                                    tsbCreditCard.Checked = False
                                                    tsbeCheck.Checked = False

                                                    Exit For
                                                End If

                                            ElseIf vBtn31.Text.ToLower().Trim() = "echeck" Then
                                                If vPeymentType = 2 Then
                                                    vBtn31.Checked = True
                                                    tsbeCheck.Checked = True
                                                    tsbCreditCard.Checked = False
                                                    tsbCash.Checked = False

                                                    Exit For
                                                End If

                                            End If
                                        End If
                                    Next
                                End If

                                vintCaller = 26

                                ' This branch never fills the product note. The note is cleared
                                ' here; only the OLE DB branch reads Nte into it.
                                txtOrderNote0Products.Text = ""
                                vstrSOPOrderNote = ""

                                Try
                                    ' Reading a column that the result set lacks throws. The Try
                                    ' around GttBen, and the one around GttSh below, keep such a
                                    ' failure from ending the header read and leave that box
                                    ' unchanged.
                                    If Not String.IsNullOrEmpty(sqlConsultOdbcEt.Item("GttBen").ToString) Then
                                        txtOtherCharges1.Text = sqlConsultOdbcEt.Item("GttBen").ToString.Trim()
                                    Else
                                        txtOtherCharges1.Text = ""
                                    End If
                                Catch ex As Exception

                                End Try

                                Try
                                    If Not String.IsNullOrEmpty(sqlConsultOdbcEt.Item("GttSh").ToString) Then
                                        txtOtherCharges2.Text = sqlConsultOdbcEt.Item("GttSh").ToString.Trim()
                                    Else
                                        txtOtherCharges2.Text = ""
                                    End If
                                Catch ex As Exception

                                End Try

                                ' The approval number has no such Try, so a result set without
                                ' CrdOrdCfrmNo ends the load through the 443939 handler.
                                If Not String.IsNullOrEmpty(sqlConsultOdbcEt.Item("CrdOrdCfrmNo").ToString) Then
                                    txtApprovalNo.Text = sqlConsultOdbcEt.Item("CrdOrdCfrmNo").ToString.Trim()
                                Else
                                    txtApprovalNo.Text = ""
                                End If


                                vintCaller = 29

                                vintCaller = 30

                                ' vintCustLocn is set again from the same column. This second
                                ' block fetches the store code and name and moves the store
                                ' combos; without a location, the store combos keep their current
                                ' selection.
                                If Not String.IsNullOrEmpty(sqlConsultOdbcEt.Item("idLcton").ToString) Then
                                    vintCustLocn = sqlConsultOdbcEt.Item("idLcton")

                                    vstrCstmRx = FindCustomerLocationInfo(vintCustLocn, "rxcd", pTypeMultiCpny, pCpnyID)
                                    vstrCstmRxNm = FindCustomerLocationInfo(vintCustLocn, "rxnm", pTypeMultiCpny, pCpnyID)

                                    ' varLastRxOrderClientCallingNow is a form field that keeps
                                    ' the trimmed store name, or "" when the header has no
                                    ' location.
                                    varLastRxOrderClientCallingNow = vstrCstmRxNm.Trim()

                                    vintCaller = 14
                                    ' With an empty combo or an empty name, control goes to the
                                    ' Else below, which adds the store only when the name has
                                    ' text. So a filled combo with an empty name changes nothing
                                    ' at all.
                                    If cmbStores.Items.Count > 0 And vstrCstmRxNm.Trim() <> "" Then
                                        vintCaller = 15
                                        Try
                                            ' This flag is True only while the store and its
                                            ' parallel combos are being moved. It is cleared on
                                            ' both the normal and the error exit.
                                            vboolSelectingOrderBranchNoRefresh = True
                                            ' When the combo already shows this store, its
                                            ' selection is left alone, but the parallel combos
                                            ' below are still realigned.
                                            If cmbStores.Text.Trim() <> vstrCstmRxNm.Trim() Then
                                                ' This is the fast path. dtIvWhse15111StoreList_DT
                                                ' maps a store name to its combo position in
                                                ' idxIndex. A row is used only when idxIndex lies
                                                ' within 0..Items.Count-1, and the first such row
                                                ' wins.
                                                If _vboolEnabledFindIndexedStoredDatatable Then


                                                    Dim vbboolFinStr As Boolean = False
                                                    Dim vrwOpIdxFndStr As DataRow()
                                                    Dim vintContFinStr As Integer = 0

                                                    vintCaller = 3

                                                    Try


                                                        ' The store name is placed inside quotes in a filter
                                                        ' expression. A name containing an apostrophe makes
                                                        ' Select throw; this shows #513229 and leaves
                                                        ' vbboolFinStr False, so the fallback below still
                                                        ' runs.
                                                        vrwOpIdxFndStr = dtIvWhse15111StoreList_DT.Select("rxnm = '" & vstrCstmRxNm.Trim() & "'")
                                                        vintCaller = 4
                                                        ' Select returns an array, which is empty when no
                                                        ' row matches. The loop then does not run,
                                                        ' vbboolFinStr stays False, and the fallback search
                                                        ' below runs.
                                                        If Not vrwOpIdxFndStr Is Nothing Then

                                                            Try
                                                                For vintContFinStr = 0 To vrwOpIdxFndStr.Length - 1

                                                                    vintCaller = 7


                                                                    If Not String.IsNullOrEmpty(vrwOpIdxFndStr(vintContFinStr).Item("rxnm").ToString) Then
                                                                        vintCaller = 8

                                                                        If Not String.IsNullOrEmpty(vrwOpIdxFndStr(vintContFinStr).Item("idxIndex").ToString) Then
                                                                            ' idxIndex is converted implicitly to Integer. A
                                                                            ' non-numeric value throws into the 513218 handler,
                                                                            ' which leaves vbboolFinStr as it was, so the
                                                                            ' fallback search still runs.
                                                                            vintIndex = vrwOpIdxFndStr(vintContFinStr).Item("idxIndex")
                                                                        Else
                                                                            vintIndex = -1
                                                                        End If

                                                                        ' For example, with 5 stores listed, idxIndex 4 is
                                                                        ' accepted and 5 is rejected, and the loop moves on
                                                                        ' to the next matching row. vintIndex keeps the
                                                                        ' rejected value, but it is used only if a later row
                                                                        ' is accepted or the fallback overwrites it.
                                                                        If vintIndex >= 0 And vintIndex <= cmbStores.Items.Count - 1 Then
                                                                            vbboolFinStr = True

                                                                        End If
                                                                    End If

                                                                    If vbboolFinStr Then
                                                                        cmbStores.SelectedIndex = vintIndex
                                                                        Exit For
                                                                    End If


                                                                Next
                                                            Catch ex123 As Exception
                                                                MsgBox("Error #513218, " & Err.Description & ". Please contact your system manager. " & vintCaller)

                                                            End Try

                                                        End If

                                                    Catch ex123 As Exception
                                                        MsgBox("Error #513229, " & Err.Description & ". Please contact your system manager. " & vintCaller)
                                                    End Try

                                                    ' This is the fallback when the indexed table gave
                                                    ' no usable position: the combo itself is searched
                                                    ' by name.
                                                    If Not vbboolFinStr Then
                                                        vintIndex = objClsCustomer.BuscarIndiceCombo(cmbStores, vstrCstmRxNm.Trim())
                                                        cmbStores.SelectedIndex = vintIndex
                                                    End If
                                                ElseIf vstrCstmRxNm.Trim() <> "" Then
                                                    vintIndex = objClsCustomer.BuscarIndiceCombo(cmbStores, vstrCstmRxNm.Trim())
                                                    cmbStores.SelectedIndex = vintIndex
                                                End If
                                            End If

                                            ' These combos are parallel lists: position n in each
                                            ' belongs to store n of cmbStores. They must therefore
                                            ' be filled in the same order and to the same length.
                                            ' Each assignment has its own Try, so a shorter list
                                            ' leaves only that combo unchanged and the rest still
                                            ' follow.
                                            cmbStoresId.SelectedIndex = cmbStores.SelectedIndex

                                            Try
                                                cmbctCustomerProfileInf5StoreLocNo.SelectedIndex = cmbStores.SelectedIndex
                                            Catch ex As Exception

                                            End Try

                                            Try
                                                cmbctCustomerProfileInf7StoreLicCde.SelectedIndex = cmbStores.SelectedIndex
                                            Catch ex As Exception

                                            End Try

                                            Try
                                                cmbctCustomerProfileInf8StorePwdCe.SelectedIndex = cmbStores.SelectedIndex
                                            Catch ex As Exception

                                            End Try

                                            Try
                                                cmbctCustomerProfileInf4StorePH.SelectedIndex = cmbStores.SelectedIndex
                                            Catch ex As Exception

                                            End Try

                                            Try
                                                cmbStoreReadyTime.SelectedIndex = cmbStores.SelectedIndex

                                            Catch ex As Exception

                                            End Try

                                            Try
                                                ' The vCombo arrays are used at element 0 only,
                                                ' except the user-defined combos, which are used at
                                                ' 0, 1 and 2.
                                                vComboStoreLocationUniqueID(0).SelectedIndex = cmbStores.SelectedIndex
                                            Catch ex As Exception

                                            End Try

                                            Try
                                                vComboStoreLocationGeoCode(0).SelectedIndex = cmbStores.SelectedIndex
                                            Catch ex As Exception

                                            End Try

                                            Try
                                                vComboStoreFutureOrder(0).SelectedIndex = cmbStores.SelectedIndex
                                            Catch ex As Exception

                                            End Try

                                            Try
                                                vComboStoreCustomSettingStoreAsApi(0).SelectedIndex = cmbStores.SelectedIndex
                                            Catch ex As Exception

                                            End Try

                                            Try
                                                vComboStoreCustomTaxPlan(0).SelectedIndex = cmbStores.SelectedIndex
                                            Catch ex As Exception

                                            End Try

                                            ' These five assignments share one Try, so a failure
                                            ' on one skips those after it.
                                            Try
                                                cmbStoreMerchantID.SelectedIndex = cmbStores.SelectedIndex
                                                cmbStoreMerchantNo.SelectedIndex = cmbStores.SelectedIndex
                                                vComboBranchLocationMenuDef(0).SelectedIndex = cmbStores.SelectedIndex
                                                vComboBranchLocationMenuPrdID(0).SelectedIndex = cmbStores.SelectedIndex
                                                vComboBranchLocationMenuCompanyID(0).SelectedIndex = cmbStores.SelectedIndex
                                            Catch ex As Exception

                                            End Try


                                            ' The three user-defined combos share one Try, so a
                                            ' failure on index 0 leaves 1 and 2 unchanged.
                                            Try
                                                vComboStoreCustomUserDef(0).SelectedIndex = cmbStores.SelectedIndex
                                                vComboStoreCustomUserDef(1).SelectedIndex = cmbStores.SelectedIndex
                                                vComboStoreCustomUserDef(2).SelectedIndex = cmbStores.SelectedIndex

                                            Catch ex As Exception

                                            End Try

                                            vboolSelectingOrderBranchNoRefresh = False

                                        Catch ex As Exception
                                            vboolSelectingOrderBranchNoRefresh = False
                                        End Try

                                        ' The zones are refilled for the chosen store before the
                                        ' zone is selected further down. Moving this call after
                                        ' the zone code would select from the previous store's
                                        ' zone list.
                                        If cmbStoresId.Text.Trim() <> "" Then
                                            ' FillDeliveryZone receives the store id shown by
                                            ' cmbStoresId, which was aligned to the store index
                                            ' above. An empty id skips the refill and leaves the
                                            ' zone list as it was.
                                            FillDeliveryZone(cmbStoresId.Text.Trim(), pTypeMultiCpny, pCpnyID)
                                        End If

                                    Else
                                        ' The name is appended to cmbStores and then searched for;
                                        ' since this path is reached only with an empty combo, the
                                        ' store lands at position 0. The parallel combos get no
                                        ' new entry, so each assignment below needs that combo to
                                        ' already hold an item at this index.
                                        If vstrCstmRxNm.Trim() <> "" Then
                                            vboolSelectingOrderBranchNoRefresh = True
                                            cmbStores.Items.Add(vstrCstmRxNm.Trim())
                                            vintIndex = objClsCustomer.BuscarIndiceCombo(cmbStores, vstrCstmRxNm.Trim())
                                            cmbStores.SelectedIndex = vintIndex

                                            ' On this path one Try covers all these assignments,
                                            ' so the first that throws skips the rest, unlike the
                                            ' filled-combo path, which guards each combo on its
                                            ' own.
                                            Try
                                                cmbStoresId.SelectedIndex = cmbStores.SelectedIndex
                                                cmbctCustomerProfileInf5StoreLocNo.SelectedIndex = cmbStores.SelectedIndex
                                                cmbctCustomerProfileInf7StoreLicCde.SelectedIndex = cmbStores.SelectedIndex
                                                cmbctCustomerProfileInf8StorePwdCe.SelectedIndex = cmbStores.SelectedIndex
                                                cmbctCustomerProfileInf4StorePH.SelectedIndex = cmbStores.SelectedIndex
                                                cmbStoreReadyTime.SelectedIndex = cmbStores.SelectedIndex
                                                vComboStoreLocationUniqueID(0).SelectedIndex = cmbStores.SelectedIndex
                                                cmbStoreMerchantID.SelectedIndex = cmbStores.SelectedIndex
                                                cmbStoreMerchantNo.SelectedIndex = cmbStores.SelectedIndex
                                                vComboBranchLocationMenuDef(0).SelectedIndex = cmbStores.SelectedIndex
                                                vComboBranchLocationMenuPrdID(0).SelectedIndex = cmbStores.SelectedIndex
                                                vComboBranchLocationMenuCompanyID(0).SelectedIndex = cmbStores.SelectedIndex
                                                vComboStoreLocationGeoCode(0).SelectedIndex = cmbStores.SelectedIndex
                                                vComboStoreFutureOrder(0).SelectedIndex = cmbStores.SelectedIndex
                                                vComboStoreCustomSettingStoreAsApi(0).SelectedIndex = cmbStores.SelectedIndex
                                                vComboStoreCustomTaxPlan(0).SelectedIndex = cmbStores.SelectedIndex

                                            Catch ex As Exception

                                            End Try

                                            Try
                                                vComboStoreCustomUserDef(0).SelectedIndex = cmbStores.SelectedIndex
                                                vComboStoreCustomUserDef(1).SelectedIndex = cmbStores.SelectedIndex
                                                vComboStoreCustomUserDef(2).SelectedIndex = cmbStores.SelectedIndex

                                            Catch ex As Exception

                                            End Try

                                            If cmbStoresId.Text.Trim() <> "" Then
                                                FillDeliveryZone(cmbStoresId.Text.Trim(), pTypeMultiCpny, pCpnyID)
                                            End If

                                            vboolSelectingOrderBranchNoRefresh = False
                                        End If

                                    End If

                                    vintCaller = 16
                                Else
                                    vintCaller = 17

                                    varLastRxOrderClientCallingNow = ""

                                    vintCustLocn = 0
                                End If

                                vintCaller = 31
                                'order type info
                                If chkHistoryOrders.Checked = False Then
                                    ' The order type is looked up by id only for live orders.
                                    ' History orders keep the current selection.
                                    If Not String.IsNullOrEmpty(sqlConsultOdbcEt.Item("idSoTp").ToString) Then
                                        ' idSoTp is converted with CInt, and
                                        ' FindDeliveryOrderTypeByID returns the order type text.
                                        ' That text is then matched in cmbOrderType, so a type
                                        ' missing from the list cannot be selected by its id.
                                        vstrOrderType = FindDeliveryOrderTypeByID(CInt(sqlConsultOdbcEt.Item("idSoTp")), pTypeMultiCpny, pCpnyID)

                                        ' The three combos below are parallel to cmbOrderType and
                                        ' follow its index.
                                        If cmbOrderType.Items.Count > 0 Then
                                            vintCaller = 15
                                            cmbOrderType.SelectedIndex = objClsCustomer.BuscarIndiceCombo(Me.cmbOrderType, vstrOrderType.Trim())
                                            cmbComboProfileinf0OrdertpPymAthzd.SelectedIndex = cmbOrderType.SelectedIndex
                                            cmbComboProfileinf1OrderTpDlvryTp.SelectedIndex = cmbOrderType.SelectedIndex
                                            vComboOrderTypeUniqueID(0).SelectedIndex = cmbOrderType.SelectedIndex
                                        End If

                                    Else
                                        vstrOrderType = ""
                                    End If
                                End If

                                If Not String.IsNullOrEmpty(sqlConsultOdbcEt.Item("idDlzn").ToString) Then
                                    vintCaller = 164
                                    ' CInt on a non-numeric idDlzn throws into the 443939 catch
                                    ' and ends the load.
                                    vintIdDlzn = CInt(sqlConsultOdbcEt.Item("idDlzn").ToString.Trim())

                                    ' A zone id of 0 means the order has no zone. It gives an
                                    ' empty description, and no zone is selected or added.
                                    If vintIdDlzn <> 0 Then
                                        ' FindDeliveryZoneByID turns the id into the zone
                                        ' description, and all matching below is done by that
                                        ' text.
                                        vstrDllZnDs = FindDeliveryZoneByID(vintIdDlzn, pTypeMultiCpny, pCpnyID)
                                    Else
                                        vstrDllZnDs = ""
                                    End If

                                    ' With zones listed and a description found, the existing
                                    ' entry is selected. With an empty list and a description, the
                                    ' zone is added. With an empty description, no zone combo
                                    ' changes.
                                    If ctCmbDeliveryZone.Items.Count > 0 And vstrDllZnDs.Trim() <> "" Then
                                        vintCaller = 165
                                        Try
                                            ' When the zone combo already shows this zone, nothing
                                            ' below runs. That includes the parallel combos and
                                            ' the time resets.
                                            If ctCmbDeliveryZone.Text.Trim() <> vstrDllZnDs.Trim() Then
                                                ' This flag is True only while the zone combos are
                                                ' being moved. It is cleared on both exits.
                                                vboolSelectingDeliveryZoneNoRefresh = True


                                                ' This is the same indexed lookup as for stores,
                                                ' done on dtIvDlzn15112DeliveryZoneList_DT by dzne.
                                                ' An apostrophe in the zone name throws in the same
                                                ' way and shows #515230; the combo's selected index
                                                ' is then left unchanged.
                                                If _vboolEnabledFindIndexedDeliveryZoneDatatable Then
                                                    Dim vbboolFinDzf As Boolean = False
                                                    Dim vrwOpIdxFndDzf As DataRow()
                                                    Dim vintContFinDzf As Integer = 0

                                                    vintCaller = 3

                                                    Try


                                                        ' The description is trimmed and each apostrophe
                                                        ' doubled inside the filter literal, which is how a
                                                        ' DataTable filter escapes a quote. A name such as
                                                        ' Joe's is therefore searched as 'Joe''s' and does
                                                        ' not break the expression.
                                                        vrwOpIdxFndDzf = dtIvDlzn15112DeliveryZoneList_DT.Select("dzne = '" & vstrDllZnDs.Trim().Replace("'", "''") & "'")


                                                        vintCaller = 4
                                                        If Not vrwOpIdxFndDzf Is Nothing Then

                                                            Try
                                                                For vintContFinDzf = 0 To vrwOpIdxFndDzf.Length - 1

                                                                    vintCaller = 7


                                                                    If Not String.IsNullOrEmpty(vrwOpIdxFndDzf(vintContFinDzf).Item("dzne").ToString) Then
                                                                        vintCaller = 8

                                                                        If Not String.IsNullOrEmpty(vrwOpIdxFndDzf(vintContFinDzf).Item("idxIndex").ToString) Then
                                                                            vintIndex = vrwOpIdxFndDzf(vintContFinDzf).Item("idxIndex")
                                                                        Else
                                                                            vintIndex = -1
                                                                        End If

                                                                        ' The index is accepted only within 0..Items.Count-1
                                                                        ' of the zone combo, and the first accepted row
                                                                        ' wins.
                                                                        If vintIndex >= 0 And vintIndex <= ctCmbDeliveryZone.Items.Count - 1 Then
                                                                            vbboolFinDzf = True

                                                                        End If
                                                                    End If

                                                                    If vbboolFinDzf Then

                                                                        Try
                                                                            ' Both a successful and a failed assignment end the
                                                                            ' row loop, so a rejected SelectedIndex leaves the
                                                                            ' zone selection unchanged and is not retried with a
                                                                            ' later row.
                                                                            ctCmbDeliveryZone.SelectedIndex = vintIndex

                                                                            Exit For
                                                                        Catch ex As Exception
                                                                            Exit For
                                                                        End Try
                                                                    End If


                                                                Next
                                                            Catch ex As Exception
                                                                MsgBox("Error #503118, " & Err.Description & ". Please contact your system manager. " & vintCaller)

                                                            End Try

                                                        End If

                                                    Catch ex As Exception
                                                        MsgBox("Error #515230, " & Err.Description & ". Please contact your system manager. " & vintCaller)
                                                    End Try

                                                Else
                                                    ' With the indexed lookup off, the zone combo is
                                                    ' searched by text and the result is assigned
                                                    ' directly.
                                                    vintIndex = objClsCustomer.BuscarIndiceCombo(ctCmbDeliveryZone, vstrDllZnDs.Trim())

                                                    ctCmbDeliveryZone.SelectedIndex = vintIndex
                                                End If

                                                ' The ready-time and zone-id combos are parallel to
                                                ' ctCmbDeliveryZone and follow its index.
                                                cmbDeliveryZoneReadyTime.SelectedIndex = ctCmbDeliveryZone.SelectedIndex
                                                ctCmbDeliveryZoneID.SelectedIndex = ctCmbDeliveryZone.SelectedIndex

                                                ' The no-refresh flag is cleared before the time
                                                ' combos are reset, so those three assignments run
                                                ' with the flag already False.
                                                vboolSelectingDeliveryZoneNoRefresh = False

                                                ' After an existing zone is picked, the three time
                                                ' combos are cleared to -1. Only a newly added zone,
                                                ' below, aligns them to its index.
                                                vComboDeliveryZoneTimeStart(0).SelectedIndex = -1
                                                vComboDeliveryZoneTimeEnd(0).SelectedIndex = -1
                                                vComboDeliveryZoneEnabledTime(0).SelectedIndex = -1

                                            End If

                                        Catch ex As Exception
                                            vboolSelectingDeliveryZoneNoRefresh = False
                                        End Try

                                    ElseIf vstrDllZnDs.Trim() <> "" Then
                                        ' The zone is added to the combo and registered through
                                        ' ADDNewDeliveryZone under the current store id. The
                                        ' result of GetNewDeliveryZoneID is then appended to the
                                        ' unique-id combo, so both lists hold this zone at the
                                        ' same position.
                                        ctCmbDeliveryZone.Items.Add(vstrDllZnDs.Trim())
                                        ' The zone is registered under the store id that
                                        ' cmbStoresId shows after the store section above, or
                                        ' under its earlier text when that section did not move
                                        ' it.
                                        ADDNewDeliveryZone(vstrDllZnDs.Trim(), cmbStoresId.Text.Trim(), pTypeMultiCpny, pCpnyID)

                                        vlngRndDlznTemp = GetNewDeliveryZoneID(vstrDllZnDs.Trim(), pTypeMultiCpny, pCpnyID)
                                        vComboDeliveryZoneUniqueID(0).Items.Add(vlngRndDlznTemp.ToString().Trim())
                                        ctCmbDeliveryZone.SelectedIndex = objClsCustomer.BuscarIndiceCombo(ctCmbDeliveryZone, vstrDllZnDs.Trim())

                                        vComboDeliveryZoneUniqueID(0).SelectedIndex = ctCmbDeliveryZone.SelectedIndex
                                        cmbDeliveryZoneReadyTime.SelectedIndex = ctCmbDeliveryZone.SelectedIndex
                                        ctCmbDeliveryZoneID.SelectedIndex = ctCmbDeliveryZone.SelectedIndex

                                        vComboDeliveryZoneTimeStart(0).SelectedIndex = ctCmbDeliveryZone.SelectedIndex
                                        vComboDeliveryZoneTimeEnd(0).SelectedIndex = ctCmbDeliveryZone.SelectedIndex
                                        vComboDeliveryZoneEnabledTime(0).SelectedIndex = ctCmbDeliveryZone.SelectedIndex
                                    End If
                                Else
                                    ' An empty idDlzn leaves every zone combo as it was and only
                                    ' resets the two local values.
                                    vintIdDlzn = 0
                                    vstrDllZnDs = ""
                                End If

                                ' The order and delivery notes are cleared when empty, so neither
                                ' note can carry over from an earlier order.
                                If Not String.IsNullOrEmpty(sqlConsultOdbcEt.Item("ordrnte").ToString) Then
                                    txtOrderNote2Order.Text = sqlConsultOdbcEt.Item("ordrnte").ToString.Trim()
                                Else
                                    txtOrderNote2Order.Text = ""
                                End If

                                If Not String.IsNullOrEmpty(sqlConsultOdbcEt.Item("dlvrynte").ToString) Then
                                    txtOrderNote1Delivery.Text = sqlConsultOdbcEt.Item("dlvrynte").ToString.Trim()
                                Else
                                    txtOrderNote1Delivery.Text = ""
                                End If

                                Try
                                    ' A token made only of spaces passes this check, but after
                                    ' trimming the flag below becomes False.
                                    If Not String.IsNullOrEmpty(sqlConsultOdbcEt.Item("tkn").ToString) Then
                                        m_vstrBluePayLinkingProccessLinkNo = sqlConsultOdbcEt.Item("tkn").ToString.Trim()
                                        vTextBoxMemberLastTokenNo.Text = m_vstrBluePayLinkingProccessLinkNo.Trim()
                                        tstLbl4PaymentToken.Text = "Token: " & m_vstrBluePayLinkingProccessLinkNo.Trim()
                                        tstLabelBPToken.Text = "Token: " & m_vstrBluePayLinkingProccessLinkNo.Trim()
                                        m_vstrBluePayPaymentToken = m_vstrBluePayLinkingProccessLinkNo.Trim()
                                        If m_vstrBluePayLinkingProccessLinkNo.Trim() <> "" Then
                                            m_gvboolTokenSelectedFromCustomerList = True
                                        Else
                                            m_gvboolTokenSelectedFromCustomerList = False
                                        End If

                                        ' The payment account is looked up by order number and
                                        ' token together.
                                        m_vstrBluePayLinkingPayment_Account = FindBluePayLinkPaymentAccount(eoOrderId.Trim(), m_vstrBluePayLinkingProccessLinkNo.Trim(), sqlConnEvviTixOdbcUpdateSrc_b)

                                    Else
                                        ' Without a token, every token field and label is reset.
                                        ' This keeps an earlier order's token from carrying over.
                                        m_vstrBluePayLinkingProccessLinkNo = ""
                                        vTextBoxMemberLastTokenNo.Text = ""
                                        tstLbl4PaymentToken.Text = "Token: "
                                        tstLabelBPToken.Text = "Token: "
                                        m_vstrBluePayPaymentToken = ""
                                        m_vstrBluePayLinkingPayment_Account = ""
                                        m_gvboolTokenSelectedFromCustomerList = False
                                    End If

                                Catch ex As Exception

                                End Try


                                ' The loyalty read has its own Try with an empty Catch, so a
                                ' missing LyltyID column leaves the member id box and its label as
                                ' they were.
                                Try
                                    If Not String.IsNullOrEmpty(sqlConsultOdbcEt.Item("LyltyID").ToString) Then
                                        vTextBoxASMemberID.Text = sqlConsultOdbcEt.Item("LyltyID").ToString.Trim()
                                    Else
                                        vTextBoxASMemberID.Text = ""
                                    End If


                                    If vTextBoxASMemberID.Text.Trim() <> "" Then
                                        ' The web member label shows the member id after a leading
                                        ' space, and it is cleared when there is no id.
                                        lblWebMemberID.Text = " " & vTextBoxASMemberID.Text.Trim()
                                    Else
                                        lblWebMemberID.Text = ""
                                    End If

                                Catch ex As Exception

                                End Try


                                vintCaller = 33

                            End If

                            ' The item query sits inside the header loop, not inside the first-row
                            ' block, so it runs once for every header row. A header procedure that
                            ' returns two rows for the same order adds every item to the grid
                            ' twice.
                            Dim stsqlStoreProcedureDtl0108 As String = ""

                            ' Live orders use the Od20108 procedure and history orders the Ro20198
                            ' history procedure. Both take the order number first and, in the
                            ' company variant, the company id second.
                            If chkHistoryOrders.Checked = False Then
                                If pTypeMultiCpny = 1 Then
                                    If m_gvboolEnabledStoreFilterByCompany Then
                                        stsqlStoreProcedureDtl0108 = "{call spGetSQLTablesQrydtSoRtOd20108Cpny(?,?)}"
                                    Else
                                        stsqlStoreProcedureDtl0108 = "{call spGetSQLTablesQrydtSoRtOd20108(?)}"
                                    End If
                                Else
                                    stsqlStoreProcedureDtl0108 = "{call spGetSQLTablesQrydtSoRtOd20108(?)}"
                                End If
                            Else
                                If pTypeMultiCpny = 1 Then
                                    If m_gvboolEnabledStoreFilterByCompany Then
                                        stsqlStoreProcedureDtl0108 = "{call spGetSQLTablesQrydtSoRhRo20198ViewHstryCpny(?,?)}"
                                    Else
                                        stsqlStoreProcedureDtl0108 = "{call spGetSQLTablesQrydtSoRhRo20198ViewHstry(?)}"
                                    End If
                                Else
                                    stsqlStoreProcedureDtl0108 = "{call spGetSQLTablesQrydtSoRhRo20198ViewHstry(?)}"

                                End If

                            End If


                            ' A new item command is built for each header row on
                            ' sqlConncnConEvviTixShowDet01, the connection reserved for the item
                            ' level.
                            Dim sqlCmdDtl08Odbc As New OdbcCommand(stsqlStoreProcedureDtl0108, sqlConncnConEvviTixShowDet01)
                            sqlCmdDtl08Odbc.CommandType = CommandType.StoredProcedure
                            ' The item query gets 120 seconds. The other commands keep the
                            ' provider's default timeout.
                            sqlCmdDtl08Odbc.CommandTimeout = 120

                            ' As with the header, a failure while adding parameters shows 445001,
                            ' and the command still runs with the parameters that were added.
                            Try
                                sqlCmdDtl08Odbc.Parameters.Add("@IdOrd", OdbcType.NVarChar, 20).Value = eoOrderId.Trim()
                                If pTypeMultiCpny = 1 Then
                                    If m_gvboolEnabledStoreFilterByCompany Then
                                        sqlCmdDtl08Odbc.Parameters.Add("@CpnyID", OdbcType.Int).Value = pCpnyID
                                    End If
                                End If
                            Catch ex As Exception
                                MsgBox("Error 445001, " & Err.Description & ". Please contact your system manager. " & vintCaller)
                            End Try

                            Try
                                ' Both exits of this Try close ShowDet01. That matters because
                                ' opening a connection that is already open throws, and the next
                                ' header row opens it again.
                                sqlConncnConEvviTixShowDet01.Open()
                                sqlConsultOdbcEtDtl08 = sqlCmdDtl08Odbc.ExecuteReader

                                Dim varExstDt As Boolean = sqlConsultOdbcEtDtl08.HasRows

                                If sqlConsultOdbcEtDtl08.HasRows Then

                                    ' Each pass builds one item row, then queries and adds that
                                    ' item's modifiers before the next item is read. This keeps
                                    ' children directly below their item in the grid.
                                    While sqlConsultOdbcEtDtl08.Read()

                                        ' strItmCode is read before the row Try. It feeds the
                                        ' modifier query, column 6 of the sub-modifier rows and
                                        ' the group lookups of this item's children.
                                        If Not String.IsNullOrEmpty(sqlConsultOdbcEtDtl08.Item("Itmcd").ToString) Then
                                            strItmCode = sqlConsultOdbcEtDtl08.Item("Itmcd").ToString.Trim()
                                        Else
                                            strItmCode = ""
                                        End If


                                        Try
                                            ' Item row columns filled below: 0 qty, 2 description,
                                            ' 3 prc, 4 tt, 5 txMto, 6 Itmcd, 7 szeId, 8 and 9
                                            ' store code and name, 10 cst, 13 tpCpn, 14 prcappld,
                                            ' 15 note, 16 row kind, 17 long description, 22 own
                                            ' grid index, 25 keyopt, 27 ItmModId, 29 itmid, 30
                                            ' prntid, 31 answid, 32 answprc, 33 frcdansw, 35 to 39
                                            ' the cb fields.
                                            Dim row0 As New DataGridViewRow

                                            ' CreateCells sizes the row from the grid's columns,
                                            ' so the writes up to column 42 need at least 43
                                            ' columns. With fewer, a write throws into the 6050202
                                            ' handler and this row is not added.
                                            row0.CreateCells(grdShoppingCar)

                                            vintCaller = 54
                                            If chkHistoryOrders.Checked = False Then

                                                If Not String.IsNullOrEmpty(sqlConsultOdbcEtDtl08.Item("tp").ToString) Then
                                                    row0.Cells(16).Value = sqlConsultOdbcEtDtl08.Item("tp").ToString.Trim()
                                                Else
                                                    ' Live rows use the stored tp, or "1" when it is
                                                    ' missing.
                                                    row0.Cells(16).Value = "1"
                                                End If

                                            Else
                                                ' History rows always get kind "1".
                                                row0.Cells(16).Value = "1"

                                            End If


                                            ' A missing quantity counts as 1.
                                            If Not String.IsNullOrEmpty(sqlConsultOdbcEtDtl08.Item("qty").ToString) Then
                                                row0.Cells(0).Value = sqlConsultOdbcEtDtl08.Item("qty")
                                            Else
                                                row0.Cells(0).Value = 1
                                            End If

                                            vintCaller = 55
                                            If Not String.IsNullOrEmpty(sqlConsultOdbcEtDtl08.Item("szeId").ToString) Then
                                                row0.Cells(7).Value = sqlConsultOdbcEtDtl08.Item("szeId")
                                            Else
                                                row0.Cells(7).Value = ""
                                            End If

                                            vintCaller = 56
                                            row0.Cells(1).Value = ""

                                            vintCaller = 57
                                            ' Column 6 and strCdge both get the trimmed Itmcd.
                                            ' When Itmcd is missing both are "", and the
                                            ' description lookups below then run with an empty
                                            ' code.
                                            If Not String.IsNullOrEmpty(sqlConsultOdbcEtDtl08.Item("Itmcd").ToString) Then
                                                row0.Cells(6).Value = sqlConsultOdbcEtDtl08.Item("Itmcd").ToString.Trim()
                                                strCdge = sqlConsultOdbcEtDtl08.Item("Itmcd").ToString.Trim()
                                            Else
                                                row0.Cells(6).Value = ""
                                                strCdge = ""
                                            End If

                                            'Get description from ItemID
                                            vintCaller = 58

                                            If Not String.IsNullOrEmpty(sqlConsultOdbcEtDtl08.Item("Tt").ToString) Then
                                                ' Tt is converted implicitly to Double; a
                                                ' non-numeric value throws into the 6050202 handler
                                                ' and the row is not added. The reader resolves "Tt"
                                                ' here and "tt" below to the same column, because a
                                                ' name lookup falls back to a case-insensitive
                                                ' match.
                                                varFtrPriceExtent = sqlConsultOdbcEtDtl08.Item("Tt")
                                            Else
                                                varFtrPriceExtent = 0
                                            End If

                                            ' A negative line total marks a discount line. Its
                                            ' description comes from FindCouponDiscountName
                                            ' instead of the item lookup.
                                            If varFtrPriceExtent < 0 Then
                                                row0.Cells(2).Value = FindCouponDiscountName(strCdge.Trim())
                                            Else
                                                ' Interface 1 shows the long description. Other
                                                ' interfaces prefer the short one and fall back to
                                                ' the long one, then to empty.
                                                If m_gvintPOSOnlineInterfaceInUse = 1 Then
                                                    ' Under interface 1 the description is the
                                                    ' long-description lookup as returned, without the
                                                    ' empty fallback used by the other interfaces.
                                                    row0.Cells(2).Value = FindItemsOrderInfo(strCdge.Trim(), "ItmDs")
                                                Else

                                                    ' For example, with an empty short description and a
                                                    ' long description of "Large Pizza", column 2 gets
                                                    ' "Large Pizza"; with both empty it gets "" and may
                                                    ' then take the line note below.
                                                    varItem_Description_In_Library = FindItemsOrderInfo(strCdge.Trim(), "ItmDsSh")

                                                    If varItem_Description_In_Library.Trim() <> "" Then
                                                        row0.Cells(2).Value = varItem_Description_In_Library.Trim()
                                                    Else
                                                        varItem_Description_In_Library = FindItemsOrderInfo(strCdge.Trim(), "ItmDs")
                                                        If varItem_Description_In_Library.Trim() <> "" Then
                                                            row0.Cells(2).Value = varItem_Description_In_Library.Trim()
                                                        Else
                                                            row0.Cells(2).Value = ""
                                                        End If

                                                    End If

                                                End If
                                            End If

                                            row0.Cells(15).Value = ""

                                            'extra item long description
                                            row0.Cells(17).Value = FindItemsOrderInfo(strCdge.Trim(), "ItmDs")

                                            vintCaller = 59
                                            ' A "CUSTOM NOTES" or blank description is replaced by
                                            ' the line note, which is also kept in column 15.
                                            If row0.Cells(2).Value.ToString.Trim() = "CUSTOM NOTES" Or row0.Cells(2).Value.ToString.Trim() = "" Then
                                                If Not String.IsNullOrEmpty(sqlConsultOdbcEtDtl08.Item("Nte").ToString) Then
                                                    row0.Cells(2).Value = sqlConsultOdbcEtDtl08.Item("Nte").ToString.Trim()
                                                    row0.Cells(15).Value = sqlConsultOdbcEtDtl08.Item("Nte").ToString.Trim()
                                                End If
                                            End If

                                            If row0.Cells(2).Value.ToString.Trim() = "" AndAlso Not String.IsNullOrEmpty(sqlConsultOdbcEtDtl08.Item("Nte").ToString) Then
                                                row0.Cells(2).Value = sqlConsultOdbcEtDtl08.Item("Nte").ToString.Trim()
                                                row0.Cells(15).Value = sqlConsultOdbcEtDtl08.Item("Nte").ToString.Trim()
                                            End If

                                            ' prc and txMto default to 0 when missing, while a
                                            ' missing tt leaves column 4 as "" on item rows.
                                            ' Modifier rows default all three to 0.
                                            If Not String.IsNullOrEmpty(sqlConsultOdbcEtDtl08.Item("prc").ToString) Then
                                                row0.Cells(3).Value = sqlConsultOdbcEtDtl08.Item("prc")
                                            Else
                                                row0.Cells(3).Value = 0
                                            End If

                                            vintCaller = 60
                                            If Not String.IsNullOrEmpty(sqlConsultOdbcEtDtl08.Item("tt").ToString) Then
                                                row0.Cells(4).Value = sqlConsultOdbcEtDtl08.Item("tt")
                                            Else
                                                row0.Cells(4).Value = ""
                                            End If

                                            vintCaller = 61
                                            If Not String.IsNullOrEmpty(sqlConsultOdbcEtDtl08.Item("txMto").ToString) Then
                                                row0.Cells(5).Value = sqlConsultOdbcEtDtl08.Item("txMto")
                                            Else
                                                row0.Cells(5).Value = 0
                                            End If

                                            vintCaller = 60
                                            ' Every item row carries the store code and name
                                            ' resolved from the header location. Both stay empty
                                            ' when the header had no location.
                                            If Not String.IsNullOrEmpty(vstrCstmRx) Then
                                                row0.Cells(8).Value = vstrCstmRx.Trim()
                                            Else
                                                row0.Cells(8).Value = ""
                                            End If

                                            vintCaller = 62
                                            If Not String.IsNullOrEmpty(vstrCstmRxNm) Then
                                                row0.Cells(9).Value = vstrCstmRxNm.Trim()
                                            Else
                                                row0.Cells(9).Value = ""
                                            End If

                                            vintCaller = 63
                                            If Not String.IsNullOrEmpty(sqlConsultOdbcEtDtl08.Item("cst").ToString) Then
                                                ' cst goes to column 10, 0 when missing. Columns 11
                                                ' and 12 are left blank on item rows.
                                                row0.Cells(10).Value = sqlConsultOdbcEtDtl08.Item("cst")
                                            Else
                                                row0.Cells(10).Value = 0
                                            End If

                                            row0.Cells(11).Value = ""

                                            row0.Cells(12).Value = ""

                                            vintCaller = 64

                                            ' ItmModId ties this item to its modifier rows and is
                                            ' passed to the modifier query below.
                                            If Not String.IsNullOrEmpty(sqlConsultOdbcEtDtl08.Item("ItmModId").ToString) Then
                                                row0.Cells(27).Value = sqlConsultOdbcEtDtl08.Item("ItmModId").ToString.Trim()

                                                strItmModId = sqlConsultOdbcEtDtl08.Item("ItmModId").ToString.Trim()
                                            Else
                                                row0.Cells(27).Value = ""
                                                strItmModId = ""
                                            End If


                                            vintCaller = 65
                                            If Not String.IsNullOrEmpty(sqlConsultOdbcEtDtl08.Item("itmid").ToString) Then
                                                row0.Cells(29).Value = sqlConsultOdbcEtDtl08.Item("itmid")
                                                vlngLastPixelAdded = sqlConsultOdbcEtDtl08.Item("itmid")
                                            Else
                                                ' A row without itmid takes the next number from a
                                                ' running counter. For example, a first item with no
                                                ' itmid gets 1 and the next one without itmid gets
                                                ' 2. An item with itmid 7 sets the counter to 7 even
                                                ' when the counter was higher.
                                                If vlngLastPixelAdded <= 0 Then
                                                    vlngLastPixelAdded = 1
                                                Else
                                                    vlngLastPixelAdded = vlngLastPixelAdded + 1
                                                End If

                                                row0.Cells(29).Value = vlngLastPixelAdded
                                            End If

                                            ' The form-level pixel fields are left at the id just
                                            ' given to this row. They are updated again after
                                            ' every modifier and sub-modifier row.
                                            vintCaller = 67
                                            'modified for pixel
                                            m_vlngLastItemIdSelectedPixel = vlngLastPixelAdded
                                            m_vlngItemParentIdSelectedPixel = vlngLastPixelAdded
                                            m_vlngLastItemIdSelectedPixelForcedChoice = vlngLastPixelAdded
                                            m_vlngItemIdCounterPixel = vlngLastPixelAdded

                                            vintCaller = 68
                                            ' Without prntid, an item row is its own parent.
                                            If Not String.IsNullOrEmpty(sqlConsultOdbcEtDtl08.Item("prntid").ToString) Then
                                                row0.Cells(30).Value = sqlConsultOdbcEtDtl08.Item("prntid")
                                            Else
                                                row0.Cells(30).Value = vlngLastPixelAdded
                                            End If

                                            vintCaller = 69
                                            ' A modifier row without its own itmid numbers on from
                                            ' this item. After item 7, the first two such
                                            ' modifiers get 8 and 9.
                                            vLngItemParentId = vlngLastPixelAdded

                                            vintCaller = 70
                                            ' answid is stored as read, "" when missing; the same
                                            ' rule holds for modifier and sub-modifier rows.
                                            If Not String.IsNullOrEmpty(sqlConsultOdbcEtDtl08.Item("answid").ToString) Then
                                                row0.Cells(31).Value = sqlConsultOdbcEtDtl08.Item("answid")
                                            Else
                                                row0.Cells(31).Value = ""
                                            End If

                                            vintCaller = 71
                                            If Not String.IsNullOrEmpty(sqlConsultOdbcEtDtl08.Item("answprc").ToString) Then
                                                ' For answprc and frcdansw, 1 becomes "1" and
                                                ' anything else becomes "0".
                                                If sqlConsultOdbcEtDtl08.Item("answprc") = 1 Then
                                                    row0.Cells(32).Value = "1"
                                                Else
                                                    row0.Cells(32).Value = "0"
                                                End If
                                            Else
                                                row0.Cells(32).Value = "0"
                                            End If

                                            vintCaller = 72
                                            If Not String.IsNullOrEmpty(sqlConsultOdbcEtDtl08.Item("frcdansw").ToString) Then
                                                If sqlConsultOdbcEtDtl08.Item("frcdansw") = 1 Then
                                                    row0.Cells(33).Value = "1"
                                                Else
                                                    row0.Cells(33).Value = "0"
                                                End If

                                            Else
                                                row0.Cells(33).Value = "0"
                                            End If

                                            vintCaller = 74

                                            If Not String.IsNullOrEmpty(sqlConsultOdbcEtDtl08.Item("cbitmid").ToString) Then
                                                If sqlConsultOdbcEtDtl08.Item("cbitmid") = 1 Then
                                                    row0.Cells(34).Value = "0"
                                                Else
                                                    row0.Cells(34).Value = "0"
                                                End If
                                            Else
                                                row0.Cells(34).Value = "0"
                                            End If

                                            vintCaller = 75

                                            If Not String.IsNullOrEmpty(sqlConsultOdbcEtDtl08.Item("tpCpn").ToString) Then
                                                row0.Cells(13).Value = sqlConsultOdbcEtDtl08.Item("tpCpn")
                                            Else
                                                row0.Cells(13).Value = "0"
                                            End If

                                            vintCaller = 76
                                            ' A missing tpCpn becomes "0" and a missing prcappld
                                            ' becomes "2".
                                            If Not String.IsNullOrEmpty(sqlConsultOdbcEtDtl08.Item("prcappld").ToString) Then
                                                row0.Cells(14).Value = sqlConsultOdbcEtDtl08.Item("prcappld")
                                            Else
                                                row0.Cells(14).Value = "2"
                                            End If

                                            Try

                                                If Not String.IsNullOrEmpty(sqlConsultOdbcEtDtl08.Item("keyopt").ToString) Then
                                                    strKeyOption = sqlConsultOdbcEtDtl08.Item("keyopt").ToString.Trim()
                                                Else
                                                    strKeyOption = ""
                                                End If

                                            Catch ex As Exception
                                                strKeyOption = ""
                                            End Try

                                            vintCaller = 77

                                            ' Columns 18 to 21 hold modifier data (MODCODE, the
                                            ' group name, ITEMID and the modifier quantity), so
                                            ' item rows leave them blank.
                                            row0.Cells(18).Value = ""
                                            row0.Cells(19).Value = ""
                                            row0.Cells(20).Value = ""
                                            row0.Cells(21).Value = ""

                                            row0.Cells(23).Value = ""
                                            ' Column 24 starts at "0" on item rows. Only modifier
                                            ' rows are ever set to 1, by the marking done when a
                                            ' sub-modifier is found.
                                            row0.Cells(24).Value = "0"
                                            ' Column 25 carries keyopt. A missing or unreadable
                                            ' value leaves it empty.
                                            row0.Cells(25).Value = strKeyOption.Trim()
                                            ' Column 26, the child depth, is blank on item rows,
                                            ' as is column 28, which holds ModModId on child rows.
                                            row0.Cells(26).Value = ""
                                            row0.Cells(28).Value = ""

                                            vintCaller = 78

                                            ' The cb columns 35 to 39 take the row's trimmed
                                            ' values, and "0" when a value is missing.
                                            If Not String.IsNullOrEmpty(sqlConsultOdbcEtDtl08.Item("cbitmtp").ToString) Then
                                                row0.Cells(35).Value = sqlConsultOdbcEtDtl08.Item("cbitmtp").ToString.Trim()
                                            Else
                                                row0.Cells(35).Value = "0"
                                            End If

                                            vintCaller = 79
                                            If Not String.IsNullOrEmpty(sqlConsultOdbcEtDtl08.Item("cbGrpid").ToString) Then
                                                row0.Cells(36).Value = sqlConsultOdbcEtDtl08.Item("cbGrpid").ToString.Trim()
                                            Else
                                                row0.Cells(36).Value = "0"
                                            End If


                                            vintCaller = 80
                                            If Not String.IsNullOrEmpty(sqlConsultOdbcEtDtl08.Item("CboGrpObj").ToString) Then
                                                row0.Cells(37).Value = sqlConsultOdbcEtDtl08.Item("CboGrpObj").ToString.Trim()
                                            Else
                                                row0.Cells(37).Value = "0"
                                            End If

                                            vintCaller = 81
                                            If Not String.IsNullOrEmpty(sqlConsultOdbcEtDtl08.Item("cboMlInf1").ToString) Then
                                                row0.Cells(38).Value = sqlConsultOdbcEtDtl08.Item("cboMlInf1").ToString.Trim()
                                            Else
                                                row0.Cells(38).Value = "0"
                                            End If

                                            vintCaller = 82
                                            If Not String.IsNullOrEmpty(sqlConsultOdbcEtDtl08.Item("cbgrpitm").ToString) Then
                                                row0.Cells(39).Value = sqlConsultOdbcEtDtl08.Item("cbgrpitm").ToString.Trim()
                                            Else
                                                row0.Cells(39).Value = "0"
                                            End If


                                            row0.Cells(41).Value = ""
                                            row0.Cells(42).Value = ""


                                            vintCaller = 83
                                            ' Rows.Add returns the new row's position, which is
                                            ' stored in column 22 so each row carries its own grid
                                            ' index.
                                            vintRowIndex = grdShoppingCar.Rows.Add(row0)
                                            grdShoppingCar.Rows(vintRowIndex).Cells(22).Value = vintRowIndex


                                            vintCaller = 84
                                            row0.Dispose()

                                        Catch ex As Exception
                                            ' A failing item row shows error 6050202, but its
                                            ' modifiers are still queried with the item code read
                                            ' before the row was built.
                                            MsgBox("Error 6050202, " & Err.Description & ". Please contact your system manager. " & vintCaller)
                                        End Try
                                        'load the item modifiers
                                        vintCaller = 85

                                        ' Interface 1 translates the item code through
                                        ' FindItemsRefCode before the modifier query; other
                                        ' interfaces use the code unchanged.
                                        If m_gvintPOSOnlineInterfaceInUse = 1 Then
                                            varPopCode = FindItemsRefCode(strItmCode.Trim())
                                        Else
                                            ' Here varPopCode takes strItmCode without trimming;
                                            ' the parameter value trims it when it is sent.
                                            varPopCode = strItmCode

                                        End If


                                        ' The Cpny procedure takes four arguments and the other
                                        ' takes three. The parameters below follow the same
                                        ' condition, in the order item, order, ItmModId, company.
                                        If pTypeMultiCpny = 1 Then
                                            If m_gvboolEnabledStoreFilterByCompany Then
                                                stsqlStoreProcedureDtl0109 = "{call spGetSQLTablesOrderDetailMod3ParamsCpny(?,?,?,?)}"
                                            Else
                                                stsqlStoreProcedureDtl0109 = "{call spGetSQLTablesOrderDetailMod3Params(?,?,?)}"
                                            End If
                                        Else
                                            stsqlStoreProcedureDtl0109 = "{call spGetSQLTablesOrderDetailMod3Params(?,?,?)}"
                                        End If


                                        Dim sqlCmdDtl109Odbc As New OdbcCommand(stsqlStoreProcedureDtl0109, sqlConncnConEvviTix4)
                                        sqlCmdDtl109Odbc.CommandType = CommandType.StoredProcedure

                                        ' Unlike the header and item queries, a failure while
                                        ' adding these parameters is swallowed without any
                                        ' message.
                                        Try
                                            sqlCmdDtl109Odbc.Parameters.Add("@ITEMNUMBR", OdbcType.NVarChar, 20).Value = varPopCode.Trim()
                                            sqlCmdDtl109Odbc.Parameters.Add("@SOPNUMBR", OdbcType.NVarChar, 20).Value = eoOrderId.Trim()
                                            ' ItmModId is sent as NVarChar 10, so a longer value
                                            ' is cut to 10 characters.
                                            sqlCmdDtl109Odbc.Parameters.Add("@ItmModId", OdbcType.NVarChar, 10).Value = strItmModId.Trim()

                                            If pTypeMultiCpny = 1 Then
                                                If m_gvboolEnabledStoreFilterByCompany Then
                                                    sqlCmdDtl109Odbc.Parameters.Add("@CpnyID", OdbcType.Int).Value = pCpnyID
                                                End If
                                            End If

                                        Catch ex As Exception

                                        End Try

                                        Try

                                            ' This connection is opened for each item and closed
                                            ' on both exits below, so the next item can open it
                                            ' again.
                                            sqlConncnConEvviTix4.Open()
                                            sqlConsultOdbcEtDtl09 = sqlCmdDtl109Odbc.ExecuteReader

                                            vintCaller = 4

                                            If sqlConsultOdbcEtDtl09.HasRows Then
                                                vintCaller = 9

                                                ' Each modifier pass adds its row and then, when the
                                                ' modifier has an ITEMID, runs the sub-modifier
                                                ' query for it. Sub-modifiers therefore land
                                                ' directly under their modifier.
                                                While sqlConsultOdbcEtDtl09.Read()


                                                    Try
                                                        Dim row2 As New DataGridViewRow

                                                        row2.CreateCells(grdShoppingCar)

                                                        ' Columns 0 and 1, quantity and size, are blank on
                                                        ' modifier rows; the modifier's own quantity goes to
                                                        ' column 21.
                                                        row2.Cells(0).Value = ""
                                                        row2.Cells(1).Value = ""

                                                        row2.Cells(7).Value = ""

                                                        row2.Cells(8).Value = ""
                                                        row2.Cells(9).Value = ""
                                                        row2.Cells(10).Value = ""
                                                        row2.Cells(11).Value = ""
                                                        row2.Cells(12).Value = ""
                                                        row2.Cells(13).Value = ""

                                                        row2.Cells(15).Value = ""
                                                        row2.Cells(17).Value = ""

                                                        row2.Cells(23).Value = ""
                                                        row2.Cells(25).Value = ""

                                                        vintCaller = 93

                                                        ' Modifier rows are kind "2". Column 26 gives the
                                                        ' depth: 0 for a modifier and 1 for a sub-modifier.
                                                        row2.Cells(16).Value = "2"

                                                        vintCaller = 193

                                                        row2.Cells(26).Value = 0

                                                        vintCaller = 194
                                                        ' Column 24 starts at 0 and becomes 1 only when a
                                                        ' sub-modifier follows this modifier.
                                                        row2.Cells(24).Value = 0

                                                        vintCaller = 195

                                                        vintCaller = 196
                                                        ' The trimmed check makes a MODGRPID made only of
                                                        ' spaces count as empty, so column 19 stays blank.
                                                        If Not String.IsNullOrEmpty(sqlConsultOdbcEtDtl09.Item("MODGRPID").ToString) And sqlConsultOdbcEtDtl09.Item("MODGRPID").ToString.Trim() <> "" Then

                                                            vintCaller = 197

                                                            ' Only the part of MODGRPID before the first "-" is
                                                            ' kept. For example, "14-2" gives "14", "14" stays
                                                            ' "14", and "-3" gives "". With interface 1 that
                                                            ' part is converted to an integer, and anything that
                                                            ' is not a number becomes 0 before the name lookup;
                                                            ' other interfaces show the part as it is.
                                                            aPos = InStr(sqlConsultOdbcEtDtl09.Item("MODGRPID").ToString.Trim(), "-", CompareMethod.Text)

                                                            If aPos > 0 Then
                                                                strModIdPart = Microsoft.VisualBasic.Left(sqlConsultOdbcEtDtl09.Item("MODGRPID").ToString.Trim(), aPos - 1)
                                                            Else
                                                                strModIdPart = sqlConsultOdbcEtDtl09.Item("MODGRPID").ToString.Trim()
                                                            End If

                                                            If m_gvintPOSOnlineInterfaceInUse = 1 Then
                                                                Try
                                                                    varInStrDinrs = CInt(strModIdPart)
                                                                Catch ex As Exception
                                                                    varInStrDinrs = 0
                                                                    ' In this modifier path alone, a MODGRPID prefix
                                                                    ' that is not a number also calls
                                                                    ' RecalculateGranTotal before the lookup. The
                                                                    ' sub-modifier paths and the OLE DB modifier path
                                                                    ' only set 0.
                                                                    RecalculateGranTotal()
                                                                End Try


                                                                ' The lookup receives the group number together with
                                                                ' the top item's code and the order number, so
                                                                ' modifiers and sub-modifiers of one item are looked
                                                                ' up against the same item code.
                                                                strModIdPartModName = FindModifierUseMinMaxSold(varInStrDinrs, strItmCode.Trim(), eoOrderId.Trim())

                                                            Else
                                                                strModIdPartModName = strModIdPart

                                                            End If

                                                            vintCaller = 198
                                                            row2.Cells(19).Value = strModIdPartModName.Trim()


                                                        Else
                                                            vintCaller = 199
                                                            row2.Cells(19).Value = ""
                                                        End If


                                                        vintCaller = 94
                                                        If Not String.IsNullOrEmpty(sqlConsultOdbcEtDtl09.Item("ITEMID").ToString) Then
                                                            vintCaller = 95
                                                            strItmPopMod = sqlConsultOdbcEtDtl09.Item("ITEMID").ToString.Trim()
                                                            vintCaller = 96

                                                            ' Interface 1 shows the modifier item through
                                                            ' FindItemsCodeId, but strItmPopMod keeps the raw
                                                            ' ITEMID for the sub-modifier query.
                                                            If m_gvintPOSOnlineInterfaceInUse = 1 Then
                                                                vintCaller = 197
                                                                varPopCodeSalesModifier = FindItemsCodeId(sqlConsultOdbcEtDtl09.Item("ITEMID").ToString.Trim())
                                                                vintCaller = 98


                                                                row2.Cells(20).Value = varPopCodeSalesModifier.Trim()
                                                            Else
                                                                row2.Cells(20).Value = sqlConsultOdbcEtDtl09.Item("ITEMID")
                                                            End If

                                                        Else
                                                            row2.Cells(20).Value = ""
                                                            strItmPopMod = ""
                                                        End If

                                                        vintCaller = 100
                                                        If Not String.IsNullOrEmpty(sqlConsultOdbcEtDtl09.Item("QTY").ToString) Then
                                                            ' A missing QTY counts as 1 and a missing MODCODE is
                                                            ' stored as "".
                                                            row2.Cells(21).Value = sqlConsultOdbcEtDtl09.Item("QTY")
                                                        Else
                                                            row2.Cells(21).Value = 1
                                                        End If

                                                        vintCaller = 101
                                                        If Not String.IsNullOrEmpty(sqlConsultOdbcEtDtl09.Item("MODCODE").ToString) Then
                                                            row2.Cells(18).Value = sqlConsultOdbcEtDtl09.Item("MODCODE")
                                                        Else
                                                            row2.Cells(18).Value = ""
                                                        End If

                                                        vintCaller = 102

                                                        If Not String.IsNullOrEmpty(sqlConsultOdbcEtDtl09.Item("ITEMNUMBR").ToString) Then

                                                            ' Under interface 1 column 6 gets FindItemsCodeId of
                                                            ' ITEMNUMBR; other interfaces keep the raw value.
                                                            If m_gvintPOSOnlineInterfaceInUse = 1 Then
                                                                varPopCodeSalesModifier = FindItemsCodeId(Trim(sqlConsultOdbcEtDtl09.Item("ITEMNUMBR")))
                                                                row2.Cells(6).Value = varPopCodeSalesModifier
                                                            Else
                                                                row2.Cells(6).Value = sqlConsultOdbcEtDtl09.Item("ITEMNUMBR")
                                                            End If

                                                        Else
                                                            row2.Cells(6).Value = ""
                                                        End If

                                                        vintCaller = 103
                                                        If Not String.IsNullOrEmpty(sqlConsultOdbcEtDtl09.Item("ITEMMODNAME").ToString) Then
                                                            ' Ten spaces indent modifier names under their item
                                                            ' in the grid.
                                                            row2.Cells(2).Value = Space(10) & sqlConsultOdbcEtDtl09.Item("ITEMMODNAME").ToString.Trim()
                                                        Else
                                                            row2.Cells(2).Value = ""
                                                        End If

                                                        vintCaller = 104
                                                        If Not String.IsNullOrEmpty(sqlConsultOdbcEtDtl09.Item("prc").ToString) Then
                                                            row2.Cells(3).Value = sqlConsultOdbcEtDtl09.Item("prc")
                                                        Else
                                                            row2.Cells(3).Value = 0
                                                        End If

                                                        vintCaller = 105
                                                        If Not String.IsNullOrEmpty(sqlConsultOdbcEtDtl09.Item("Tt").ToString) Then
                                                            row2.Cells(4).Value = sqlConsultOdbcEtDtl09.Item("Tt")
                                                        Else
                                                            row2.Cells(4).Value = 0
                                                        End If

                                                        vintCaller = 106
                                                        If Not String.IsNullOrEmpty(sqlConsultOdbcEtDtl09.Item("txMto").ToString) Then
                                                            row2.Cells(5).Value = sqlConsultOdbcEtDtl09.Item("txMto")
                                                        Else
                                                            row2.Cells(5).Value = 0
                                                        End If

                                                        vintCaller = 107

                                                        ' strModModId feeds the sub-modifier query. It is
                                                        ' cleared when ModModId is missing, so that query
                                                        ' then runs with "".
                                                        If Not String.IsNullOrEmpty(sqlConsultOdbcEtDtl09.Item("ModModId").ToString) Then
                                                            row2.Cells(28).Value = sqlConsultOdbcEtDtl09.Item("ModModId")
                                                            strModModId = sqlConsultOdbcEtDtl09.Item("ModModId").ToString.Trim()
                                                        Else
                                                            row2.Cells(28).Value = ""
                                                            strModModId = ""
                                                        End If

                                                        vintCaller = 108
                                                        If Not String.IsNullOrEmpty(sqlConsultOdbcEtDtl09.Item("ItmModId").ToString) Then
                                                            row2.Cells(27).Value = sqlConsultOdbcEtDtl09.Item("ItmModId")
                                                        Else
                                                            row2.Cells(27).Value = ""
                                                        End If

                                                        vintCaller = 109
                                                        ' This captures the id of the row added just before
                                                        ' this one. A modifier without prntid takes that id
                                                        ' as its parent. For example, after item 7 the first
                                                        ' modifier with neither itmid nor prntid gets id 8
                                                        ' and parent 7.
                                                        vintPixelLinkItemId = vlngLastPixelAdded

                                                        If Not String.IsNullOrEmpty(sqlConsultOdbcEtDtl09.Item("itmid").ToString) Then
                                                            row2.Cells(29).Value = sqlConsultOdbcEtDtl09.Item("itmid")

                                                            ' A stored itmid only moves the counter forward. A
                                                            ' smaller value leaves the counter where it was.
                                                            If sqlConsultOdbcEtDtl09.Item("itmid") > vlngLastPixelAdded Then
                                                                vlngLastPixelAdded = sqlConsultOdbcEtDtl09.Item("itmid")
                                                            End If

                                                        Else
                                                            ' For example, item 7 resets the base to 7. A
                                                            ' modifier with a stored itmid of 12 raises
                                                            ' vlngLastPixelAdded to 12 but leaves the base at 7.
                                                            ' The next modifier without itmid then gets 8, and
                                                            ' the counter drops back to 8.
                                                            vLngItemParentId = vLngItemParentId + 1
                                                            vlngLastPixelAdded = vLngItemParentId
                                                            row2.Cells(29).Value = vLngItemParentId

                                                        End If

                                                        vintCaller = 110
                                                        'modified for pixel
                                                        m_vlngItemParentIdSelectedPixel = vlngLastPixelAdded
                                                        m_vlngLastItemIdSelectedPixelForcedChoice = vlngLastPixelAdded
                                                        m_vlngItemIdCounterPixel = vlngLastPixelAdded

                                                        If Not String.IsNullOrEmpty(sqlConsultOdbcEtDtl09.Item("prntid").ToString) Then
                                                            row2.Cells(30).Value = sqlConsultOdbcEtDtl09.Item("prntid")
                                                        Else
                                                            row2.Cells(30).Value = vintPixelLinkItemId
                                                        End If


                                                        vintCaller = 111

                                                        If Not String.IsNullOrEmpty(sqlConsultOdbcEtDtl09.Item("answid").ToString) Then
                                                            row2.Cells(31).Value = sqlConsultOdbcEtDtl09.Item("answid")
                                                        Else
                                                            row2.Cells(31).Value = ""
                                                        End If

                                                        vintCaller = 112

                                                        ' AndAlso skips the comparison when the value is
                                                        ' empty. The column is compared with True here, not
                                                        ' with 1 as on ODBC item rows.
                                                        If Not String.IsNullOrEmpty(sqlConsultOdbcEtDtl09.Item("answprc").ToString) _
                                                        AndAlso sqlConsultOdbcEtDtl09.Item("answprc") = True Then
                                                            row2.Cells(32).Value = "1"
                                                        Else
                                                            row2.Cells(32).Value = "0"
                                                        End If

                                                        vintCaller = 113
                                                        If Not String.IsNullOrEmpty(sqlConsultOdbcEtDtl09.Item("frcdansw").ToString) _
                                                        AndAlso sqlConsultOdbcEtDtl09.Item("frcdansw") = True Then
                                                            row2.Cells(33).Value = "1"
                                                        Else
                                                            row2.Cells(33).Value = "0"
                                                        End If

                                                        vintCaller = 114
                                                        If Not String.IsNullOrEmpty(sqlConsultOdbcEtDtl09.Item("cbitmid").ToString) _
                                                        AndAlso sqlConsultOdbcEtDtl09.Item("cbitmid") = 1 Then
                                                            row2.Cells(34).Value = "0"

                                                        Else
                                                            row2.Cells(34).Value = "0"
                                                        End If


                                                        vintCaller = 115

                                                        ' Modifier rows store "0" in the coupon type and
                                                        ' price-applied columns, while item rows default a
                                                        ' missing prcappld to "2".
                                                        row2.Cells(13).Value = "0"
                                                        vintCaller = 116
                                                        row2.Cells(14).Value = "0"


                                                        If Not String.IsNullOrEmpty(sqlConsultOdbcEtDtl09.Item("cbitmtp").ToString) Then
                                                            row2.Cells(35).Value = sqlConsultOdbcEtDtl09.Item("cbitmtp").ToString.Trim()
                                                        Else
                                                            row2.Cells(35).Value = "0"
                                                        End If

                                                        If Not String.IsNullOrEmpty(sqlConsultOdbcEtDtl09.Item("cbGrpid").ToString) Then
                                                            row2.Cells(36).Value = sqlConsultOdbcEtDtl09.Item("cbGrpid").ToString.Trim()
                                                        Else
                                                            row2.Cells(36).Value = "0"
                                                        End If

                                                        If Not String.IsNullOrEmpty(sqlConsultOdbcEtDtl09.Item("CboGrpObj").ToString) Then
                                                            row2.Cells(37).Value = sqlConsultOdbcEtDtl09.Item("CboGrpObj").ToString.Trim()
                                                        Else
                                                            row2.Cells(37).Value = "0"
                                                        End If

                                                        If Not String.IsNullOrEmpty(sqlConsultOdbcEtDtl09.Item("cboMlInf1").ToString) Then
                                                            row2.Cells(38).Value = sqlConsultOdbcEtDtl09.Item("cboMlInf1").ToString.Trim()
                                                        Else
                                                            row2.Cells(38).Value = "0"
                                                        End If

                                                        If Not String.IsNullOrEmpty(sqlConsultOdbcEtDtl09.Item("cbgrpitm").ToString) Then
                                                            row2.Cells(39).Value = sqlConsultOdbcEtDtl09.Item("cbgrpitm").ToString.Trim()
                                                        Else
                                                            row2.Cells(39).Value = "0"
                                                        End If

                                                        row2.Cells(41).Value = ""
                                                        row2.Cells(42).Value = ""

                                                        vintCaller = 117
                                                        vintRowIndex = grdShoppingCar.Rows.Add(row2)
                                                        grdShoppingCar.Rows(vintRowIndex).Cells(22).Value = vintRowIndex

                                                        vintCaller = 118
                                                        row2.Dispose()

                                                    Catch ex As Exception
                                                        ' A failed modifier row shows 6050302, and the
                                                        ' sub-modifier query below still runs with whatever
                                                        ' strItmPopMod and strModModId hold at that point.
                                                        MsgBox("Error 6050302, " & Err.Description & ". Please contact your system manager. " & vintCaller)
                                                    End Try

                                                    'now modifier of modifier loop
                                                    If strItmPopMod.Trim() <> "" Then
                                                        ' Sub-modifiers are looked up only for a modifier
                                                        ' that has an ITEMID. The query uses that modifier's
                                                        ' ModModId, which is set a few lines above.
                                                        If m_gvintPOSOnlineInterfaceInUse = 1 Then
                                                            ' Under interface 1 the modifier's ITEMID is mapped
                                                            ' through FindItemsRefCode before being sent as the
                                                            ' sub-modifier ITEMNUMBR, the same mapping the item
                                                            ' code gets for the modifier query.
                                                            varPopCode = FindItemsRefCode(strItmPopMod.Trim())
                                                        Else
                                                            varPopCode = strItmPopMod.Trim()
                                                        End If


                                                        If pTypeMultiCpny = 1 Then
                                                            If m_gvboolEnabledStoreFilterByCompany Then
                                                                stsqlStoreProcedureDtl0117 = "{call spGetSQLTablesOrderDetailModMod3ParamsCpny(?,?,?,?)}"
                                                            Else
                                                                stsqlStoreProcedureDtl0117 = "{call spGetSQLTablesOrderDetailModMod3Params(?,?,?)}"
                                                            End If
                                                        Else
                                                            stsqlStoreProcedureDtl0117 = "{call spGetSQLTablesOrderDetailModMod3Params(?,?,?)}"
                                                        End If

                                                        Dim sqlCmdDtl09OdbcPs As New OdbcCommand(stsqlStoreProcedureDtl0117, sqlConncnConEvviTix5_2)
                                                        sqlCmdDtl09OdbcPs.CommandType = CommandType.StoredProcedure
                                                        Try
                                                            ' These parameters are sized 100, 100 and 160,
                                                            ' unlike the 20, 20 and 10 of the modifier query.
                                                            sqlCmdDtl09OdbcPs.Parameters.Add("@ITEMNUMBR", OdbcType.NVarChar, 100).Value = varPopCode.Trim()
                                                            sqlCmdDtl09OdbcPs.Parameters.Add("@SOPNUMBR", OdbcType.NVarChar, 100).Value = eoOrderId.Trim()
                                                            sqlCmdDtl09OdbcPs.Parameters.Add("@ModModId", OdbcType.NVarChar, 160).Value = strModModId.Trim()

                                                            If pTypeMultiCpny = 1 Then
                                                                If m_gvboolEnabledStoreFilterByCompany Then
                                                                    sqlCmdDtl09OdbcPs.Parameters.Add("@CpnyID", OdbcType.Int).Value = pCpnyID
                                                                End If
                                                            End If

                                                        Catch ex As Exception

                                                        End Try

                                                        Try
                                                            ' This connection is opened once per modifier that
                                                            ' has an ITEMID and closed on both exits below.
                                                            sqlConncnConEvviTix5_2.Open()
                                                            sqlConsultDtl0109POS = sqlCmdDtl09OdbcPs.ExecuteReader

                                                            vintCaller = 4
                                                            ofCntv = True
                                                            If sqlConsultDtl0109POS.HasRows Then
                                                                vintCaller = 9
                                                                While sqlConsultDtl0109POS.Read()
                                                                    ' vintRowIndex still points at the modifier row
                                                                    ' added just above. This step must therefore run
                                                                    ' before the first sub-modifier row is added: it
                                                                    ' marks that modifier with 1 in column 24 and puts
                                                                    ' its item code in column 23. ofCntv is reset before
                                                                    ' each sub-modifier query, so each modifier that has
                                                                    ' children is marked once.
                                                                    If ofCntv Then
                                                                        ofCntv = False
                                                                        grdShoppingCar.Rows(vintRowIndex).Cells(24).Value = 1
                                                                        vintCaller = 113
                                                                        If m_gvintPOSOnlineInterfaceInUse = 1 Then
                                                                            varPopCodeSalesModifier = FindItemsCodeId(strItmPopMod.Trim())
                                                                            ' The marked modifier gets its own code in column
                                                                            ' 23, mapped through FindItemsCodeId under interface
                                                                            ' 1.
                                                                            grdShoppingCar.Rows(vintRowIndex).Cells(23).Value = varPopCodeSalesModifier.Trim()
                                                                        Else
                                                                            grdShoppingCar.Rows(vintRowIndex).Cells(23).Value = strItmPopMod.Trim()
                                                                        End If

                                                                        vintCaller = 144
                                                                    End If

                                                                    Dim row30 As New DataGridViewRow

                                                                    row30.CreateCells(grdShoppingCar)

                                                                    row30.Cells(0).Value = ""
                                                                    row30.Cells(1).Value = ""

                                                                    row30.Cells(7).Value = ""

                                                                    row30.Cells(8).Value = ""
                                                                    row30.Cells(9).Value = ""
                                                                    row30.Cells(10).Value = ""
                                                                    row30.Cells(11).Value = ""
                                                                    row30.Cells(12).Value = ""
                                                                    row30.Cells(13).Value = ""

                                                                    row30.Cells(15).Value = ""
                                                                    row30.Cells(17).Value = ""

                                                                    row30.Cells(25).Value = ""

                                                                    vintCaller = 115

                                                                    row30.Cells(16).Value = "2"

                                                                    ' A depth of 1 marks a sub-modifier row.
                                                                    row30.Cells(26).Value = 1


                                                                    vintCaller = 116
                                                                    ' The MODGRPID prefix is split as on modifier rows,
                                                                    ' and the group lookup still uses the top item's
                                                                    ' code, not the modifier's.
                                                                    If Not String.IsNullOrEmpty(sqlConsultDtl0109POS.Item("MODGRPID").ToString) And sqlConsultDtl0109POS.Item("MODGRPID").ToString.Trim() <> "" Then
                                                                        aPos = InStr(sqlConsultDtl0109POS.Item("MODGRPID").ToString.Trim(), "-", CompareMethod.Text)

                                                                        If aPos > 0 Then
                                                                            strModIdPart = Microsoft.VisualBasic.Left(sqlConsultDtl0109POS.Item("MODGRPID").ToString.Trim(), aPos - 1)
                                                                        Else
                                                                            strModIdPart = sqlConsultDtl0109POS.Item("MODGRPID").ToString.Trim()
                                                                        End If

                                                                        If m_gvintPOSOnlineInterfaceInUse = 1 Then
                                                                            Try
                                                                                varInStrDinrs = CInt(strModIdPart)
                                                                            Catch ex As Exception
                                                                                varInStrDinrs = 0
                                                                            End Try

                                                                            strModIdPartModName = FindModifierUseMinMaxSold(varInStrDinrs, strItmCode.Trim(), eoOrderId.Trim())

                                                                        Else
                                                                            strModIdPartModName = strModIdPart

                                                                        End If


                                                                        row30.Cells(19).Value = strModIdPartModName.Trim()

                                                                    Else
                                                                        row30.Cells(19).Value = ""
                                                                    End If


                                                                    vintCaller = 117
                                                                    If Not String.IsNullOrEmpty(sqlConsultDtl0109POS.Item("ITEMID").ToString) Then

                                                                        If m_gvintPOSOnlineInterfaceInUse = 1 Then
                                                                            varPopCodeSalesModifier = FindItemsCodeId(sqlConsultDtl0109POS.Item("ITEMID").ToString())
                                                                            row30.Cells(20).Value = varPopCodeSalesModifier
                                                                        Else
                                                                            row30.Cells(20).Value = sqlConsultDtl0109POS.Item("ITEMID")
                                                                        End If

                                                                    Else
                                                                        row30.Cells(20).Value = ""

                                                                    End If


                                                                    vintCaller = 119
                                                                    ' A missing QTY counts as 1 and a missing MODCODE is
                                                                    ' stored as "", as on modifier rows.
                                                                    If Not String.IsNullOrEmpty(sqlConsultDtl0109POS.Item("QTY").ToString) Then
                                                                        row30.Cells(21).Value = sqlConsultDtl0109POS.Item("QTY")
                                                                    Else
                                                                        row30.Cells(21).Value = 1
                                                                    End If

                                                                    vintCaller = 120
                                                                    If Not String.IsNullOrEmpty(sqlConsultDtl0109POS.Item("MODCODE").ToString) Then
                                                                        row30.Cells(18).Value = sqlConsultDtl0109POS.Item("MODCODE")
                                                                    Else
                                                                        row30.Cells(18).Value = ""
                                                                    End If

                                                                    vintCaller = 121
                                                                    ' In sub-modifier rows, column 6 holds the top
                                                                    ' item's code and column 23 the ITEMNUMBR of the
                                                                    ' parent modifier.
                                                                    If m_gvintPOSOnlineInterfaceInUse = 1 Then
                                                                        varPopCodeSalesModifier = FindItemsCodeId(strItmCode.Trim())
                                                                        row30.Cells(6).Value = varPopCodeSalesModifier
                                                                    Else
                                                                        row30.Cells(6).Value = strItmCode
                                                                    End If

                                                                    If Not String.IsNullOrEmpty(sqlConsultDtl0109POS.Item("ITEMNUMBR").ToString) Then

                                                                        If m_gvintPOSOnlineInterfaceInUse = 1 Then
                                                                            varPopCodeSalesModifier = FindItemsCodeId(sqlConsultDtl0109POS.Item("ITEMNUMBR").ToString.Trim())
                                                                            row30.Cells(23).Value = varPopCodeSalesModifier
                                                                        Else
                                                                            row30.Cells(23).Value = sqlConsultDtl0109POS.Item("ITEMNUMBR")
                                                                        End If

                                                                    Else
                                                                        row30.Cells(23).Value = ""
                                                                    End If

                                                                    vintCaller = 122
                                                                    If Not String.IsNullOrEmpty(sqlConsultDtl0109POS.Item("ITEMMODNAME").ToString) Then
                                                                        row30.Cells(2).Value = Space(10) & sqlConsultDtl0109POS.Item("ITEMMODNAME").ToString.Trim()
                                                                    Else
                                                                        row30.Cells(2).Value = ""
                                                                    End If

                                                                    vintCaller = 123
                                                                    If Not String.IsNullOrEmpty(sqlConsultDtl0109POS.Item("prc").ToString) Then
                                                                        row30.Cells(3).Value = sqlConsultDtl0109POS.Item("prc")
                                                                    Else
                                                                        row30.Cells(3).Value = 0
                                                                    End If

                                                                    vintCaller = 124
                                                                    If Not String.IsNullOrEmpty(sqlConsultDtl0109POS.Item("Tt").ToString) Then
                                                                        row30.Cells(4).Value = sqlConsultDtl0109POS.Item("Tt")
                                                                    Else
                                                                        row30.Cells(4).Value = 0
                                                                    End If

                                                                    If Not String.IsNullOrEmpty(sqlConsultDtl0109POS.Item("txMto").ToString) Then
                                                                        row30.Cells(5).Value = sqlConsultDtl0109POS.Item("txMto")
                                                                    Else
                                                                        row30.Cells(5).Value = 0
                                                                    End If

                                                                    If Not String.IsNullOrEmpty(sqlConsultDtl0109POS.Item("ModModId").ToString) Then
                                                                        row30.Cells(28).Value = sqlConsultDtl0109POS.Item("ModModId")
                                                                    Else
                                                                        row30.Cells(28).Value = ""
                                                                    End If

                                                                    If Not String.IsNullOrEmpty(sqlConsultDtl0109POS.Item("ItmModId").ToString) Then
                                                                        row30.Cells(27).Value = sqlConsultDtl0109POS.Item("ItmModId")
                                                                    Else
                                                                        row30.Cells(27).Value = ""
                                                                    End If


                                                                    ' Sub-modifier ids follow the modifier rules and
                                                                    ' share the same base. For example, after item 7, a
                                                                    ' modifier without itmid gets 8; its first
                                                                    ' sub-modifier without itmid gets 9 with parent 8;
                                                                    ' and the next modifier gets 10 with parent 9.
                                                                    vintPixelLinkItemId = vlngLastPixelAdded
                                                                    If Not String.IsNullOrEmpty(sqlConsultDtl0109POS.Item("itmid").ToString) Then
                                                                        row30.Cells(29).Value = sqlConsultDtl0109POS.Item("itmid")
                                                                        If sqlConsultDtl0109POS.Item("itmid") > vlngLastPixelAdded Then
                                                                            vlngLastPixelAdded = sqlConsultDtl0109POS.Item("itmid")
                                                                        End If
                                                                    Else
                                                                        vLngItemParentId = vLngItemParentId + 1
                                                                        vlngLastPixelAdded = vLngItemParentId
                                                                        row30.Cells(29).Value = vLngItemParentId

                                                                    End If

                                                                    'modified for pixel
                                                                    m_vlngItemParentIdSelectedPixel = vlngLastPixelAdded
                                                                    m_vlngLastItemIdSelectedPixelForcedChoice = vlngLastPixelAdded
                                                                    m_vlngItemIdCounterPixel = vlngLastPixelAdded

                                                                    If Not String.IsNullOrEmpty(sqlConsultDtl0109POS.Item("prntid").ToString) Then
                                                                        row30.Cells(30).Value = sqlConsultDtl0109POS.Item("prntid")
                                                                    Else
                                                                        row30.Cells(30).Value = vintPixelLinkItemId
                                                                    End If

                                                                    If Not String.IsNullOrEmpty(sqlConsultDtl0109POS.Item("answid").ToString) Then
                                                                        row30.Cells(31).Value = sqlConsultDtl0109POS.Item("answid")
                                                                    Else
                                                                        row30.Cells(31).Value = ""
                                                                    End If

                                                                    If Not String.IsNullOrEmpty(sqlConsultDtl0109POS.Item("answprc").ToString) _
                                                                    AndAlso sqlConsultDtl0109POS.Item("answprc") = True Then
                                                                        row30.Cells(32).Value = "1"
                                                                    Else
                                                                        ' Sub-modifier rows store "" rather than "0" for a
                                                                        ' false answprc or answer flag.
                                                                        row30.Cells(32).Value = ""
                                                                    End If

                                                                    ' Column 33 of sub-modifier rows comes from rcdansw,
                                                                    ' while ODBC item and modifier rows read frcdansw.
                                                                    If Not String.IsNullOrEmpty(sqlConsultDtl0109POS.Item("rcdansw").ToString) _
                                                                     AndAlso sqlConsultDtl0109POS.Item("rcdansw") = True Then
                                                                        row30.Cells(33).Value = "1"
                                                                    Else
                                                                        row30.Cells(33).Value = ""
                                                                    End If

                                                                    ' Sub-modifier rows copy cbitmid as stored, or "0"
                                                                    ' when missing; item and modifier rows store "0" in
                                                                    ' column 34 whatever cbitmid holds.
                                                                    If Not String.IsNullOrEmpty(sqlConsultDtl0109POS.Item("cbitmid").ToString) Then
                                                                        row30.Cells(34).Value = sqlConsultDtl0109POS.Item("cbitmid")
                                                                    Else
                                                                        row30.Cells(34).Value = "0"
                                                                    End If
                                                                    ' Coupon type and price-applied are "0" on these
                                                                    ' rows.
                                                                    row30.Cells(13).Value = "0"
                                                                    row30.Cells(14).Value = "0"

                                                                    If Not String.IsNullOrEmpty(sqlConsultDtl0109POS.Item("cbitmtp").ToString) Then
                                                                        row30.Cells(35).Value = sqlConsultDtl0109POS.Item("cbitmtp").ToString.Trim()
                                                                    Else
                                                                        row30.Cells(35).Value = "0"
                                                                    End If


                                                                    If Not String.IsNullOrEmpty(sqlConsultDtl0109POS.Item("cbGrpid").ToString) Then
                                                                        row30.Cells(36).Value = sqlConsultDtl0109POS.Item("cbGrpid").ToString.Trim()
                                                                    Else
                                                                        row30.Cells(36).Value = "0"
                                                                    End If

                                                                    If Not String.IsNullOrEmpty(sqlConsultDtl0109POS.Item("CboGrpObj").ToString) Then
                                                                        row30.Cells(37).Value = sqlConsultDtl0109POS.Item("CboGrpObj").ToString.Trim()
                                                                    Else
                                                                        row30.Cells(37).Value = "0"
                                                                    End If

                                                                    If Not String.IsNullOrEmpty(sqlConsultDtl0109POS.Item("cboMlInf1").ToString) Then
                                                                        row30.Cells(38).Value = sqlConsultDtl0109POS.Item("cboMlInf1").ToString.Trim()
                                                                    Else
                                                                        row30.Cells(38).Value = "0"
                                                                    End If

                                                                    If Not String.IsNullOrEmpty(sqlConsultDtl0109POS.Item("cbgrpitm").ToString) Then
                                                                        row30.Cells(39).Value = sqlConsultDtl0109POS.Item("cbgrpitm").ToString.Trim()
                                                                    Else
                                                                        row30.Cells(39).Value = "0"
                                                                    End If

                                                                    row30.Cells(41).Value = ""
                                                                    row30.Cells(42).Value = ""

                                                                    ' After this add, vintRowIndex names the
                                                                    ' sub-modifier. The marking for the next modifier
                                                                    ' therefore relies on that modifier's own add
                                                                    ' resetting it first.
                                                                    vintRowIndex = grdShoppingCar.Rows.Add(row30)
                                                                    grdShoppingCar.Rows(vintRowIndex).Cells(22).Value = vintRowIndex
                                                                    row30.Dispose()
                                                                End While

                                                            End If


                                                            ' The connection is closed after each sub-modifier
                                                            ' query so the next modifier can open it again. Its
                                                            ' catch closes it without a message and continues
                                                            ' with the next modifier.
                                                            sqlConncnConEvviTix5_2.Close()

                                                        Catch ex As Exception
                                                            sqlConncnConEvviTix5_2.Close()
                                                        End Try


                                                    End If

                                                End While

                                            End If

                                            ' The modifier connection is closed after each item so
                                            ' the next item can reopen it. An error here shows
                                            ' 443938 and moves on to the next item.
                                            sqlConncnConEvviTix4.Close()

                                        Catch ex As Exception
                                            MsgBox("Error# 443938, " & Err.Description & ". Please contact your system manager. " & vintCaller)
                                            sqlConncnConEvviTix4.Close()
                                        End Try

                                    End While

                                End If

                                ' An error anywhere in the item loop shows 443941 and skips the
                                ' remaining items of this header row.
                                sqlConncnConEvviTixShowDet01.Close()

                            Catch ex As Exception
                                MsgBox("Error# 443941, " & Err.Description & ". Please contact your system manager. " & vintCaller)
                                sqlConncnConEvviTixShowDet01.Close()
                            End Try

                        End While

                    End If

                    ' The header connection is closed after the last header row, and the Catch
                    ' closes it too, so the next call can open it again.
                    sqlConnEvviTixOdbcSrc2.Close()

                Catch ex As Exception
                    MsgBox("Error# 443939, " & Err.Description & ". Please contact your system manager. " & vintCaller)
                    sqlConnEvviTixOdbcSrc2.Close()
                End Try

                vintCaller = 450
            Else

                '-----------------------------------------------------
                'Procedure sales order main information and header information
                '-----------------------------------------------------

                strSQLSop = "select * from dtSoRtOd20108 Where IdOrd = ?"

                ' Each row of dtSoRtOd20108 holds both header and item columns, so this one query
                ' supplies both.
                Try
                    ' A new connection replaces the form field on every call. If construction
                    ' fails, the message is shown and the previous object is used.
                    OledbConnEvviTix2 = New OleDbConnection(gStrConnectionStringDB1)
                Catch ex As Exception
                    MessageBox.Show("Error 90180,:" & vbCrLf & (ex.Message))
                End Try

                Dim oleDbCmd As New OleDbCommand(strSQLSop, OledbConnEvviTix2)
                ' CommandType Text runs the SELECT as written, with its single "?" filled by
                ' position.
                oleDbCmd.CommandType = CommandType.Text
                ' OLE DB also binds "?" by position; the parameter name given here is not used for
                ' matching.
                oleDbCmd.Parameters.AddWithValue("@IdOrd", eoOrderId.Trim())
                Try
                    ' The Catch of this Try closes the connection without a message. An error
                    ' anywhere in the header or item reading below ends the whole OLE DB read at
                    ' that point.
                    OledbConnEvviTix2.Open()
                    oleDbConsultOleDb = oleDbCmd.ExecuteReader


                    vintCaller = 4

                    If oleDbConsultOleDb.HasRows Then
                        vintCaller = 9
                        While oleDbConsultOleDb.Read()

                            ' As in the ODBC branch, only the first row fills the header controls,
                            ' but every matching row adds an item.
                            If vboolFirstTime Then
                                vboolFirstTime = False
                                ' Set Order ID.
                                If Not String.IsNullOrEmpty(oleDbConsultOleDb.Item("IdOrd").ToString) Then
                                    vstrOrderId = oleDbConsultOleDb.Item("IdOrd").ToString.Trim()
                                    m_vstrCurrentIdOrderNoInUse = oleDbConsultOleDb.Item("IdOrd").ToString.Trim()
                                Else
                                    vstrOrderId = ""
                                    m_vstrCurrentIdOrderNoInUse = ""
                                End If

                                ' In this branch the status is stored, but the order-mode radio
                                ' buttons and the future-date picker are not set.
                                If Not String.IsNullOrEmpty(oleDbConsultOleDb.Item("sttus").ToString) Then
                                    vstrStatusOrder = oleDbConsultOleDb.Item("sttus").ToString.Trim()
                                Else
                                    vstrStatusOrder = ""
                                End If

                                If Not String.IsNullOrEmpty(oleDbConsultOleDb.Item("IdClt").ToString) Then
                                    vstrOrderIdClient = oleDbConsultOleDb.Item("IdClt").ToString.Trim()
                                Else
                                    vstrOrderIdClient = ""
                                End If

                                If Not String.IsNullOrEmpty(oleDbConsultOleDb.Item("ph").ToString) Then
                                    txtPhoneClient.Text = oleDbConsultOleDb.Item("ph").ToString.Trim()
                                Else
                                    txtPhoneClient.Text = ""
                                End If

                                ' Customer fields come straight from the row (nm, zpcd, addr,
                                ' addr2, addr3, cty, st, eml, Dob, txid) instead of from lookups
                                ' by customer id. No customer id is kept and no token is read in
                                ' this branch.
                                If Not String.IsNullOrEmpty(oleDbConsultOleDb.Item("nm").ToString) Then
                                    txtClientName.Text = oleDbConsultOleDb.Item("nm").ToString.Trim()
                                Else
                                    txtClientName.Text = ""
                                End If

                                If Not String.IsNullOrEmpty(oleDbConsultOleDb.Item("zpcd").ToString) Then
                                    txtCustomerProfileInf58ZpCd.Text = oleDbConsultOleDb.Item("zpcd").ToString.Trim()
                                Else
                                    txtCustomerProfileInf58ZpCd.Text = ""
                                End If

                                ' addr2 is written before addr, so the tab split below sees the
                                ' stored second line when it decides whether to fill that line.
                                If Not String.IsNullOrEmpty(oleDbConsultOleDb.Item("addr2").ToString) Then
                                    txtAddressClient2.Text = oleDbConsultOleDb.Item("addr2").ToString.Trim()
                                Else
                                    txtAddressClient2.Text = ""
                                End If

                                If Not String.IsNullOrEmpty(oleDbConsultOleDb.Item("addr").ToString) Then
                                    vstrCstAddr = oleDbConsultOleDb.Item("addr").ToString.Trim()
                                    vintTabPos = InStr(1, vstrCstAddr, vbTab, 1)

                                    If vintTabPos > 0 Then
                                        cmbAddressClient.Text = Microsoft.VisualBasic.Left(vstrCstAddr.Trim(), vintTabPos)

                                        If txtAddressClient2.Text.Trim() = "" Then
                                            txtAddressClient2.Text = Microsoft.VisualBasic.Right(vstrCstAddr.Trim(), vstrCstAddr.Trim().Length - vintTabPos)
                                        End If

                                    Else
                                        cmbAddressClient.Text = vstrCstAddr.Trim()
                                    End If
                                Else
                                    cmbAddressClient.Text = ""
                                End If

                                If Not String.IsNullOrEmpty(oleDbConsultOleDb.Item("addr3").ToString) Then
                                    txtCustomerProfileInf64Addr3.Text = oleDbConsultOleDb.Item("addr3").ToString.Trim()
                                Else
                                    txtCustomerProfileInf64Addr3.Text = ""
                                End If


                                ' The city is matched by text when the list has entries, or added
                                ' and shown when the list is empty; an empty cty clears the
                                ' selection.
                                If Not String.IsNullOrEmpty(oleDbConsultOleDb.Item("cty").ToString) Then
                                    If cmbCityClient0.Items.Count > 0 Then
                                        cmbCityClient0.SelectedIndex = objClsCustomer.BuscarIndiceCombo(Me.cmbCityClient0, oleDbConsultOleDb.Item("cty").ToString.Trim())
                                    Else
                                        cmbCityClient0.Items.Add(oleDbConsultOleDb.Item("cty").ToString.Trim())
                                        cmbCityClient0.Text = oleDbConsultOleDb.Item("cty").ToString.Trim()
                                    End If
                                Else
                                    cmbCityClient0.SelectedIndex = -1

                                End If


                                If Not String.IsNullOrEmpty(oleDbConsultOleDb.Item("st").ToString) Then
                                    txtCustomerProfileInf59State.Text = oleDbConsultOleDb.Item("st").ToString.Trim()
                                Else
                                    txtCustomerProfileInf59State.Text = ""
                                End If

                                ' Unlike the ODBC branch, an empty eml clears the email box.
                                If Not String.IsNullOrEmpty(oleDbConsultOleDb.Item("eml").ToString) Then
                                    txtEmailClient.Text = oleDbConsultOleDb.Item("eml").ToString.Trim()
                                Else
                                    txtEmailClient.Text = ""
                                End If

                                txtSelectedEmail.Text = txtEmailClient.Text.Trim()


                                ' There is no Try here. An unreadable Dob throws into the catch at
                                ' the end of this read, which closes the connection without a
                                ' message and skips the remaining rows.
                                If Not String.IsNullOrEmpty(oleDbConsultOleDb.Item("Dob").ToString) Then
                                    dtpDateCustomer1.Value = oleDbConsultOleDb.Item("Dob").ToString.Trim()
                                Else
                                    dtpDateCustomer1.Value = Now
                                End If


                                ' The card number is written only when present; otherwise the
                                ' earlier value remains.
                                If Not String.IsNullOrEmpty(oleDbConsultOleDb.Item("CrdtCrd").ToString) Then
                                    vstrSelectedCreditCardNumber = oleDbConsultOleDb.Item("CrdtCrd").ToString.Trim()
                                    txtPymCreditCardNumber.Text = oleDbConsultOleDb.Item("CrdtCrd").ToString.Trim()
                                End If


                                ' Here the card holder and type are read whatever the state of the
                                ' history checkbox.
                                If Not String.IsNullOrEmpty(oleDbConsultOleDb.Item("CrdHlder").ToString) Then
                                    txtCreditCardName.Text = oleDbConsultOleDb.Item("CrdHlder").ToString.Trim()
                                Else
                                    txtCreditCardName.Text = ""
                                End If

                                If Not String.IsNullOrEmpty(oleDbConsultOleDb.Item("CrdTp").ToString) Then
                                    vstrOrderCreditCardType = oleDbConsultOleDb.Item("CrdTp").ToString.Trim()
                                Else
                                    vstrOrderCreditCardType = ""
                                End If


                                ' When the list is empty, the card type is added and located
                                ' through the form's own BuscarIndiceCombo rather than
                                ' objClsCustomer's.
                                If Not String.IsNullOrEmpty(oleDbConsultOleDb.Item("CrdTpNm").ToString) Then
                                    If cmbPymCreditCardType.Items.Count > 0 Then
                                        cmbPymCreditCardType.SelectedIndex = objClsCustomer.BuscarIndiceCombo(Me.cmbPymCreditCardType, oleDbConsultOleDb.Item("CrdTpNm").ToString.Trim())
                                    Else
                                        cmbPymCreditCardType.Items.Add(oleDbConsultOleDb.Item("CrdTpNm").ToString.Trim())
                                        cmbPymCreditCardType.SelectedIndex = BuscarIndiceCombo(Me.cmbPymCreditCardType, oleDbConsultOleDb.Item("CrdTpNm").ToString.Trim())
                                    End If
                                End If

                                ' The payment type is only stored here. The payment buttons are
                                ' not updated as they are in the ODBC branch.
                                If Not String.IsNullOrEmpty(oleDbConsultOleDb.Item("PymtTp").ToString) Then
                                    vPeymentType = oleDbConsultOleDb.Item("PymtTp").ToString.Trim()
                                End If

                                If Not String.IsNullOrEmpty(oleDbConsultOleDb.Item("Nte").ToString) Then
                                    txtOrderNote0Products.Text = oleDbConsultOleDb.Item("Nte").ToString.Trim()
                                    vstrSOPOrderNote = oleDbConsultOleDb.Item("Nte").ToString.Trim()
                                Else
                                    txtOrderNote0Products.Text = ""
                                    vstrSOPOrderNote = ""
                                End If

                                If Not String.IsNullOrEmpty(oleDbConsultOleDb.Item("CrdOrdCfrmNo").ToString) Then
                                    txtApprovalNo.Text = oleDbConsultOleDb.Item("CrdOrdCfrmNo").ToString.Trim()
                                Else
                                    txtApprovalNo.Text = ""
                                End If

                                If Not String.IsNullOrEmpty(oleDbConsultOleDb.Item("txid").ToString) Then
                                    txtCustomerProfileInf57CmpnyRnc.Text = oleDbConsultOleDb.Item("txid").ToString.Trim()
                                Else
                                    txtCustomerProfileInf57CmpnyRnc.Text = ""
                                End If

                                'Stores section
                                If Not String.IsNullOrEmpty(oleDbConsultOleDb.Item("rxnm").ToString) Then
                                    ' Unlike the ODBC branch, these parallel assignments share no
                                    ' Try, so any shorter list ends the read through the catch
                                    ' below. Only the user-defined combos are guarded.
                                    If cmbStores.Items.Count > 0 Then
                                        ' The store is matched by the rxnm text; this branch uses
                                        ' no indexed lookup and does not set the no-refresh flag.
                                        cmbStores.SelectedIndex = objClsCustomer.BuscarIndiceCombo(Me.cmbStores, oleDbConsultOleDb.Item("rxnm").ToString.Trim())

                                        cmbStoresId.SelectedIndex = cmbStores.SelectedIndex
                                        cmbctCustomerProfileInf5StoreLocNo.SelectedIndex = cmbStores.SelectedIndex
                                        cmbctCustomerProfileInf7StoreLicCde.SelectedIndex = cmbStores.SelectedIndex
                                        cmbctCustomerProfileInf8StorePwdCe.SelectedIndex = cmbStores.SelectedIndex
                                        cmbctCustomerProfileInf4StorePH.SelectedIndex = cmbStores.SelectedIndex
                                        cmbStoreReadyTime.SelectedIndex = cmbStores.SelectedIndex
                                        vComboStoreLocationUniqueID(0).SelectedIndex = cmbStores.SelectedIndex
                                        cmbStoreMerchantID.SelectedIndex = cmbStores.SelectedIndex
                                        cmbStoreMerchantNo.SelectedIndex = cmbStores.SelectedIndex
                                        vComboBranchLocationMenuDef(0).SelectedIndex = cmbStores.SelectedIndex
                                        vComboBranchLocationMenuPrdID(0).SelectedIndex = cmbStores.SelectedIndex
                                        vComboBranchLocationMenuCompanyID(0).SelectedIndex = cmbStores.SelectedIndex
                                        vComboStoreLocationGeoCode(0).SelectedIndex = cmbStores.SelectedIndex
                                        vComboStoreFutureOrder(0).SelectedIndex = cmbStores.SelectedIndex
                                        vComboStoreCustomSettingStoreAsApi(0).SelectedIndex = cmbStores.SelectedIndex
                                        vComboStoreCustomTaxPlan(0).SelectedIndex = cmbStores.SelectedIndex

                                        Try
                                            vComboStoreCustomUserDef(0).SelectedIndex = cmbStores.SelectedIndex
                                            vComboStoreCustomUserDef(1).SelectedIndex = cmbStores.SelectedIndex
                                            vComboStoreCustomUserDef(2).SelectedIndex = cmbStores.SelectedIndex

                                        Catch ex As Exception

                                        End Try

                                        ' FillDeliveryZone runs only when the store list had
                                        ' entries, after the store combos are aligned, so the zone
                                        ' section below selects from the refilled list.
                                        FillDeliveryZone(cmbStoresId.Text.Trim(), pTypeMultiCpny, pCpnyID)
                                    End If
                                End If

                                'Delivery zones
                                If Not String.IsNullOrEmpty(oleDbConsultOleDb.Item("usrdf3").ToString) Then
                                    ' usrdf3 holds the zone description. A zone that is not found
                                    ' (index -1), or an empty list, leads to adding it as a new
                                    ' zone in the same way as the ODBC branch.
                                    If ctCmbDeliveryZone.Items.Count > 0 Then
                                        ctCmbDeliveryZone.SelectedIndex = objClsCustomer.BuscarIndiceCombo(ctCmbDeliveryZone, oleDbConsultOleDb.Item("usrdf3").ToString.Trim())

                                        ' On the found path only the unique-id and ready-time
                                        ' combos follow the zone index. ctCmbDeliveryZoneID and
                                        ' the three time combos are set only when the zone is
                                        ' added.
                                        vComboDeliveryZoneUniqueID(0).SelectedIndex = ctCmbDeliveryZone.SelectedIndex

                                        cmbDeliveryZoneReadyTime.SelectedIndex = ctCmbDeliveryZone.SelectedIndex


                                        If ctCmbDeliveryZone.SelectedIndex = -1 Then
                                            ctCmbDeliveryZone.Items.Add(oleDbConsultOleDb.Item("usrdf3").ToString.Trim())
                                            ADDNewDeliveryZone(oleDbConsultOleDb.Item("usrdf3").ToString.Trim(), cmbStoresId.Text.Trim(), pTypeMultiCpny, pCpnyID)

                                            vlngRndDlznTemp = GetNewDeliveryZoneID(oleDbConsultOleDb.Item("usrdf3").ToString.Trim(), pTypeMultiCpny, pCpnyID)
                                            vComboDeliveryZoneUniqueID(0).Items.Add(vlngRndDlznTemp.ToString().Trim())
                                            ctCmbDeliveryZone.SelectedIndex = objClsCustomer.BuscarIndiceCombo(ctCmbDeliveryZone, oleDbConsultOleDb.Item("usrdf3").ToString.Trim())

                                            vComboDeliveryZoneUniqueID(0).SelectedIndex = ctCmbDeliveryZone.SelectedIndex
                                            cmbDeliveryZoneReadyTime.SelectedIndex = ctCmbDeliveryZone.SelectedIndex
                                            ctCmbDeliveryZoneID.SelectedIndex = ctCmbDeliveryZone.SelectedIndex

                                            vComboDeliveryZoneTimeStart(0).SelectedIndex = ctCmbDeliveryZone.SelectedIndex
                                            vComboDeliveryZoneTimeEnd(0).SelectedIndex = ctCmbDeliveryZone.SelectedIndex
                                            vComboDeliveryZoneEnabledTime(0).SelectedIndex = ctCmbDeliveryZone.SelectedIndex
                                        End If

                                    Else
                                        ctCmbDeliveryZone.Items.Add(oleDbConsultOleDb.Item("usrdf3").ToString.Trim())
                                        ADDNewDeliveryZone(oleDbConsultOleDb.Item("usrdf3").ToString.Trim(), cmbStoresId.Text.Trim(), pTypeMultiCpny, pCpnyID)

                                        vlngRndDlznTemp = GetNewDeliveryZoneID(oleDbConsultOleDb.Item("usrdf3").ToString.Trim(), pTypeMultiCpny, pCpnyID)
                                        vComboDeliveryZoneUniqueID(0).Items.Add(vlngRndDlznTemp.ToString().Trim())
                                        ctCmbDeliveryZone.SelectedIndex = objClsCustomer.BuscarIndiceCombo(ctCmbDeliveryZone, oleDbConsultOleDb.Item("usrdf3").ToString.Trim())

                                        vComboDeliveryZoneUniqueID(0).SelectedIndex = ctCmbDeliveryZone.SelectedIndex
                                        cmbDeliveryZoneReadyTime.SelectedIndex = ctCmbDeliveryZone.SelectedIndex
                                        ctCmbDeliveryZoneID.SelectedIndex = ctCmbDeliveryZone.SelectedIndex

                                        vComboDeliveryZoneTimeStart(0).SelectedIndex = ctCmbDeliveryZone.SelectedIndex
                                        vComboDeliveryZoneTimeEnd(0).SelectedIndex = ctCmbDeliveryZone.SelectedIndex
                                        vComboDeliveryZoneEnabledTime(0).SelectedIndex = ctCmbDeliveryZone.SelectedIndex
                                    End If
                                End If


                                ' The order type is matched by its text rather than looked up by
                                ' id as in the ODBC branch.
                                If Not String.IsNullOrEmpty(oleDbConsultOleDb.Item("SoTp").ToString) Then
                                    ' The three parallel order-type combos follow cmbOrderType's
                                    ' index; with an empty list nothing changes.
                                    If cmbOrderType.Items.Count > 0 Then
                                        vintCaller = 15
                                        cmbOrderType.SelectedIndex = objClsCustomer.BuscarIndiceCombo(Me.cmbOrderType, oleDbConsultOleDb.Item("SoTp").ToString.Trim())
                                        cmbComboProfileinf0OrdertpPymAthzd.SelectedIndex = cmbOrderType.SelectedIndex
                                        cmbComboProfileinf1OrderTpDlvryTp.SelectedIndex = cmbOrderType.SelectedIndex
                                        vComboOrderTypeUniqueID(0).SelectedIndex = cmbOrderType.SelectedIndex

                                    End If
                                End If

                            End If


                            ' Items come only from rows whose idOrd equals the requested number
                            ' after trimming.
                            If oleDbConsultOleDb.Item("idOrd").ToString.Trim() = eoOrderId.Trim() Then
                                If Not String.IsNullOrEmpty(oleDbConsultOleDb.Item("Itmcd").ToString) Then
                                    strItmCode = oleDbConsultOleDb.Item("Itmcd").ToString.Trim()
                                Else
                                    strItmCode = ""
                                End If

                                ' There is no Try around the item row here, so a failure ends the
                                ' whole read.
                                Dim row0 As New DataGridViewRow

                                row0.CreateCells(grdShoppingCar)
                                vintCaller = 54
                                ' Unlike the ODBC branch, the row kind takes tp without regard to
                                ' the history checkbox.
                                If Not String.IsNullOrEmpty(oleDbConsultOleDb.Item("tp").ToString) Then
                                    row0.Cells(16).Value = oleDbConsultOleDb.Item("tp").ToString.Trim()
                                Else
                                    row0.Cells(16).Value = "1"
                                End If

                                If Not String.IsNullOrEmpty(oleDbConsultOleDb.Item("qty").ToString) Then
                                    row0.Cells(0).Value = oleDbConsultOleDb.Item("qty")
                                Else
                                    row0.Cells(0).Value = 1
                                End If

                                vintCaller = 55
                                If Not String.IsNullOrEmpty(oleDbConsultOleDb.Item("szeId").ToString) Then
                                    row0.Cells(7).Value = oleDbConsultOleDb.Item("szeId")
                                Else
                                    row0.Cells(7).Value = ""
                                End If

                                vintCaller = 56
                                ' Only this branch fills the size text in column 1.
                                If Not String.IsNullOrEmpty(oleDbConsultOleDb.Item("sze").ToString) Then
                                    row0.Cells(1).Value = oleDbConsultOleDb.Item("sze")
                                Else
                                    row0.Cells(1).Value = ""
                                End If

                                vintCaller = 57
                                If Not String.IsNullOrEmpty(oleDbConsultOleDb.Item("Itmcd").ToString) Then
                                    ' Column 6 gets the raw Itmcd value here, not the trimmed text
                                    ' the ODBC branch stores.
                                    row0.Cells(6).Value = oleDbConsultOleDb.Item("Itmcd")
                                Else
                                    row0.Cells(6).Value = ""
                                End If

                                vintCaller = 58

                                ' Descriptions come straight from the row, short in column 2 and
                                ' long in 17, with no coupon or note substitution.
                                If Not String.IsNullOrEmpty(oleDbConsultOleDb.Item("ItmDsSh").ToString) Then
                                    row0.Cells(2).Value = oleDbConsultOleDb.Item("ItmDsSh")
                                Else
                                    row0.Cells(2).Value = ""
                                End If

                                If Not String.IsNullOrEmpty(oleDbConsultOleDb.Item("ItmDs").ToString) Then
                                    row0.Cells(17).Value = oleDbConsultOleDb.Item("ItmDs")
                                Else
                                    row0.Cells(17).Value = ""
                                End If

                                vintCaller = 59
                                If Not String.IsNullOrEmpty(oleDbConsultOleDb.Item("prc").ToString) Then
                                    row0.Cells(3).Value = oleDbConsultOleDb.Item("prc")
                                Else
                                    row0.Cells(3).Value = 0
                                End If

                                vintCaller = 60
                                If Not String.IsNullOrEmpty(oleDbConsultOleDb.Item("tt").ToString) Then
                                    row0.Cells(4).Value = oleDbConsultOleDb.Item("tt")
                                Else
                                    row0.Cells(4).Value = ""
                                End If


                                vintCaller = 61
                                If Not String.IsNullOrEmpty(oleDbConsultOleDb.Item("txMto").ToString) Then
                                    row0.Cells(5).Value = oleDbConsultOleDb.Item("txMto")
                                Else
                                    row0.Cells(5).Value = 0
                                End If


                                vintCaller = 60
                                ' Store code and name come from each row's RxCd and RxNm, not from
                                ' the header's location.
                                If Not String.IsNullOrEmpty(oleDbConsultOleDb.Item("RxCd").ToString) Then
                                    row0.Cells(8).Value = oleDbConsultOleDb.Item("RxCd").ToString.Trim()
                                Else
                                    row0.Cells(8).Value = ""
                                End If

                                vintCaller = 62
                                If Not String.IsNullOrEmpty(oleDbConsultOleDb.Item("RxNm").ToString) Then
                                    row0.Cells(9).Value = oleDbConsultOleDb.Item("RxNm").ToString.Trim()
                                Else
                                    row0.Cells(9).Value = ""
                                End If

                                vintCaller = 63
                                If Not String.IsNullOrEmpty(oleDbConsultOleDb.Item("cst").ToString) Then
                                    row0.Cells(10).Value = oleDbConsultOleDb.Item("cst")
                                Else
                                    row0.Cells(10).Value = 0
                                End If

                                row0.Cells(11).Value = ""

                                row0.Cells(12).Value = ""

                                If Not String.IsNullOrEmpty(oleDbConsultOleDb.Item("ItmModId").ToString) Then
                                    row0.Cells(27).Value = oleDbConsultOleDb.Item("ItmModId").ToString.Trim()
                                    strItmModId = oleDbConsultOleDb.Item("ItmModId").ToString.Trim()
                                Else
                                    row0.Cells(27).Value = ""
                                    strItmModId = ""
                                End If

                                ' The id counter works as in the ODBC branch: a stored itmid
                                ' replaces it, and a missing one advances it by one.
                                If Not String.IsNullOrEmpty(oleDbConsultOleDb.Item("itmid").ToString) Then
                                    row0.Cells(29).Value = oleDbConsultOleDb.Item("itmid")
                                    vlngLastPixelAdded = oleDbConsultOleDb.Item("itmid")
                                Else

                                    If vlngLastPixelAdded <= 0 Then
                                        vlngLastPixelAdded = 1
                                    Else
                                        vlngLastPixelAdded = vlngLastPixelAdded + 1
                                    End If
                                    row0.Cells(29).Value = vlngLastPixelAdded
                                End If

                                'modified for pixel
                                m_vlngLastItemIdSelectedPixel = vlngLastPixelAdded
                                m_vlngItemParentIdSelectedPixel = vlngLastPixelAdded
                                m_vlngLastItemIdSelectedPixelForcedChoice = vlngLastPixelAdded
                                m_vlngItemIdCounterPixel = vlngLastPixelAdded

                                If Not String.IsNullOrEmpty(oleDbConsultOleDb.Item("prntid").ToString) Then
                                    row0.Cells(30).Value = oleDbConsultOleDb.Item("prntid")
                                Else
                                    row0.Cells(30).Value = vlngLastPixelAdded
                                End If

                                ' The child numbering base resets to this item's id, as in the
                                ' ODBC branch.
                                vLngItemParentId = vlngLastPixelAdded

                                If Not String.IsNullOrEmpty(oleDbConsultOleDb.Item("answid").ToString) Then
                                    row0.Cells(31).Value = oleDbConsultOleDb.Item("answid")
                                Else
                                    row0.Cells(31).Value = ""
                                End If

                                ' OLE DB item rows compare answprc and rcdansw with True, and they
                                ' take column 33 from rcdansw.
                                If Not String.IsNullOrEmpty(oleDbConsultOleDb.Item("answprc").ToString) _
                                AndAlso oleDbConsultOleDb.Item("answprc") = True Then
                                    row0.Cells(32).Value = "1"
                                Else
                                    row0.Cells(32).Value = "0"
                                End If

                                If Not String.IsNullOrEmpty(oleDbConsultOleDb.Item("rcdansw").ToString) _
                                AndAlso oleDbConsultOleDb.Item("rcdansw") = True Then
                                    row0.Cells(33).Value = "1"
                                Else
                                    row0.Cells(33).Value = "0"
                                End If

                                If Not String.IsNullOrEmpty(oleDbConsultOleDb.Item("cbitmid").ToString) _
                                AndAlso oleDbConsultOleDb.Item("cbitmid") = 1 Then
                                    row0.Cells(34).Value = "0"
                                Else
                                    row0.Cells(34).Value = "0"
                                End If

                                If Not String.IsNullOrEmpty(oleDbConsultOleDb.Item("tpCpn").ToString) Then
                                    row0.Cells(13).Value = oleDbConsultOleDb.Item("tpCpn")
                                Else
                                    row0.Cells(13).Value = "0"
                                End If

                                If Not String.IsNullOrEmpty(oleDbConsultOleDb.Item("prcappld").ToString) Then
                                    row0.Cells(14).Value = oleDbConsultOleDb.Item("prcappld")
                                Else
                                    row0.Cells(14).Value = "2"
                                End If

                                ' OLE DB item rows leave columns 24 to 26 and 35 to 39 as "",
                                ' where ODBC item rows store "0", keyopt and the cb values.
                                row0.Cells(18).Value = ""
                                row0.Cells(19).Value = ""
                                row0.Cells(20).Value = ""
                                row0.Cells(21).Value = ""

                                row0.Cells(23).Value = ""
                                row0.Cells(24).Value = ""
                                row0.Cells(25).Value = ""
                                row0.Cells(26).Value = ""
                                row0.Cells(28).Value = ""
                                row0.Cells(35).Value = ""
                                row0.Cells(36).Value = ""
                                row0.Cells(37).Value = ""
                                row0.Cells(38).Value = ""
                                row0.Cells(39).Value = ""
                                row0.Cells(41).Value = ""
                                row0.Cells(42).Value = ""

                                vintRowIndex = grdShoppingCar.Rows.Add(row0)
                                grdShoppingCar.Rows(vintRowIndex).Cells(22).Value = vintRowIndex


                                row0.Dispose()

                                'load the item modifiers
                                vintCaller = 64


                                If m_gvintPOSOnlineInterfaceInUse = 1 Then
                                    varPopCode = FindItemsRefCode(strItmCode.Trim())
                                Else
                                    varPopCode = strItmCode
                                End If

                                ' Modifier rows for the item are matched by the mapped code, the
                                ' order number and ItmModId.
                                strSQLDtl0109 = "SELECT * FROM dtSoRtMd20116 WHERE ITEMNUMBR = ? AND SOPNUMBR = ? and ItmModId = ?"
                                Try
                                    ' A new connection object is created for each item's modifier
                                    ' read and replaces OledbConnEvviTix4. If creation fails, the
                                    ' previous object is used after the message.
                                    OledbConnEvviTix4 = New OleDbConnection(gStrConnectionStringDB1)
                                Catch ex As Exception
                                    MessageBox.Show("Error 90180,:" & vbCrLf & (ex.Message))
                                End Try

                                Dim oleDbCmdDt09 As New OleDbCommand(strSQLDtl0109, OledbConnEvviTix4)
                                oleDbCmdDt09.CommandType = CommandType.Text
                                ' OLE DB fills "?" markers by position, so these three values must
                                ' stay in the order ITEMNUMBR, SOPNUMBR, ItmModId of the WHERE
                                ' clause.
                                oleDbCmdDt09.Parameters.AddWithValue("@ITEMNUMBR", varPopCode.Trim())
                                oleDbCmdDt09.Parameters.AddWithValue("@SOPNUMBR", eoOrderId.Trim())
                                oleDbCmdDt09.Parameters.AddWithValue("@ItmModId", strItmModId.Trim())

                                Try
                                    OledbConnEvviTix4.Open()
                                    oleDbConsultDtl0109OleDb = oleDbCmdDt09.ExecuteReader

                                    vintCaller = 4

                                    If oleDbConsultDtl0109OleDb.HasRows Then
                                        vintCaller = 9
                                        ' No Try surrounds a single modifier row, so a failure
                                        ' ends this item's modifiers through the Catch below.
                                        While oleDbConsultDtl0109OleDb.Read()

                                            Dim row1 As New DataGridViewRow
                                            row1.CreateCells(grdShoppingCar)

                                            row1.Cells(0).Value = ""
                                            row1.Cells(1).Value = ""
                                            row1.Cells(7).Value = ""
                                            row1.Cells(8).Value = ""
                                            row1.Cells(9).Value = ""
                                            row1.Cells(10).Value = ""
                                            row1.Cells(11).Value = ""
                                            row1.Cells(12).Value = ""
                                            row1.Cells(13).Value = ""
                                            row1.Cells(15).Value = ""
                                            row1.Cells(17).Value = ""
                                            row1.Cells(23).Value = ""
                                            row1.Cells(25).Value = ""

                                            vintCaller = 93

                                            row1.Cells(16).Value = "2"

                                            vintCaller = 193
                                            row1.Cells(26).Value = 0

                                            vintCaller = 194
                                            row1.Cells(24).Value = 0

                                            vintCaller = 195

                                            vintCaller = 196
                                            If Not String.IsNullOrEmpty(oleDbConsultDtl0109OleDb.Item("MODGRPID").ToString) And oleDbConsultDtl0109OleDb.Item("MODGRPID").ToString.Trim() <> "" Then
                                                vintCaller = 197
                                                aPos = InStr(oleDbConsultDtl0109OleDb.Item("MODGRPID").ToString.Trim(), "-", CompareMethod.Text)

                                                If aPos > 0 Then
                                                    strModIdPart = Microsoft.VisualBasic.Left(oleDbConsultDtl0109OleDb.Item("MODGRPID").ToString.Trim(), aPos - 1)
                                                Else
                                                    strModIdPart = oleDbConsultDtl0109OleDb.Item("MODGRPID").ToString.Trim()
                                                End If

                                                If m_gvintPOSOnlineInterfaceInUse = 1 Then
                                                    Try
                                                        varInStrDinrs = CInt(strModIdPart)
                                                    Catch ex As Exception
                                                        ' A non-numeric prefix only sets 0 here;
                                                        ' RecalculateGranTotal is not called as it is in the
                                                        ' ODBC modifier path.
                                                        varInStrDinrs = 0
                                                    End Try


                                                    strModIdPartModName = FindModifierUseMinMaxSold(varInStrDinrs, strItmCode.Trim(), eoOrderId.Trim())

                                                Else
                                                    strModIdPartModName = strModIdPart
                                                End If

                                                vintCaller = 198
                                                row1.Cells(19).Value = strModIdPartModName.Trim()


                                            Else
                                                vintCaller = 199
                                                row1.Cells(19).Value = ""
                                            End If


                                            vintCaller = 94
                                            If Not String.IsNullOrEmpty(oleDbConsultDtl0109OleDb.Item("ITEMID").ToString) Then
                                                vintCaller = 95
                                                strItmPopMod = oleDbConsultDtl0109OleDb.Item("ITEMID").ToString.Trim()
                                                vintCaller = 96

                                                If m_gvintPOSOnlineInterfaceInUse = 1 Then
                                                    vintCaller = 197

                                                    varPopCodeSalesModifier = FindItemsCodeId(oleDbConsultDtl0109OleDb.Item("ITEMID").ToString.Trim())
                                                    vintCaller = 98

                                                    row1.Cells(20).Value = varPopCodeSalesModifier.Trim()
                                                Else
                                                    row1.Cells(20).Value = oleDbConsultDtl0109OleDb.Item("ITEMID")
                                                End If
                                            Else
                                                row1.Cells(20).Value = ""
                                                strItmPopMod = ""
                                            End If

                                            vintCaller = 100
                                            If Not String.IsNullOrEmpty(oleDbConsultDtl0109OleDb.Item("QTY").ToString) Then
                                                row1.Cells(21).Value = oleDbConsultDtl0109OleDb.Item("QTY")
                                            Else
                                                row1.Cells(21).Value = 1
                                            End If

                                            vintCaller = 101
                                            If Not String.IsNullOrEmpty(oleDbConsultDtl0109OleDb.Item("MODCODE").ToString) Then
                                                row1.Cells(18).Value = oleDbConsultDtl0109OleDb.Item("MODCODE")
                                            Else
                                                row1.Cells(18).Value = ""
                                            End If

                                            vintCaller = 102

                                            If Not String.IsNullOrEmpty(oleDbConsultDtl0109OleDb.Item("ITEMNUMBR").ToString) Then
                                                If m_gvintPOSOnlineInterfaceInUse = 1 Then
                                                    varPopCodeSalesModifier = FindItemsCodeId(Trim(oleDbConsultDtl0109OleDb.Item("ITEMNUMBR")))
                                                    row1.Cells(6).Value = varPopCodeSalesModifier
                                                Else
                                                    row1.Cells(6).Value = oleDbConsultDtl0109OleDb.Item("ITEMNUMBR")
                                                End If
                                            Else
                                                row1.Cells(6).Value = ""
                                            End If

                                            vintCaller = 103
                                            If Not String.IsNullOrEmpty(oleDbConsultDtl0109OleDb.Item("ITEMMODNAME").ToString) Then
                                                row1.Cells(2).Value = Space(10) & oleDbConsultDtl0109OleDb.Item("ITEMMODNAME").ToString.Trim()
                                            Else
                                                row1.Cells(2).Value = ""
                                            End If

                                            vintCaller = 104
                                            If Not String.IsNullOrEmpty(oleDbConsultDtl0109OleDb.Item("prc").ToString) Then
                                                row1.Cells(3).Value = oleDbConsultDtl0109OleDb.Item("prc")
                                            Else
                                                row1.Cells(3).Value = 0
                                            End If

                                            If Not String.IsNullOrEmpty(oleDbConsultDtl0109OleDb.Item("Tt").ToString) Then
                                                row1.Cells(4).Value = oleDbConsultDtl0109OleDb.Item("Tt")
                                            Else
                                                row1.Cells(4).Value = 0
                                            End If

                                            If Not String.IsNullOrEmpty(oleDbConsultDtl0109OleDb.Item("txMto").ToString) Then
                                                row1.Cells(5).Value = oleDbConsultDtl0109OleDb.Item("txMto")
                                            Else
                                                row1.Cells(5).Value = 0
                                            End If

                                            If Not String.IsNullOrEmpty(oleDbConsultDtl0109OleDb.Item("ModModId").ToString) Then
                                                row1.Cells(28).Value = oleDbConsultDtl0109OleDb.Item("ModModId")
                                                strModModId = oleDbConsultDtl0109OleDb.Item("ModModId").ToString.Trim()
                                            Else
                                                row1.Cells(28).Value = ""
                                                strModModId = ""
                                            End If

                                            If Not String.IsNullOrEmpty(oleDbConsultDtl0109OleDb.Item("ItmModId").ToString) Then
                                                row1.Cells(27).Value = oleDbConsultDtl0109OleDb.Item("ItmModId")
                                            Else
                                                row1.Cells(27).Value = ""
                                            End If

                                            ' Ids and parents follow the same counter rules as the
                                            ' ODBC modifier rows.
                                            vintPixelLinkItemId = vlngLastPixelAdded
                                            If Not String.IsNullOrEmpty(oleDbConsultDtl0109OleDb.Item("itmid").ToString) Then
                                                row1.Cells(29).Value = oleDbConsultDtl0109OleDb.Item("itmid")
                                                If oleDbConsultDtl0109OleDb.Item("itmid") > vlngLastPixelAdded Then
                                                    vlngLastPixelAdded = oleDbConsultDtl0109OleDb.Item("itmid")
                                                End If
                                            Else
                                                vLngItemParentId = vLngItemParentId + 1
                                                vlngLastPixelAdded = vLngItemParentId
                                                row1.Cells(29).Value = vLngItemParentId
                                            End If

                                            'modified for pixel
                                            m_vlngItemParentIdSelectedPixel = vlngLastPixelAdded
                                            m_vlngLastItemIdSelectedPixelForcedChoice = vlngLastPixelAdded
                                            m_vlngItemIdCounterPixel = vlngLastPixelAdded

                                            If Not String.IsNullOrEmpty(oleDbConsultDtl0109OleDb.Item("prntid").ToString) Then
                                                row1.Cells(30).Value = oleDbConsultDtl0109OleDb.Item("prntid")
                                            Else
                                                row1.Cells(30).Value = vintPixelLinkItemId
                                            End If

                                            If Not String.IsNullOrEmpty(oleDbConsultDtl0109OleDb.Item("answid").ToString) Then
                                                row1.Cells(31).Value = oleDbConsultDtl0109OleDb.Item("answid")
                                            Else
                                                row1.Cells(31).Value = ""
                                            End If

                                            If Not String.IsNullOrEmpty(oleDbConsultDtl0109OleDb.Item("answprc").ToString) _
                                                AndAlso oleDbConsultDtl0109OleDb.Item("answprc") = True Then
                                                row1.Cells(32).Value = "1"
                                            Else
                                                row1.Cells(32).Value = "0"
                                            End If

                                            If Not String.IsNullOrEmpty(oleDbConsultDtl0109OleDb.Item("rcdansw").ToString) _
                                                AndAlso oleDbConsultDtl0109OleDb.Item("rcdansw") = True Then
                                                row1.Cells(33).Value = "1"
                                            Else
                                                row1.Cells(33).Value = "0"
                                            End If

                                            If Not String.IsNullOrEmpty(oleDbConsultDtl0109OleDb.Item("cbitmid").ToString) _
                                            AndAlso oleDbConsultDtl0109OleDb.Item("cbitmid") = 1 Then
                                                row1.Cells(34).Value = "0"
                                            Else
                                                row1.Cells(34).Value = "0"
                                            End If

                                            ' OLE DB modifier rows do not read the cb columns: 35,
                                            ' 37, 38 and 39 are "", and 36 is "0".
                                            row1.Cells(13).Value = "0"
                                            row1.Cells(14).Value = "0"
                                            row1.Cells(35).Value = ""
                                            row1.Cells(36).Value = "0"
                                            row1.Cells(37).Value = ""
                                            row1.Cells(38).Value = ""
                                            row1.Cells(39).Value = ""
                                            row1.Cells(41).Value = ""
                                            row1.Cells(42).Value = ""

                                            vintRowIndex = grdShoppingCar.Rows.Add(row1)
                                            grdShoppingCar.Rows(vintRowIndex).Cells(22).Value = vintRowIndex

                                            row1.Dispose()

                                            'now modifier of modifier loop
                                            If strItmPopMod.Trim() <> "" Then

                                                ' The sub-modifier query is keyed by the modifier's
                                                ' ITEMID as read, with no FindItemsRefCode mapping
                                                ' even under interface 1, plus the order number and
                                                ' ModModId.
                                                strSQLDtl0117 = "SELECT * FROM dtSoRtMd20117 WHERE ITEMNUMBR = ? AND SOPNUMBR = ? and ModModId = ?"

                                                Try
                                                    ' A new connection object is created for each
                                                    ' modifier that has an ITEMID.
                                                    OledbConnEvviTix5 = New OleDbConnection(gStrConnectionStringDB1)
                                                Catch ex As Exception
                                                    MessageBox.Show("Error 90180,:" & vbCrLf & (ex.Message))
                                                End Try

                                                Dim oleDbCmdDtl09 As New OleDbCommand(strSQLDtl0117, OledbConnEvviTix5)
                                                oleDbCmdDtl09.CommandType = CommandType.Text
                                                oleDbCmdDtl09.Parameters.AddWithValue("@ITEMNUMBR", strItmPopMod.Trim())
                                                oleDbCmdDtl09.Parameters.AddWithValue("@SOPNUMBR", eoOrderId.Trim())
                                                oleDbCmdDtl09.Parameters.AddWithValue("@ModModId", strModModId.Trim())

                                                Try
                                                    OledbConnEvviTix5.Open()
                                                    oleDbConsultDtl0117OleDb = oleDbCmdDtl09.ExecuteReader

                                                    vintCaller = 4

                                                    vBoolMdGrp = True
                                                    If oleDbConsultDtl0117OleDb.HasRows Then
                                                        vintCaller = 9
                                                        While oleDbConsultDtl0117OleDb.Read()
                                                            ' This is the same marking as in the ODBC branch.
                                                            ' vintRowIndex is still the modifier row here, so
                                                            ' this step must come before row2 is added.
                                                            If vBoolMdGrp Then
                                                                vBoolMdGrp = False
                                                                grdShoppingCar.Rows(vintRowIndex).Cells(24).Value = 1
                                                                vintCaller = 113
                                                                If m_gvintPOSOnlineInterfaceInUse = 1 Then
                                                                    varPopCodeSalesModifier = FindItemsCodeId(strItmPopMod.Trim())
                                                                    grdShoppingCar.Rows(vintRowIndex).Cells(23).Value = varPopCodeSalesModifier.Trim()
                                                                Else
                                                                    grdShoppingCar.Rows(vintRowIndex).Cells(23).Value = strItmPopMod.Trim()
                                                                End If

                                                                vintCaller = 214

                                                            End If

                                                            Dim row2 As New DataGridViewRow

                                                            row2.CreateCells(grdShoppingCar)

                                                            row2.Cells(0).Value = ""
                                                            row2.Cells(1).Value = ""
                                                            row2.Cells(7).Value = ""
                                                            row2.Cells(8).Value = ""
                                                            row2.Cells(9).Value = ""
                                                            row2.Cells(10).Value = ""
                                                            row2.Cells(11).Value = ""
                                                            row2.Cells(12).Value = ""
                                                            row2.Cells(13).Value = ""
                                                            row2.Cells(15).Value = ""
                                                            row2.Cells(17).Value = ""
                                                            row2.Cells(25).Value = ""

                                                            vintCaller = 115

                                                            row2.Cells(16).Value = "2"
                                                            row2.Cells(26).Value = 1

                                                            vintCaller = 116

                                                            If Not String.IsNullOrEmpty(oleDbConsultDtl0117OleDb.Item("MODGRPID").ToString) And oleDbConsultDtl0117OleDb.Item("MODGRPID").ToString.Trim() <> "" Then
                                                                aPos = InStr(oleDbConsultDtl0117OleDb.Item("MODGRPID").ToString.Trim(), "-", CompareMethod.Text)

                                                                If aPos > 0 Then
                                                                    strModIdPart = Microsoft.VisualBasic.Left(oleDbConsultDtl0117OleDb.Item("MODGRPID").ToString.Trim(), aPos - 1)
                                                                Else
                                                                    strModIdPart = oleDbConsultDtl0117OleDb.Item("MODGRPID").ToString.Trim()
                                                                End If

                                                                If m_gvintPOSOnlineInterfaceInUse = 1 Then
                                                                    Try
                                                                        varInStrDinrs = CInt(strModIdPart)
                                                                    Catch ex As Exception
                                                                        varInStrDinrs = 0
                                                                    End Try

                                                                    strModIdPartModName = FindModifierUseMinMaxSold(varInStrDinrs, strItmCode.Trim(), eoOrderId.Trim())

                                                                Else
                                                                    strModIdPartModName = strModIdPart

                                                                End If

                                                                row2.Cells(19).Value = strModIdPartModName.Trim()

                                                            Else
                                                                row2.Cells(19).Value = ""
                                                            End If


                                                            vintCaller = 117
                                                            If Not String.IsNullOrEmpty(oleDbConsultDtl0117OleDb.Item("ITEMID").ToString) Then

                                                                If m_gvintPOSOnlineInterfaceInUse = 1 Then
                                                                    varPopCodeSalesModifier = FindItemsCodeId(oleDbConsultDtl0117OleDb.Item("ITEMID").ToString())
                                                                    row2.Cells(20).Value = varPopCodeSalesModifier

                                                                Else
                                                                    row2.Cells(20).Value = oleDbConsultDtl0117OleDb.Item("ITEMID")
                                                                End If
                                                            Else
                                                                row2.Cells(20).Value = ""
                                                            End If


                                                            vintCaller = 119
                                                            If Not String.IsNullOrEmpty(oleDbConsultDtl0117OleDb.Item("QTY").ToString) Then
                                                                row2.Cells(21).Value = oleDbConsultDtl0117OleDb.Item("QTY")
                                                            Else
                                                                row2.Cells(21).Value = 1
                                                            End If

                                                            vintCaller = 120
                                                            If Not String.IsNullOrEmpty(oleDbConsultDtl0117OleDb.Item("MODCODE").ToString) Then
                                                                row2.Cells(18).Value = oleDbConsultDtl0117OleDb.Item("MODCODE")
                                                            Else
                                                                row2.Cells(18).Value = ""
                                                            End If

                                                            vintCaller = 121
                                                            If m_gvintPOSOnlineInterfaceInUse = 1 Then
                                                                varPopCodeSalesModifier = FindItemsCodeId(strItmCode.Trim())
                                                                row2.Cells(6).Value = varPopCodeSalesModifier
                                                            Else
                                                                row2.Cells(6).Value = strItmCode
                                                            End If

                                                            If Not String.IsNullOrEmpty(oleDbConsultDtl0117OleDb.Item("ITEMNUMBR").ToString) Then

                                                                If m_gvintPOSOnlineInterfaceInUse = 1 Then
                                                                    varPopCodeSalesModifier = FindItemsCodeId(oleDbConsultDtl0117OleDb.Item("ITEMNUMBR").ToString.Trim())
                                                                    row2.Cells(23).Value = varPopCodeSalesModifier
                                                                Else
                                                                    row2.Cells(23).Value = oleDbConsultDtl0117OleDb.Item("ITEMNUMBR")
                                                                End If

                                                            Else
                                                                row2.Cells(23).Value = ""
                                                            End If

                                                            vintCaller = 122
                                                            If Not String.IsNullOrEmpty(oleDbConsultDtl0117OleDb.Item("ITEMMODNAME").ToString) Then
                                                                row2.Cells(2).Value = Space(10) & oleDbConsultDtl0117OleDb.Item("ITEMMODNAME").ToString.Trim()
                                                            Else
                                                                row2.Cells(2).Value = ""
                                                            End If

                                                            vintCaller = 123
                                                            If Not String.IsNullOrEmpty(oleDbConsultDtl0117OleDb.Item("prc").ToString) Then
                                                                row2.Cells(3).Value = oleDbConsultDtl0117OleDb.Item("prc")
                                                            Else
                                                                row2.Cells(3).Value = 0
                                                            End If

                                                            vintCaller = 124
                                                            If Not String.IsNullOrEmpty(oleDbConsultDtl0117OleDb.Item("Tt").ToString) Then
                                                                row2.Cells(4).Value = oleDbConsultDtl0117OleDb.Item("Tt")
                                                            Else
                                                                row2.Cells(4).Value = 0
                                                            End If

                                                            If Not String.IsNullOrEmpty(oleDbConsultDtl0117OleDb.Item("txMto").ToString) Then
                                                                row2.Cells(5).Value = oleDbConsultDtl0117OleDb.Item("txMto")
                                                            Else
                                                                row2.Cells(5).Value = 0
                                                            End If


                                                            If Not String.IsNullOrEmpty(oleDbConsultDtl0117OleDb.Item("ModModId").ToString) Then
                                                                row2.Cells(28).Value = oleDbConsultDtl0117OleDb.Item("ModModId")
                                                            Else
                                                                row2.Cells(28).Value = ""
                                                            End If

                                                            If Not String.IsNullOrEmpty(oleDbConsultDtl0117OleDb.Item("ItmModId").ToString) Then
                                                                row2.Cells(27).Value = oleDbConsultDtl0117OleDb.Item("ItmModId")
                                                            Else
                                                                row2.Cells(27).Value = ""
                                                            End If


                                                            vintPixelLinkItemId = vlngLastPixelAdded

                                                            If Not String.IsNullOrEmpty(oleDbConsultDtl0117OleDb.Item("itmid").ToString) Then
                                                                row2.Cells(29).Value = oleDbConsultDtl0117OleDb.Item("itmid")
                                                                If oleDbConsultDtl0117OleDb.Item("itmid") > vlngLastPixelAdded Then
                                                                    vlngLastPixelAdded = oleDbConsultDtl0117OleDb.Item("itmid")
                                                                End If
                                                            Else
                                                                vLngItemParentId = vLngItemParentId + 1
                                                                vlngLastPixelAdded = vLngItemParentId
                                                                row2.Cells(29).Value = vLngItemParentId
                                                            End If

                                                            'modified for pixel
                                                            m_vlngItemParentIdSelectedPixel = vlngLastPixelAdded
                                                            m_vlngLastItemIdSelectedPixelForcedChoice = vlngLastPixelAdded
                                                            m_vlngItemIdCounterPixel = vlngLastPixelAdded

                                                            If Not String.IsNullOrEmpty(oleDbConsultDtl0117OleDb.Item("prntid").ToString) Then
                                                                row2.Cells(30).Value = oleDbConsultDtl0117OleDb.Item("prntid")
                                                            Else
                                                                row2.Cells(30).Value = vintPixelLinkItemId
                                                            End If

                                                            If Not String.IsNullOrEmpty(oleDbConsultDtl0117OleDb.Item("answid").ToString) Then
                                                                row2.Cells(31).Value = oleDbConsultDtl0117OleDb.Item("answid")
                                                            Else
                                                                row2.Cells(31).Value = ""
                                                            End If

                                                            If Not String.IsNullOrEmpty(oleDbConsultDtl0117OleDb.Item("answprc").ToString) _
                                                            AndAlso oleDbConsultDtl0117OleDb.Item("answprc") = True Then
                                                                row2.Cells(32).Value = "1"
                                                            Else
                                                                row2.Cells(32).Value = ""
                                                            End If

                                                            If Not String.IsNullOrEmpty(oleDbConsultDtl0117OleDb.Item("rcdansw").ToString) _
                                                            AndAlso oleDbConsultDtl0117OleDb.Item("rcdansw") = True Then
                                                                row2.Cells(33).Value = "1"
                                                            Else
                                                                row2.Cells(33).Value = ""
                                                            End If

                                                            ' cbitmid is copied as stored, "0" when missing.
                                                            If Not String.IsNullOrEmpty(oleDbConsultDtl0117OleDb.Item("cbitmid").ToString) Then
                                                                row2.Cells(34).Value = oleDbConsultDtl0117OleDb.Item("cbitmid")
                                                            Else
                                                                row2.Cells(34).Value = "0"
                                                            End If
                                                            row2.Cells(13).Value = "0"
                                                            ' Column 14 is "2" on OLE DB sub-modifier rows,
                                                            ' while the other child rows store "0".
                                                            row2.Cells(14).Value = "2"

                                                            row2.Cells(35).Value = ""
                                                            row2.Cells(36).Value = "0"
                                                            row2.Cells(37).Value = ""
                                                            row2.Cells(38).Value = ""
                                                            row2.Cells(39).Value = ""
                                                            row2.Cells(41).Value = ""
                                                            row2.Cells(42).Value = ""

                                                            vintRowIndex = grdShoppingCar.Rows.Add(row2)
                                                            grdShoppingCar.Rows(vintRowIndex).Cells(22).Value = vintRowIndex

                                                            row2.Dispose()

                                                        End While

                                                    End If


                                                    ' The connection and then the reader are closed
                                                    ' after the loop; the Catch closes only the
                                                    ' connection.
                                                    OledbConnEvviTix5.Close()
                                                    oleDbConsultDtl0117OleDb.Close()

                                                Catch ex As Exception
                                                    OledbConnEvviTix5.Close()
                                                End Try
                                            End If

                                        End While
                                    End If
                                    OledbConnEvviTix4.Close()
                                    oleDbConsultDtl0109OleDb.Close()

                                Catch ex As Exception
                                    ' An error in the modifier read closes its connection without
                                    ' a message and continues with the next item row.
                                    OledbConnEvviTix4.Close()
                                End Try

                            End If
                        End While

                    End If


                    OledbConnEvviTix2.Close()
                    oleDbConsultOleDb.Close()
                Catch ex As Exception
                    OledbConnEvviTix2.Close()

                End Try
            End If


            'SHIP VIA
            If m_gvintPOSOnlineInterfaceInUse = 0 Or m_gvintPOSOnlineInterfaceInUse = 1 Then
                'Procedure sales order shipment details additional delivery note
                Try

                    ' The delivery note source depends on the interface. Interfaces 0 and 1 read
                    ' DELIVERYNOTE from the ship table; 2, 3 and 4 read dlvrynte from the price
                    ' reference table; any other value leaves vstrSOPDeliveryNote as it was.
                    If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then

                        vintCaller = 443
                        ' Here the Cpny procedure is chosen by pTypeMultiCpny alone, without the
                        ' store-filter flag, and @CpnyID is added under the same rule.
                        If pTypeMultiCpny = 1 Then
                            strSQLShipPOS = "{call spGetSQLTablesQuerydtSoRtIf20115SrcCpny(?,?)}"
                        Else
                            strSQLShipPOS = "{call spGetSQLTablesQuerydtSoRtIf20115Src(?)}"
                        End If

                        ' Both delivery-note variants read through sqlConncnConEvviTix6, which is
                        ' closed on both exits of each read.
                        Dim sqlCmdOdbcPs As New OdbcCommand(strSQLShipPOS, sqlConncnConEvviTix6)
                        sqlCmdOdbcPs.CommandType = CommandType.StoredProcedure

                        ' A failure while adding these parameters is swallowed, and the command
                        ' runs with those that were added.
                        Try
                            'Ship method
                            sqlCmdOdbcPs.Parameters.Add("@SOPNUMBR", OdbcType.NVarChar, 20).Value = eoOrderId.Trim()
                            If pTypeMultiCpny = 1 Then
                                sqlCmdOdbcPs.Parameters.Add("@CpnyID", OdbcType.Int).Value = pCpnyID
                            End If

                        Catch ex As Exception

                        End Try

                        Try
                            ' A failure while opening or reading here is handled by closing the
                            ' connection with no message, unlike the other note variant, which
                            ' shows 447001.
                            sqlConncnConEvviTix6.Open()
                            sqlConsultDtlNote = sqlCmdOdbcPs.ExecuteReader

                            vintCaller = 4

                            If sqlConsultDtlNote.HasRows Then
                                vintCaller = 9
                                ' With several rows, the last row's note is kept. An empty note on
                                ' the last row clears it.
                                While sqlConsultDtlNote.Read()
                                    If Not String.IsNullOrEmpty(sqlConsultDtlNote.Item("DELIVERYNOTE").ToString) Then
                                        vstrSOPDeliveryNote = sqlConsultDtlNote.Item("DELIVERYNOTE").ToString.Trim()
                                    Else
                                        vstrSOPDeliveryNote = ""
                                    End If
                                End While
                            End If

                            sqlConncnConEvviTix6.Close()

                        Catch ex As Exception
                            sqlConncnConEvviTix6.Close()
                        End Try
                        vintCaller = 450
                    Else
                        ' With OLE DB the ship table is queried directly by SOPNUMBR.
                        strSQLShip = "select * from dtSoRtIf20115 Where SOPNUMBR = ?"

                        Try
                            OledbConnEvviTix6 = New OleDbConnection(gStrConnectionStringDB1)
                        Catch ex As Exception
                            MessageBox.Show("Error 90180,:" & vbCrLf & (ex.Message))
                        End Try

                        Dim oleDbCmdDtlDate As New OleDbCommand(strSQLShip, OledbConnEvviTix6)
                        oleDbCmdDtlDate.CommandType = CommandType.Text
                        oleDbCmdDtlDate.Parameters.AddWithValue("@SOPNUMBR", eoOrderId.Trim())

                        Try
                            OledbConnEvviTix6.Open()
                            oleDbConsultDtlNote = oleDbCmdDtlDate.ExecuteReader

                            vintCaller = 4

                            ' As in the ODBC read, the last row's note wins and an empty note
                            ' clears it.
                            If oleDbConsultDtlNote.HasRows Then
                                vintCaller = 9
                                While oleDbConsultDtlNote.Read()
                                    If Not String.IsNullOrEmpty(oleDbConsultDtlNote.Item("DELIVERYNOTE").ToString) Then
                                        vstrSOPDeliveryNote = oleDbConsultDtlNote.Item("DELIVERYNOTE").ToString.Trim()
                                    Else
                                        vstrSOPDeliveryNote = ""
                                    End If
                                End While
                            End If

                            OledbConnEvviTix6.Close()
                            oleDbConsultDtlNote.Close()
                        Catch ex As Exception
                            OledbConnEvviTix6.Close()
                        End Try

                    End If

                Catch ex As Exception

                End Try

            ElseIf m_gvintPOSOnlineInterfaceInUse = 2 Or m_gvintPOSOnlineInterfaceInUse = 3 Or m_gvintPOSOnlineInterfaceInUse = 4 Then
                'Procedure sales order price reference additional delivery note
                Try

                    If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then

                        vintCaller = 443
                        If pTypeMultiCpny = 1 Then
                            strSQLShipPOS = "{call spGetSQLTablesQuerydtSoRtPx20215SrcCpnyCpny(?,?)}"
                        Else
                            strSQLShipPOS = "{call spGetSQLTablesQuerydtSoRtPx20215Src(?)}"
                        End If

                        Dim sqlCmdOdbcPs As New OdbcCommand(strSQLShipPOS, sqlConncnConEvviTix6)
                        sqlCmdOdbcPs.CommandType = CommandType.StoredProcedure

                        Try
                            ' The order parameter here is named @sopnmbr; with ODBC only its
                            ' position matters.
                            sqlCmdOdbcPs.Parameters.Add("@sopnmbr", OdbcType.NVarChar, 20).Value = eoOrderId.Trim()
                            If pTypeMultiCpny = 1 Then
                                sqlCmdOdbcPs.Parameters.Add("@CpnyID", OdbcType.Int).Value = pCpnyID
                            End If

                        Catch ex As Exception

                        End Try

                        Try
                            sqlConncnConEvviTix6.Open()
                            sqlConsultDtlNote = sqlCmdOdbcPs.ExecuteReader

                            vintCaller = 4

                            If sqlConsultDtlNote.HasRows Then
                                vintCaller = 9
                                While sqlConsultDtlNote.Read()
                                    If Not String.IsNullOrEmpty(sqlConsultDtlNote.Item("dlvrynte").ToString) Then
                                        ' The ODBC variant puts txtCPInfo45LOFOrderAddress and a
                                        ' line break in front of the note; the OLE DB variant
                                        ' below does not.
                                        vstrSOPDeliveryNote = txtCPInfo45LOFOrderAddress.Text.Trim() & vbCrLf & sqlConsultDtlNote.Item("dlvrynte").ToString.Trim()
                                    Else
                                        vstrSOPDeliveryNote = ""
                                    End If
                                End While
                            End If

                            sqlConncnConEvviTix6.Close()

                        Catch ex As Exception
                            MsgBox("Error 447001, " & Err.Description & ". Please contact your system manager. " & vintCaller)
                            sqlConncnConEvviTix6.Close()
                        End Try

                        vintCaller = 450

                    Else
                        ' The OLE DB version queries the price reference table directly by
                        ' sopnmbr.
                        strSQLShip = "select * from dtSoRtPx20215 Where sopnmbr = ?"

                        Try
                            OledbConnEvviTix6 = New OleDbConnection(gStrConnectionStringDB1)
                        Catch ex As Exception
                            MessageBox.Show("Error 90180,:" & vbCrLf & (ex.Message))
                        End Try

                        Dim oleDbCmdDtlDate As New OleDbCommand(strSQLShip, OledbConnEvviTix6)
                        oleDbCmdDtlDate.CommandType = CommandType.Text
                        oleDbCmdDtlDate.Parameters.AddWithValue("@sopnmbr", eoOrderId.Trim())

                        Try
                            OledbConnEvviTix6.Open()
                            oleDbConsultDtlNote = oleDbCmdDtlDate.ExecuteReader

                            vintCaller = 4

                            If oleDbConsultDtlNote.HasRows Then
                                vintCaller = 9
                                While oleDbConsultDtlNote.Read()
                                    ' DLVRYNTE in capitals reads the same column as dlvrynte,
                                    ' through the reader's case-insensitive fallback.
                                    If Not String.IsNullOrEmpty(oleDbConsultDtlNote.Item("DLVRYNTE").ToString) Then
                                        vstrSOPDeliveryNote = oleDbConsultDtlNote.Item("DLVRYNTE").ToString.Trim()
                                    Else
                                        vstrSOPDeliveryNote = ""
                                    End If
                                End While
                            End If

                            OledbConnEvviTix6.Close()
                            oleDbConsultDtlNote.Close()
                        Catch ex As Exception
                            MsgBox("Error 448001, " & Err.Description & ". Please contact your system manager. " & vintCaller)
                            OledbConnEvviTix6.Close()
                        End Try
                    End If


                Catch ex As Exception

                End Try


            End If



            ' These steps run after all rows are in the grid, so the recalculated total includes
            ' modifiers and sub-modifiers. If anything earlier throws past its own catch, these
            ' steps are skipped without a message.
            FindCustomerOrderSalesTypeInfo(txtPhoneClient.Text.Trim())
            ' The label copies strVarFindSalesType after that call.
            lblSalesNcfTypePixel.Text = strVarFindSalesType
            ' The total is recomputed from the rows now in the grid, including rows added before
            ' any error an inner handler reported.
            RecalculateGranTotal()

        Catch ex As Exception

        End Try


    End Sub

#End Region


End Class
