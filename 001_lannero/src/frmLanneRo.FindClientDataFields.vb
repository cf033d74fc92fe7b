Imports System.Data.OleDb
Imports System.Data.Odbc
Imports System.Windows.Forms
Imports System.Drawing
Imports System.Text



Partial Public Class frmLanneRo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills the call screen from the customer record for the given phone. It first clears the
    ''' previous caller's data. It then queries either the SQL Server stored procedure over ODBC or
    ''' the campaign table over OLE DB, and copies each column into the form controls and into the
    ''' per-line arrays for the selected line. Last, it recolors the address hint boxes. An unknown
    ''' number leaves the form cleared and raises the new-customer label.
    ''' </summary>
    Public Sub FindClientDataFields(ByVal fcsPhoneClient As String)

        ' Val reads only the leading number, so "555-0100" passes as 555, while "abc" or "0" give
        ' 0 and end the call here before anything is cleared. Or evaluates both sides and this
        ' line is outside the Try, so a Nothing argument throws to the caller.
        If fcsPhoneClient.Trim = "" Or Val(fcsPhoneClient) <= 0 Then Exit Sub
        ' lintcursp1 keeps the order type chosen before this lookup. VB ignores case in names, so
        ' lintcursp further down is the same variable as lintCursp, not this one.
        Dim lintcursp1 As Integer = 0
        ' Read before FillDeliveryOrderType can reload the list, so the operator's order type can
        ' be restored after a company switch. With an empty list it stays 0.
        If cmbOrderType.Items.Count > 0 Then
            ' When the list has items but none is chosen, SelectedIndex is -1. That -1 is saved
            ' here, and writing it back later leaves cmbOrderType with no selection.
            lintcursp1 = cmbOrderType.SelectedIndex
        End If

        ' Holds the full OLE DB select text, which is built only in the non-ODBC branch from the
        ' campaign table name and the fixed where clause.
        Dim lsdsql As String
        ' lintCursp is a progress marker appended to error messages and log lines. The same
        ' numbers are reused in several places (4, 11, 12, 15 and others), so a reported value
        ' narrows the failing step but does not pin it down alone.
        Dim lintCursp As Integer = 0
        ' Set to False here and again a few lines below. Only the ODBC read loop sets it to True,
        ' once per row, so a single returned row is enough to turn on the post-lookup steps.
        Dim fbcCustomerFound As Boolean = False
        Dim lstrSQlTxt As String = ""
        ' Receives the 1-based position that InStr reports for "agent" in the third address line.
        ' It is 0 when the word is absent, and then the line is left uncut.
        Dim intStartPos As Integer = 0
        Dim lstrBuffer As String = ""
        Dim lstrCustomerProfileInf60Unit As String
        Dim lboolEnabledPhoneMobile As Boolean
        Dim lstrTemp As String = ""
        Dim fcsSql As String
        fbcCustomerFound = False
        Dim fclStrTemp1 As String = ""
        Dim procSqlCommand = ""
        ' Row position read from the idxIndex column of the store or delivery-zone DataTable. It
        ' is set to -1 when that column is empty, so the range check that follows rejects it.
        Dim intPosStoreID As Integer = 0
        ' Scratch index returned by BuscarIndiceCombo. It is reused for the branch, order type,
        ' zone and address ID selections, so each use overwrites the one before.
        Dim intPosStoreID_Temp As Integer = 0
        Dim strSelect2 As String = ""
        Dim tmpArray() As String
        Dim fcsTokens() As String
        ' Company ID passed on to FillDeliveryZone. It starts as the call's company when company
        ' IDs are enabled, and the ODBC branch switch replaces it with the branch's company.
        Dim intSelectedComId As Integer = 0
        ' Works as a 0 or 1 switch passed with the company ID. It becomes 1 whenever a company ID
        ' is in play, either at the start or after a branch switch.
        Dim lintSelectedCid As Integer = 0
        Dim tmpAddresString As String = ""
        ' Street part taken from field 1 of the pipe-separated address string. When it holds a
        ' tab, the text before the tab becomes the street line.
        Dim arrayAddress As String
        ' Position of the first tab in arrayAddress as InStr reports it, or 0 when there is none.
        Dim intPosAddress As Integer = 0
        ' Starts True and is not changed anywhere in this method, so the third-address policy
        ' branch always goes on to read fAddrBill.
        Dim lboolLastPaymentFound As Boolean = True

        ' With company IDs enabled, the lookup starts from the company of the current call.
        ' lintSelectedCid = 1 is passed on to FillDeliveryZone and FillDeliveryOrderType together
        ' with that company ID. When disabled, both stay 0.
        If m_vboolEnabledCompanyID Then
            ' vintSelectedCallCpnyID is a form field. It is read here before any switch, and the
            ' ODBC branch-selection code can later overwrite it with the branch's company ID.
            intSelectedComId = vintSelectedCallCpnyID
            lintSelectedCid = 1
        End If

        ' Set back to True only by the ODBC branch when no customer row comes back; the OLE DB
        ' branch never sets it.
        m_vboolNewCustomerOrdering = False
        ' Every step from the field reset through the hint coloring runs inside this Try. Only the
        ' input check and the local declarations above it run outside.
        Try
            ' Branch and zone selections are cleared first, so a previous caller's branch cannot
            ' survive when the new record has no last branch or zone.
            cmbStores.SelectedIndex = -1
            ' The zone name, zone ID, ready time and the zone array combos are parallel lists, so
            ' each is reset to -1 together and later set to the same index.
            ctCmbDeliveryZone.SelectedIndex = -1
            ctCmbDeliveryZoneID.SelectedIndex = -1
            ' For most combo arrays only element 0 is used in this method.
            ' vComboStoreCustomUserDef is the exception, with elements 0 to 2 set as a group.
            vComboDeliveryZoneUniqueID(0).SelectedIndex = -1
            cmbDeliveryZoneReadyTime.SelectedIndex = -1
            vComboDeliveryZoneTimeStart(0).SelectedIndex = -1
            vComboDeliveryZoneTimeEnd(0).SelectedIndex = -1

            ' Through VB's case-insensitive names this assigns lintCursp, so the progress marker
            ' is 0 for any failure in the resets that follow, until it becomes 1.
            lintcursp = 0
            ' White is the resting color. Only the ODBC branch turns it red, and only when the
            ' stored update date is older than the configured month count.
            lblCustomerUpdated.BackColor = Color.White
            ' FillCustomerIdAdress refills this list for the new phone further down. Emptying it
            ' here keeps a previous caller's address IDs from being matched against the new
            ' record.
            cmbIdAddress.Items.Clear()

            ' The street line is cleared by Text because cmbAddressClient is filled by Text from
            ' the record, not by picking an item.
            cmbAddressClient.Text = ""
            txtAddressClient2.Text = ""
            txtCustomerProfileInf58ZpCd.Text = ""
            ' The city is reset by index here, but the record later sets it by Text. So a city
            ' name missing from the list can still appear in the box.
            cmbCityClient0.SelectedIndex = -1
            txtCustomerProfileInf59State.Text = ""
            txtAddressNo.Text = ""

            ' Neither the SMS phone nor its check box is filled again anywhere in this method, so
            ' both stay empty after every lookup.
            txtSMSCelPhone.Text = ""
            chkSendSMS.Checked = False

            lintCursp = 1
            ' Filled again from fNm in the ODBC branch or Nm in the OLE DB branch. If no record is
            ' found it stays empty.
            txtClientName.Text = ""

            ' Totals are reset only while the cart is empty, so an order already being built keeps
            ' its amounts when the caller is looked up again.
            If grdShoppingCar.Rows.Count <= 0 Then
                ' Totals are written as text with two decimals, the same format the payment amount
                ' uses further down.
                txtOrderGranTotal.Text = "0.00"
                txtOrderGranSubTotal.Text = "0.00"

                ' The three other-charge boxes are reset together with the totals, under the same
                ' empty-cart condition.
                txtOtherCharges0.Text = "0.00"
                txtOtherCharges1.Text = "0.00"
                txtOtherCharges2.Text = "0.00"

                txtOrderGranTotalTax.Text = "0.00"
            End If

            ' The delivery and order notes are cleared on every lookup, even when the cart still
            ' has rows and its totals were kept.
            vstrSOPDeliveryNote = ""
            vstrSOPOrderNote = ""

            ' Card payment values from the previous order are cleared, so the new caller starts
            ' with no payment selected.
            vintSelectedCreditCardPaymentTp = 0
            vstrSelectedCreditCardPaymentDs = ""
            vstrSelectedCreditCardTypeCd = ""
            vstrSelectedCreditCardTypeDs = ""
            vstrSelectedCreditCardPaymentMethod = ""
            vstrSelectedCreditCardName = ""
            vstrSelectedCreditCardNumber = ""
            vstrSelectedCreditCardDisplay = ""
            vstrSelectedCreditCardDate = ""
            vstrSelectedCreditCardCvv = ""
            vstrSelectedCreditCardApproval = ""
            ' The two card amounts are Double fields reset to zero. They sit apart from the string
            ' card fields, which are reset to "".
            vdblSelectedCreditCardTotal = 0.0
            vdblSelectedCreditCardSubTotal = 0.0

            ' These boxes are the visible side of the card fields cleared just above. Clearing
            ' both keeps the screen and the stored selection in agreement.
            txtNewToken.Text = ""
            txtBpPaymentAcount.Text = ""
            cmbPymCreditCardType.Text = ""
            txtCreditCardName.Text = ""
            txtCreditCardNumberDisplay.Text = ""
            txtExpirationDate.Text = ""
            txtCvvCode.Text = ""
            txtApprovalNo.Text = ""

            ' The payment amount uses two decimals while the voluntary tip is reset to a plain
            ' "0".
            txtPaymentAmount.Text = "0.00"
            txtPropinaVoluntaria.Text = "0"

            ' The payment progress list is emptied so status lines from the previous order do not
            ' appear under the new caller.
            lstPaymentProgress.Items.Clear()

            ' While related-phone saving is pending from an earlier unknown caller, the four phone
            ' boxes are kept so the number placed in them is not lost.
            If Not vboolEnabledRelatedContactPhoneToSave Then
                ' These four boxes are refilled only on the ODBC new-customer path, where the
                ' dialed number goes into the first empty one.
                txtResidentialPhone.Text = ""
                txtWorkPhone.Text = ""
                txtOfficePhone.Text = ""
                txtMobilePhone.Text = ""
            End If

            ' Raised again only in the ODBC branch, for an unknown caller.
            vboolCustomerSaveAddress = False

            ' The six user-defined boxes are reset here and then refilled from usrdfndfld1 to 6.
            ' The ODBC branch reads them with an f prefix.
            txtUserdefined1.Text = ""
            txtUserdefined2.Text = ""
            txtUserdefined3.Text = ""
            txtUserdefined4.Text = ""
            txtUserdefined5.Text = ""
            txtUserdefined6.Text = ""

            ' Marker 10 identifies a failure inside FillCustomerIdAdress, which is caught by the
            ' outer handler at the end of the method.
            lintCursp = 10
            ' Must run before the query: the address ID from the record is later looked up among
            ' the items this loads into cmbIdAddress, which was emptied above.
            FillCustomerIdAdress(fcsPhoneClient.Trim)
            lintCursp = 11
            ' Only BuscarIndiceCombo is called on this object. Each call turns a stored text such
            ' as a branch, order type, zone, address ID or city into the combo index that is then
            ' assigned.
            Dim objFindField As New ClassDataControles
            ' The dialed number is shown until a record replaces it with the stored phone. The
            ' new-customer path copies this value into the related phone boxes.
            txtPhoneClient.Text = fcsPhoneClient.Trim

            Dim lstrtxtCallingState As String = ""
            ' Of these three locals, only the zip code is written. It receives the same trimmed or
            ' untrimmed value as vstrtxtCallingZipCode in each branch.
            Dim lstrtxtCallingZipCode As String = ""
            Dim lstrtxtCallingCity As String = ""
            ' Errors caught by this inner handler show #192005 and are logged. The map steps, the
            ' post-lookup checks and the hint coloring after it still run.
            Try
                ' The current order ID is emptied before the lookup, so nothing done for the
                ' previous caller refers to it anymore.
                vstrOrderId = ""
                ' Database type 1 uses the ODBC stored procedure with the f-prefixed columns; any
                ' other value uses the OLE DB select with the plain column names. The two branches
                ' fill overlapping but not identical sets of fields.
                If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then


                    ' Marker 443 covers building the command, before any ODBC object exists.
                    lintCursp = 443
                    ' ODBC call escape syntax: the single ? is bound by position, so the name
                    ' "@fph" plays no part in matching.
                    procSqlCommand = "{call spGetSQLTablesOrderCustomerDetailsN2VW (?)}"
                    ' The command uses the shared ODBC connection field. That connection is opened
                    ' only inside the next Try and closed at the end of it.
                    Dim sqlCommand5 As New Odbc.OdbcCommand(procSqlCommand, sqlConncnConEvviTixSrcClt)

                    ' With the call escape text, StoredProcedure lets the ODBC driver run the
                    ' procedure with the one bound parameter.
                    sqlCommand5.CommandType = CommandType.StoredProcedure


                    Try
                        ' Declared as NVarChar with size 30 for the trimmed phone.
                        sqlCommand5.Parameters.Add("@fph", OdbcType.NVarChar, 30).Value = fcsPhoneClient.Trim
                    Catch exParam2 As Exception
                        ' Leaving here skips the map and hint-color steps at the end, with the
                        ' form already cleared above.
                        MsgBox("Error #192001, " & Err.Description & ". Please conntact your system manager. " & lintCursp)
                        sqlCommand5.Dispose()
                        Exit Sub
                    End Try
                    ' This Try covers opening the connection, running the reader and every read
                    ' from it. Any failure not caught by a smaller Try inside ends the row
                    ' processing at its Catch.
                    Try
                        ' The connection is a shared field. If it is already open, Open throws and
                        ' the Catch at the end of this block closes it and reports the error, so
                        ' the form stays cleared.
                        sqlConncnConEvviTixSrcClt.Open()

                        ' The reader moves forward only. Each Item call below reads a column of
                        ' the current row, and the While loop moves to the next row.
                        Dim sqlReaderFindClient As Odbc.OdbcDataReader = sqlCommand5.ExecuteReader()
                        ' Marker 4 means the procedure ran. Any error after this point but before
                        ' the first row reports 4.
                        lintCursp = 4
                        ' HasRows separates a known caller from a new one; the Else branch raises
                        ' the new-customer label.
                        If sqlReaderFindClient.HasRows Then
                            ' Marker 9 means rows exist but the first Read has not yet finished.
                            lintCursp = 9
                            ' Finding the caller ends the related-phone save left pending by an
                            ' unknown number and turns the save button back on.
                            If vboolEnabledRelatedContactPhoneToSave Then
                                ' This runs once before the loop, not once per row, and only when
                                ' the earlier unknown-number save mode is still on.
                                vboolEnabledRelatedContactPhoneToSave = False
                                btnSavePhones.Enabled = True

                            End If
                            ' If the procedure returns several rows, each one rewrites the same
                            ' controls, so the last row read is what stays on screen.
                            While sqlReaderFindClient.Read()
                                ' Set on every row. Once it is True nothing in the loop resets it,
                                ' so the later birthday, orders-today and geocoding steps run.
                                fbcCustomerFound = True
                                ' Marker 11 here also appears in the last-order-date step further
                                ' down, so a reported 11 can come from either place.
                                lintCursp = 11
                                ' A DBNull column becomes "" through ToString, so IsNullOrEmpty
                                ' covers both a null and an empty value.
                                If Not String.IsNullOrEmpty(sqlReaderFindClient.Item("fph").ToString) Then
                                    ' The stored main phone replaces the dialed number in the box.
                                    ' An empty column leaves the box empty rather than keeping the
                                    ' dialed number.
                                    txtPhoneClient.Text = sqlReaderFindClient.Item("fph").ToString.Trim
                                Else
                                    txtPhoneClient.Text = ""
                                End If

                                ' Taken from the stored phone, which can differ from the dialed
                                ' number when the match was on another phone column.
                                vstrIncomingPhoneContact = txtPhoneClient.Text.Trim

                                ' The four extra phone columns go only into the vstrIncoming
                                ' fields, trimmed, with "" for a null column. They are not copied
                                ' into the phone boxes.
                                lintCursp = 12
                                If Not String.IsNullOrEmpty(sqlReaderFindClient.Item("fRsdtlph").ToString) Then
                                    vstrIncomingPhoneResidential = sqlReaderFindClient.Item("fRsdtlph").ToString.Trim
                                Else
                                    vstrIncomingPhoneResidential = ""
                                End If
                                If Not String.IsNullOrEmpty(sqlReaderFindClient.Item("fOffcePh").ToString) Then
                                    vstrIncomingPhoneBusiness = sqlReaderFindClient.Item("fOffcePh").ToString.Trim
                                Else
                                    vstrIncomingPhoneBusiness = ""
                                End If
                                If Not String.IsNullOrEmpty(sqlReaderFindClient.Item("fCelph").ToString) Then
                                    vstrIncomingPhoneMobile = sqlReaderFindClient.Item("fCelph").ToString.Trim
                                Else
                                    vstrIncomingPhoneMobile = ""
                                End If
                                If Not String.IsNullOrEmpty(sqlReaderFindClient.Item("fbperPh").ToString) Then
                                    vstrIncomingPhoneOther = sqlReaderFindClient.Item("fbperPh").ToString.Trim
                                Else
                                    vstrIncomingPhoneOther = ""
                                End If

                                ' Marker 14 covers the name step and the per-line name arrays.
                                lintCursp = 14

                                ' The name goes to the current-caller field, to both per-line
                                ' arrays for the selected line, and to the name box, all trimmed.
                                If Not String.IsNullOrEmpty(sqlReaderFindClient.Item("fNm").ToString) Then
                                    varNameClientCallingNow = sqlReaderFindClient.Item("fNm").ToString.Trim
                                    ' The per-line arrays are indexed by the selected phone line.
                                    ' With no line selected (-1), only the single current-caller
                                    ' values are set.
                                    If cboLineSel.SelectedIndex >= 0 Then
                                        ' Both per-line arrays receive the same name. The inbound
                                        ' copy is indexed by the same selected line as the plain
                                        ' one.
                                        varPDNameClientCallingNow(cboLineSel.SelectedIndex) = sqlReaderFindClient.Item("fNm").ToString.Trim
                                        varPDNameClientCallingInboundNow(cboLineSel.SelectedIndex) = _
                                        sqlReaderFindClient.Item("fNm").ToString.Trim
                                    End If
                                    txtClientName.Text = sqlReaderFindClient.Item("fNm").ToString.Trim
                                Else
                                    varNameClientCallingNow = ""
                                    If cboLineSel.SelectedIndex >= 0 Then
                                        varPDNameClientCallingNow(cboLineSel.SelectedIndex) = ""
                                        varPDNameClientCallingInboundNow(cboLineSel.SelectedIndex) = ""
                                    End If
                                    txtClientName.Text = ""
                                End If

                                ' Marker 15 covers the optional token lookup and the state step
                                ' that follows it.
                                lintCursp = 15

                                ' The token lookup runs only for interface 4 together with the web
                                ' integration policy and web interface 9. And evaluates all three
                                ' conditions.
                                If m_gvintPOSOnlineInterfaceInUse = 4 And m_vboolPolicyEnabledSubPosOptionWebIntegreation And m_gvintPolicyWebIPOSOnlineInterfaceInUse = 9 Then
                                    ' Runs after the phone and name boxes are filled from this
                                    ' row, so it receives the stored values. It also receives a
                                    ' second ODBC connection field, not the one used for this
                                    ' reader.
                                    DisplayTokenNumberBluePayByPhoneAndName(txtPhoneClient.Text.Trim, txtClientName.Text.Trim, _
                                                               sqlConnEvviTixOdbcUpdate19_4)

                                End If

                                ' The state goes to the current-caller field, the per-line array
                                ' and the state box. An empty column clears all three.
                                If Not String.IsNullOrEmpty(sqlReaderFindClient.Item("fSt").ToString) Then
                                    ' The state is stored as returned, without Trim, unlike most
                                    ' other columns.
                                    varStateClientCallingNow = sqlReaderFindClient.Item("fSt")
                                    If cboLineSel.SelectedIndex >= 0 Then
                                        varPDStateClientCallingNow(cboLineSel.SelectedIndex) = sqlReaderFindClient.Item("fSt")
                                    End If
                                    txtCustomerProfileInf59State.Text = sqlReaderFindClient.Item("fSt")
                                Else
                                    varStateClientCallingNow = ""
                                    If cboLineSel.SelectedIndex >= 0 Then
                                        varPDStateClientCallingNow(cboLineSel.SelectedIndex) = ""
                                    End If
                                    txtCustomerProfileInf59State.Text = ""
                                End If

                                ' Marker 66 covers the zip code step.
                                lintCursp = 66

                                ' The same trimmed zip code is copied into three variables and the
                                ' zip box. The local copy and the field copy always match.
                                If Not String.IsNullOrEmpty(sqlReaderFindClient.Item("fzpcd").ToString) Then
                                    varZipCodeClientCallingNow = sqlReaderFindClient.Item("fzpcd").ToString.Trim
                                    lstrtxtCallingZipCode = sqlReaderFindClient.Item("fzpcd").ToString.Trim
                                    vstrtxtCallingZipCode = sqlReaderFindClient.Item("fzpcd").ToString.Trim
                                    ' Only the zip code step checks that the line list has items
                                    ' before checking the selected index. With an empty list
                                    ' SelectedIndex is -1 anyway, so the result is the same.
                                    If cboLineSel.Items.Count > 0 Then
                                        If cboLineSel.SelectedIndex >= 0 Then
                                            varPDZipCodeClientCallingNow(cboLineSel.SelectedIndex) = sqlReaderFindClient.Item("fzpcd").ToString.Trim
                                        End If
                                    End If
                                    txtCustomerProfileInf58ZpCd.Text = sqlReaderFindClient.Item("fzpcd").ToString.Trim
                                Else
                                    varZipCodeClientCallingNow = ""
                                    lstrtxtCallingZipCode = ""
                                    vstrtxtCallingZipCode = ""
                                    If cboLineSel.Items.Count > 0 Then
                                        If cboLineSel.SelectedIndex >= 0 Then
                                            varPDZipCodeClientCallingNow(cboLineSel.SelectedIndex) = ""
                                        End If
                                    End If
                                    txtCustomerProfileInf58ZpCd.Text = ""
                                End If

                                lintCursp = 67

                                ' The street line is stored trimmed in the current-caller field,
                                ' the per-line array and the street combo's text.
                                If Not String.IsNullOrEmpty(sqlReaderFindClient.Item("fAddr").ToString) Then
                                    varAddressClientCallingNow = sqlReaderFindClient.Item("fAddr").ToString.Trim
                                    If cboLineSel.SelectedIndex >= 0 Then
                                        varPDAddressClientCallingNow(cboLineSel.SelectedIndex) = sqlReaderFindClient.Item("fAddr").ToString.Trim
                                    End If
                                    cmbAddressClient.Text = sqlReaderFindClient.Item("fAddr").ToString.Trim

                                Else
                                    varAddressClientCallingNow = ""
                                    If cboLineSel.SelectedIndex >= 0 Then
                                        varPDAddressClientCallingNow(cboLineSel.SelectedIndex) = ""
                                    End If
                                    cmbAddressClient.Text = ""

                                End If

                                ' Reading a column the result set does not have throws. The Try
                                ' keeps that case from ending the row and leaves the number empty.
                                Try
                                    ' fAddrNo is read under its own Try, unlike the address
                                    ' columns around it.
                                    If Not String.IsNullOrEmpty(sqlReaderFindClient.Item("fAddrNo").ToString) Then
                                        txtAddressNo.Text = sqlReaderFindClient.Item("fAddrNo").ToString.Trim
                                    Else
                                        txtAddressNo.Text = ""
                                    End If

                                Catch Exparam024 As Exception
                                    txtAddressNo.Text = ""
                                End Try


                                ' Marker 68 covers the second address line.
                                lintCursp = 68

                                If Not String.IsNullOrEmpty(sqlReaderFindClient.Item("fAddr2").ToString) Then
                                    txtAddressClient2.Text = sqlReaderFindClient.Item("fAddr2").ToString.Trim
                                Else
                                    txtAddressClient2.Text = ""
                                End If

                                ' Marker 69 covers the third address line step.
                                lintCursp = 69

                                ' With the third-address policy on, the box shows fAddrBill. An
                                ' empty fAddrBill leaves whatever the box already held, because
                                ' this box is not among those cleared at the top. With the policy
                                ' off the box is emptied.
                                If vboolPolicyEnabledDisplayClientThirdAddress Then
                                    ' lboolLastPaymentFound is True throughout this method, so
                                    ' with the policy on, this test passes every time.
                                    If lboolLastPaymentFound Then
                                        Try
                                            ' Only a non-empty fAddrBill is written. An empty one
                                            ' keeps the box's earlier text, because this box is
                                            ' not cleared before the lookup.
                                            If Not String.IsNullOrEmpty(sqlReaderFindClient.Item("fAddrBill").ToString) Then
                                                txtCustomerProfileInf64Addr3.Text = sqlReaderFindClient.Item("fAddrBill").ToString.Trim
                                            End If
                                        Catch Exparam024 As Exception
                                            ' A result set without fAddrBill throws on the read.
                                            ' This Catch empties the box instead of ending the
                                            ' row.
                                            txtCustomerProfileInf64Addr3.Text = ""
                                        End Try
                                    Else
                                        txtCustomerProfileInf64Addr3.Text = ""
                                    End If
                                ElseIf vboolPolicyEnabledDisplayClientThirdAddress Then
                                    If Not String.IsNullOrEmpty(sqlReaderFindClient.Item("fAddr3").ToString) Then
                                        txtCustomerProfileInf64Addr3.Text = sqlReaderFindClient.Item("fAddr3").ToString.Trim
                                        If Not txtCustomerProfileInf64Addr3.Text.Trim = "" Then
                                            intStartPos = InStr(1, txtCustomerProfileInf64Addr3.Text.Trim.ToLower, "agent", CompareMethod.Text)
                                            If intStartPos > 0 Then
                                                fclStrTemp1 = Microsoft.VisualBasic.Left(txtCustomerProfileInf64Addr3.Text.Trim, intStartPos - 1)
                                                txtCustomerProfileInf64Addr3.Text = fclStrTemp1.Trim
                                            End If
                                        End If

                                    Else
                                        txtCustomerProfileInf64Addr3.Text = ""
                                    End If
                                Else
                                    ' With the third-address policy off, the box is emptied on
                                    ' every row.
                                    txtCustomerProfileInf64Addr3.Text = ""
                                End If
                                ' Marker 70 covers the city step.
                                lintCursp = 70

                                ' The city is stored trimmed in the current-caller field and the
                                ' per-line array, and is shown by Text in the city combo.
                                If Not String.IsNullOrEmpty(sqlReaderFindClient.Item("fCty").ToString) Then
                                    varCityClientCallingNow = sqlReaderFindClient.Item("fCty").ToString.Trim
                                    If cboLineSel.SelectedIndex >= 0 Then
                                        varPDCityClientCallingNow(cboLineSel.SelectedIndex) = sqlReaderFindClient.Item("fCty").ToString.Trim
                                    End If
                                    ' Setting Text shows the stored name even when cmbCityClient0
                                    ' has no matching item.
                                    cmbCityClient0.Text = sqlReaderFindClient.Item("fCty").ToString.Trim
                                Else
                                    varCityClientCallingNow = ""
                                    If cboLineSel.SelectedIndex >= 0 Then
                                        varPDCityClientCallingNow(cboLineSel.SelectedIndex) = ""
                                    End If
                                    ' With no city on record, the configured default city is shown
                                    ' instead of a blank.
                                    If m_vstrDefaulCitySelected.Trim <> "" Then
                                        cmbCityClient0.Text = m_vstrDefaulCitySelected.Trim
                                    Else
                                        cmbCityClient0.Text = ""
                                    End If

                                End If


                                ' Marker 999 and the steps 990 to 996 inside this block narrow a
                                ' failure in the next-call date down to a single assignment.
                                lintCursp = 999
                                If Not String.IsNullOrEmpty(sqlReaderFindClient.Item("fnxtdtCll").ToString) Then
                                    lintCursp = 990
                                    ' The next-call date is kept as the column's ToString text,
                                    ' not trimmed. The last-call and last-order dates below are
                                    ' assigned from the raw column value.
                                    varNextDateToCallClientCallingNow = sqlReaderFindClient.Item("fnxtdtCll").ToString
                                    lintCursp = 991
                                    If cboLineSel.SelectedIndex >= 0 Then
                                        lintCursp = 992
                                        varPDNextDateToCallClientCallingNow(cboLineSel.SelectedIndex) = sqlReaderFindClient.Item("fnxtdtCll").ToString
                                    End If

                                Else
                                    lintCursp = 993
                                    varNextDateToCallClientCallingNow = ""
                                    lintCursp = 994
                                    If cboLineSel.SelectedIndex >= 0 Then
                                        lintCursp = 995
                                        varPDNextDateToCallClientCallingNow(cboLineSel.SelectedIndex) = ""
                                    End If
                                    lintCursp = 996
                                End If

                                ' Marker 10 is also used for the FillCustomerIdAdress step
                                ' earlier, so a reported 10 can point to either one.
                                lintCursp = 10
                                ' The last-call date is written from the raw column value, not
                                ' from its ToString. It goes to both the current-caller field and
                                ' the per-line array.
                                If Not String.IsNullOrEmpty(sqlReaderFindClient.Item("flstdtCll").ToString) Then
                                    varLastDateToCallClientCallingNow = sqlReaderFindClient.Item("flstdtCll")
                                    If cboLineSel.SelectedIndex >= 0 Then
                                        varPDLastDateToCallClientCallingNow(cboLineSel.SelectedIndex) = sqlReaderFindClient.Item("flstdtCll")
                                    End If
                                Else
                                    varLastDateToCallClientCallingNow = ""
                                    If cboLineSel.SelectedIndex >= 0 Then
                                        varPDLastDateToCallClientCallingNow(cboLineSel.SelectedIndex) = ""
                                    End If
                                End If
                                lintCursp = 11
                                ' Same pattern for the last order date. The summary text further
                                ' down reads the same column again through ToString.
                                If Not String.IsNullOrEmpty(sqlReaderFindClient.Item("flstdtOrd").ToString) Then
                                    varLastDateOrderClientCallingNow = sqlReaderFindClient.Item("flstdtOrd")
                                    If cboLineSel.SelectedIndex >= 0 Then
                                        varPDLastDateOrderClientCallingNow(cboLineSel.SelectedIndex) = sqlReaderFindClient.Item("flstdtOrd")
                                    End If
                                Else
                                    varLastDateOrderClientCallingNow = ""
                                    If cboLineSel.SelectedIndex >= 0 Then
                                        varPDLastDateOrderClientCallingNow(cboLineSel.SelectedIndex) = ""
                                    End If
                                End If

                                lintCursp = 12
                                ' The last items ordered are stored raw here, and the summary text
                                ' box later shows them trimmed.
                                If Not String.IsNullOrEmpty(sqlReaderFindClient.Item("flstItmDs").ToString) Then
                                    varLastItemOrderClientCallingNow = sqlReaderFindClient.Item("flstItmDs")
                                    If cboLineSel.SelectedIndex >= 0 Then
                                        varPDLastItemOrderClientCallingNow(cboLineSel.SelectedIndex) = sqlReaderFindClient.Item("flstItmDs")
                                    End If
                                Else
                                    varLastItemOrderClientCallingNow = ""
                                    If cboLineSel.SelectedIndex >= 0 Then
                                        varPDLastItemOrderClientCallingNow(cboLineSel.SelectedIndex) = ""
                                    End If
                                End If

                                lintCursp = 13
                                ' flstrxnm holds the last branch name. It drives the branch
                                ' selection, the parallel store combos, the optional company
                                ' switch and the zone reload.
                                If Not String.IsNullOrEmpty(sqlReaderFindClient.Item("flstrxnm").ToString) Then
                                    varLastRxOrderClientCallingNow = sqlReaderFindClient.Item("flstrxnm")
                                    If cboLineSel.SelectedIndex >= 0 Then
                                        ' The per-line array gets the trimmed branch name, while
                                        ' the current-caller field gets the raw column value.
                                        varPDLastRxOrderClientCallingNow(cboLineSel.SelectedIndex) = sqlReaderFindClient.Item("flstrxnm").ToString.Trim
                                    End If
                                    lintCursp = 14
                                    ' With an empty store list the Else branch runs instead,
                                    ' adding the name as the only item before selecting it.
                                    If cmbStores.Items.Count > 0 And sqlReaderFindClient.Item("flstrxnm").ToString.Trim <> "" Then
                                        lintCursp = 15
                                        ' This Try covers the branch choice, the parallel combos
                                        ' and the company switch. Its Catch only lowers the
                                        ' no-refresh flag.
                                        Try
                                            ' Raised while this block changes the branch
                                            ' selection. It is lowered again at the end of the
                                            ' block and in its Catch, so an exception inside
                                            ' cannot leave it set.
                                            vboolSelectingOrderBranchNoRefresh = True

                                            ' Reselecting only when the name differs avoids
                                            ' redoing the company and menu switch for the branch
                                            ' already shown.
                                            If cmbStores.Text.Trim <> sqlReaderFindClient.Item("flstrxnm").ToString.Trim Then

                                                ' The indexed path looks the name up in the store
                                                ' DataTable, whose idxIndex column holds the row's
                                                ' position in cmbStores. An index outside
                                                ' 0..Items.Count-1 is rejected, and a miss falls
                                                ' back to BuscarIndiceCombo.
                                                If _vboolEnabledFindIndexedStoredDatatable Then

                                                    ' These locals are scoped to the indexed lookup.
                                                    ' boolFound decides whether BuscarIndiceCombo is
                                                    ' used as the fallback.
                                                    Dim boolFound As Boolean = False
                                                    Dim drlocvalues2() As DataRow = Nothing
                                                    Dim iCont2 As Integer = 0

                                                    ' Marker 3 covers the DataTable Select. Marker 4
                                                    ' means it returned.
                                                    lintCursp = 3
                                                    Try
                                                        ' The branch name is placed inside single quotes in
                                                        ' the filter expression.
                                                        drlocvalues2 = dtIvWhse15111StoreList_DT.Select("rxnm = '" & sqlReaderFindClient.Item("flstrxnm").ToString.Trim & "'")
                                                        lintCursp = 4
                                                        ' Select returns an array that can be empty. With no
                                                        ' matches the loop does nothing and boolFound stays
                                                        ' False, so the fallback runs.
                                                        If Not drlocvalues2 Is Nothing Then
                                                            Try

                                                                ' Rows are checked in the order Select returns them.
                                                                ' The first one with a usable idxIndex is selected
                                                                ' and ends the loop.
                                                                For iCont2 = 0 To drlocvalues2.Length - 1
                                                                    lintCursp = 7
                                                                    If Not String.IsNullOrEmpty((drlocvalues2(iCont2)("rxnm").ToString)) Then
                                                                        lintCursp = 8
                                                                        If Not String.IsNullOrEmpty(drlocvalues2(iCont2)("idxIndex").ToString) Then
                                                                            ' idxIndex is converted from the column value to the
                                                                            ' Integer position. A blank value gives -1 in the
                                                                            ' Else instead.
                                                                            intPosStoreID = drlocvalues2(iCont2)("idxIndex")
                                                                        Else
                                                                            intPosStoreID = -1
                                                                        End If
                                                                        ' For example, with 5 stores, positions 0 through 4
                                                                        ' are accepted and 5 is rejected. A rejected row
                                                                        ' leaves boolFound False, and the loop moves on to
                                                                        ' the next row.
                                                                        If intPosStoreID >= 0 And intPosStoreID <= cmbStores.Items.Count - 1 Then
                                                                            boolFound = True
                                                                        End If
                                                                    End If
                                                                    ' Tested on every row, but it can only be True after
                                                                    ' a row has passed the range check above, and it
                                                                    ' then exits at once.
                                                                    If boolFound Then
                                                                        cmbStores.SelectedIndex = intPosStoreID
                                                                        Exit For
                                                                    End If

                                                                Next
                                                            Catch Exparam7 As Exception
                                                                ' Errors while walking the rows report marker 7 or
                                                                ' 8. boolFound keeps whatever value it had, so a
                                                                ' failure before any match still reaches the
                                                                ' fallback.
                                                                MsgBox("Error #503218, " & Err.Description & ". Please contact your system manager. " & lintCursp)

                                                            End Try
                                                        End If
                                                    Catch Exparam8 As Exception
                                                        ' This outer Catch covers the Select call itself,
                                                        ' reported with marker 3. The fallback below runs
                                                        ' afterwards.
                                                        MsgBox("Error #515229, " & Err.Description & ". Please contact your system manager. " & lintCursp)
                                                    End Try
                                                    ' With no usable idxIndex, the name is looked up
                                                    ' directly among the items of cmbStores.
                                                    If Not boolFound Then
                                                        ' Whatever index BuscarIndiceCombo returns is
                                                        ' assigned directly. If the combo rejects it, the
                                                        ' exception goes to this block's Catch, which skips
                                                        ' the parallel combos and the company switch.
                                                        intPosStoreID = objFindField.BuscarIndiceCombo(cmbStores, sqlReaderFindClient.Item("flstrxnm").ToString.Trim)
                                                        cmbStores.SelectedIndex = intPosStoreID
                                                    End If

                                                Else
                                                    ' The non-indexed path always asks BuscarIndiceCombo
                                                    ' for the name. The empty-name test repeats the one
                                                    ' made before entering this block.
                                                    If sqlReaderFindClient.Item("flstrxnm").ToString.Trim <> "" Then
                                                        intPosStoreID_Temp = objFindField.BuscarIndiceCombo(cmbStores, sqlReaderFindClient.Item("flstrxnm").ToString.Trim)
                                                        cmbStores.SelectedIndex = intPosStoreID_Temp

                                                    End If
                                                End If

                                            End If

                                            ' Every store combo holds one attribute per branch at
                                            ' the same index as cmbStores, so they all take its
                                            ' SelectedIndex. Each assignment has its own Try, so a
                                            ' combo with fewer items does not stop the rest.
                                            cmbStoresId.SelectedIndex = cmbStores.SelectedIndex

                                            ' cmbStoresId is set without a Try of its own, so a
                                            ' failure there ends the whole block. From here on
                                            ' each combo is guarded by itself.
                                            Try
                                                cmbctCustomerProfileInf5StoreLocNo.SelectedIndex = cmbStores.SelectedIndex
                                            Catch exParamStoreNo As Exception
                                            End Try
                                            Try
                                                cmbctCustomerProfileInf7StoreLicCde.SelectedIndex = cmbStores.SelectedIndex
                                            Catch exParamLicCde As Exception
                                            End Try
                                            Try
                                                cmbctCustomerProfileInf8StorePwdCe.SelectedIndex = cmbStores.SelectedIndex
                                            Catch exParamStrPwd As Exception
                                            End Try
                                            Try
                                                cmbctCustomerProfileInf4StorePH.SelectedIndex = cmbStores.SelectedIndex
                                            Catch exParamStorePh As Exception
                                            End Try

                                            ' The ready-time combo gives the branch's ready time
                                            ' for the same index.
                                            Try
                                                cmbStoreReadyTime.SelectedIndex = cmbStores.SelectedIndex
                                            Catch exParamStoreReadyTime As Exception

                                            End Try
                                            ' The unique ID, geocode, future-order, store-as-API
                                            ' and tax-plan combos each follow the branch under
                                            ' their own Try.
                                            Try
                                                vComboStoreLocationUniqueID(0).SelectedIndex = cmbStores.SelectedIndex
                                            Catch Exparams020 As Exception

                                            End Try
                                            Try
                                                vComboStoreLocationGeoCode(0).SelectedIndex = cmbStores.SelectedIndex
                                            Catch Exparams021 As Exception

                                            End Try

                                            Try
                                                vComboStoreFutureOrder(0).SelectedIndex = cmbStores.SelectedIndex
                                            Catch exParam1626 As Exception
                                            End Try
                                            Try
                                                vComboStoreCustomSettingStoreAsApi(0).SelectedIndex = cmbStores.SelectedIndex
                                            Catch exParam1626_ As Exception
                                            End Try
                                            Try
                                                vComboStoreCustomTaxPlan(0).SelectedIndex = cmbStores.SelectedIndex
                                            Catch exParam1626_1 As Exception
                                            End Try

                                            ' These five share one Try: the first one that fails
                                            ' skips the ones after it in this group.
                                            Try
                                                cmbStoreMerchantID.SelectedIndex = cmbStores.SelectedIndex

                                                cmbStoreMerchantNo.SelectedIndex = cmbStores.SelectedIndex
                                                vComboBranchLocationMenuDef(0).SelectedIndex = cmbStores.SelectedIndex
                                                vComboBranchLocationMenuPrdID(0).SelectedIndex = cmbStores.SelectedIndex
                                                vComboBranchLocationMenuCompanyID(0).SelectedIndex = cmbStores.SelectedIndex
                                            Catch ExParam1626 As Exception
                                            End Try

                                            ' The three user-defined store combos share one Try. A
                                            ' failure on element 0 skips elements 1 and 2.
                                            Try
                                                vComboStoreCustomUserDef(0).SelectedIndex = cmbStores.SelectedIndex
                                                vComboStoreCustomUserDef(1).SelectedIndex = cmbStores.SelectedIndex
                                                vComboStoreCustomUserDef(2).SelectedIndex = cmbStores.SelectedIndex

                                            Catch ExParam1626 As Exception
                                            End Try

                                            ' An exception anywhere inside this Try, including the
                                            ' Integer conversion, skips the rest of the company
                                            ' switch. The default-company step after it still
                                            ' runs.
                                            Try
                                                ' When stores are not filtered by company, the
                                                ' selected branch decides the company. Its ID
                                                ' replaces the call's company, connections and order
                                                ' types are reloaded for it, and the menu follows
                                                ' the branch.
                                                If m_vboolEnabledCompanyID And Not m_gvboolEnabledStoreFilterByCompany Then

                                                    ' The combo text is converted to Integer. A
                                                    ' non-numeric value throws, and the Catch below then
                                                    ' skips the whole company switch, including the
                                                    ' order-type and menu reload.
                                                    intSelectedComId = vComboBranchLocationMenuCompanyID(0).Text

                                                    ' From here on the call's company is the branch's
                                                    ' company. Later steps in this method and elsewhere
                                                    ' that read vintSelectedCallCpnyID see the new
                                                    ' value.
                                                    vintSelectedCallCpnyID = intSelectedComId

                                                    lintSelectedCid = 1
                                                    ' SQL Server mode uses the DataTable-based
                                                    ' connection lookup. Other modes use the plain one,
                                                    ' with the same company ID.
                                                    If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
                                                        FindCompanyConnectionsByCpnyID_DT(vintSelectedCallCpnyID)

                                                    Else
                                                        FindCompanyConnectionsByCpnyID(vintSelectedCallCpnyID)
                                                    End If
                                                    ' Reloads the order types for the new company before
                                                    ' the saved index is restored, so the index applies
                                                    ' to the new list.
                                                    FillDeliveryOrderType(lintSelectedCid, vintSelectedCallCpnyID)
                                                    Try
                                                        ' Restores the order type saved at the start. The
                                                        ' reloaded list may be shorter, so the Try keeps an
                                                        ' out-of-range index from stopping the switch.
                                                        cmbOrderType.SelectedIndex = lintcursp1
                                                    Catch ExParams6578 As Exception
                                                    End Try
                                                    ' The default company is set inside the switch as
                                                    ' well as by the check after this Try. On the switch
                                                    ' path both give the same value.
                                                    vintSelectedDefaultCpnyID = vintSelectedCallCpnyID

                                                    ' The menu follows the branch only when menu
                                                    ' filtering by store is on. Otherwise the company
                                                    ' changes but the menu stays as it is.
                                                    If _vboolEnabledMenuFilterByStore Then

                                                        If vComboBranchLocationMenuDef(0).Text.Trim <> "" Then
                                                            ' The menu is shown for the branch's company and its
                                                            ' menu definition text. The third argument is False
                                                            ' here and on the empty-list path.
                                                            DisplayMenuCompanyBased(intSelectedComId, vComboBranchLocationMenuDef(0).Text.Trim, False)
                                                        End If
                                                        If vComboBranchLocationMenuPrdID(0).Text.Trim <> "" Then
                                                            ' The branch's product ID becomes the company
                                                            ' default only when it is set and differs from the
                                                            ' current one.
                                                            If vComboBranchLocationMenuPrdID(0).Text.Trim <> m_gvstrCompanyDefaultProdID.Trim Then
                                                                m_gvstrCompanyDefaultProdID = vComboBranchLocationMenuPrdID(0).Text.Trim
                                                            End If
                                                        End If

                                                    End If

                                                End If
                                            Catch ExParam1626 As Exception

                                            End Try
                                            ' Without the company store filter, the default
                                            ' company always follows the call company, even when
                                            ' the company switch above failed.
                                            If Not m_gvboolEnabledStoreFilterByCompany Then
                                                vintSelectedDefaultCpnyID = vintSelectedCallCpnyID
                                            End If

                                            ' Lowered on the normal path once the branch, the
                                            ' combos and the company are all set.
                                            vboolSelectingOrderBranchNoRefresh = False

                                        Catch Exparams1 As Exception
                                            ' Lowers the flag on any failure in the block, so
                                            ' later branch changes by the operator are not treated
                                            ' as internal.
                                            vboolSelectingOrderBranchNoRefresh = False
                                        End Try

                                        ' Delivery zones are reloaded after the company switch, so
                                        ' they use the branch's company ID and the lintSelectedCid
                                        ' set with it.
                                        If cmbStoresId.Text.Trim <> "" Then
                                            ' Zones are reloaded only when the branch ID combo has
                                            ' text. An empty ID leaves the zone lists as they were
                                            ' before the lookup.
                                            FillDeliveryZone(cmbStoresId.Text.Trim, lintSelectedCid, intSelectedComId)
                                        End If
                                    Else
                                        ' Reached when cmbStores has no items. The name is added
                                        ' so that it appears as the selected branch.
                                        If sqlReaderFindClient.Item("flstrxnm").ToString.Trim <> "" Then
                                            ' Raised here and lowered at the end of this block,
                                            ' around adding and selecting the branch.
                                            vboolSelectingOrderBranchNoRefresh = True
                                            ' Items.Add appends the name. With an empty list it
                                            ' becomes item 0, and BuscarIndiceCombo then finds it.
                                            cmbStores.Items.Add(sqlReaderFindClient.Item("flstrxnm").ToString.Trim)
                                            intPosStoreID_Temp = objFindField.BuscarIndiceCombo(cmbStores, sqlReaderFindClient.Item("flstrxnm").ToString.Trim)
                                            cmbStores.SelectedIndex = intPosStoreID_Temp
                                            ' Here all the parallel combos share one Try, so the
                                            ' first combo that rejects the index skips every one
                                            ' after it.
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
                                            Catch ExParam1626 As Exception
                                            End Try
                                            ' The user-defined combos get their own Try on this
                                            ' path as well, so they are tried even when the group
                                            ' above failed.
                                            Try
                                                vComboStoreCustomUserDef(0).SelectedIndex = cmbStores.SelectedIndex
                                                vComboStoreCustomUserDef(1).SelectedIndex = cmbStores.SelectedIndex
                                                vComboStoreCustomUserDef(2).SelectedIndex = cmbStores.SelectedIndex
                                            Catch ExParam1626 As Exception
                                            End Try

                                            Try

                                                ' Same company switch as on the non-empty-list path:
                                                ' the branch's company replaces the call's,
                                                ' connections and order types are reloaded, and the
                                                ' menu may follow.
                                                If m_vboolEnabledCompanyID And Not m_gvboolEnabledStoreFilterByCompany Then

                                                    intSelectedComId = vComboBranchLocationMenuCompanyID(0).Text

                                                    vintSelectedCallCpnyID = intSelectedComId
                                                    lintSelectedCid = 1
                                                    If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
                                                        FindCompanyConnectionsByCpnyID_DT(vintSelectedCallCpnyID)

                                                    Else
                                                        FindCompanyConnectionsByCpnyID(vintSelectedCallCpnyID)
                                                    End If
                                                    FillDeliveryOrderType(lintSelectedCid, vintSelectedCallCpnyID)
                                                    Try
                                                        cmbOrderType.SelectedIndex = lintcursp1
                                                    Catch Exparams9 As Exception
                                                    End Try
                                                    vintSelectedDefaultCpnyID = vintSelectedCallCpnyID

                                                    If _vboolEnabledMenuFilterByStore Then

                                                        If vComboBranchLocationMenuDef(0).Text.Trim <> "" Then
                                                            DisplayMenuCompanyBased(intSelectedComId, vComboBranchLocationMenuDef(0).Text.Trim, False)
                                                        End If
                                                        If vComboBranchLocationMenuPrdID(0).Text.Trim <> "" Then
                                                            If vComboBranchLocationMenuPrdID(0).Text.Trim <> m_gvstrCompanyDefaultProdID.Trim Then
                                                                m_gvstrCompanyDefaultProdID = vComboBranchLocationMenuPrdID(0).Text.Trim
                                                            End If
                                                        End If

                                                    End If

                                                End If
                                            Catch Exparams3 As Exception
                                            End Try

                                            ' The zone reload uses intSelectedComId, which holds
                                            ' the branch's company when the switch above succeeded
                                            ' and the starting value otherwise.
                                            If cmbStoresId.Text.Trim <> "" Then
                                                FillDeliveryZone(cmbStoresId.Text.Trim, lintSelectedCid, intSelectedComId)

                                            End If
                                            vboolSelectingOrderBranchNoRefresh = False
                                        End If
                                    End If

                                    ' Marker 16 means the branch step finished for a record that
                                    ' has a last branch.
                                    lintCursp = 16
                                Else
                                    ' Without a last branch, the branch name fields are emptied
                                    ' and the store combos keep the -1 set at the top.
                                    lintCursp = 17
                                    varLastRxOrderClientCallingNow = ""
                                    If cboLineSel.SelectedIndex >= 0 Then
                                        varPDLastRxOrderClientCallingNow(cboLineSel.SelectedIndex) = ""
                                    End If
                                End If
                                ' Restoring the last order type is optional and needs the policy.
                                ' Without it, the order type chosen before the lookup remains.
                                If vboolPolicyEnabledDisplayClientLastOrderType Then

                                    Try
                                        ' The whole order-type step sits in a Try, so a result set
                                        ' without flstTpOrd leaves the order type unchanged.
                                        If Not String.IsNullOrEmpty(sqlReaderFindClient.Item("flstTpOrd").ToString) Then
                                            lintCursp = 164
                                            ' Order type selection mirrors the branch: the flag is
                                            ' raised around the change, and the three order-type
                                            ' combos take the same index.
                                            If cmbOrderType.Items.Count > 0 And sqlReaderFindClient.Item("flstTpOrd").ToString.Trim <> "" Then

                                                lintCursp = 165

                                                Try
                                                    ' Selection happens only when the shown order type
                                                    ' differs from the stored one. An equal name leaves
                                                    ' the parallel combos as they are.
                                                    If cmbOrderType.Text.Trim <> sqlReaderFindClient.Item("flstTpOrd").ToString.Trim Then
                                                        vboolSelectingOrderTypeNoRefresh = True
                                                        ' The index comes from BuscarIndiceCombo on
                                                        ' cmbOrderType. If the combo rejects it, the Catch
                                                        ' only lowers the flag.
                                                        intPosStoreID_Temp = objFindField.BuscarIndiceCombo(cmbOrderType, sqlReaderFindClient.Item("flstTpOrd").ToString.Trim)
                                                        cmbOrderType.SelectedIndex = intPosStoreID_Temp

                                                        ' The payment-authorized, delivery-type and
                                                        ' unique-ID combos are parallel to the order types
                                                        ' and take the same index.
                                                        cmbComboProfileinf0OrdertpPymAthzd.SelectedIndex = cmbOrderType.SelectedIndex
                                                        cmbComboProfileinf1OrderTpDlvryTp.SelectedIndex = cmbOrderType.SelectedIndex
                                                        vComboOrderTypeUniqueID(0).SelectedIndex = cmbOrderType.SelectedIndex

                                                        vboolSelectingOrderTypeNoRefresh = False
                                                    End If

                                                Catch ExParam1602 As Exception
                                                    ' Any failure in the selection lowers the flag, so
                                                    ' it is never left raised.
                                                    vboolSelectingOrderTypeNoRefresh = False
                                                End Try

                                            End If
                                        End If

                                    Catch Exp16501 As Exception

                                    End Try
                                End If

                                ' Restoring the last delivery zone is optional and needs this
                                ' policy. Without it, the zones stay at the -1 set at the top.
                                If vboolPolicyEnabledDisplayClientDeliveryZone Then
                                    If Not String.IsNullOrEmpty(sqlReaderFindClient.Item("fdzne").ToString) Then
                                        lintCursp = 164
                                        If ctCmbDeliveryZone.Items.Count > 0 And sqlReaderFindClient.Item("fdzne").ToString.Trim <> "" Then
                                            lintCursp = 165
                                            Try
                                                ' A zone equal to the one already shown is not
                                                ' selected again, and its parallel combos keep their
                                                ' state.
                                                If ctCmbDeliveryZone.Text.Trim <> sqlReaderFindClient.Item("fdzne").ToString.Trim Then
                                                    ' Raised around the zone change and lowered after
                                                    ' the zone ID combo is set.
                                                    vboolSelectingDeliveryZoneNoRefresh = True
                                                    ' Only the non-indexed path falls back to
                                                    ' BuscarIndiceCombo. In the indexed path an
                                                    ' unmatched zone keeps the -1 set at the top.
                                                    If _vboolEnabledFindIndexedDeliveryZoneDatatable Then

                                                        Dim boolFound As Boolean = False
                                                        Dim drlocvalues2() As DataRow = Nothing
                                                        Dim iCont2 As Integer = 0

                                                        lintCursp = 3
                                                        Try
                                                            ' Single quotes in the zone name are doubled for the
                                                            ' filter, so a name such as O'Hara becomes 'O''Hara'
                                                            ' inside the expression.
                                                            drlocvalues2 = dtIvDlzn15112DeliveryZoneList_DT.Select("dzne = '" & sqlReaderFindClient.Item("fdzne").ToString.Trim.Replace("'", "''") & "'")
                                                            lintCursp = 4
                                                            If Not drlocvalues2 Is Nothing Then
                                                                Try

                                                                    For iCont2 = 0 To drlocvalues2.Length - 1
                                                                        lintCursp = 7
                                                                        If Not String.IsNullOrEmpty((drlocvalues2(iCont2)("dzne").ToString)) Then
                                                                            lintCursp = 8
                                                                            If Not String.IsNullOrEmpty(drlocvalues2(iCont2)("idxIndex").ToString) Then
                                                                                intPosStoreID = drlocvalues2(iCont2)("idxIndex")
                                                                            Else
                                                                                intPosStoreID = -1
                                                                            End If
                                                                            ' The same range check as for branches. A position
                                                                            ' past the last zone is rejected, and the next
                                                                            ' matching row is tried.
                                                                            If intPosStoreID >= 0 And intPosStoreID <= ctCmbDeliveryZone.Items.Count - 1 Then
                                                                                boolFound = True
                                                                            End If
                                                                        End If
                                                                        If boolFound Then
                                                                            ' If setting the index throws, the loop still ends.
                                                                            ' With no fallback on this path, the zone may stay
                                                                            ' unselected.
                                                                            Try
                                                                                ctCmbDeliveryZone.SelectedIndex = intPosStoreID
                                                                                Exit For
                                                                            Catch ExParam144 As Exception
                                                                                Exit For
                                                                            End Try

                                                                        End If

                                                                    Next
                                                                Catch Exparam7 As Exception
                                                                    ' Reports marker 7 or 8 for a failure while walking
                                                                    ' the matched zone rows.
                                                                    MsgBox("Error #503118, " & Err.Description & ". Please contact your system manager. " & lintCursp)

                                                                End Try
                                                            End If
                                                        Catch Exparam8 As Exception
                                                            ' Reports marker 3 for a failure in the DataTable
                                                            ' Select on the zone list.
                                                            MsgBox("Error #515230, " & Err.Description & ". Please contact your system manager. " & lintCursp)
                                                        End Try
                                                        If Not boolFound Then
                                                        End If

                                                    Else
                                                        ' The non-indexed zone path selects by name through
                                                        ' BuscarIndiceCombo.
                                                        intPosStoreID_Temp = objFindField.BuscarIndiceCombo(ctCmbDeliveryZone, sqlReaderFindClient.Item("fdzne").ToString.Trim)
                                                        ctCmbDeliveryZone.SelectedIndex = intPosStoreID_Temp
                                                    End If
                                                    ' The ready-time and zone ID combos are parallel to
                                                    ' the zone list and follow its index.
                                                    cmbDeliveryZoneReadyTime.SelectedIndex = ctCmbDeliveryZone.SelectedIndex
                                                    ' The zone ID combo takes the same index, so its
                                                    ' text is the ID of the zone just chosen.
                                                    ctCmbDeliveryZoneID.SelectedIndex = ctCmbDeliveryZone.SelectedIndex
                                                    ' Lowered before the time combos are reset, so those
                                                    ' resets happen with the flag down.
                                                    vboolSelectingDeliveryZoneNoRefresh = False
                                                    ' These three resets happen after the no-refresh
                                                    ' flag has been lowered.
                                                    vComboDeliveryZoneTimeStart(0).SelectedIndex = -1
                                                    ' The time-window combos are reset to no selection
                                                    ' whenever a different zone is chosen.
                                                    vComboDeliveryZoneTimeEnd(0).SelectedIndex = -1
                                                    vComboDeliveryZoneEnabledTime(0).SelectedIndex = -1

                                                End If

                                            Catch ExParam1602 As Exception
                                                ' Only the flag is restored on failure. The zone
                                                ' combos keep whatever index they reached.
                                                vboolSelectingDeliveryZoneNoRefresh = False

                                            End Try

                                        End If
                                    End If

                                End If

                                ' The ODBC path always clears the last store name; only the OLE DB
                                ' path reads it, from lstspnm.
                                lintCursp = 18
                                ' In this branch the last-store name is emptied for every found
                                ' caller, in both the current-caller field and the per-line array.
                                varLastStoreOrderClientCallingNow = ""
                                If cboLineSel.SelectedIndex >= 0 Then
                                    varPDLastStoreOrderClientCallingNow(cboLineSel.SelectedIndex) = ""
                                End If

                                lintCursp = 19

                                ' flstTrckId is read under a Try, so a result without that column
                                ' leaves the tracking ID fields as they were.
                                Try
                                    If Not String.IsNullOrEmpty(sqlReaderFindClient.Item("flstTrckId").ToString) Then
                                        varLastTrackIdOrderClientCallingNow = sqlReaderFindClient.Item("flstTrckId")
                                        If cboLineSel.SelectedIndex >= 0 Then
                                            varPDLastTrackIdOrderClientCallingNow(cboLineSel.SelectedIndex) = sqlReaderFindClient.Item("flstTrckId")
                                        End If
                                    Else
                                        varLastTrackIdOrderClientCallingNow = ""
                                        If cboLineSel.SelectedIndex >= 0 Then
                                            varPDLastTrackIdOrderClientCallingNow(cboLineSel.SelectedIndex) = ""
                                        End If
                                    End If
                                Catch Exparam7431 As Exception

                                End Try

                                ' The group is stored from the raw column value. A null column
                                ' gives "" for both the field and the per-line array.
                                lintCursp = 20
                                If Not String.IsNullOrEmpty(sqlReaderFindClient.Item("fgrp").ToString) Then
                                    varGroupClientCallingNow = sqlReaderFindClient.Item("fgrp")
                                    If cboLineSel.SelectedIndex >= 0 Then
                                        varPDGroupClientCallingNow(cboLineSel.SelectedIndex) = sqlReaderFindClient.Item("fgrp")
                                    End If
                                Else
                                    varGroupClientCallingNow = ""
                                    If cboLineSel.SelectedIndex >= 0 Then
                                        varPDGroupClientCallingNow(cboLineSel.SelectedIndex) = ""
                                    End If
                                End If

                                ' The status is stored the same way as the group, raw or "".
                                lintCursp = 21

                                If Not String.IsNullOrEmpty(sqlReaderFindClient.Item("fsttus").ToString) Then
                                    varStatusClientCallingNow = sqlReaderFindClient.Item("fsttus")
                                    If cboLineSel.SelectedIndex >= 0 Then
                                        varPDStatusClientCallingNow(cboLineSel.SelectedIndex) = sqlReaderFindClient.Item("fsttus")
                                    End If
                                Else
                                    varStatusClientCallingNow = ""
                                    If cboLineSel.SelectedIndex >= 0 Then
                                        varPDStatusClientCallingNow(cboLineSel.SelectedIndex) = ""
                                    End If
                                End If

                                lintCursp = 22

                                ' The e-mail box receives the raw column value without trimming.
                                ' The selected e-mail next is trimmed.
                                If Not String.IsNullOrEmpty(sqlReaderFindClient.Item("feml").ToString) Then
                                    txtEmailClient.Text = sqlReaderFindClient.Item("feml")
                                Else
                                    txtEmailClient.Text = ""
                                End If

                                ' The selected e-mail mirrors the loaded address, or is emptied
                                ' with it.
                                txtSelectedEmail.Text = txtEmailClient.Text.Trim

                                lintCursp = 23

                                ' Both locals receive the same trimmed branch name, or "" when the
                                ' column is null.
                                Dim strValue_1 As String = ""
                                Dim strTemp_1 As String = ""

                                If String.IsNullOrEmpty(sqlReaderFindClient.Item("flstrxnm").ToString) Then
                                    strValue_1 = ""
                                    strTemp_1 = ""
                                Else
                                    strValue_1 = sqlReaderFindClient.Item("flstrxnm").ToString.Trim
                                    strTemp_1 = sqlReaderFindClient.Item("flstrxnm").ToString.Trim
                                End If

                                ' fTxId fills the customer tax plan. The later ftxid read for the
                                ' tax ID box differs only in case, so both resolve to the same
                                ' column.
                                If Not String.IsNullOrEmpty(sqlReaderFindClient.Item("fTxId").ToString) Then
                                    vstrItemSelectedCustomerTaxPlan = sqlReaderFindClient.Item("fTxId").ToString.Trim
                                Else
                                    vstrItemSelectedCustomerTaxPlan = ""
                                End If

                                ' Marker 324 covers the member code step.
                                lintCursp = 324
                                ' The second test trims before comparing, so a value made only of
                                ' spaces also gives 0.
                                If Not String.IsNullOrEmpty(sqlReaderFindClient.Item("fcdintct").ToString) And sqlReaderFindClient.Item("fcdintct").ToString.Trim <> "" Then
                                    vintSelectedMemCode = sqlReaderFindClient.Item("fcdintct")
                                Else
                                    vintSelectedMemCode = 0

                                End If

                                ' Marker 24 covers the address ID selection and the fallback
                                ' rebuild from FindCustomerAddressInfoByPh.
                                lintCursp = 24

                                ' A stored address ID selects the matching entry loaded by
                                ' FillCustomerIdAdress. Without one, and only when both address
                                ' lines are still empty, the address is rebuilt from
                                ' FindCustomerAddressInfoByPh.
                                If Not String.IsNullOrEmpty(sqlReaderFindClient.Item("fIdAddr").ToString) And sqlReaderFindClient.Item("fIdAddr").ToString.Trim <> "" Then
                                    ' The ID is matched only against the items
                                    ' FillCustomerIdAdress loaded. With an empty list the
                                    ' selection stays as it was.
                                    If cmbIdAddress.Items.Count > 0 Then
                                        intPosStoreID_Temp = objFindField.BuscarIndiceCombo(cmbIdAddress, sqlReaderFindClient.Item("fIdAddr").ToString.Trim)
                                        cmbIdAddress.SelectedIndex = intPosStoreID_Temp
                                    End If

                                Else
                                    ' No stored address ID clears the selection before the rebuild
                                    ' is considered.
                                    cmbIdAddress.SelectedIndex = -1

                                    If txtPhoneClient.Text.Trim <> "" Then
                                        If cmbAddressClient.Text = "" And txtAddressClient2.Text = "" Then
                                            tmpAddresString = Modgrl.FindCustomerAddressInfoByPh(txtPhoneClient.Text.Trim)
                                            fcsTokens = Split(tmpAddresString.Trim, "|")
                                            lintCursp = 31
                                            ' Indexing assumes at least six fields. A shorter
                                            ' result throws, and the connection-closing Catch ends
                                            ' the row.
                                            txtCustomerProfileInf58ZpCd.Text = fcsTokens(0)
                                            arrayAddress = fcsTokens(1)

                                            If arrayAddress.Trim <> "" Then

                                                ' The tab position is taken from the untrimmed text,
                                                ' while Left and Right below work on the trimmed
                                                ' text.
                                                intPosAddress = InStr(1, arrayAddress, vbTab, CompareMethod.Text)
                                                If intPosAddress > 0 Then
                                                    ' Left keeps the tab. For "Main St" followed by a
                                                    ' tab and "Apt 2", the tab is at 8, so the street
                                                    ' box gets the 8 characters "Main St" plus the tab.
                                                    cmbAddressClient.Text = Microsoft.VisualBasic.Left(arrayAddress.Trim, intPosAddress)

                                                    If txtAddressClient2.Text.Trim = "" Then
                                                        txtAddressClient2.Text = Microsoft.VisualBasic.Right(arrayAddress.Trim, arrayAddress.Trim.Length - intPosAddress)
                                                    End If
                                                Else
                                                    cmbAddressClient.Text = arrayAddress.Trim
                                                End If

                                            Else
                                                ' An empty street field leaves the street line
                                                ' empty.
                                                cmbAddressClient.Text = ""

                                            End If
                                            Dim strTempAddress As String = ""

                                            txtAddressClient2.Text = fcsTokens(2)
                                            strTempAddress = fcsTokens(4)
                                            If strTempAddress.Trim <> "" Then
                                                If cmbCityClient0.Items.Count > 0 Then
                                                    ' With a loaded city list, the city is selected by
                                                    ' name; with an empty list it is added as the only
                                                    ' item.
                                                    cmbCityClient0.SelectedIndex = objFindField.BuscarIndiceCombo(cmbCityClient0, strTempAddress.Trim)
                                                Else
                                                    ' When the city list is empty, the name is added as
                                                    ' an item and then shown by Text.
                                                    cmbCityClient0.Items.Add(strTempAddress.Trim)
                                                    cmbCityClient0.Text = strTempAddress.Trim
                                                End If
                                            Else
                                                ' An empty city field in the rebuilt address leaves
                                                ' no city selected.
                                                cmbCityClient0.SelectedIndex = -1
                                            End If

                                            ' Field 5 fills the state box without trimming.
                                            txtCustomerProfileInf59State.Text = fcsTokens(5)

                                            ' Field 6 is optional; a shorter result leaves the
                                            ' number blank.
                                            Try
                                                ' Field 6 is the house number, read only when the
                                                ' split produced at least seven fields.
                                                txtAddressNo.Text = fcsTokens(6)
                                            Catch Exp14 As Exception
                                                txtAddressNo.Text = ""

                                            End Try

                                        End If
                                    End If

                                End If
                                ' Tax ID and company name are shown only under this policy here;
                                ' the OLE DB path always fills the tax ID.
                                If m_vboolPolicyEnabledDisplayTaxID Then
                                    ' The tax ID read is guarded by its own Try. A missing column
                                    ' empties the box instead of ending the row.
                                    Try
                                        If Not String.IsNullOrEmpty(sqlReaderFindClient.Item("ftxid").ToString) And sqlReaderFindClient.Item("ftxid").ToString.Trim <> "" Then
                                            txtCustomerProfileInf57CmpnyRnc.Text = sqlReaderFindClient.Item("ftxid").ToString.Trim
                                        Else
                                            txtCustomerProfileInf57CmpnyRnc.Text = ""

                                        End If
                                    Catch Exp13 As Exception
                                        txtCustomerProfileInf57CmpnyRnc.Text = ""
                                    End Try

                                    Try
                                        ' The company name is read under a separate Try. On
                                        ' failure its box keeps its previous text, because this
                                        ' Catch is empty.
                                        If Not String.IsNullOrEmpty(sqlReaderFindClient.Item("fCmpny").ToString) And sqlReaderFindClient.Item("fCmpny").ToString.Trim <> "" Then
                                            txtTaxIDCompanyName.Text = sqlReaderFindClient.Item("fCmpny").ToString.Trim
                                        Else
                                            txtTaxIDCompanyName.Text = ""

                                        End If
                                    Catch Exp14 As Exception
                                    End Try
                                End If


                                ' Each user-defined box is filled only when the column is not
                                ' blank. The value is assigned raw, without Trim.
                                If Not String.IsNullOrEmpty(sqlReaderFindClient.Item("fusrdfndfld1").ToString) And sqlReaderFindClient.Item("fusrdfndfld1").ToString.Trim <> "" Then
                                    txtUserdefined1.Text = sqlReaderFindClient.Item("fusrdfndfld1")
                                Else
                                    txtUserdefined1.Text = ""
                                End If

                                If Not String.IsNullOrEmpty(sqlReaderFindClient.Item("fusrdfndfld2").ToString) And sqlReaderFindClient.Item("fusrdfndfld2").ToString.Trim <> "" Then
                                    txtUserdefined2.Text = sqlReaderFindClient.Item("fusrdfndfld2")
                                Else
                                    txtUserdefined2.Text = ""
                                End If

                                If Not String.IsNullOrEmpty(sqlReaderFindClient.Item("fusrdfndfld3").ToString) And sqlReaderFindClient.Item("fusrdfndfld3").ToString.Trim <> "" Then
                                    txtUserdefined3.Text = sqlReaderFindClient.Item("fusrdfndfld3")
                                Else
                                    txtUserdefined3.Text = ""
                                End If


                                If Not String.IsNullOrEmpty(sqlReaderFindClient.Item("fusrdfndfld4").ToString) And sqlReaderFindClient.Item("fusrdfndfld4").ToString.Trim <> "" Then
                                    txtUserdefined4.Text = sqlReaderFindClient.Item("fusrdfndfld4")
                                Else
                                    txtUserdefined4.Text = ""
                                End If


                                If Not String.IsNullOrEmpty(sqlReaderFindClient.Item("fusrdfndfld5").ToString) And sqlReaderFindClient.Item("fusrdfndfld5").ToString.Trim <> "" Then
                                    txtUserdefined5.Text = sqlReaderFindClient.Item("fusrdfndfld5")
                                Else
                                    txtUserdefined5.Text = ""
                                End If


                                If Not String.IsNullOrEmpty(sqlReaderFindClient.Item("fusrdfndfld6").ToString) And sqlReaderFindClient.Item("fusrdfndfld6").ToString.Trim <> "" Then
                                    txtUserdefined6.Text = sqlReaderFindClient.Item("fusrdfndfld6")
                                Else
                                    txtUserdefined6.Text = ""
                                End If

                                ' Any non-null value is converted to the tax-exempt flag. A null
                                ' leaves it False.
                                If Not String.IsNullOrEmpty(sqlReaderFindClient.Item("fEspCm").ToString) Then
                                    vboolCustomerTaxExcempt = sqlReaderFindClient.Item("fEspCm")
                                Else
                                    vboolCustomerTaxExcempt = False
                                End If

                                ' The ODBC branch reads the address type from fAddrnm, trimmed,
                                ' where the OLE DB branch uses a fixed value.
                                If Not String.IsNullOrEmpty(sqlReaderFindClient.Item("fAddrnm").ToString) Then
                                    vstrtxtCustomerProfileInfAddressType = sqlReaderFindClient.Item("fAddrnm").ToString.Trim
                                Else
                                    vstrtxtCustomerProfileInfAddressType = ""
                                End If

                                ' fCntrto is stored trimmed as the customer's loyalty number, or
                                ' "" when null.
                                If Not String.IsNullOrEmpty(sqlReaderFindClient.Item("fCntrto").ToString) Then
                                    vstrCustomerLoyaltyNumber = sqlReaderFindClient.Item("fCntrto").ToString.Trim
                                Else
                                    vstrCustomerLoyaltyNumber = ""
                                End If


                                Dim strClientSpecialNote As String = ""
                                ' The special note is read only to choose the icon. Its text is
                                ' not shown in this method.
                                If Not String.IsNullOrEmpty(sqlReaderFindClient.Item("fnte").ToString) Then
                                    strClientSpecialNote = sqlReaderFindClient.Item("fnte").ToString.Trim
                                Else
                                    strClientSpecialNote = ""
                                End If

                                ' The info button icon shows whether the customer has a special
                                ' note.
                                If strClientSpecialNote.Trim <> "" Then
                                    btnCustomerInfo.BackgroundImage = My.Resources.Resources.Information
                                Else
                                    btnCustomerInfo.BackgroundImage = My.Resources.Resources.Info
                                End If

                                ' The summary is built as "items | date | type", then a line
                                ' break, then "branch | salesperson | user field 3". Each step
                                ' trims before appending, so the space added for a missing value
                                ' disappears at the next step. String.Trim also removes the line
                                ' break when the branch is empty, so the two lines then run
                                ' together.
                                If Not String.IsNullOrEmpty(sqlReaderFindClient.Item("flstItmDs").ToString) Then
                                    ' The summary starts from the last items text and is rebuilt
                                    ' on every row, so only the last row's summary remains.
                                    txtLastOrderInfo.Text = sqlReaderFindClient.Item("flstItmDs").ToString.Trim
                                Else
                                    txtLastOrderInfo.Text = ""
                                End If

                                If Not String.IsNullOrEmpty(sqlReaderFindClient.Item("flstdtOrd").ToString) Then
                                    ' For items "Pizza" and date "D1" the text becomes "Pizza |
                                    ' D1". With no date it becomes "Pizza " and the next step
                                    ' trims the space.
                                    txtLastOrderInfo.Text = txtLastOrderInfo.Text.Trim & " | " & sqlReaderFindClient.Item("flstdtOrd").ToString.Trim
                                Else
                                    txtLastOrderInfo.Text = txtLastOrderInfo.Text.Trim & " "
                                End If

                                ' These column names differ only in case from names read earlier.
                                ' The reader's name lookup falls back to a case-insensitive match.
                                If Not String.IsNullOrEmpty(sqlReaderFindClient.Item("fLstTpOrd").ToString) Then
                                    txtLastOrderInfo.Text = txtLastOrderInfo.Text.Trim & " | " & sqlReaderFindClient.Item("fLstTpOrd").ToString.Trim
                                Else
                                    txtLastOrderInfo.Text = txtLastOrderInfo.Text.Trim & " "
                                End If


                                If Not String.IsNullOrEmpty(sqlReaderFindClient.Item("flstrxNm").ToString) Then
                                    ' Continuing the example with type "Delivery" and branch
                                    ' "North", the text is "Pizza | D1 | Delivery", a line break,
                                    ' then "North".
                                    txtLastOrderInfo.Text = txtLastOrderInfo.Text.Trim & vbCrLf & sqlReaderFindClient.Item("flstrxNm").ToString.Trim
                                Else
                                    txtLastOrderInfo.Text = txtLastOrderInfo.Text.Trim & vbCrLf
                                End If
                                If Not String.IsNullOrEmpty(sqlReaderFindClient.Item("fslsprsn").ToString) Then
                                    ' With salesperson "S1" added, the second line reads "North |
                                    ' S1".
                                    txtLastOrderInfo.Text = txtLastOrderInfo.Text.Trim & " | " & sqlReaderFindClient.Item("fslsprsn").ToString.Trim
                                Else
                                    txtLastOrderInfo.Text = txtLastOrderInfo.Text.Trim & " "
                                End If

                                ' Marker 25 covers the third user-defined field in the summary and
                                ' the steps that follow it.
                                lintCursp = 25
                                If Not String.IsNullOrEmpty(sqlReaderFindClient.Item("fusrdfndFld3").ToString) Then
                                    txtLastOrderInfo.Text = txtLastOrderInfo.Text.Trim & " | " & sqlReaderFindClient.Item("fusrdfndFld3").ToString.Trim
                                Else
                                    txtLastOrderInfo.Text = txtLastOrderInfo.Text.Trim & " "
                                End If
                                Try
                                    ' idOrd is read under a Try, so a result without it clears the
                                    ' last-order label and the copy source.
                                    If Not String.IsNullOrEmpty(sqlReaderFindClient.Item("idOrd").ToString) Then
                                        ' The order ID is also kept for copying the last order.
                                        txtNoteLastOrderNo.Text = "Last Order:" & sqlReaderFindClient.Item("idOrd").ToString.Trim
                                        ' The same trimmed ID is stored for copying the last
                                        ' order. The label shows it with the "Last Order:" prefix.
                                        m_vstrLastordertobecopied = sqlReaderFindClient.Item("idOrd").ToString.Trim
                                    Else
                                        txtNoteLastOrderNo.Text = ""
                                        m_vstrLastordertobecopied = ""


                                    End If
                                Catch Exparam10 As Exception
                                    ' A missing idOrd column leaves nothing to copy, so both the
                                    ' label and the stored ID are emptied.
                                    txtNoteLastOrderNo.Text = ""
                                    m_vstrLastordertobecopied = ""


                                End Try

                                ' The customer type is shown by Text, so a type that is not among
                                ' the combo's items is still displayed.
                                If Not String.IsNullOrEmpty(sqlReaderFindClient.Item("ftpct").ToString) Then
                                    cmbCustomerType.Text = sqlReaderFindClient.Item("ftpct").ToString.Trim
                                Else
                                    cmbCustomerType.Text = ""
                                End If

                                ' The department and extension boxes are filled trimmed, or
                                ' emptied when null.
                                If Not String.IsNullOrEmpty(sqlReaderFindClient.Item("fCmpnyDpto").ToString) Then
                                    txtDepartmentClient.Text = sqlReaderFindClient.Item("fCmpnyDpto").ToString.Trim
                                Else
                                    txtDepartmentClient.Text = ""
                                End If

                                If Not String.IsNullOrEmpty(sqlReaderFindClient.Item("fExtNo").ToString) Then
                                    txtClientExtension.Text = sqlReaderFindClient.Item("fExtNo").ToString.Trim
                                Else
                                    txtClientExtension.Text = ""
                                End If


                                ' A missing update date counts as now, so the stale-data alert
                                ' below never fires for it.
                                If Not String.IsNullOrEmpty(sqlReaderFindClient.Item("fCrtetm").ToString) Then
                                    ' The raw column value is assigned to the picker. A value
                                    ' outside its MinDate to MaxDate range throws and ends the row
                                    ' at the connection-closing Catch.
                                    dtpCustomerUpdated.Value = sqlReaderFindClient.Item("fCrtetm")
                                Else
                                    dtpCustomerUpdated.Value = Now
                                End If
                                Try
                                    ' LyltyID is read under its own Try, so a missing column
                                    ' clears the member ID box instead of ending the row.
                                    If Not String.IsNullOrEmpty(sqlReaderFindClient.Item("LyltyID").ToString) Then
                                        vTextBoxASMemberID.Text = sqlReaderFindClient.Item("LyltyID").ToString.Trim
                                    Else
                                        vTextBoxASMemberID.Text = ""
                                    End If
                                Catch Exparam3331502 As Exception
                                    vTextBoxASMemberID.Text = ""
                                End Try

                                ' The member ID label gets a leading space; an empty ID clears it.
                                If vTextBoxASMemberID.Text.Trim <> "" Then
                                    lblWebMemberID.Text = " " & vTextBoxASMemberID.Text.Trim
                                Else
                                    lblWebMemberID.Text = ""
                                End If
                                ' The stale-data check runs only for a positive month setting.
                                If _vintMonthToAlertCustomerUpdateData > 0 Then

                                    ' DateDiff counts month boundaries crossed, not full months:
                                    ' updated on Jan 31 and checked on Mar 1 gives 2. The label
                                    ' turns red only when that count exceeds the setting, so with
                                    ' a setting of 6 it takes 7. A setting of 0 or less skips the
                                    ' check and leaves the label white from the reset.
                                    If DateDiff(DateInterval.Month, dtpCustomerUpdated.Value, Now) > _vintMonthToAlertCustomerUpdateData Then
                                        ' Red marks a record older than the setting, counted by
                                        ' the month boundaries DateDiff reports.
                                        lblCustomerUpdated.BackColor = Color.Red
                                    Else
                                        lblCustomerUpdated.BackColor = Color.White

                                    End If
                                End If
                            End While
                        Else
                            ' The new-customer label is shown with its counter restarted at 0 of
                            ' 10. vboolCustomerSaveAddress is raised; it is otherwise cleared at
                            ' the top of every lookup.
                            m_gvintTimesLabelAddNewCustomer = 10
                            ' The counter restarts at 0 against a limit of 10, and the show flag
                            ' is raised with the new-customer text.
                            m_gvintCounterLabelAddNewCustomer = 0
                            m_gvboolShowLabelAddNewCustomer = True
                            m_vboolNewCustomerOrdering = True
                            m_gvStrShowLabelMessageCustomer = "New Customer"
                            vboolCustomerSaveAddress = True
                            m_gvstrcustomerphotopath = ""
                            Try
                                ' The default person picture replaces the previous caller's photo.
                                ' A failure to load it is ignored.
                                pictContactImg.Image = My.Resources.ResourceManager.GetObject("Person")
                                pictContactImg.Refresh()
                            Catch Exp123 As Exception

                            End Try

                            ' The dialed number goes into the first empty box in the order
                            ' residential, work, office, mobile. If all four are filled, none
                            ' changes.
                            If txtPhoneClient.Text.Trim <> "" Then
                                ' The dialed number is placed only when showing related phones on
                                ' new callers is enabled.
                                If vboolShowRelatedContactPhonesOnNew Then
                                    If txtResidentialPhone.Text.Trim = "" Then
                                        txtResidentialPhone.Text = txtPhoneClient.Text.Trim
                                    ElseIf txtWorkPhone.Text.Trim = "" Then
                                        txtWorkPhone.Text = txtPhoneClient.Text.Trim
                                    ElseIf txtOfficePhone.Text.Trim = "" Then
                                        txtOfficePhone.Text = txtPhoneClient.Text.Trim
                                    ElseIf txtMobilePhone.Text.Trim = "" Then
                                        txtMobilePhone.Text = txtPhoneClient.Text.Trim
                                    End If

                                    ' Save mode stays on, with the save button disabled, until a
                                    ' later lookup finds the caller. While it is on, the phone
                                    ' boxes are not cleared at the top.
                                    vboolEnabledRelatedContactPhoneToSave = True
                                    btnSavePhones.Enabled = False
                                    ' Shows the related phone boxes after the number has been
                                    ' placed.
                                    ShowRelatedContactPhones()
                                End If
                            End If

                        End If

                        ' Closed on the normal path once every row has been read.
                        sqlConncnConEvviTixSrcClt.Close()

                    Catch ExCmd2 As Exception
                        ' Any exception while reading rows ends here. The connection is closed
                        ' and the error is logged and shown, and controls already filled keep their
                        ' values while the rest keep the cleared state.
                        sqlConncnConEvviTixSrcClt.Close()
                        ' The ODBC handler logs the exception's Message with the marker, then
                        ' shows the same text.
                        UpdateLog("Error, " & ExCmd2.Message & ". Please contact your system manager. " & lintCursp, CurDir.Trim & "\Logfile.txt")
                        MsgBox("Error, " & ExCmd2.Message & ". Please contact your system manager. " & lintCursp)
                    End Try
                    ' Marker 450 is set once the ODBC branch is finished, whether or not it
                    ' failed.
                    lintCursp = 450
                Else
                    ' The dialed number may match any of the five phone columns. OLE DB binds ?
                    ' placeholders by position, so the five parameters below must stay in this
                    ' order; their names are ignored.
                    lstrSQlTxt = " where ph = ? or Rsdtlph = ? or OffcePh = ? or Celph = ? or bperPh = ?"
                    ' Only the phone values are bound as parameters. The table name is joined into
                    ' the text, so with a table named Clients the command reads "select * from
                    ' Clients where ph = ? or ...".
                    lsdsql = "select * from " & vgstrClientTableNameCampaign.Trim & lstrSQlTxt

                    Try

                        ' A new connection object is created on each lookup and stored in the
                        ' field. If creation fails, only a message is shown and the code goes on.
                        OledbConnEvviTix1 = New OleDbConnection(gStrConnectionStringDB1)
                    Catch Exparam12 As Exception
                        ' If creation fails, the assignment never happens, and the field keeps
                        ' whatever connection object it held before.
                        MsgBox("Error #192003, " & Err.Description & ". Please conntact your system manager. " & lintCursp)
                    End Try
                    ' The command is tied to whatever object the field holds at this point.
                    Dim sqlOleCmConsultasFindClient As New OleDbCommand(lsdsql, OledbConnEvviTix1)

                    sqlOleCmConsultasFindClient.CommandType = CommandType.Text
                    ' Each of the five parameters gets the same trimmed phone as a string value.
                    sqlOleCmConsultasFindClient.Parameters.AddWithValue("@ph", fcsPhoneClient.Trim)
                    sqlOleCmConsultasFindClient.Parameters.AddWithValue("@Rsdtlph", fcsPhoneClient.Trim)
                    sqlOleCmConsultasFindClient.Parameters.AddWithValue("@OffcePh", fcsPhoneClient.Trim)
                    sqlOleCmConsultasFindClient.Parameters.AddWithValue("@Celph", fcsPhoneClient.Trim)
                    sqlOleCmConsultasFindClient.Parameters.AddWithValue("@bperPh", fcsPhoneClient.Trim)
                    Try
                        ' Opening, reading every row and closing all happen inside this Try.
                        OledbConnEvviTix1.Open()
                        Dim sdrconsultasFindClient As OleDbDataReader = sqlOleCmConsultasFindClient.ExecuteReader()
                        lintCursp = 4
                        If sdrconsultasFindClient.HasRows Then
                            lintCursp = 9
                            ' Rows are processed in order, and each one overwrites the same
                            ' controls, so the last row decides the screen.
                            While sdrconsultasFindClient.Read()
                                lintCursp = 11
                                ' The main phone column ph replaces the dialed number in the box,
                                ' as fph does in the ODBC branch.
                                If Not String.IsNullOrEmpty(sdrconsultasFindClient.Item("ph").ToString) Then
                                    txtPhoneClient.Text = sdrconsultasFindClient.Item("ph").ToString.Trim
                                Else
                                    txtPhoneClient.Text = ""
                                End If
                                lintCursp = 12
                                vstrIncomingPhoneContact = txtPhoneClient.Text.Trim
                                lintCursp = 12
                                ' The four other phone columns go into the same vstrIncoming
                                ' fields as in the ODBC branch, trimmed.
                                If Not String.IsNullOrEmpty(sdrconsultasFindClient.Item("Rsdtlph").ToString) Then
                                    vstrIncomingPhoneResidential = sdrconsultasFindClient.Item("Rsdtlph").ToString.Trim
                                Else
                                    vstrIncomingPhoneResidential = ""
                                End If
                                If Not String.IsNullOrEmpty(sdrconsultasFindClient.Item("OffcePh").ToString) Then
                                    vstrIncomingPhoneBusiness = sdrconsultasFindClient.Item("OffcePh").ToString.Trim
                                Else
                                    vstrIncomingPhoneBusiness = ""
                                End If
                                If Not String.IsNullOrEmpty(sdrconsultasFindClient.Item("Celph").ToString) Then
                                    vstrIncomingPhoneMobile = sdrconsultasFindClient.Item("Celph").ToString.Trim
                                Else
                                    vstrIncomingPhoneMobile = ""
                                End If

                                If Not String.IsNullOrEmpty(sdrconsultasFindClient.Item("bperPh").ToString) Then
                                    vstrIncomingPhoneOther = sdrconsultasFindClient.Item("bperPh").ToString.Trim
                                Else
                                    vstrIncomingPhoneOther = ""
                                End If
                                ' The name goes to the current-caller field, both per-line arrays
                                ' and the name box, trimmed.
                                If Not String.IsNullOrEmpty(sdrconsultasFindClient.Item("Nm").ToString) Then
                                    varNameClientCallingNow = sdrconsultasFindClient.Item("Nm").ToString.Trim
                                    If cboLineSel.SelectedIndex >= 0 Then
                                        varPDNameClientCallingNow(cboLineSel.SelectedIndex) = sdrconsultasFindClient.Item("Nm").ToString.Trim
                                        varPDNameClientCallingInboundNow(cboLineSel.SelectedIndex) = _
                                        sdrconsultasFindClient.Item("Nm").ToString.Trim
                                    End If
                                    txtClientName.Text = sdrconsultasFindClient.Item("Nm").ToString.Trim
                                Else
                                    varNameClientCallingNow = ""
                                    If cboLineSel.SelectedIndex >= 0 Then
                                        varPDNameClientCallingNow(cboLineSel.SelectedIndex) = ""
                                        varPDNameClientCallingInboundNow(cboLineSel.SelectedIndex) = ""
                                    End If
                                    txtClientName.Text = ""
                                End If
                                lintCursp = 15
                                ' St fills the state field, the per-line array and the state box
                                ' with the raw value.
                                If Not String.IsNullOrEmpty(sdrconsultasFindClient.Item("St").ToString) Then
                                    varStateClientCallingNow = sdrconsultasFindClient.Item("St")
                                    If cboLineSel.SelectedIndex >= 0 Then
                                        varPDStateClientCallingNow(cboLineSel.SelectedIndex) = sdrconsultasFindClient.Item("St")
                                    End If
                                    txtCustomerProfileInf59State.Text = sdrconsultasFindClient.Item("St")
                                Else
                                    varStateClientCallingNow = ""
                                    If cboLineSel.SelectedIndex >= 0 Then
                                        varPDStateClientCallingNow(cboLineSel.SelectedIndex) = ""
                                    End If
                                    txtCustomerProfileInf59State.Text = ""
                                End If
                                lintCursp = 16
                                If Not String.IsNullOrEmpty(sdrconsultasFindClient.Item("zpcd").ToString) Then
                                    ' Here the zip code is not trimmed, unlike in the ODBC branch.
                                    varZipCodeClientCallingNow = sdrconsultasFindClient.Item("zpcd")
                                    lstrtxtCallingZipCode = sdrconsultasFindClient.Item("zpcd")
                                    vstrtxtCallingZipCode = sdrconsultasFindClient.Item("zpcd")
                                    If cboLineSel.SelectedIndex >= 0 Then
                                        varPDZipCodeClientCallingNow(cboLineSel.SelectedIndex) = sdrconsultasFindClient.Item("zpcd")
                                    End If
                                    txtCustomerProfileInf58ZpCd.Text = sdrconsultasFindClient.Item("zpcd")
                                Else
                                    varZipCodeClientCallingNow = ""
                                    lstrtxtCallingZipCode = ""
                                    vstrtxtCallingZipCode = ""
                                    If cboLineSel.Items.Count > 0 Then
                                        If cboLineSel.SelectedIndex >= 0 Then
                                            varPDZipCodeClientCallingNow(cboLineSel.SelectedIndex) = ""
                                        End If
                                    End If
                                    txtCustomerProfileInf58ZpCd.Text = ""
                                End If

                                lintCursp = 67
                                If Not String.IsNullOrEmpty(sdrconsultasFindClient.Item("Addr").ToString) Then
                                    ' VB's Trim is applied to the column value directly here,
                                    ' while other columns use ToString.Trim.
                                    varAddressClientCallingNow = Trim(sdrconsultasFindClient.Item("Addr"))
                                    If cboLineSel.SelectedIndex >= 0 Then
                                        varPDAddressClientCallingNow(cboLineSel.SelectedIndex) = _
                                        Trim(sdrconsultasFindClient.Item("Addr"))
                                    End If
                                    cmbAddressClient.Text = Trim(sdrconsultasFindClient.Item("Addr"))
                                Else
                                    varAddressClientCallingNow = ""
                                    If cboLineSel.SelectedIndex >= 0 Then
                                        varPDAddressClientCallingNow(cboLineSel.SelectedIndex) = ""
                                    End If
                                    cmbAddressClient.Text = ""
                                End If
                                lintCursp = 68
                                If Not String.IsNullOrEmpty(sdrconsultasFindClient.Item("Addr2").ToString) Then
                                    txtAddressClient2.Text = sdrconsultasFindClient.Item("Addr2").ToString.Trim
                                Else
                                    txtAddressClient2.Text = ""
                                End If
                                lintCursp = 69

                                ' In this branch the third address line always comes from Addr3,
                                ' with no policy check.
                                If Not String.IsNullOrEmpty(sdrconsultasFindClient.Item("Addr3").ToString) Then
                                    txtCustomerProfileInf64Addr3.Text = sdrconsultasFindClient.Item("Addr3").ToString.Trim
                                    If Not txtCustomerProfileInf64Addr3.Text.Trim = "" Then
                                        ' Everything from the word "agent" on, in any case, is cut
                                        ' off. For "Apt 4 Agent note" the match is at 7 and the
                                        ' box keeps "Apt 4"; a match at position 1 leaves it
                                        ' empty.
                                        intStartPos = InStr(1, txtCustomerProfileInf64Addr3.Text.Trim.ToLower, "agent", CompareMethod.Text)
                                        If intStartPos > 0 Then
                                            fclStrTemp1 = Microsoft.VisualBasic.Left(txtCustomerProfileInf64Addr3.Text.Trim, intStartPos - 1)
                                            txtCustomerProfileInf64Addr3.Text = fclStrTemp1.Trim
                                        End If
                                    End If
                                Else
                                    txtCustomerProfileInf64Addr3.Text = ""
                                End If

                                lintCursp = 70
                                ' Same city handling as the ODBC branch, including the default
                                ' city when the column is null.
                                If Not String.IsNullOrEmpty(sdrconsultasFindClient.Item("Cty").ToString) Then
                                    varCityClientCallingNow = sdrconsultasFindClient.Item("Cty").ToString.Trim
                                    If cboLineSel.SelectedIndex >= 0 Then
                                        varPDCityClientCallingNow(cboLineSel.SelectedIndex) = sdrconsultasFindClient.Item("Cty").ToString.Trim
                                    End If
                                    cmbCityClient0.Text = sdrconsultasFindClient.Item("Cty").ToString.Trim
                                Else
                                    varCityClientCallingNow = ""
                                    If cboLineSel.SelectedIndex >= 0 Then
                                        varPDCityClientCallingNow(cboLineSel.SelectedIndex) = ""
                                    End If
                                    If m_vstrDefaulCitySelected.Trim <> "" Then
                                        cmbCityClient0.Text = m_vstrDefaulCitySelected.Trim
                                    Else
                                        cmbCityClient0.Text = ""
                                    End If
                                End If

                                lintCursp = 999
                                ' The next-call date is kept as ToString text, with the same
                                ' fine-grained markers as the ODBC branch.
                                If Not String.IsNullOrEmpty(sdrconsultasFindClient.Item("nxtdtCll").ToString) Then
                                    lintCursp = 990
                                    varNextDateToCallClientCallingNow = sdrconsultasFindClient.Item("nxtdtCll").ToString
                                    lintCursp = 991
                                    If cboLineSel.SelectedIndex >= 0 Then
                                        lintCursp = 992
                                        varPDNextDateToCallClientCallingNow(cboLineSel.SelectedIndex) = sdrconsultasFindClient.Item("nxtdtCll").ToString
                                    End If
                                Else
                                    lintCursp = 993
                                    varNextDateToCallClientCallingNow = ""
                                    lintCursp = 994
                                    If cboLineSel.SelectedIndex >= 0 Then
                                        lintCursp = 995
                                        varPDNextDateToCallClientCallingNow(cboLineSel.SelectedIndex) = ""
                                    End If
                                    lintCursp = 996
                                End If
                                lintCursp = 10
                                ' The last-call date is assigned from the raw column value.
                                If Not String.IsNullOrEmpty(sdrconsultasFindClient.Item("lstdtCll").ToString) Then
                                    varLastDateToCallClientCallingNow = sdrconsultasFindClient.Item("lstdtCll")
                                    If cboLineSel.SelectedIndex >= 0 Then
                                        varPDLastDateToCallClientCallingNow(cboLineSel.SelectedIndex) = sdrconsultasFindClient.Item("lstdtCll")
                                    End If
                                Else
                                    varLastDateToCallClientCallingNow = ""
                                    If cboLineSel.SelectedIndex >= 0 Then
                                        varPDLastDateToCallClientCallingNow(cboLineSel.SelectedIndex) = ""
                                    End If

                                End If
                                lintCursp = 11
                                ' The last order date is assigned from the raw column value.
                                If Not String.IsNullOrEmpty(sdrconsultasFindClient.Item("lstdtOrd").ToString) Then
                                    varLastDateOrderClientCallingNow = sdrconsultasFindClient.Item("lstdtOrd")
                                    If cboLineSel.SelectedIndex >= 0 Then
                                        varPDLastDateOrderClientCallingNow(cboLineSel.SelectedIndex) = sdrconsultasFindClient.Item("lstdtOrd")
                                    End If
                                Else
                                    varLastDateOrderClientCallingNow = ""
                                    If cboLineSel.SelectedIndex >= 0 Then
                                        varPDLastDateOrderClientCallingNow(cboLineSel.SelectedIndex) = ""
                                    End If
                                End If

                                lintCursp = 12
                                ' The last items ordered are assigned from the raw column value.
                                ' This branch builds no summary text from them.
                                If Not String.IsNullOrEmpty(sdrconsultasFindClient.Item("lstItmDs").ToString) Then
                                    varLastItemOrderClientCallingNow = sdrconsultasFindClient.Item("lstItmDs")
                                    If cboLineSel.SelectedIndex >= 0 Then
                                        varPDLastItemOrderClientCallingNow(cboLineSel.SelectedIndex) = sdrconsultasFindClient.Item("lstItmDs")
                                    End If
                                Else
                                    varLastItemOrderClientCallingNow = ""
                                    If cboLineSel.SelectedIndex >= 0 Then
                                        varPDLastItemOrderClientCallingNow(cboLineSel.SelectedIndex) = ""
                                    End If
                                End If

                                ' The photo is loaded only when the file exists; a missing file
                                ' leaves the picture as it was. Image.FromFile keeps the file open
                                ' while the image is in use.
                                If Not String.IsNullOrEmpty(sdrconsultasFindClient.Item("Phto").ToString) Then
                                    ' The stored photo path is saved in the shared field and used
                                    ' to load the picture.
                                    m_gvstrcustomerphotopath = sdrconsultasFindClient.Item("Phto")
                                    If m_gvstrcustomerphotopath.Trim <> "" Then
                                        Try
                                            If System.IO.File.Exists(m_gvstrcustomerphotopath) Then
                                                ' The previous image is disposed only after the new
                                                ' one is in place, so the picture box never holds a
                                                ' disposed image.
                                                Dim oldContactImg As Image = pictContactImg.Image
                                                pictContactImg.Image = Image.FromFile(m_gvstrcustomerphotopath)
                                                If oldContactImg IsNot Nothing Then oldContactImg.Dispose()
                                                pictContactImg.Refresh()
                                            End If
                                        Catch Exp123 As Exception

                                        End Try
                                    Else
                                        Try
                                            ' A blank path shows the default person picture.
                                            pictContactImg.Image = My.Resources.ResourceManager.GetObject("Person")
                                            pictContactImg.Refresh()
                                        Catch Exp123 As Exception

                                        End Try
                                    End If
                                Else
                                    m_gvstrcustomerphotopath = ""
                                    Try
                                        pictContactImg.Image = My.Resources.ResourceManager.GetObject("Person")
                                        pictContactImg.Refresh()
                                    Catch Exp123 As Exception

                                    End Try
                                End If

                                lintCursp = 13
                                ' lstrxnm drives the branch selection in this branch, as flstrxnm
                                ' does in the ODBC one.
                                If Not String.IsNullOrEmpty(sdrconsultasFindClient.Item("lstrxnm").ToString) Then
                                    varLastRxOrderClientCallingNow = sdrconsultasFindClient.Item("lstrxnm")
                                    If cboLineSel.SelectedIndex >= 0 Then
                                        varPDLastRxOrderClientCallingNow(cboLineSel.SelectedIndex) = sdrconsultasFindClient.Item("lstrxnm").ToString.Trim
                                    End If
                                    lintCursp = 14
                                    ' Here the branch is selected even when it is already shown,
                                    ' without the no-refresh flag and without the company switch
                                    ' of the ODBC path. Zones are reloaded with the company values
                                    ' set at the start.
                                    If cmbStores.Items.Count > 0 And sdrconsultasFindClient.Item("lstrxnm").ToString.Trim <> "" Then
                                        lintCursp = 15
                                        ' The index comes straight from BuscarIndiceCombo. If
                                        ' cmbStores rejects it, the exception reaches the
                                        ' connection-closing Catch.
                                        intPosStoreID_Temp = objFindField.BuscarIndiceCombo(cmbStores, sdrconsultasFindClient.Item("lstrxnm").ToString.Trim)
                                        cmbStores.SelectedIndex = intPosStoreID_Temp

                                        Try
                                            ' All the parallel store combos share one Try here, so
                                            ' the first one that fails skips the rest of the
                                            ' group.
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


                                        Catch ExParam2 As Exception

                                        End Try

                                        Try
                                            vComboStoreCustomUserDef(0).SelectedIndex = cmbStores.SelectedIndex
                                            vComboStoreCustomUserDef(1).SelectedIndex = cmbStores.SelectedIndex
                                            vComboStoreCustomUserDef(2).SelectedIndex = cmbStores.SelectedIndex

                                        Catch ExParam3 As Exception

                                        End Try

                                        ' Zones are reloaded with the branch ID text, the starting
                                        ' company switch and the starting company ID.
                                        If cmbStoresId.Text.Trim <> "" Then
                                            FillDeliveryZone(cmbStoresId.Text.Trim, lintSelectedCid, intSelectedComId)
                                        End If
                                    Else
                                        ' With an empty store list the branch name is added as the
                                        ' only item. If the parallel combos are empty as well, the
                                        ' first assignment below throws and the Try skips the
                                        ' rest.
                                        If sdrconsultasFindClient.Item("lstrxnm").ToString.Trim <> "" Then
                                            ' Appended as the only item, since this path is
                                            ' reached with an empty store list.
                                            cmbStores.Items.Add(sdrconsultasFindClient.Item("lstrxnm").ToString.Trim)
                                            intPosStoreID_Temp = objFindField.BuscarIndiceCombo(cmbStores, sdrconsultasFindClient.Item("lstrxnm").ToString.Trim)
                                            cmbStores.SelectedIndex = intPosStoreID_Temp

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

                                                Try
                                                    vComboStoreCustomUserDef(0).SelectedIndex = cmbStores.SelectedIndex
                                                    vComboStoreCustomUserDef(1).SelectedIndex = cmbStores.SelectedIndex
                                                    vComboStoreCustomUserDef(2).SelectedIndex = cmbStores.SelectedIndex

                                                Catch ExParam3 As Exception

                                                End Try
                                            Catch ExParam2 As Exception

                                            End Try

                                            If cmbStoresId.Text.Trim <> "" Then

                                                FillDeliveryZone(cmbStoresId.Text.Trim, lintSelectedCid, intSelectedComId)
                                            End If
                                        End If
                                    End If
                                    lintCursp = 16
                                Else
                                    lintCursp = 17
                                    varLastRxOrderClientCallingNow = ""
                                    If cboLineSel.SelectedIndex >= 0 Then
                                        varPDLastRxOrderClientCallingNow(cboLineSel.SelectedIndex) = ""
                                    End If
                                End If

                                ' Here the order type is set without the no-refresh flag that the
                                ' ODBC path raises around the same change.
                                If vboolPolicyEnabledDisplayClientLastOrderType Then
                                    If Not String.IsNullOrEmpty(sdrconsultasFindClient.Item("lstTpOrd").ToString) Then
                                        If cmbOrderType.Items.Count > 0 And sdrconsultasFindClient.Item("lstTpOrd").ToString.Trim <> "" Then
                                            ' The order type is selected whenever the policy is on
                                            ' and the column is set, even if it is already shown.
                                            intPosStoreID_Temp = objFindField.BuscarIndiceCombo(cmbOrderType, sdrconsultasFindClient.Item("lstTpOrd").ToString.Trim)
                                            cmbOrderType.SelectedIndex = intPosStoreID_Temp

                                            ' The parallel order-type combos follow the chosen
                                            ' index, as in the ODBC path.
                                            cmbComboProfileinf0OrdertpPymAthzd.SelectedIndex = cmbOrderType.SelectedIndex
                                            cmbComboProfileinf1OrderTpDlvryTp.SelectedIndex = cmbOrderType.SelectedIndex
                                            vComboOrderTypeUniqueID(0).SelectedIndex = cmbOrderType.SelectedIndex

                                        End If
                                    End If
                                End If

                                lintCursp = 18
                                ' lstspnm fills the last-store name, which the ODBC branch always
                                ' leaves empty.
                                If Not String.IsNullOrEmpty(sdrconsultasFindClient.Item("lstspnm").ToString) Then
                                    varLastStoreOrderClientCallingNow = sdrconsultasFindClient.Item("lstspnm")
                                    If cboLineSel.SelectedIndex >= 0 Then
                                        varPDLastStoreOrderClientCallingNow(cboLineSel.SelectedIndex) = sdrconsultasFindClient.Item("lstspnm")
                                    End If
                                Else
                                    varLastStoreOrderClientCallingNow = ""
                                    If cboLineSel.SelectedIndex >= 0 Then
                                        varPDLastStoreOrderClientCallingNow(cboLineSel.SelectedIndex) = ""
                                    End If
                                End If

                                lintCursp = 19
                                ' The tracking ID is read without a Try here, so a missing column
                                ' ends the row at the connection-closing Catch.
                                If Not String.IsNullOrEmpty(sdrconsultasFindClient.Item("lstTrckId").ToString) Then
                                    varLastTrackIdOrderClientCallingNow = sdrconsultasFindClient.Item("lstTrckId")
                                    If cboLineSel.SelectedIndex >= 0 Then
                                        varPDLastTrackIdOrderClientCallingNow(cboLineSel.SelectedIndex) = sdrconsultasFindClient.Item("lstTrckId")
                                    End If
                                Else
                                    varLastTrackIdOrderClientCallingNow = ""
                                    If cboLineSel.SelectedIndex >= 0 Then
                                        varPDLastTrackIdOrderClientCallingNow(cboLineSel.SelectedIndex) = ""
                                    End If
                                End If

                                lintCursp = 20
                                If Not String.IsNullOrEmpty(sdrconsultasFindClient.Item("grp").ToString) Then
                                    varGroupClientCallingNow = sdrconsultasFindClient.Item("grp")
                                    If cboLineSel.SelectedIndex >= 0 Then
                                        varPDGroupClientCallingNow(cboLineSel.SelectedIndex) = sdrconsultasFindClient.Item("grp")
                                    End If
                                Else
                                    varGroupClientCallingNow = ""
                                    If cboLineSel.SelectedIndex >= 0 Then
                                        varPDGroupClientCallingNow(cboLineSel.SelectedIndex) = ""
                                    End If
                                End If

                                lintCursp = 21
                                If Not String.IsNullOrEmpty(sdrconsultasFindClient.Item("sttus").ToString) Then
                                    varStatusClientCallingNow = sdrconsultasFindClient.Item("sttus")
                                    If cboLineSel.SelectedIndex >= 0 Then
                                        varPDStatusClientCallingNow(cboLineSel.SelectedIndex) = sdrconsultasFindClient.Item("sttus")
                                    End If
                                Else
                                    varStatusClientCallingNow = ""
                                    If cboLineSel.SelectedIndex >= 0 Then
                                        varPDStatusClientCallingNow(cboLineSel.SelectedIndex) = ""
                                    End If
                                End If

                                lintCursp = 22

                                If Not String.IsNullOrEmpty(sdrconsultasFindClient.Item("eml").ToString) Then
                                    txtEmailClient.Text = sdrconsultasFindClient.Item("eml")
                                Else
                                    txtEmailClient.Text = ""
                                End If

                                txtSelectedEmail.Text = txtEmailClient.Text.Trim

                                lintCursp = 23


                                Dim strValue_1 As String = ""
                                Dim strTemp_1 As String = ""

                                If String.IsNullOrEmpty(sdrconsultasFindClient.Item("lstrxnm").ToString) Then
                                    strValue_1 = ""
                                    strTemp_1 = ""
                                Else
                                    strValue_1 = sdrconsultasFindClient.Item("lstrxnm").ToString.Trim
                                    strTemp_1 = sdrconsultasFindClient.Item("lstrxnm").ToString.Trim
                                End If

                                If Not String.IsNullOrEmpty(sdrconsultasFindClient.Item("TxId").ToString) Then
                                    vstrItemSelectedCustomerTaxPlan = sdrconsultasFindClient.Item("TxId").ToString.Trim
                                Else
                                    vstrItemSelectedCustomerTaxPlan = ""
                                End If

                                lintCursp = 324
                                If Not String.IsNullOrEmpty(sdrconsultasFindClient.Item("cdintct").ToString) And sdrconsultasFindClient.Item("cdintct").ToString.Trim <> "" Then
                                    vintSelectedMemCode = sdrconsultasFindClient.Item("cdintct")
                                Else
                                    vintSelectedMemCode = 0

                                End If

                                lintCursp = 24
                                ' The address ID is selected by name when the list has items.
                                ' There is no rebuild from FindCustomerAddressInfoByPh in this
                                ' branch.
                                If Not String.IsNullOrEmpty(sdrconsultasFindClient.Item("IdAddr").ToString) And sdrconsultasFindClient.Item("IdAddr").ToString.Trim <> "" Then
                                    If cmbIdAddress.Items.Count > 0 Then
                                        cmbIdAddress.SelectedIndex = objFindField.BuscarIndiceCombo(cmbIdAddress, sdrconsultasFindClient.Item("IdAddr").ToString.Trim)
                                    End If
                                Else
                                    cmbIdAddress.SelectedIndex = -1
                                End If
                                ' The tax ID box is filled whenever txid is not blank, with no
                                ' policy check.
                                If Not String.IsNullOrEmpty(sdrconsultasFindClient.Item("txid").ToString) And sdrconsultasFindClient.Item("txid").ToString.Trim <> "" Then
                                    txtCustomerProfileInf57CmpnyRnc.Text = sdrconsultasFindClient.Item("txid").ToString.Trim()
                                Else
                                    txtCustomerProfileInf57CmpnyRnc.Text = ""
                                End If

                                If Not String.IsNullOrEmpty(sdrconsultasFindClient.Item("usrdfndfld1").ToString) And sdrconsultasFindClient.Item("usrdfndfld1").ToString.Trim <> "" Then
                                    txtUserdefined1.Text = sdrconsultasFindClient.Item("usrdfndfld1")
                                Else
                                    txtUserdefined1.Text = ""
                                End If

                                If Not String.IsNullOrEmpty(sdrconsultasFindClient.Item("usrdfndfld2").ToString) And sdrconsultasFindClient.Item("usrdfndfld2").ToString.Trim <> "" Then
                                    txtUserdefined2.Text = sdrconsultasFindClient.Item("usrdfndfld2")
                                Else
                                    txtUserdefined2.Text = ""
                                End If

                                If Not String.IsNullOrEmpty(sdrconsultasFindClient.Item("usrdfndfld3").ToString) And sdrconsultasFindClient.Item("usrdfndfld3").ToString.Trim <> "" Then
                                    txtUserdefined3.Text = sdrconsultasFindClient.Item("usrdfndfld3")
                                Else
                                    txtUserdefined3.Text = ""
                                End If


                                If Not String.IsNullOrEmpty(sdrconsultasFindClient.Item("usrdfndfld4").ToString) And sdrconsultasFindClient.Item("usrdfndfld4").ToString.Trim <> "" Then
                                    txtUserdefined4.Text = sdrconsultasFindClient.Item("usrdfndfld4")
                                Else
                                    txtUserdefined4.Text = ""
                                End If


                                If Not String.IsNullOrEmpty(sdrconsultasFindClient.Item("usrdfndfld5").ToString) And sdrconsultasFindClient.Item("usrdfndfld5").ToString.Trim <> "" Then
                                    txtUserdefined5.Text = sdrconsultasFindClient.Item("usrdfndfld5")
                                Else
                                    txtUserdefined5.Text = ""
                                End If


                                If Not String.IsNullOrEmpty(sdrconsultasFindClient.Item("usrdfndfld6").ToString) And sdrconsultasFindClient.Item("usrdfndfld6").ToString.Trim <> "" Then
                                    txtUserdefined6.Text = sdrconsultasFindClient.Item("usrdfndfld6")
                                Else
                                    txtUserdefined6.Text = ""
                                End If

                                ' EspCm is converted to the tax-exempt flag, or the flag is set
                                ' False when null.
                                If Not String.IsNullOrEmpty(sdrconsultasFindClient.Item("EspCm").ToString) Then
                                    vboolCustomerTaxExcempt = sdrconsultasFindClient.Item("EspCm")
                                Else
                                    vboolCustomerTaxExcempt = False
                                End If

                                ' This branch has no address type column and always uses "Home".
                                vstrtxtCustomerProfileInfAddressType = "Home"

                                ' Cntrto is stored trimmed as the loyalty number, or "" when null.
                                If Not String.IsNullOrEmpty(sdrconsultasFindClient.Item("Cntrto").ToString) Then
                                    vstrCustomerLoyaltyNumber = sdrconsultasFindClient.Item("Cntrto").ToString.Trim
                                Else
                                    vstrCustomerLoyaltyNumber = ""
                                End If

                            End While
                        Else
                            ' Unlike the ODBC branch, an unknown caller here sets no new-customer
                            ' flag, no address save and no related phones. Only the label and the
                            ' default picture change.
                            m_gvintTimesLabelAddNewCustomer = 10
                            ' This branch sets no label message, so the label shows whatever text
                            ' m_gvStrShowLabelMessageCustomer held last.
                            m_gvintCounterLabelAddNewCustomer = 0
                            m_gvboolShowLabelAddNewCustomer = True
                            m_gvstrcustomerphotopath = ""
                            Try
                                pictContactImg.Image = My.Resources.ResourceManager.GetObject("Person")
                                pictContactImg.Refresh()
                            Catch Exp123 As Exception

                            End Try
                        End If

                        ' The connection is closed before the reader. On an exception only the
                        ' connection is closed, and the error is logged and shown.
                        OledbConnEvviTix1.Close()

                        ' The reader is closed after the connection on the normal path.
                        sdrconsultasFindClient.Close()
                    Catch ExCmd2 As Exception

                        OledbConnEvviTix1.Close()
                        ' The log file path uses the current directory, which need not be the
                        ' program folder.
                        UpdateLog("Error, 909008" & Err.Description & ". Please contact your system manager. " & lintCursp, CurDir.Trim & "\Logfile.txt")
                        ' The message shows #192004, while the log line for the same failure uses
                        ' 909008.
                        MsgBox("Error #192004, " & Err.Description & ". Please conntact your system manager. " & lintCursp)
                    End Try

                End If
            Catch ExCmd1 As Exception

                ' Reports marker lintCursp, which holds the last step reached in whichever branch
                ' ran.
                MsgBox("Error #192005, " & Err.Description & ". Please conntact your system manager. " & lintCursp)
                ' The log line records the exception's Message under code 220001.
                UpdateLog("Error 220001 " & ExCmd1.Message, CurDir.Trim & "\Logfile.txt")
            End Try
            ' These map steps run after either branch, whether or not a customer was found.
            If m_vboolInitParameterVariableNavigateLocationCustomerDisplayAddress Then
                ' With this setting, the address box gets the configured mapping location text.
                cboAddress.Text = m_gvstrLocationAddressMappingOnlineWebSite

            End If
            If m_vboolInitParameterVariableNavigateLocationAddress Then
            End If
            ' The customer-address setting is checked first. The delivery-zone setting leads to
            ' the same showmapaddress call only when the first is off.
            If m_vboolInitParameterVariableNavigateCustomerAddress Then

                showmapaddress()
            ElseIf m_vboolInitParameterVariableNavigateDeliveryZoneAddress Then
                showmapaddress()
            End If

            ' fbcCustomerFound is set only in the ODBC read loop. So the birthday lookup, the
            ' orders-today check and geocoding never run after the OLE DB branch.
            If fbcCustomerFound Then

                If Not fcsPhoneClient.Trim = "" Then

                    ' The birthday lookup uses the dialed number, not the stored phone that may
                    ' have replaced it in the box.
                    FindCustomerHappyBird(fcsPhoneClient.Trim)

                    ' Skipped for outbound dialer calls. For an inbound caller with an order
                    ' today, the label is reused with a warning in place of "New Customer".
                    If Not gmboolvarDialerOnOutBoundCall Then
                        ' The check uses the dialed number. A True result shows the warning with
                        ' the label counter restarted.
                        If FindCustomerOrderToday(fcsPhoneClient.Trim) Then
                            m_gvintTimesLabelAddNewCustomer = 10
                            m_gvintCounterLabelAddNewCustomer = 0
                            m_gvboolShowLabelAddNewCustomer = True


                            ' This text replaces any new-customer message, since it is set after
                            ' the lookup has finished.
                            m_gvStrShowLabelMessageCustomer = "The patron has orders today. Please check the last order status."

                        End If
                    End If
                End If

                ' The geocoding text is "street,+zone,+city". For "Main St", "Downtown" and
                ' "Springfield" it is "Main St,+Downtown,+Springfield"; with no city the trailing
                ' ",+" stays. Nothing is sent without an API key or when all three are empty, and
                ' failures are ignored.
                Dim sb As New StringBuilder
                ' Only the key and the three texts are checked. Any exception from building the
                ' text or from getGeocode is discarded.
                Try
                    If Not m_gvstrGoogleApiKey.Trim = "" Then
                        If Not cmbAddressClient.Text.Trim = "" Then
                            ' Each part that is present is followed by ",+". Only the city is
                            ' appended without it, so a missing city leaves the text ending in
                            ' ",+".
                            sb.Append(cmbAddressClient.Text.Trim & ",+")
                        End If

                        If Not ctCmbDeliveryZone.Text.Trim = "" Then
                            sb.Append(ctCmbDeliveryZone.Text.Trim & ",+")
                        End If

                        If Not cmbCityClient0.Text.Trim = "" Then
                            sb.Append(cmbCityClient0.Text.Trim)
                        End If
                        If Not sb.ToString.Trim = "" Then
                            ' getGeocode receives the trimmed text and the trimmed key.
                            getGeocode(sb.ToString.Trim, m_gvstrGoogleApiKey.Trim)
                        End If
                    End If
                Catch Exparam21 As Exception

                End Try
            End If
            ' Runs last, so a box still showing its hint text is gray and a loaded value is black.
            ' It also runs when the lookup failed.
            If cmbAddressClient.Text.Trim = TextBoxHintStreetL1 Then
                ' Each box is compared after Trim with its own hint constant, and turns gray only
                ' on an exact match.
                cmbAddressClient.ForeColor = System.Drawing.Color.Gray
            Else
                cmbAddressClient.ForeColor = System.Drawing.Color.Black
            End If
            If txtAddressClient2.Text.Trim = TextBoxHintStreetL2 Then
                txtAddressClient2.ForeColor = System.Drawing.Color.Gray
            Else
                txtAddressClient2.ForeColor = System.Drawing.Color.Black
            End If
            If txtCustomerProfileInf64Addr3.Text.Trim = TextBoxHintStreetL3 Then
                txtCustomerProfileInf64Addr3.ForeColor = System.Drawing.Color.Gray
            Else
                txtCustomerProfileInf64Addr3.ForeColor = System.Drawing.Color.Black
            End If
            If txtAddressNo.Text.Trim = TextBoxHintStreetLNo Then
                txtAddressNo.ForeColor = System.Drawing.Color.Gray
            Else
                txtAddressNo.ForeColor = System.Drawing.Color.Black
            End If
            If cmbCityClient0.Text.Trim = TextBoxHintCity Then
                cmbCityClient0.ForeColor = System.Drawing.Color.Gray
            Else
                cmbCityClient0.ForeColor = System.Drawing.Color.Black
            End If
            If txtCustomerProfileInf59State.Text.Trim = TextBoxHintState Then
                txtCustomerProfileInf59State.ForeColor = System.Drawing.Color.Gray
            Else
                txtCustomerProfileInf59State.ForeColor = System.Drawing.Color.Black
            End If
            If txtCustomerProfileInf58ZpCd.Text.Trim = TextBoxHintZip Then
                txtCustomerProfileInf58ZpCd.ForeColor = System.Drawing.Color.Gray
            Else
                txtCustomerProfileInf58ZpCd.ForeColor = System.Drawing.Color.Black
            End If
            ' The selected approval and card boxes are not filled in this method, so they are
            ' colored by whatever text they already hold.
            If txtSelAprovalNo.Text.Trim = TextBoxHintAproval Then
                txtSelAprovalNo.ForeColor = System.Drawing.Color.Gray
            Else
                txtSelAprovalNo.ForeColor = System.Drawing.Color.Black
            End If
            If txtSelCard.Text.Trim = TextBoxHintCreditCard Then
                txtSelCard.ForeColor = System.Drawing.Color.Gray
            Else
                txtSelCard.ForeColor = System.Drawing.Color.Black
            End If

            'TextBoxHintCustomerType
            If cmbCustomerType.Text.Trim = TextBoxHintCustomerType Then
                ' The customer type, department and extension boxes follow the same gray-or-black
                ' rule as the address boxes.
                cmbCustomerType.ForeColor = System.Drawing.Color.Gray
            Else
                cmbCustomerType.ForeColor = System.Drawing.Color.Black
            End If

            'TextBoxHintDepartment
            If txtDepartmentClient.Text.Trim = TextBoxHintDepartment Then
                txtDepartmentClient.ForeColor = System.Drawing.Color.Gray
            Else
                txtDepartmentClient.ForeColor = System.Drawing.Color.Black
            End If

            'TextBoxHintExtension
            If txtClientExtension.Text.Trim = TextBoxHintExtension Then
                txtClientExtension.ForeColor = System.Drawing.Color.Gray
            Else
                txtClientExtension.ForeColor = System.Drawing.Color.Black
            End If

        Catch Exp22 As Exception

            ' Any error outside the inner handlers is logged and shown, and the hint coloring is
            ' skipped.
            UpdateLog("Error 220008 " & Exp22.Message, CurDir.Trim & "\Logfile.txt")

            ' Err.Description here refers to the same exception as Exp22, so the message and the
            ' log line describe one error.
            MsgBox("Error #192006, " & Err.Description & ". Please conntact your system manager. " & lintCursp)

        End Try

    End Sub

End Class
