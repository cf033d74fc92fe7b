' Handles order-entry reset and menu navigation on the order form. fnClear_Fields returns the
' order, payment, fiscal and customer controls to their defaults and resizes the modifier-tracking
' arrays to two slots, and ClearVariableCallBackOrder blanks the call-back strings.
' ToolStripButtonGnral_Click reads a category key from the clicked button's Tag and takes the menu
' group from the first checked OptMenuTypes option. It then sets category paging, shows products
' through a routine chosen by m_gvintPOSOnlineInterfaceInUse, and records the step in the go-back
' arrays while resetting the go-forward arrays. Both allowed-condition routines pass a company id
' only when m_vboolEnabledCompanyID is True, and the phone box handlers limit input and move focus
' with arrow keys.
Partial Public Class frmLanneRo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Resets per-order state so the next order starts empty. Most text goes to an empty string,
    ''' but the card expiration is set to the current month as MM/yyyy and the date pickers are set
    ''' to Now.
    ''' </summary>
    Public Sub fnClear_Fields()
        Try

            vstrOrderId = "" : m_vstrCurrentIdOrderNoInUse = "" : vstrStatusOrder = "" : vstrOrderIdClient = "" : vstrSOPDeliveryNote = "" : vstrSOPOrderNote = ""
            vTextBoxASMemberID.Text = "" : lblWebMemberID.Text = "" : txtSelectedEmail.Text = "" : txtEmailClient.Text = "" : txtSelectedEmail.Text = ""
            txtPymCreditCardNumber.Text = "" : txtCreditCardNumberDisplay.Text = "" : txtCreditCardName.Text = "" : vstrOrderCreditCardType = "" : txtExpirationDate.Text = Now.ToString("MM/yyyy")
            txtCvvCode.Text = "" : txtApprovalNo.Text = "" : txtOrderGranTotal.Text = "" : txtOrderGranSubTotal.Text = "" : txtOtherCharges0.Text = "" : txtOtherCharges1.Text = ""
            ' SelectedIndex -1 leaves no card type chosen, so no stale type carries into the next
            ' order.
            txtOtherCharges2.Text = "" : txtOrderGranTotalTax.Text = "" : chkOrderPrepay.Checked = False : cmbPymCreditCardType.SelectedIndex = -1 : txtOrderNote0Products.Text = ""
            txtOrderNote1Delivery.Text = "" : txtOrderNote2Order.Text = "" : vstrSOPOrderNote = ""
            Dim ctlButton_toolstrip As ToolStripButton
            ' Unchecks every checked button in the payment-type strip. The TypeOf test skips other
            ' item kinds such as separators, so the assignment to ctlButton_toolstrip only ever
            ' receives a ToolStripButton.
            For Each objitemTool As ToolStripItem In Me.tstoptPeymentType.Items
                If TypeOf objitemTool Is ToolStripButton Then
                    ctlButton_toolstrip = objitemTool
                    If ctlButton_toolstrip.Checked Then ctlButton_toolstrip.Checked = False
                End If
            Next
            vstrSOPDeliveryNote = "" : vstrSOPOrderNote = ""

            txtCustomerProfileInf64Addr3.Text = ""
            ' ReDim without Preserve discards the old contents. Upper bound 1 gives two elements
            ' (indexes 0 and 1), each holding its default: 0 for numbers, False for booleans,
            ' Nothing for strings.
            ReDim vlngModifiersMinumumItem(1) : ReDim vlngModifiersMaximumItem(1) : ReDim vlngModifiersFreeItem(1)
            ReDim vlngModifiersRequiredModNameMin(1) : ReDim vlngModifiersRequiredModNameMax(1) : ReDim vlngModifiersRequiredModNameFree(1)
            ReDim vlngModifiersRequiredItemIdMin(1) : ReDim vlngModifiersRequiredItemIdMax(1) : ReDim vlngModifiersRequiredItemIdFree(1)
            ReDim vlngModifiersRequiredItemDs(1)
            ReDim vstrModifiersRequiredRndDocMin(1) : ReDim vstrModifiersRequiredRndDocMax(1) : ReDim vstrModifiersRequiredRndDocFree(1)
            ReDim vlngModifiersFreeItemAdded(1) : ReDim vlngModifiersMaximumItemAdded(1) : ReDim vlngModifiersRequiredGroupIdMin(1) : ReDim vlngModifiersRequiredGroupIdMax(1)
            ReDim vlngModifiersRequiredGroupIdFree(1)
            ReDim vlngModifiersMaximumItemCompleted(1) : ReDim vlngModifiersRowCountItemSelMin(1) : ReDim vlngModifiersRowCountItemSelMax(1) : ReDim vlngModifiersRowCountItemSelFree(1)

            dtpDateCustomer1.Value = Now

            ReDim vlngModifiersMinumumItem(1) : ReDim vlngModifiersMaximumItem(1) : ReDim vlngModifiersFreeItem(1)
            ReDim vlngModifiersRequiredModNameMin(1) : ReDim vlngModifiersRequiredModNameMax(1) : ReDim vlngModifiersRequiredModNameFree(1)
            ReDim vlngModifiersRequiredItemIdMin(1) : ReDim vlngModifiersRequiredItemIdMax(1) : ReDim vlngModifiersRequiredItemIdFree(1)
            ReDim vlngModifiersRequiredItemDs(1)
            ReDim vstrModifiersRequiredRndDocMin(1) : ReDim vstrModifiersRequiredRndDocMax(1) : ReDim vstrModifiersRequiredRndDocFree(1)
            ReDim vboolModifierRequiredAddedMin(1) : ReDim vlngModifierRequiredCompletedMin(1) : ReDim vboolModifierRequiredDisplayedMin(1) : ReDim vboolModifierRequiredDeletedMin(1)
            ReDim vboolModifierRequiredDisplayedMax(1) : ReDim vboolModifierRequiredDeletedMax(1)
            ReDim vlngModifiersFreeItemAdded(1) : ReDim vlngModifiersMaximumItemAdded(1) : ReDim vlngModifiersRequiredGroupIdMin(1) : ReDim vlngModifiersRequiredGroupIdMax(1)
            ReDim vlngModifiersRequiredGroupIdFree(1)
            ReDim vlngModifiersMaximumItemCompleted(1) : ReDim vlngModifiersRowCountItemSelMin(1) : ReDim vlngModifiersRowCountItemSelMax(1) : ReDim vlngModifiersRowCountItemSelFree(1)
            ' Bounds (1, 1) make each group array a 2 by 2 table with default values.
            ReDim vstrGroupCodeIdParentArray(1, 1) : ReDim vstrGroupCodeIdChaildArray(1, 1) : ReDim vboolGroupCodeIdFoundArray(1, 1) : ReDim vstrGroupRndDOCIDParentArray(1, 1)
            ' The item counters go back to 0, so numbering for items added to the next order
            ' starts afresh.
            m_vlngItemIdCounterPixel = 0 : m_vlngItemParentIdSelectedPixel = 0 : m_vlngLastItemIdSelectedPixelForcedChoice = 0
            ' The grdItemsMod3 rows are cleared in the same step as the duplicate counter and
            ' flag, so the grid and its counters start the next order together.
            grdItemsMod3.Rows.Clear() : vBoolPixelQtyDuplicaItemPizzaPromo = False : mvlngItemIdDuplicaCounterPixel = 0

            lstFiscalDocTypeID.SelectedIndex = -1
            lstFiscalDocTypes.SelectedIndex = -1
            chkFiscalTypeGOB.Checked = False
            chkUseTaxID.Checked = False
            txtSelAprovalNo.Text = ""
            txtSelCard.Text = ""
            txtAddressGeoCode.Text = ""
            txtTaxIDCompanyName.Text = ""
            txtAddressNo.Text = ""
            cmbCustomerType.Text = ""
            txtDepartmentClient.Text = ""
            txtClientExtension.Text = ""
            dtpCustomerUpdated.Value = Now

            ' Pizza quantity defaults to 1 rather than blank.
            txtQtyPizza.Text = "1"

            ' Runs after every reset above, so the hints are applied to controls that are already
            ' empty.
            SetHintVariablesToControls()

        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Blanks only the call-back order variables and touches no controls, so callers must clear any
    ''' fields that show these values themselves.
    ''' </summary>
    Public Sub ClearVariableCallBackOrder()
        varClientPhoneCallBackOrder = ""
        varClientNameCallBackOrder = ""
        varOrderDateToCallBackOrder = ""
        varStatusToCallBackOrder = ""
        varStateShipToCallBackOrder = ""
        varCityShipToCallBackOrder = ""
        varZipCodeShipToCallBackOrder = ""
        varAddressShipToCallBackOrder = ""
        varMedicationCallBackOrder = ""
        varOrderIdCallBackOrder = ""
        varTrackIdCallBackOrder = ""
        varMedicationPriceCallBackOrder = ""
        varMedicationQtyCallBackOrder = ""
        varMedicationShippingCallBackOrder = ""
        varMedicationTotalCallBackOrder = ""
    End Sub
    ''' <summary>
    ''' Loads the allowed-condition options for the given menu id and shows them through
    ''' DisplayProductMenuOptionsMicsCondGen. xMenuID only carries the id into the error message.
    ''' </summary>
    Private Sub AllowedMenuOptionAditionalButtons(ByVal amoMenuID As Integer)

        Dim xMenuID As Integer = 0
        Try

            xMenuID = amoMenuID

            Dim strFoundCodeIDModifier As String = ""
            '
            Dim strAllowedMenuCondId As String = ""
            Dim strAllowedMenuCats As String = ""

            ' This flag is set True here and False in ToolStripButtonGnral_Click, so its value
            ' reflects which of the two paths ran last.
            vboolNovalidateMinimumOrMaximum = True

            'Menu Options Allowed
            strAllowedMenuCondId = mgvstrMenuCondsAllowed.Trim

            Dim intEnableCpnyId As Integer = 0
            Dim intCpnyId As Integer = 0

            ' The company id and its enable flag are both passed as 0 unless company mode is on.
            ' Company mode sends the selected call company id with the flag set to 1.
            If m_vboolEnabledCompanyID = True Then
                intCpnyId = vintSelectedCallCpnyID
                intEnableCpnyId = 1
            End If
            '
            '

            strAllowedMenuCats = FindGeneralMenuIdOptions(xMenuID, strAllowedMenuCondId.Trim, intEnableCpnyId, intCpnyId)
            ' This assignment replaces the result of FindGeneralMenuIdOptions with the options
            ' read through GetMenuCondOptionsGrlDisplayed from opgrallw.xml. Only this second
            ' value decides what is displayed.
            strAllowedMenuCats = GetMenuCondOptionsGrlDisplayed(xMenuID, "opgrallw.xml")

            vstrActiveMenuOpt = strAllowedMenuCats

            vboolRestaurantToppingOption = True
            ' Both toolbars are hidden before the options are drawn, whatever the result turns out
            ' to be.
            ctToolBarModifiers.Visible = False
            ctToolBarOfertas.Visible = False

            ' An empty result, or EXIT in any letter case, displays nothing.
            If strAllowedMenuCats.Trim <> "" And strAllowedMenuCats.Trim.ToUpper <> "EXIT" Then

                ' The last size selected is passed as the modifier code, so the options shown
                ' follow the chosen size.
                strFoundCodeIDModifier = vstroptLastSizeSelected
                DisplayProductMenuOptionsMicsCondGen(strAllowedMenuCondId.Trim, strAllowedMenuCats.Trim, strFoundCodeIDModifier, intEnableCpnyId, intCpnyId)

            ElseIf strAllowedMenuCats.Trim.ToUpper = "EXIT" Then

            End If

        Catch ex As Exception
            ' The message appends the menu id so that the failing menu can be identified.
            MsgBox("Error " & Err.Description & ". Please contact your system manager. " & xMenuID)
        End Try
    End Sub
    ''' <summary>
    ''' Resolves the option string and the item id for the modifier at index nItem, adds that item
    ''' to the order and then shows its allowed options.
    ''' </summary>
    Public Sub ClickAllowedMenuModifiers(ByVal nItem As Integer)
        Dim x As Integer = 0
        Try

            Dim str As String = ""

            '
            '
            Dim intEnableCpnyId As Integer = 0
            Dim intCpnyId As Integer = 0
            '
            '
            Dim strAllowedMenuCondId As String = ""

            If m_vboolEnabledCompanyID = True Then
                intCpnyId = vintSelectedCallCpnyID
                intEnableCpnyId = 1
            End If
            'Menu Options Allowed
            strAllowedMenuCondId = mgvstrMenuCondsAllowed.Trim

            ' The option string and the item id are looked up separately by the same index and
            ' stored in form-level variables for later use.
            vstrAllowedMenuOptionSel = FindAllowedMenuIdModifierOptions(nItem)

            vstrAllowedMenuItemIdSel = FindAllowedMenuIdModifierOptionItm(nItem)

            vboolRestaurantToppingOption = True

            ' An empty option string means nothing is added and nothing is displayed.
            If vstrAllowedMenuOptionSel <> "" Then

                ' The item is added before its options are drawn. str is still an empty string, so
                ' no modifier code is passed.
                AddNewItemOrderAllowedCondMicros(vstrAllowedMenuItemIdSel.Trim)
                vboolRestaurantToppingOption = True

                DisplayProductAllowedModMenuOptionsMics(strAllowedMenuCondId.Trim, vstrAllowedMenuOptionSel.Trim, str, intEnableCpnyId, intCpnyId)

            End If

        Catch ex As Exception
            ' x is never changed, so the number shown is always 0.
            MsgBox("Error #590970 " & Err.Description & ". Please contact your system manager. " & x)
        End Try
    End Sub
    Private Sub btnShowMapAddress_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnShowMapAddress.Click
        Dim strSearchAddress As String = ""
        Dim strSearchZone As String = ""
        Dim sbGeocodeSearchText As New Text.StringBuilder()
        Try

            ' Runs only when both the API key and the address are non-empty. This makes the
            ' address test just below always true inside this block.
            If EvviTixVariables.m_gvstrGoogleApiKey.Trim <> "" And cmbAddressClient.Text.Trim <> "" Then
                If cmbAddressClient.Text.Trim <> "" Then
                    ' Each part is passed through ReverseGeoLoc and joined with ",+". For example,
                    ' address A, zone Z and city C give "A,+Z,+C". If the city is blank the text
                    ' ends in ",+", because Trim removes only whitespace.
                    strSearchAddress = ReverseGeoLoc(cmbAddressClient.Text.Trim)
                    sbGeocodeSearchText.Append(strSearchAddress.Trim + ",+")
                End If

                If ctCmbDeliveryZone.Text.Trim <> "" Then
                    strSearchZone = ReverseGeoLoc(ctCmbDeliveryZone.Text.Trim)
                    sbGeocodeSearchText.Append(strSearchZone.Trim + ",+")
                End If

                If cmbCityClient0.Text.Trim <> "" Then
                    strSearchZone = ReverseGeoLoc(cmbCityClient0.Text.Trim)
                    sbGeocodeSearchText.Append(strSearchZone.Trim)
                End If

                ' The map is opened only if some search text was built.
                If sbGeocodeSearchText.ToString.Trim <> "" Then
                    showmapaddress4(sbGeocodeSearchText.ToString.Trim)
                End If

            End If

        Catch ex As Exception

        End Try

    End Sub
    Private Sub txtPhoneClient_Click(sender As Object, e As System.EventArgs) Handles txtPhoneClient.Click
        Me.txtPhoneClient.SelectAll()
    End Sub
    Private Sub txtPhoneClient_GotFocus1(sender As Object, e As System.EventArgs) Handles txtPhoneClient.GotFocus
        Me.txtPhoneClient.SelectAll()
    End Sub
    ''' <summary>
    ''' Up moves focus back and Down or Enter moves it forward in tab order. Enter is therefore
    ''' handled like Down.
    ''' </summary>
    Private Sub txtPhoneClient_KeyDown1(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txtPhoneClient.KeyDown
        If Me.Controls.Count <> 0 Then
            ' Down and Enter move focus forward in tab order, Up back.
            If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down Or e.KeyCode = Keys.Enter Then
                Dim ctl As Control = Me.ActiveControl
                Dim fwd As Boolean = (e.KeyCode = Keys.Down)
                If e.KeyCode = Keys.Enter Then fwd = True
                ' Keeps stepping until a control is found that is non-Nothing, can take focus and
                ' is a tab stop. Disabled, hidden or non-tab-stop controls are passed over.
                Do
                    ctl = Me.GetNextControl(ctl, fwd)
                Loop Until ctl IsNot Nothing AndAlso (ctl.CanFocus AndAlso ctl.TabStop = True)
                ctl.Focus()
            End If
        End If
    End Sub
    Private Sub txtPhoneClient_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtPhoneClient.KeyPress
        Dim isLetterOrDigitOrsimbolOrControl As Boolean = (Char.IsLetter(e.KeyChar) Or Char.IsSymbol(e.KeyChar)) And Not Char.IsControl(e.KeyChar)
        ' Lets through only digits, the period and control keys such as Backspace. Any other key,
        ' such as a letter or a dash, is discarded by setting Handled.
        If Not Char.IsDigit(e.KeyChar) And e.KeyChar <> "." And Not Char.IsControl(e.KeyChar) Then
            e.Handled = True
        End If
    End Sub
    Private Sub txtPhoneClient_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles txtPhoneClient.SelectedIndexChanged
    End Sub
    ''' <summary>
    ''' Clears the previous search result and starts TimerQuery before the dialog opens. Show is
    ''' non-modal, so this handler returns at once. The trimmed client name, or an empty string, is
    ''' handed to the dialog through Tag.
    ''' </summary>
    Private Sub btnFindCustomer_Click(sender As System.Object, e As System.EventArgs) Handles btnFindCustomer.Click
        vboolExecutingQueryReturnClient = False

        m_gvintfindingcustomernameselectedFrom = 0
        m_gvstrcustomernameselected = ""

        TimerQuery.Enabled = True

        Dim vfrm As New dlgFindContact

        If txtClientName.Text.Trim <> "" Then
            vfrm.Tag = txtClientName.Text.Trim
        Else
            vfrm.Tag = ""
        End If

        vfrm.Show()

    End Sub
    ''' <summary>
    ''' Handles a category button click. xMenuID is a progress marker: a failure after it is set to
    ''' 15 shows 15 in the error message.
    ''' </summary>
    Private Sub ToolStripButtonGnral_Click(sender As System.Object, e As System.EventArgs)

        Dim xMenuID As Integer = 0
        Try

            Dim x As Integer
            xMenuID = 1
            Dim BTN As ToolStripButton = sender
            xMenuID = 2
            Dim strKeyOpt As String = ""
            Dim nItemNo As Integer = 0
            xMenuID = 3
            Dim i As Integer
            Dim strFoundCodeIDModifier As String
            Dim intEnableCpnyId As Integer
            Dim lngCpnyId As Integer

            ' The Tag is read inside its own Try. A missing Tag leaves strKeyOpt empty, which
            ' later skips the product display.
            Try

                xMenuID = 4
                strKeyOpt = BTN.Tag.ToString.Trim

            Catch ex As Exception

            End Try

            xMenuID = 5
            m_gboolItemTouchedForDiscount = False

            ' The topping flags are cleared first. FindMenuOptionsType sets the main one again
            ' further down.
            vboolRestaurantToppingOption = False
            vboolRestaurantToppingOptionPriceEnabled = False
            vboolRestaurantToppingOptionDisableReq = False
            vboolRestaurantToppingOptionCondiment = False

            '
            m_vintCustomNoteAddOrInsert = 0

            xMenuID = 6
            i = 0 : strFoundCodeIDModifier = "" : x = 0

            xMenuID = 7
            vboolNovalidateMinimumOrMaximum = False
            ctToolBarGral6AllowedCond.Items.Clear()
            ctToolBarGral6AllowedCond.Visible = False

            xMenuID = 8
            x = -1
            ' The first checked option of the four wins, and its Tag becomes the menu group. If
            ' none is checked, x ends as 0 and vMenuGrp keeps its previous value.
            For i = 1 To 4
                Select Case i
                    Case 1
                        If OptMenuTypes1.Checked = True Then
                            x = i
                            vMenuGrp = CStr(OptMenuTypes1.Tag)
                            Exit For
                        End If
                    Case 2
                        If OptMenuTypes2.Checked = True Then
                            x = i
                            vMenuGrp = CStr(OptMenuTypes2.Tag)
                            Exit For
                        End If
                    Case 3
                        If OptMenuTypes3.Checked = True Then
                            x = i
                            vMenuGrp = CStr(OptMenuTypes3.Tag)
                            Exit For
                        End If
                    Case 4
                        If OptMenuTypes4.Checked = True Then
                            x = i
                            vMenuGrp = CStr(OptMenuTypes4.Tag)
                            Exit For
                        End If
                End Select
            Next i

            xMenuID = 9
            If x = -1 Then
                x = 0
            End If

            xMenuID = 10
            vstrGeneralMenuSelected = vMenuGrp

            xMenuID = 11
            intEnableCpnyId = 0
            lngCpnyId = 0

            If m_vboolEnabledCompanyID = True Then
                lngCpnyId = vintSelectedCallCpnyID
                intEnableCpnyId = 1

                ' Company menu details are loaded only in company mode, before any category
                ' lookup.
                FindCompanyInfoMenuDtlsByCpnyID_DT(lngCpnyId)
            End If

            xMenuID = 12

            xMenuID = 14

            vstrKeyOpt = strKeyOpt.Trim


            xMenuID = 15

            ' Paging by category is switched on only when there is more than one page. Paging
            ' restarts at page 1, and the menu, category and size are saved for the next and back
            ' filters.
            m_gvintTotalProductPagesByCategory = SearchCategoryPages(vstrKeyOpt.Trim, vMenuGrp.Trim, m_vboolEnabledCompanyID, vintSelectedCallCpnyID)

            If m_gvintTotalProductPagesByCategory > 1 Then
                m_gvboolEnabledUsePagesByCategoriesToFilterProducts = True
            Else
                m_gvboolEnabledUsePagesByCategoriesToFilterProducts = False
            End If
            m_gvintCurrentProductPagesByCategory = 1
            m_gvintNextProductPagesByCategory = 1

            m_gvstrCurrentMenu_filterNextBack = vMenuGrp.Trim
            m_gvstrCurrentCategory_filterNextBack = vstrKeyOpt.Trim
            m_gvstrCurrentSize_filterNextBack = vstroptLastSizeSelected

            '
            'DESCRIPTOR FROM A MENU ITEM
            m_gvintProccessingMenuOptionOrForcedChoiceOrCombo = 1
            ' The processing mode is set to 1 just before the call that loads the menu item
            ' options.
            FindGeneralMenuIdOptionsv2(strKeyOpt.Trim, vMenuGrp, intEnableCpnyId, lngCpnyId)

            xMenuID = 16
            ' nItemNo is always 0 here, so the modifier code is looked up for item 0 of the menu
            ' group.
            vstrCodeIdMod = FindModifierCodeIdOptions(nItemNo, vMenuGrp)
            xMenuID = 17
            vstrActiveMenuOpt = vstrKeyOpt.Trim
            vstrActiveCatOpt = vstrKeyOpt.Trim

            xMenuID = 18
            vboolRestaurantToppingOption = FindMenuOptionsType(vstrKeyOpt, intEnableCpnyId, lngCpnyId)

            xMenuID = 20
            ' Either the offers toolbar or the modifiers toolbar is visible, never both.
            If vboolOfferMenuOptionSelected Then
                ctToolBarOfertas.Visible = True
                ctToolBarModifiers.Visible = False
            Else
                ctToolBarOfertas.Visible = False
                ctToolBarModifiers.Visible = True
            End If

            xMenuID = 21
            ' Products are shown only for a non-empty key other than EXIT. An EXIT key in any
            ' letter case runs the exit button handler instead.
            If vstrKeyOpt.Trim <> "" And vstrKeyOpt.Trim.ToUpper <> "EXIT" Then

                If vboolOfferMenuOptionSelected = True Then
                    DisplayMenuCategories(vstrKeyOpt.Trim)
                End If

                strFoundCodeIDModifier = vstroptLastSizeSelected

                ' Interface value 0 uses DisplayProductMenuOptions and 3 uses
                ' DisplayProductMenuOptionsNewPOS. The values 1, 2, 4 and any other value all use
                ' DisplayProductMenuOptionsMics.
                If vboolOfferMenuOptionSelected = False Then
                    If m_gvintPOSOnlineInterfaceInUse = 0 Then
                        DisplayProductMenuOptions(vMenuGrp.Trim, vstrKeyOpt.Trim, strFoundCodeIDModifier, intEnableCpnyId, lngCpnyId)
                    ElseIf m_gvintPOSOnlineInterfaceInUse = 1 Then
                        DisplayProductMenuOptionsMics(vMenuGrp.Trim, vstrKeyOpt.Trim, strFoundCodeIDModifier, intEnableCpnyId, lngCpnyId)
                    ElseIf m_gvintPOSOnlineInterfaceInUse = 2 Then
                        DisplayProductMenuOptionsMics(vMenuGrp.Trim, vstrKeyOpt.Trim, strFoundCodeIDModifier, intEnableCpnyId, lngCpnyId)
                    ElseIf m_gvintPOSOnlineInterfaceInUse = 3 Then
                        DisplayProductMenuOptionsNewPOS(vMenuGrp.Trim, vstrKeyOpt.Trim, strFoundCodeIDModifier, intEnableCpnyId, lngCpnyId)
                    ElseIf m_gvintPOSOnlineInterfaceInUse = 4 Then
                        DisplayProductMenuOptionsMics(vMenuGrp.Trim, vstrKeyOpt.Trim, strFoundCodeIDModifier, intEnableCpnyId, lngCpnyId)
                    Else
                        DisplayProductMenuOptionsMics(vMenuGrp.Trim, vstrKeyOpt.Trim, strFoundCodeIDModifier, intEnableCpnyId, lngCpnyId)
                    End If
                End If

            ElseIf UCase(vstrKeyOpt.Trim) = "EXIT" Then

                tstBtnExit_Click(sender, e)

            End If

            'OVERALL LINE KEY OPTION SELECTED
            Try
                'EXCEPTION IF THE FIRST VALUE TO SAVE GO BACK OPTION
                vlngMenuKeyOptCountGoBack = UBound(vstrLastKeyOptSelectedGoBack) + 1
            Catch ex As Exception
                If Err.Number = 9 Then
                    vlngMenuKeyOptCountGoBack = 1
                Else
                    vlngMenuKeyOptCountGoBack = vlngMenuKeyOptCountGoBack + 1
                End If
            End Try

            ' Continuing the example, each array grows to upper bound 3 with its old entries kept.
            ' The new entry goes at index 2, which leaves the last slot empty, so each click
            ' appends exactly one step.
            ReDim Preserve vstrLastKeyOptSelectedGoBack(vlngMenuKeyOptCountGoBack)
            ReDim Preserve vstrLastMenuGrpIDSelectedGoBack(vlngMenuKeyOptCountGoBack)
            ReDim Preserve vstrLastKeyOptTypeSelectedGoBack(vlngMenuKeyOptCountGoBack)
            ReDim Preserve vstrLastModGroupIDSelectedGoBack(vlngMenuKeyOptCountGoBack)

            vstrLastMenuGrpIDSelectedGoBack(vlngMenuKeyOptCountGoBack - 1) = vMenuGrp
            vstrLastKeyOptSelectedGoBack(vlngMenuKeyOptCountGoBack - 1) = vstrKeyOpt
            ' Type 1 marks this history entry as a category selection.
            vstrLastKeyOptTypeSelectedGoBack(vlngMenuKeyOptCountGoBack - 1) = 1
            vstrLastModGroupIDSelectedGoBack(vlngMenuKeyOptCountGoBack - 1) = vstrCodeIdMod

            lblHInfo14MenuSelections.Text = ""
            Try


                'ONLY DISPLAY LABEL IF THERE IS AT LEAST A LAST KEY SELECTED
                For i = 0 To (UBound(vstrLastKeyOptSelectedGoBack) - 1)
                    If Not String.IsNullOrEmpty((vstrLastKeyOptSelectedGoBack(i).ToString())) And vstrLastKeyOptSelectedGoBack(i).Trim <> "" Then
                        lblHInfo14MenuSelections.Text = lblHInfo14MenuSelections.Text.Trim + "»" + vstrLastKeyOptSelectedGoBack(i)
                    End If
                Next
            Catch ex As Exception


            End Try

            ' A new selection discards the forward history, so each forward array goes back to two
            ' empty slots.
            vboolMenuKeyOptCountGoForwardStart = True
            ReDim vstrLastKeyOptSelectedGoForward(1)
            ReDim vstrLastMenuGrpIDSelectedGoForward(1)
            ReDim vstrLastKeyOptTypeSelectedGoForward(1)
            ReDim vstrLastModGroupIDSelectedGoForward(1)

            ' If the extra button panel is open, it is hidden, moved back to its fixed position
            ' and btnMoreProd is enabled again.
            If PanelButon2.Visible = True Then
                PanelButon2.Top = 5880
                PanelButon2.Left = 0
                PanelButon2.Visible = False
                btnMoreProd.Enabled = True
            End If

        Catch ex As Exception
            MsgBox("Error #89901416" & Err.Description & ". Please contact your system manager. " & xMenuID)
        End Try
    End Sub


End Class
