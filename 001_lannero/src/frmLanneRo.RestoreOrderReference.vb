' Restores an earlier order's reference data into the live order-entry controls of the form, and
' also handles the OK and Cancel buttons of the modifiers grid. fnShowLastOrderReference copies
' customer, payment, branch, order type, delivery zone, address, token and order-mode values from
' the reference fields into the working fields. It then rebuilds the shopping cart from
' grdItemsMod4 and calls RecalculateGranTotal. Branch and delivery-zone selections drive groups of
' parallel combos that are kept at the same SelectedIndex as their leading combo. The two flags
' vboolSelectingOrderBranchNoRefresh and vboolSelectingDeliveryZoneNoRefresh are raised while
' those selections change.
Imports System.Runtime.InteropServices
Imports AxVAXSIPUSERAGENTOCXLib
Imports NAudio.Wave
Imports MySql.Data.MySqlClient
Imports MySql.Data
Imports System.Drawing.Drawing2D
Imports lannero.ClassAppSettings

Partial Public Class frmLanneRo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Copies every reference field into its working control in a fixed order: branch before
    ''' delivery zone, and cart before totals. CustomErrMSG is updated as a checkpoint and appended
    ''' to each error message. Several checkpoint values are reused in nested blocks (3, 4, 7, 8,
    ''' 15, 16), so a number narrows a failure down to a few steps rather than to one.
    ''' </summary>
    Sub fnShowLastOrderReference()
        Dim CustomErrMSG As Integer = 0
        Dim intIndex As Integer = 0
        Dim strIT75 As String = ""
        Dim strDeliveryZone As String = ""
        Dim vClassDataControles As New ClassDataControles ' inicializacion de clase de controles de lannero
        ' Turns the company flag into 1 or 0. That integer and the selected call's company id are
        ' passed to each delivery-zone call below.
        Dim vBoolEnabledCompanyID As Integer = 0
        If m_vboolEnabledCompanyID = True Then vBoolEnabledCompanyID = 1 Else vBoolEnabledCompanyID = 0
        Dim vLngAsCompanyID As Integer = vintSelectedCallCpnyID
        CustomErrMSG = 1
        Try
            CustomErrMSG = 2
            txtPhoneClient.Text = txtCPInf75OrdRefCustomerPhone.Text
            txtClientName.Text = txtCPInf74OrdRefCustomerName.Text
            ' Before any restoring starts, the delivery-zone companion combos are moved to
            ' ctCmbDeliveryZone's current index.
            vComboDeliveryZoneUniqueID(0).SelectedIndex = ctCmbDeliveryZone.SelectedIndex
            cmbDeliveryZoneReadyTime.SelectedIndex = ctCmbDeliveryZone.SelectedIndex
            ctCmbDeliveryZoneID.SelectedIndex = ctCmbDeliveryZone.SelectedIndex
            vComboDeliveryZoneTimeStart(0).SelectedIndex = ctCmbDeliveryZone.SelectedIndex
            vComboDeliveryZoneTimeEnd(0).SelectedIndex = ctCmbDeliveryZone.SelectedIndex
            vComboDeliveryZoneEnabledTime(0).SelectedIndex = ctCmbDeliveryZone.SelectedIndex
            Dim intPyTyIdx As Integer = 0
            CustomErrMSG = 3
            ' A blank payment index is written back as "-1", which means nothing is restored. Text
            ' that is not numeric makes CType throw, and the outer handler then reports checkpoint
            ' 3.
            If txtCPInf68OrdRefPayment.Text.Trim = "" Then txtCPInf68OrdRefPayment.Text = "-1"
            intPyTyIdx = CType(txtCPInf68OrdRefPayment.Text.Trim, Integer)
            CustomErrMSG = 4
            If Not intPyTyIdx = -1 Then
                Try
                    Dim itemPyTy As ToolStripItem
                    For Each itemPyTy In tstoptPeymentType.Items
                        If TypeOf itemPyTy Is ToolStripButton Then
                            Dim btnPyTyItem = CType(itemPyTy, ToolStripButton)
                            ' VB compares the trimmed Tag string with the integer through implicit
                            ' conversion. Every ToolStripButton whose Tag equals the index is
                            ' checked, and a button with no Tag throws, which ends the loop
                            ' through the empty catch.
                            If btnPyTyItem.Tag.ToString.Trim = intPyTyIdx Then
                                btnPyTyItem.Checked = True
                            End If
                        End If
                    Next
                Catch ex As Exception

                End Try
            End If


            CustomErrMSG = 5
            If txtCPInf66OrdRefPaymentMethod.Text.Trim <> "" Then
                ' Only a non-blank method replaces the stored POS payment method. CInt throws on
                ' non-numeric text, and the outer handler catches it.
                m_gvintPixelPointPOSSelectedPaymentMethod = CInt(txtCPInf66OrdRefPaymentMethod.Text)
            End If
            CustomErrMSG = 6
            m_gvstrPixelPaymentMethodCreditCardSelectedPOSOnline = txtCPInf70OrdRefPaymentType.Text.Trim
            ' The sales type and its label are restored together, and only when a sales type was
            ' stored.
            If txtCPInf71OrdRefSalesType.Text.Trim <> "" Then
                intVarFindSalesType = CInt(txtCPInf71OrdRefSalesType.Text)
                lblSalesNcfTypePixel.Text = lblCPInfLabel111.Text
            End If
            CustomErrMSG = 7
            strIT75 = txtCPInf67OrdRefBranch.Text.Trim
            ' The indexed branch lookup runs only when cmbStores has items and a branch name was
            ' stored. Otherwise the Else branch below adds the name as a new item.
            If cmbStores.Items.Count > 0 And strIT75.Trim <> "" Then
                CustomErrMSG = 15
                Try
                    ' The flag is raised while the store selection changes. It is cleared on both
                    ' the normal path and the exception path of this Try.
                    vboolSelectingOrderBranchNoRefresh = True
                    ' No search is made when the displayed store already matches the stored branch
                    ' name.
                    If cmbStores.Text.Trim <> strIT75.Trim Then
                        If _vboolEnabledFindIndexedStoredDatatable = True Then
                            Dim vboolStorefounded As Boolean = False
                            Dim vintLngId As Integer = 0
                            CustomErrMSG = 3
                            Try
                                ' Single quotes are doubled for the DataTable filter, so a name
                                ' such as Joe's becomes the filter rxnm = 'Joe''s' and matches
                                ' literally. When nothing matches, Select returns an empty array.
                                Dim vdrStrArrayR() As DataRow = dtIvWhse15111StoreList_DT.Select("rxnm = '" & strIT75.Trim.Replace("'", "''") & "'")
                                CustomErrMSG = 4
                                If Not vdrStrArrayR Is Nothing Then
                                    Try
                                        ' For an empty result, vintTotalArray is -1, so the loop
                                        ' body never runs and the text-search fallback below
                                        ' handles it.
                                        Dim vintTotalArray As Integer = vdrStrArrayR.Length - 1
                                        vintLngId = 0
                                        For vintLngId = 0 To vintTotalArray
                                            CustomErrMSG = 7
                                            If Not String.IsNullOrEmpty(vdrStrArrayR(vintLngId)("rxnm").ToString()) Then
                                                CustomErrMSG = 8
                                                If Not String.IsNullOrEmpty(vdrStrArrayR(vintLngId)("idxIndex").ToString()) Then
                                                    intIndex = CType(vdrStrArrayR(vintLngId)("idxIndex"), Integer)
                                                Else
                                                    intIndex = -1
                                                End If
                                                ' The stored idxIndex is accepted only if it falls
                                                ' within cmbStores. For example, idxIndex 5 with 3
                                                ' items is rejected, the loop moves on to the next
                                                ' matching row, and if no row qualifies the text
                                                ' search is used.
                                                If intIndex >= 0 And intIndex <= cmbStores.Items.Count - 1 Then
                                                    'Buscamos el dato dentro del combobox 
                                                    vboolStorefounded = True
                                                End If
                                            End If
                                            If vboolStorefounded = True Then
                                                cmbStores.SelectedIndex = intIndex
                                                Exit For
                                            End If
                                        Next
                                    Catch ex As Exception
                                        MsgBox("Error #613218, " & Err.Description & ". Please contact your system manager. " & CustomErrMSG)
                                    End Try
                                End If
                            Catch ex As Exception
                                MsgBox("Error #613229, " & Err.Description & ". Please contact your system manager. " & CustomErrMSG)
                            End Try
                            ' This is the fallback when the indexed table gave no usable position.
                            ' BuscarIndiceCombo searches cmbStores by text, and its result is
                            ' assigned directly.
                            If vboolStorefounded = False Then
                                intIndex = vClassDataControles.BuscarIndiceCombo(cmbStores, strIT75.Trim)
                                cmbStores.SelectedIndex = intIndex
                            End If
                        Else
                            If strIT75.Trim <> "" Then
                                intIndex = vClassDataControles.BuscarIndiceCombo(cmbStores, strIT75.Trim)
                                cmbStores.SelectedIndex = intIndex
                            End If

                        End If

                    End If
                    ' Every store companion combo below is set to cmbStores' index, so they all
                    ' point at the same store. Each is wrapped in its own Try, so one combo that
                    ' rejects the index does not stop the others.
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
                    ' These five assignments share one Try. If an earlier one fails, the rest of
                    ' the group is skipped.
                    Try

                        cmbStoreMerchantID.SelectedIndex = cmbStores.SelectedIndex
                        cmbStoreMerchantNo.SelectedIndex = cmbStores.SelectedIndex
                        vComboBranchLocationMenuDef(0).SelectedIndex = cmbStores.SelectedIndex
                        vComboBranchLocationMenuPrdID(0).SelectedIndex = cmbStores.SelectedIndex
                        vComboBranchLocationMenuCompanyID(0).SelectedIndex = cmbStores.SelectedIndex
                    Catch ex As Exception

                    End Try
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
                ' Delivery zones are refilled for the restored store's id before the delivery-zone
                ' restore below runs. This happens only when a store id is selected.
                If cmbStoresId.Text.Trim <> "" Then FillDeliveryZone(cmbStoresId.Text.Trim, vBoolEnabledCompanyID, vLngAsCompanyID)
            Else
                ' This runs when cmbStores has no items. The branch name is added as the first
                ' item and selected. The companion combos share one Try, so the first one that
                ' cannot take that index skips all remaining assignments in the group.
                If strIT75.Trim <> "" Then
                    vboolSelectingOrderBranchNoRefresh = True
                    cmbStores.Items.Add(strIT75.Trim)
                    intIndex = vClassDataControles.BuscarIndiceCombo(cmbStores, strIT75.Trim)
                    cmbStores.SelectedIndex = intIndex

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
                    ' The same refill happens as in the indexed path, but here the flag is cleared
                    ' only after it.
                    If cmbStoresId.Text.Trim <> "" Then FillDeliveryZone(cmbStoresId.Text.Trim, vBoolEnabledCompanyID, vLngAsCompanyID)
                    vboolSelectingOrderBranchNoRefresh = False
                End If

            End If
            CustomErrMSG = 16

            CustomErrMSG = 31
            If cmbOrderType.Items.Count > 0 Then
                CustomErrMSG = 15
                ' The order type is found by text. The three order-type companion combos then
                ' follow its index, including -1 when no match is found.
                cmbOrderType.SelectedIndex = vClassDataControles.BuscarIndiceCombo(cmbOrderType, txtCPInf65OrdRefOrderType.Text.Trim)
                cmbComboProfileinf0OrdertpPymAthzd.SelectedIndex = cmbOrderType.SelectedIndex
                cmbComboProfileinf1OrderTpDlvryTp.SelectedIndex = cmbOrderType.SelectedIndex
                vComboOrderTypeUniqueID(0).SelectedIndex = cmbOrderType.SelectedIndex
            End If


            strDeliveryZone = txtCPInf73OrdRefDeliveryZone.Text.Trim
            If ctCmbDeliveryZone.Items.Count > 0 And strDeliveryZone.Trim <> "" Then


                CustomErrMSG = 165
                Try
                    ' Matching the delivery zone works the same way as matching the branch: it is
                    ' skipped when the displayed zone already equals the stored one.
                    If ctCmbDeliveryZone.Text.Trim <> strDeliveryZone.Trim Then
                        vboolSelectingDeliveryZoneNoRefresh = True

                        If _vboolEnabledFindIndexedDeliveryZoneDatatable = True Then
                            Dim vboolDZFounded As Boolean = False
                            Dim vintLngId As Integer = 0
                            CustomErrMSG = 3
                            Try
                                ' The same quote doubling is used as for stores, here on the dzne
                                ' column of the delivery-zone table.
                                Dim vdrStrArray() As DataRow = dtIvDlzn15112DeliveryZoneList_DT.Select("dzne = '" & strDeliveryZone.Trim.Replace("'", "''") & "'")
                                CustomErrMSG = 4
                                If Not vdrStrArray Is Nothing Then
                                    Try
                                        Dim vintTotalArray As Integer = vdrStrArray.Length - 1
                                        vintLngId = 0
                                        For vintLngId = 0 To vintTotalArray
                                            CustomErrMSG = 7
                                            If Not String.IsNullOrEmpty(vdrStrArray(vintLngId)("dzne").ToString()) Then

                                                CustomErrMSG = 8
                                                If Not String.IsNullOrEmpty(vdrStrArray(vintLngId)("idxIndex").ToString()) Then
                                                    intIndex = CType(vdrStrArray(vintLngId)("idxIndex"), Integer)
                                                Else
                                                    intIndex = -1
                                                End If
                                                ' The indexed position must be inside
                                                ' ctCmbDeliveryZone's item range, or the next
                                                ' matching row is tried.
                                                If intIndex >= 0 And intIndex <= ctCmbDeliveryZone.Items.Count - 1 Then
                                                    'Buscamos el dato dentro del combobox 
                                                    vboolDZFounded = True
                                                End If
                                            End If
                                            If vboolDZFounded = True Then
                                                Try
                                                    ' If setting SelectedIndex throws, the loop still
                                                    ' stops. Because vboolDZFounded is already True, the
                                                    ' text-search fallback is then skipped.
                                                    ctCmbDeliveryZone.SelectedIndex = intIndex
                                                    Exit For
                                                Catch ex As Exception
                                                    Exit For
                                                End Try
                                            End If
                                        Next
                                    Catch ex As Exception
                                        MsgBox("Error #603118, " & Err.Description & ". Please contact your system manager. " & CustomErrMSG)
                                    End Try
                                End If
                            Catch ex As Exception
                                MsgBox("Error #615230, " & Err.Description & ". Please contact your system manager. " & CustomErrMSG)
                            End Try
                            If vboolDZFounded = False Then
                                intIndex = vClassDataControles.BuscarIndiceCombo(ctCmbDeliveryZone, strDeliveryZone.Trim)
                                ctCmbDeliveryZone.SelectedIndex = intIndex
                            End If
                        Else
                            intIndex = vClassDataControles.BuscarIndiceCombo(ctCmbDeliveryZone, strDeliveryZone.Trim)
                            ctCmbDeliveryZone.SelectedIndex = intIndex
                        End If

                        ' Three companion combos follow the zone index. The flag is cleared before
                        ' the time combos are reset.
                        vComboDeliveryZoneUniqueID(0).SelectedIndex = ctCmbDeliveryZone.SelectedIndex
                        cmbDeliveryZoneReadyTime.SelectedIndex = ctCmbDeliveryZone.SelectedIndex
                        ctCmbDeliveryZoneID.SelectedIndex = ctCmbDeliveryZone.SelectedIndex
                        vboolSelectingDeliveryZoneNoRefresh = False
                        ' After the zone changes, the start, end and enabled-time combos are
                        ' cleared to no selection instead of following the zone index.
                        vComboDeliveryZoneTimeStart(0).SelectedIndex = -1
                        vComboDeliveryZoneTimeEnd(0).SelectedIndex = -1
                        vComboDeliveryZoneEnabledTime(0).SelectedIndex = -1

                    End If

                Catch ex As Exception
                    vboolSelectingDeliveryZoneNoRefresh = False
                End Try


            Else
                ' This is reached with a non-blank zone only when ctCmbDeliveryZone is empty. The
                ' zone is added to the combo and created with ADDNewDeliveryZone under the current
                ' store id.
                If strDeliveryZone.Trim <> "" Then
                    ctCmbDeliveryZone.Items.Add(strDeliveryZone.Trim)
                    ADDNewDeliveryZone(strDeliveryZone.Trim, cmbStoresId.Text.Trim, vBoolEnabledCompanyID, vLngAsCompanyID)

                    ' The id from GetNewDeliveryZoneID is appended to the unique-id combo. Both
                    ' lists gain one item at their ends, so the positions stay paired when the
                    ' lists began with equal lengths.
                    vlngRndDlznTemp = GetNewDeliveryZoneID(strDeliveryZone.Trim, vBoolEnabledCompanyID, vLngAsCompanyID)
                    vComboDeliveryZoneUniqueID(0).Items.Add(vlngRndDlznTemp.ToString.Trim)
                    ctCmbDeliveryZone.SelectedIndex = vClassDataControles.BuscarIndiceCombo(ctCmbDeliveryZone, strDeliveryZone.Trim)

                    vComboDeliveryZoneUniqueID(0).SelectedIndex = ctCmbDeliveryZone.SelectedIndex
                    Try
                        cmbDeliveryZoneReadyTime.SelectedIndex = ctCmbDeliveryZone.SelectedIndex
                        ctCmbDeliveryZoneID.SelectedIndex = ctCmbDeliveryZone.SelectedIndex
                        vComboDeliveryZoneTimeStart(0).SelectedIndex = ctCmbDeliveryZone.SelectedIndex
                        vComboDeliveryZoneTimeEnd(0).SelectedIndex = ctCmbDeliveryZone.SelectedIndex
                        vComboDeliveryZoneEnabledTime(0).SelectedIndex = ctCmbDeliveryZone.SelectedIndex
                    Catch ex As Exception

                    End Try
                End If


            End If


            ' The address, contact, customer-type and email fields are copied straight across with
            ' no checks.
            cmbAddressClient.Text = txtCPInf77OrdRefAddr1.Text
            txtAddressClient2.Text = txtCPInf78OrdRefAddr2.Text
            txtCustomerProfileInf64Addr3.Text = txtCPInf76OrdRefAddrRef.Text
            txtAddressNo.Text = txtAddressNoRef.Text
            txtCustomerProfileInf59State.Text = txtStateRef.Text
            txtCustomerProfileInf58ZpCd.Text = txtZipCodeRef.Text
            cmbCustomerType.Text = txtCustomerTypeRef.Text
            txtDepartmentClient.Text = txtDepartRef.Text
            txtClientExtension.Text = txtExtensionRef.Text
            txtSelectedEmail.Text = txtEmailRef.Text
            vTextBoxASMemberID.Text = txtLoyaltyMemberIDRef.Text
            ' A non-blank member id is shown with a leading space, and a blank id clears the
            ' label.
            If vTextBoxASMemberID.Text.Trim <> "" Then
                lblWebMemberID.Text = " " & vTextBoxASMemberID.Text.Trim
            Else
                lblWebMemberID.Text = ""
            End If

            ' Stored type "creditcard" checks only the button whose text is creditcard. Stored
            ' type "c.o.d" checks the first button met whose text is not creditcard, along with
            ' tsbCash. Both matches are case-insensitive, and the loop stops at the first match.
            ' Other values leave the buttons as they are.
            If txtCPInf70OrdRefPaymentType.Text.Trim <> "" Then
                Dim itemPymntType As ToolStripItem
                For Each itemPymntType In tstoptPeymentType.Items
                    If TypeOf itemPymntType Is ToolStripButton Then
                        Dim btnPyTyItem = CType(itemPymntType, ToolStripButton)
                        If btnPyTyItem.Text.ToLower.Trim = "creditcard" Then
                            If txtCPInf70OrdRefPaymentType.Text.Trim.ToLower = "creditcard" Then
                                btnPyTyItem.Checked = True
                                tsbCreditCard.Checked = True
                                tsbCash.Checked = False
                                tsbeCheck.Checked = False
                                Exit For
                            End If
                        ElseIf txtCPInf70OrdRefPaymentType.Text.Trim.ToLower = "c.o.d" Then
                            btnPyTyItem.Checked = True
                            tsbCash.Checked = True
                            tsbCreditCard.Checked = False
                            tsbeCheck.Checked = False
                            Exit For
                        End If
                    End If
                Next
            End If
            ' The reference token fills the stored token, the member's last-token box and both
            ' token labels. Any non-blank token marks it as chosen from the customer list.
            m_vstrBluePayLinkingProccessLinkNo = txtTokenRef.Text
            vTextBoxMemberLastTokenNo.Text = m_vstrBluePayLinkingProccessLinkNo.Trim
            tstLbl4PaymentToken.Text = "Token: " & m_vstrBluePayLinkingProccessLinkNo.Trim
            tstLabelBPToken.Text = "Token: " & m_vstrBluePayLinkingProccessLinkNo.Trim
            m_vstrBluePayPaymentToken = m_vstrBluePayLinkingProccessLinkNo.Trim
            If m_vstrBluePayLinkingProccessLinkNo.Trim <> "" Then m_gvboolTokenSelectedFromCustomerList = True Else m_gvboolTokenSelectedFromCustomerList = False
            chkUseTaxID.Checked = chkTaxIDRef.Checked
            ' "1" selects sales, "2" draft and "3" future. Any other value, including blank, falls
            ' back to sales.
            Select Case txtFutureTypeRef.Text.Trim

                Case "1" 'sales
                    rdbOrderModeSales.Checked = True
                Case "2" 'draft
                    rdbOrderModeDraft.Checked = True
                Case "3" 'future
                    rdbOrderModeFuture.Checked = True
                Case Else
                    rdbOrderModeSales.Checked = True
            End Select

            dtpFutureOrderDate.Value = dtpFutureDateRef.Value


            CustomErrMSG = 8
            ' The city is found by text. If the city combo is empty, the city is added first so
            ' that the search can find it.
            If cmbCityClient0.Items.Count > 0 Then
                cmbCityClient0.SelectedIndex = vClassDataControles.BuscarIndiceCombo(cmbCityClient0, txtCPInf79OrdRefCty.Text.Trim)
            Else
                cmbCityClient0.Items.Add(txtCPInf79OrdRefCty.Text.Trim)
                cmbCityClient0.SelectedIndex = vClassDataControles.BuscarIndiceCombo(cmbCityClient0, txtCPInf79OrdRefCty.Text.Trim)
            End If
            txtPropinaVoluntaria.Text = txtTipRef.Text
            txtCustomerProfileInf57CmpnyRnc.Text = txtCPInf80OrdRefTaxID.Text
            CustomErrMSG = 9
            ' The cart is cleared and rebuilt row by row from grdItemsMod4. Cells are copied by
            ' position, so grdShoppingCar needs at least as many columns as the source. A
            ' shortfall stops the copy at checkpoint 13 and leaves the rows already added in
            ' place.
            grdShoppingCar.Rows.Clear()
            Try
                For Each itemFM As DataGridViewRow In grdItemsMod4.Rows
                    CustomErrMSG = 11
                    Dim gvNewRowFM As DataGridViewRow
                    gvNewRowFM = New DataGridViewRow
                    gvNewRowFM.CreateCells(grdShoppingCar)
                    CustomErrMSG = 12
                    For intCellIndex As Integer = 0 To itemFM.Cells.Count - 1
                        CustomErrMSG = 13
                        gvNewRowFM.Cells(intCellIndex).Value = itemFM.Cells(intCellIndex).Value

                    Next

                    CustomErrMSG = 14
                    ' nCount receives the new row's index. Each added row becomes the current and
                    ' selected row, so after the loop the last copied row is current.
                    nCount = grdShoppingCar.Rows.Add(gvNewRowFM)
                    CustomErrMSG = 15
                    grdShoppingCar.CurrentCell = grdShoppingCar.Rows(CInt(nCount)).Cells(0)

                    CustomErrMSG = 16
                    grdShoppingCar.Rows(CInt(nCount)).Selected = True
                    CustomErrMSG = 17
                Next

            Catch ex As Exception
                MsgBox("Error 744469, " & Err.Description & ". Please contact your system manager. " & CustomErrMSG)
            End Try

            CustomErrMSG = 18
            CustomErrMSG = 19
            ' Totals are recalculated after the cart is rebuilt. This happens even when the copy
            ' stopped partway, because the loop's error is caught inside its own Try.
            RecalculateGranTotal()


        Catch ex As Exception
            ' Any exception not handled by an inner block ends the restore here. The message shows
            ' the last checkpoint reached.
            MsgBox(Err.Description & " F " & CustomErrMSG)
        End Try

    End Sub
    ''' <summary>
    ''' Hides the modifiers grid and then adds the offer item for the current menu category id held
    ''' in vstrMenuCategoryNameID.
    ''' </summary>
    Private Sub btnMenu19OkModifierGrids_Click(sender As Object, e As EventArgs) Handles btnMenu19OkModifierGrids.Click
        tlpFN6ModifiersGrid.Visible = False
        AddNewItemOffer(vstrMenuCategoryNameID)
    End Sub

    ''' <summary>
    ''' Cancel only hides the modifiers grid. No item is added.
    ''' </summary>
    Private Sub btnMenu19CancelModifierGrids_Click(sender As Object, e As EventArgs) Handles btnMenu19CancelModifierGrids.Click
        tlpFN6ModifiersGrid.Visible = False
    End Sub
End Class
