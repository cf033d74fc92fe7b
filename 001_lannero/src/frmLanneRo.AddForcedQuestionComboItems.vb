' Turns a selection made inside a forced question, a product combo or a feature code into an order
' line on the phone-order form. Each add method first requires an order type, a branch and a
' customer phone. It then reads the quantity box, sets the form-wide item counter and settles a
' price mode, fetching a fixed price for modes 11 and 12, before handing everything to one of the
' AddPizzaItems routines. Under certain interface modes the item is then checked for a forced
' question of its own, and vboolItemHasForceQuestion decides whether the new line's doc id and
' item number are kept for the answers that follow. Most state travels in form fields rather than
' arguments: quantities, price mode, fixed price and answer and combo ids are set before the add
' call, and the question counters and queue arrays are read by NextForceQuestionChoice, which the
' classic forced-question path calls to show the next question or close the panel.
Partial Public Class frmLanneRo
    Inherits Form

#Region "PIXELFORCEQUESTIONS"
    ''' <summary>
    ''' Adds one answer of the forced question shown as an order line, then, under interface mode 2,
    ''' looks up any question the answer opens and moves the question queue on through
    ''' NextForceQuestionChoice. The item code and vstrQuestionId together key the price-method,
    ''' answer-id and fixed-price lookups. Any error, including a quantity text that does not
    ''' convert to a number, ends in message #220122, and work already done by then stays done.
    ''' </summary>
    Private Sub AddNewItemForcedQuestion(ByVal aioItemCode As String, _
               ByVal vstrQuestionId As String)
        Dim vstrItemModifierCodeValue As String = ""
        Dim vintNextModQueEnabled As Integer = 0
        Dim vintModIsTakeOutPrice As Integer = 0
        Dim vstrModDocID As String = ""
        Dim vlngItemPriceMethod As Int64 = 0

        Try
            ' The three checks run before any form field is touched, so a refused call leaves the
            ' item counter, the quantities and the question count as they were.
            If cmbOrderType.Text.Trim = "" Then
                MsgBox("The order type can not be emtpy.", MsgBoxStyle.Critical)
                Exit Sub
            End If

            If cmbStores.Text.Trim = "" Then
                MsgBox("The branch can not be emtpy.", MsgBoxStyle.Critical)
                Exit Sub
            End If

            If txtPhoneClient.Text.Trim = "" Then
                MsgBox("Please select a valid customer prior to add items.", MsgBoxStyle.Critical)
                Exit Sub
            End If

            'pisana variables
            Dim vstrItemCode As String
            Dim vstrItemCodeDefined As String = ""
            Dim vstrItemDesc As String = ""
            Dim vdblItemQty As Double = 0
            vstrItemCode = ""
            Dim vintEnableCompanyId As Integer = 0
            Dim vintCompanyId As Integer = 0

            ' Without multi-company mode both the flag and the company id stay 0 and are passed
            ' that way to every lookup below.
            If m_vboolEnabledCompanyID = True Then
                vintCompanyId = vintSelectedCallCpnyID
                vintEnableCompanyId = 1
            End If


            ' A blank quantity box is written back as 1, so the box itself shows the default after
            ' the call.
            If txtQtyPizza.Text = "" Then txtQtyPizza.Text = "1"

            'populate the optionals first
            vstrItemCode = aioItemCode.Trim
            ' An empty item code leaves after the quantity default has been written but before
            ' anything else changes.
            If vstrItemCode = "" Then Exit Sub

            ' The string is converted to Double implicitly; text that is not a number throws and
            ' lands in the Catch below.
            vdblItemQty = txtQtyPizza.Text.Trim 'el multiplicador para calcular el precio del combo.

            ' vdbolQtySelectedForcedChoice is a form field: it takes the box quantity only while
            ' it is 0, otherwise the value it already holds is kept and adjusted below.
            If vdbolQtySelectedForcedChoice = 0 Then vdbolQtySelectedForcedChoice = vdblItemQty

            ' A negative box quantity always replaces the held value; the split step below leaves
            ' it negative, since it only divides values of at least 1.
            If vdblItemQty < 0 Then
                vdbolQtySelectedForcedChoice = vdblItemQty
            End If

            ' With a split above 1 the quantity is shared out: 2 over a split of 2 gives 1, and 3
            ' over 2 gives 1.5 before rounding to m_vintGeneralDecimalRoundingPoint places. A held
            ' value already under 1, such as 0.5, is left as it is, while a split of exactly 1
            ' puts a value under 1 back to the box quantity.
            If m_vintSelectedSplitForceQuestion > 1 And vdbolQtySelectedForcedChoice >= 1 Then
                vdbolQtySelectedForcedChoice = vdbolQtySelectedForcedChoice / m_vintSelectedSplitForceQuestion
                vdbolQtySelectedForcedChoice = Math.Round(vdbolQtySelectedForcedChoice, m_vintGeneralDecimalRoundingPoint)
            ElseIf m_vintSelectedSplitForceQuestion = 1 And vdbolQtySelectedForcedChoice < 1 Then
                vdbolQtySelectedForcedChoice = vdblItemQty
            End If

            Dim vstrActiveItemModifierOpt As String = vstrActiveModifierOpt
            ' Each added line takes the next number of the form-wide item counter; the same value
            ' is saved as the last forced-choice item when this answer opens its own question.
            m_vlngItemIdCounterPixel += 1
            vdblPriceModePixelSelected = 1
            ' The stored price method is mapped to a price mode: 0 becomes 11, 1 to 10 stay as
            ' they are, 11 becomes 12 and 12 becomes 13; any other value, such as -1, leaves the
            ' mode at the 1 set just before.
            vlngItemPriceMethod = Modgrl.FindItemHasForceQuestionPriceMethod(vstrItemCode.Trim, vstrQuestionId.Trim, vintEnableCompanyId, vintCompanyId)
            Select Case vlngItemPriceMethod
                Case 0
                    vdblPriceModePixelSelected = 11
                Case 1 To 10
                    vdblPriceModePixelSelected = vlngItemPriceMethod
                Case 11
                    vdblPriceModePixelSelected = 12
                Case 12
                    vdblPriceModePixelSelected = 13
            End Select

            ' A station result other than 0 or -1 replaces the mode taken from the item; for
            ' example, a station value of 4 wins over an item mode of 11, so the fixed-price
            ' lookup below is skipped.
            If _vintEnabledStationDefaultPrice = 1 Then 'Search for the Item Price Method by StationNo. 
                'Nota: if the enabling setting is turn off or if the record is missing the default setup, then the price methood by Item is used in the phone order
                Dim vintPriceMethodByStationNo As Integer = 0
                If m_vboolEnabledCompanyID = True Then
                    ' Both branches pass the same station and company id; only the second
                    ' argument, 1 or 0, tells whether multi-company mode is on.
                    vintPriceMethodByStationNo = Modgrl.FindItemPriceMethodByStationNo(_vintPOSStationDefaultInuse, 1, vintSelectedCallCpnyID)
                Else
                    vintPriceMethodByStationNo = Modgrl.FindItemPriceMethodByStationNo(_vintPOSStationDefaultInuse, 0, vintSelectedCallCpnyID)
                End If
                If vintPriceMethodByStationNo <> -1 And vintPriceMethodByStationNo <> 0 Then
                    vdblPriceModePixelSelected = vintPriceMethodByStationNo
                End If
            End If

            ' The answer id goes into a form field before the add call rather than being passed to
            ' it.
            m_vlngAnswerIDSelectedPixel = Modgrl.FindItemHasForceQuestionUniqId(vstrItemCode.Trim, vstrQuestionId.Trim, vintEnableCompanyId, vintCompanyId)
            ' Only modes 11 and 12 carry a fixed price: an item method of 0 (mode 11) or 11 (mode
            ' 12) fetches it and sets the flag to 1, while method 12 (mode 13) and every other
            ' mode clear both values to 0.
            If vdblPriceModePixelSelected = 12 Or vdblPriceModePixelSelected = 11 Then
                vintItemIdSelectedForceAnswerPrice = 1
                vdblFixedPriceValuePixelSelected = Modgrl.FindItmHasForceQuestionFixedPrice(vstrItemCode.Trim, vstrQuestionId.Trim, vintEnableCompanyId, vintCompanyId)
            Else
                vintItemIdSelectedForceAnswerPrice = 0
                vdblFixedPriceValuePixelSelected = 0
            End If

            ' The id built by fSearchRandom(6) tags this line; it is kept as
            ' mvstrLastRandomItemModDocID only if the answer turns out to have a question of its
            ' own.
            vstrModDocID = Modgrl.fSearchRandom(6)

            'vdblQtySelected is the multipy item qty value 
            If EvviTixVariables.m_vboolPolicyEnabledForcedChoiceList = True Then
                ' The list-based and the older add routine take the same arguments; the policy
                ' flag alone picks one, and the same flag picks the matching question lookup
                ' further down.
                AddPizzaItemsModifierPixelClassList(vstrItemCode.Trim, vdbolQtySelectedForcedChoice, vstrItemCodeDefined, vstrItemDesc, vstrActiveMenuOpt, vstrSelModifierCodeID.Trim, vintValueItemModifier, vstrItemModifierCodeValue.Trim, vintNextModQueEnabled, vstrActiveCatOpt.Trim, vintModIsTakeOutPrice, vstrModDocID, vdblPriceModePixelSelected)
            Else
                AddPizzaItemsModifierPixel(vstrItemCode.Trim, vdbolQtySelectedForcedChoice, vstrItemCodeDefined, vstrItemDesc, vstrActiveMenuOpt, vstrSelModifierCodeID.Trim, vintValueItemModifier, vstrItemModifierCodeValue.Trim, vintNextModQueEnabled, vstrActiveCatOpt.Trim, vintModIsTakeOutPrice, vstrModDocID, vdblPriceModePixelSelected)
            End If

            vboolModifiersItemDisplayed = False
            ' The answer is one choice of the question shown. A question of the answer's own, shown
            ' by the lookup below, starts the count again at 0.
            vintNumberChoiceForceQuestionCounter += 1

            ' Nested questions are only looked up under interface mode 2; under any other mode
            ' vboolItemHasForceQuestion is read below as earlier calls left it, and the count just
            ' raised stays above 0.
            If EvviTixVariables.m_gvintPOSOnlineInterfaceInUse = 2 Then
                ' The validation runs before the lookup that shows the question, with the same
                ' item and company arguments.
                vboolForceQuestionFromForceQuestion = ValidateIfItemHasForceQuestion(vstrItemCode.Trim, 1, vintEnableCompanyId, vintCompanyId)
                If EvviTixVariables.m_vboolPolicyEnabledForcedChoiceList = True Then
                    FindItemHasForceQuestionClassList(vstrItemCode.Trim, 1, vintEnableCompanyId, vintCompanyId)
                Else
                    FindItemHasForceQuestion(vstrItemCode.Trim, 1, vintEnableCompanyId, vintCompanyId) 'validate if the item has a force question.
                End If
            End If

            ' Read after the lookups; when true, the line's doc id and counter value are kept, and
            ' the New POS path uses that item id as its parent fallback.
            If vboolItemHasForceQuestion = True Then
                mvstrLastRandomItemModDocID = vstrModDocID
                m_vlngLastItemIdSelectedPixelForcedChoice = m_vlngItemIdCounterPixel
            End If
            ' When the lookup reset the count to 0 for a nested question, the queue is not
            ' advanced, so the new question stays on screen; otherwise NextForceQuestionChoice
            ' decides what comes next.
            If vintNumberChoiceForceQuestionCounter > 0 Then NextForceQuestionChoice(vintEnableCompanyId, vintCompanyId)

        Catch ex As Exception
            ' Err.Description is filled by the Catch from the same exception; the error number
            ' tells this method apart from the other add methods.
            MsgBox("Error #220122 " + Err.Description + ". Please contact your system manager.", MsgBoxStyle.OkOnly)
        End Try
    End Sub

    ''' <summary>
    ''' After an answer is counted: the question shown takes answers until its number of choices is
    ''' reached, then the next question of the queue is shown; after the last one the halves of a
    ''' half and half come back, or the panel closes.
    ''' </summary>
    Private Sub NextForceQuestionChoice(ByVal pTypeMultiCpny As Integer, ByVal pCpnyID As Integer)
        ' For example, a question that takes 3 answers and has a count of 1 is cycled again with
        ' the same item id, price mode and item in process.
        If vintNumberChoiceForceQuestionCounter < m_vintNumberChoiceForceQuestion Then
            CycleItemHasForceQuestion(vSTRItemIDForceQuestion, vDBLItemPriceModeForceQuestion, vstrCurrentQuestionItemProccessing, pTypeMultiCpny, pCpnyID)
        ElseIf vintForceQuestionQty < UBound(vSTRArrayItemIDForceQuestion) AndAlso Not String.IsNullOrEmpty(vSTRArrayItemIDForceQuestion(vintForceQuestionQty + 1)) Then
            vintForceQuestionQty += 1
            vintNumberChoiceForceQuestionCounter = 0
            CycleItemHasForceQuestion(vSTRArrayItemIDForceQuestion(vintForceQuestionQty), vdblArrayPriceModeForceQuestion(vintForceQuestionQty), vSTRArrayParentIDForceQuestion(vintForceQuestionQty), pTypeMultiCpny, pCpnyID)
        ElseIf _vboolFindItemHasQuestionCombinedWithPixelFeatureCode_Running Then
            Dim vPage As pxFeatureCode = myPixelFeatureCodeList.Item(GetFeatureCodeCountByType(1) - 1)
            CycleItemHasPixelFeatureCode(vPage.productCode, vPage.shiftPageMod, 1, 0, pTypeMultiCpny, pCpnyID)
        Else
            ' Hiding the frame is the only step taken when nothing more is due.
            grpCtFrame24FC.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Adds a forced-question answer for the New POS interface. Unlike AddNewItemForcedQuestion, it
    ''' works out the parent and item ids from the current shopping-cart row and uses
    ''' AddPizzaItemsModifierNewPOS. It checks for nested questions under interface modes 2, 3 and 6
    ''' and does not advance the question queue itself. Errors end in message #220032.
    ''' </summary>
    Private Sub AddNewItemForcedQuestionNewPOS(ByVal aioItemCode As String, _
               ByVal vstrQuestionId As String)
        Dim vstrItemModifierCodeValue As String = ""
        Dim vintNextModQueEnabled As Integer = 0
        Dim vintModIsTakeOutPrice As Integer = 0
        Dim vstrModDocID As String = ""
        Dim vlngItemPriceMethodDefault As Int64 = 0

        Try
            If cmbOrderType.Text.Trim = "" Then
                MsgBox("The order type can not be emtpy.", MsgBoxStyle.Critical)
                Exit Sub
            End If

            If cmbStores.Text.Trim = "" Then
                MsgBox("The branch can not be emtpy.", MsgBoxStyle.Critical)
                Exit Sub
            End If

            If txtPhoneClient.Text.Trim = "" Then
                MsgBox("Please select a valid customer prior to add items.", MsgBoxStyle.Critical)
                Exit Sub
            End If

            'pisana variables
            Dim vstrItemCode As String
            Dim vstrItemCodeDefined As String = ""
            Dim vstrItemDesc As String = ""
            Dim vdblItemQty As Double = 0
            vstrItemCode = ""
            Dim vintEnableCompanyId As Integer = 0
            Dim vintCompanyId As Integer = 0

            If m_vboolEnabledCompanyID = True Then
                vintCompanyId = vintSelectedCallCpnyID
                vintEnableCompanyId = 1
            End If


            If txtQtyPizza.Text = "" Then txtQtyPizza.Text = "1"

            'populate the optionals first
            vstrItemCode = aioItemCode
            If vstrItemCode = "" Then Exit Sub

            vdblItemQty = txtQtyPizza.Text.Trim 'el multiplicador para calcular el precio del combo.

            If vdbolQtySelectedForcedChoice = 0 Then vdbolQtySelectedForcedChoice = vdblItemQty

            If vdblItemQty < 0 Then
                vdbolQtySelectedForcedChoice = vdblItemQty
            End If

            ' Same split rule as on the classic path; for example, a held 4 with a split of 4
            ' becomes 1.
            If m_vintSelectedSplitForceQuestion > 1 And vdbolQtySelectedForcedChoice >= 1 Then
                vdbolQtySelectedForcedChoice = vdbolQtySelectedForcedChoice / m_vintSelectedSplitForceQuestion
                vdbolQtySelectedForcedChoice = Math.Round(vdbolQtySelectedForcedChoice, m_vintGeneralDecimalRoundingPoint)
            ElseIf m_vintSelectedSplitForceQuestion = 1 And vdbolQtySelectedForcedChoice < 1 Then
                vdbolQtySelectedForcedChoice = vdblItemQty
            End If

            Dim vstrActiveItemModifierOpt As String = vstrActiveModifierOpt
            ' After a modifier whose current cart row has a nonzero column 29, the parent is that
            ' value plus 1, so 12 gives 13. After a modifier without it, the counter steps on and
            ' becomes its own parent. Otherwise the parent is the counter plus 1, so a counter of
            ' 7 gives 8.
            If m_vboolLastItemProccessedWasModifier = True Then
                ' The modifier flag is consumed here, so only the first answer after a modifier
                ' reads the cart row this way.
                m_vboolLastItemProccessedWasModifier = False
                ' This read sits outside the inner Try, so a grid with no current row raises here
                ' and ends in message #220032 before any line is added.
                If Val(grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells(29).Value) <> 0 Then 'In case the last item was added through a modifier
                    m_vlngItemParentIdSelectedPixelForcedChoice = Val(grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells(29).Value)
                    m_vlngItemParentIdSelectedPixelForcedChoice += 1
                    m_vlngItemIdCounterPixel += 1
                Else
                    m_vlngItemIdCounterPixel += 1
                    m_vlngItemParentIdSelectedPixelForcedChoice = m_vlngItemIdCounterPixel
                End If
            Else
                m_vlngItemParentIdSelectedPixelForcedChoice = m_vlngItemIdCounterPixel + 1
            End If

            ' Whichever branch ran, the counter and m_vlngItemParentIdSelectedPixelForcedChoice
            ' hold the same value from here on.
            m_vlngItemIdCounterPixel = m_vlngItemParentIdSelectedPixelForcedChoice


            ' Any error in this block, such as no current row or a null cell value, is ignored,
            ' and m_vlngParentIdSelectedForcedChoice keeps what it held before.
            Try
                ' The flag is set further down when the previous answer opened a question of its
                ' own; the next answer then takes column 29 of the current row as its parent, and
                ' clearing the flag limits this to that one answer.
                If vboolForceQuestionLastParentIsItemID = True Then
                    vboolForceQuestionLastParentIsItemID = False
                    m_vlngParentIdSelectedForcedChoice = Val(grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells(29).Value)
                Else
                    ' When columns 29 and 30 differ, column 30 gives the parent, falling back to
                    ' the last forced-choice item id when it is 0 or less; when they match, that
                    ' last item id is used directly.
                    If grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells(29).Value.ToString.Trim <> grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells(30).Value.ToString.Trim Then 'this is the level 2 of modifiers
                        m_vlngParentIdSelectedForcedChoice = Val(grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells(30).Value)
                        If m_vlngParentIdSelectedForcedChoice <= 0 Then
                            m_vlngParentIdSelectedForcedChoice = m_vlngLastItemIdSelectedPixelForcedChoice
                        End If
                    Else
                        m_vlngParentIdSelectedForcedChoice = m_vlngLastItemIdSelectedPixelForcedChoice
                    End If
                End If
            Catch ex As Exception

            End Try

            m_vlngLastItemIdSelectedPixelFromModifier = m_vlngItemParentIdSelectedPixelForcedChoice
            m_vboolLastItemProccessedWasForcedChoice = True

            'We need to gather the Item Price calculation method first vintItemPriceMethod
            vlngItemPriceMethodDefault = Modgrl.FindItemHasForceQuestionPriceMethod(vstrItemCode.Trim, vstrQuestionId.Trim, vintEnableCompanyId, vintCompanyId)

            vlngItemPriceMethodDefault = 1 'Se le asigna 1 porque ahora recupero un precio primario. Este valor tambien viene del documento aioNewPOSConfigValuesPrm.xml

            Select Case vlngItemPriceMethodDefault
                Case 0
                    vdblPriceModePixelSelected = 11
                Case 1 To 10
                    vdblPriceModePixelSelected = vlngItemPriceMethodDefault
                Case 11
                    vdblPriceModePixelSelected = 12
                Case 12
                    vdblPriceModePixelSelected = 13
            End Select
            vdblPriceModePixelSelected = 1 'Esta linea obliga a que se asigne el primer precio encontrado.

            ' This is a local value, so clearing it skips the station default lookup on this
            ' path only and leaves the form-level setting for the other add methods.
            Dim vintEnabledStationDefaultPrice As Integer = 0
            If vintEnabledStationDefaultPrice = 1 Then 'Search for the Item Price Method by StationNo. 
                'Nota: if the enabling setting is turn off or if the record is missing the default setup, then the price methood by Item is used in the phone order
                Dim vintPriceMethodByStationNo As Integer = 0
                If m_vboolEnabledCompanyID = True Then
                    vintPriceMethodByStationNo = Modgrl.FindItemPriceMethodByStationNo(_vintPOSStationDefaultInuse, 1, vintSelectedCallCpnyID)
                Else
                    vintPriceMethodByStationNo = Modgrl.FindItemPriceMethodByStationNo(_vintPOSStationDefaultInuse, 0, vintSelectedCallCpnyID)
                End If
                If vintPriceMethodByStationNo <> -1 And vintPriceMethodByStationNo <> 0 Then
                    vdblPriceModePixelSelected = vintPriceMethodByStationNo
                End If
            End If

            m_vlngAnswerIDSelectedPixel = Modgrl.FindItemHasForceQuestionUniqId(vstrItemCode.Trim, vstrQuestionId.Trim, vintEnableCompanyId, vintCompanyId)
            If vdblPriceModePixelSelected = 12 Or vdblPriceModePixelSelected = 11 Then
                vintItemIdSelectedForceAnswerPrice = 1
                vdblFixedPriceValuePixelSelected = Modgrl.FindItmHasForceQuestionFixedPrice(vstrItemCode.Trim, vstrQuestionId.Trim, vintEnableCompanyId, vintCompanyId)
            Else
                vintItemIdSelectedForceAnswerPrice = 0
                vdblFixedPriceValuePixelSelected = 0
            End If


            vstrModDocID = Modgrl.fSearchRandom(6)

            ' The New POS add routine gets the active modifier option where the other paths pass
            ' the category option, plus a final argument of 1.
            AddPizzaItemsModifierNewPOS(vstrItemCode.Trim, vdbolQtySelectedForcedChoice, vstrItemCodeDefined, vstrItemDesc, vstrActiveMenuOpt, vstrSelModifierCodeID.Trim, vintValueItemModifier, vstrItemModifierCodeValue.Trim, vintNextModQueEnabled, vstrActiveItemModifierOpt, vintModIsTakeOutPrice, vstrModDocID, vdblPriceModePixelSelected, 1)

            vboolModifiersItemDisplayed = False

            ' This path looks up nested questions under interface modes 2, 3 and 6, and it does
            ' not consult the policy list flag.
            If EvviTixVariables.m_gvintPOSOnlineInterfaceInUse = 2 Or EvviTixVariables.m_gvintPOSOnlineInterfaceInUse = 3 Or EvviTixVariables.m_gvintPOSOnlineInterfaceInUse = 6 Then
                vboolForceQuestionFromForceQuestion = ValidateIfItemHasForceQuestion(vstrItemCode.Trim, 1, vintEnableCompanyId, vintCompanyId)
                ' When the answer has its own question, the current counter becomes the last item
                ' id and the parent flag is set, so the next answer reads its parent from column
                ' 29 of the cart row.
                If vboolForceQuestionFromForceQuestion = True Then
                    m_vlngLastItemIdSelectedPixelForcedChoice = m_vlngItemIdCounterPixel
                    vboolForceQuestionLastParentIsItemID = True
                End If
                FindItemHasForceQuestionNewPOS(vstrItemCode.Trim, 1, vintEnableCompanyId, vintCompanyId) 'validate if the item has a force question.
            End If

            If vboolItemHasForceQuestion = True Then
                mvstrLastRandomItemModDocID = vstrModDocID
                m_vlngLastItemIdSelectedPixelForcedChoice = m_vlngItemIdCounterPixel
            End If

        Catch ex As Exception
            MsgBox("Error #220032 " + Err.Description + ". Please contact your system manager.", MsgBoxStyle.OkOnly)
        End Try
    End Sub
#End Region

#Region "PIXELCOMBOS"

    ''' <summary>
    ''' Adds one item of a product combo, keyed by vstrProdCboID, as an order line. It follows the
    ''' forced-question steps but uses the combo price-method and fixed-price lookups and stores the
    ''' combo id instead of an answer id. It does not touch the question count or queue. Errors end
    ''' in message #220042.
    ''' </summary>
    Private Sub AddNewItemPixelCombo(ByVal aioItemCode As String, _
               ByVal vstrProdCboID As String)
        Dim vstrItemModifierCodeValue As String = ""
        Dim vintNextModQueEnabled As Integer = 0
        Dim vintModIsTakeOutPrice As Integer = 0
        Dim vstrModDocID As String = ""
        Dim vlngItemPriceMethod As Int64 = 0
        Try
            If cmbOrderType.Text.Trim = "" Then
                MsgBox("The order type can not be emtpy.", MsgBoxStyle.Critical)
                Exit Sub
            End If

            If cmbStores.Text.Trim = "" Then
                MsgBox("The branch can not be emtpy.", MsgBoxStyle.Critical)
                Exit Sub
            End If

            If txtPhoneClient.Text.Trim = "" Then
                MsgBox("Please select a valid customer prior to add items.", MsgBoxStyle.Critical)
                Exit Sub
            End If

            'pisana variables
            Dim vstrItemCode As String
            Dim vstrItemCodeDefined As String = ""
            Dim vstrItemDesc As String = ""
            Dim vdblItemQty As Double = 0
            vstrItemCode = ""
            Dim vintEnableCompanyId As Integer = 0
            Dim vintCompanyId As Integer = 0

            If m_vboolEnabledCompanyID = True Then
                vintCompanyId = vintSelectedCallCpnyID
                vintEnableCompanyId = 1
            End If


            If txtQtyPizza.Text = "" Then txtQtyPizza.Text = "1"

            'populate the optionals first
            vstrItemCode = aioItemCode
            If vstrItemCode = "" Then Exit Sub

            vdblItemQty = txtQtyPizza.Text.Trim 'el multiplicador para calcular el precio del combo.


            ' Only a negative box quantity is copied; any other value leaves
            ' vdbolQtySelectedPixelCombo as set before this call, and that held value goes to the
            ' add routine.
            If vdblItemQty < 0 Then
                vdbolQtySelectedPixelCombo = vdblItemQty
            End If

            Dim vstrActiveItemModifierOpt As String = vstrActiveModifierOpt
            m_vlngItemIdCounterPixel += 1
            vdblPriceModePixelSelected = 1

            'We need to gather the Item Price calculation method first vdblPriceModePixelSelected
            vlngItemPriceMethod = Modgrl.FindItemHasPixelComboPriceMethod(vstrItemCode.Trim, vstrProdCboID.Trim, vintEnableCompanyId, vintCompanyId)
            ' Same mapping as for forced questions: method 0 gives mode 11, 1 to 10 stay as they
            ' are, 11 gives 12, 12 gives 13, and any other value keeps mode 1.
            Select Case vlngItemPriceMethod
                Case 0
                    vdblPriceModePixelSelected = 11
                Case 1 To 10
                    vdblPriceModePixelSelected = vlngItemPriceMethod
                Case 11
                    vdblPriceModePixelSelected = 12
                Case 12
                    vdblPriceModePixelSelected = 13
            End Select

            If _vintEnabledStationDefaultPrice = 1 Then 'Search for the Item Price Method by StationNo. 
                'Nota: if the enabling setting is turn off or if the record is missing the default setup, then the price methood by Item is used in the phone order
                Dim vintPriceMethodByStationNo As Integer = 0
                If m_vboolEnabledCompanyID = True Then
                    vintPriceMethodByStationNo = Modgrl.FindItemPriceMethodByStationNo(_vintPOSStationDefaultInuse, 1, vintSelectedCallCpnyID)
                Else
                    vintPriceMethodByStationNo = Modgrl.FindItemPriceMethodByStationNo(_vintPOSStationDefaultInuse, 0, vintSelectedCallCpnyID)
                End If
                If vintPriceMethodByStationNo <> -1 And vintPriceMethodByStationNo <> 0 Then
                    vdblPriceModePixelSelected = vintPriceMethodByStationNo
                End If
            End If

            ' CLng throws on a combo id that is not a whole number, and the Catch then shows
            ' #220042 before any line is added.
            m_vlngComboItemIdSelectedPixel = CLng(vstrProdCboID.Trim)
            If vdblPriceModePixelSelected = 12 Or vdblPriceModePixelSelected = 11 Then
                vintItemIdSelectedForceAnswerPrice = 1
                vdblFixedPriceValuePixelSelected = Modgrl.FindItmHasPixelComboFixedPrice(vstrItemCode.Trim, vstrProdCboID.Trim, vintEnableCompanyId, vintCompanyId)
            Else
                vintItemIdSelectedForceAnswerPrice = 0
                vdblFixedPriceValuePixelSelected = 0
            End If

            vstrModDocID = Modgrl.fSearchRandom(6)

            'vdblQtySelected is the multipy item qty value 
            If EvviTixVariables.m_vboolPolicyEnabledForcedChoiceList = True Then
                AddPizzaItemsModifierPixelClassList(vstrItemCode.Trim, vdbolQtySelectedPixelCombo, vstrItemCodeDefined, vstrItemDesc, vstrActiveMenuOpt, vstrSelModifierCodeID.Trim, vintValueItemModifier, vstrItemModifierCodeValue.Trim, vintNextModQueEnabled, vstrActiveCatOpt.Trim, vintModIsTakeOutPrice, vstrModDocID, vdblPriceModePixelSelected)
            Else
                AddPizzaItemsModifierPixel(vstrItemCode.Trim, vdbolQtySelectedPixelCombo, vstrItemCodeDefined, vstrItemDesc, vstrActiveMenuOpt, vstrSelModifierCodeID.Trim, vintValueItemModifier, vstrItemModifierCodeValue.Trim, vintNextModQueEnabled, vstrActiveCatOpt.Trim, vintModIsTakeOutPrice, vstrModDocID, vdblPriceModePixelSelected)
            End If

            vboolModifiersItemDisplayed = False

            ' Only interface mode 2 looks up a question for the combo item; unlike the
            ' forced-question path, there is no ValidateIfItemHasForceQuestion call and no queue
            ' step.
            If EvviTixVariables.m_gvintPOSOnlineInterfaceInUse = 2 Then
                If EvviTixVariables.m_vboolPolicyEnabledForcedChoiceList = True Then
                    FindItemHasForceQuestionClassList(vstrItemCode.Trim, 1, vintEnableCompanyId, vintCompanyId) 'validate if the item has a force question.
                Else
                    FindItemHasForceQuestion(vstrItemCode.Trim, 1, vintEnableCompanyId, vintCompanyId) 'validate if the item has a force question.
                End If

            End If

            ' When a question was found, the line's doc id and counter value are kept for the
            ' answers that follow.
            If vboolItemHasForceQuestion = True Then
                mvstrLastRandomItemModDocID = vstrModDocID
                m_vlngLastItemIdSelectedPixelForcedChoice = m_vlngItemIdCounterPixel
            End If

        Catch ex As Exception
            MsgBox("Error #220042 " + Err.Description + ". Please contact your system manager.", MsgBoxStyle.OkOnly)
        End Try
    End Sub

#End Region

#Region "PIXELFEATURECODES"

    ''' <summary>
    ''' Adds the main item of a feature code as an order line, with the price method set to 1 rather
    ''' than looked up. The answer id is cleared, while the combo id is cleared only when a page
    ''' modifier is given. vstrShftOrdrPgeMod also keys the fixed-price lookup, and the add goes
    ''' through AddPizzaItemsModifierPixelFeatureCodeMain. Errors end in message #220092.
    ''' </summary>
    Private Sub AddNewItemPixelFeatureCode(ByVal aioItemCode As String, _
               ByVal vstrShftOrdrPgeMod As String)
        Dim vstrItemModifierCodeValue As String = ""
        Dim vintNextModQueEnabled As Integer = 0
        Dim vintModIsTakeOutPrice As Integer = 0
        Dim vstrModDocID As String = ""
        Dim vlngItemPriceMethod As Int64 = 0
        Try
            If cmbOrderType.Text.Trim = "" Then
                MsgBox("The order type can not be emtpy.", MsgBoxStyle.Critical)
                Exit Sub
            End If

            If cmbStores.Text.Trim = "" Then
                MsgBox("The branch can not be emtpy.", MsgBoxStyle.Critical)
                Exit Sub
            End If

            If txtPhoneClient.Text.Trim = "" Then
                MsgBox("Please select a valid customer prior to add items.", MsgBoxStyle.Critical)
                Exit Sub
            End If

            'pisana variables
            Dim vstrItemCode As String
            Dim vstrItemCodeDefined As String = ""
            Dim vstrItemDesc As String = ""
            Dim vdblItemQty As Double = 0
            vstrItemCode = ""
            Dim vintEnableCompanyId As Integer = 0
            Dim vintCompanyId As Integer = 0

            If m_vboolEnabledCompanyID = True Then
                vintCompanyId = vintSelectedCallCpnyID
                vintEnableCompanyId = 1
            End If


            If txtQtyPizza.Text = "" Then txtQtyPizza.Text = "1"

            'populate the optionals first
            vstrItemCode = aioItemCode
            If vstrItemCode = "" Then Exit Sub

            vdblItemQty = txtQtyPizza.Text.Trim 'el multiplicador para calcular el precio del combo.


            ' As with combos, only a negative box quantity is copied into
            ' vdbolQtySelectedPixelFeatureCode.
            If vdblItemQty < 0 Then
                vdbolQtySelectedPixelFeatureCode = vdblItemQty
            End If

            Dim vstrActiveItemModifierOpt As String = vstrActiveModifierOpt
            ' The new counter value is recorded as the last forced-choice item before the add;
            ' unlike the other paths, this happens whether or not a question follows.
            m_vlngItemIdCounterPixel += 1

            'set m_vlngLastItemFromModifier
            m_vlngLastItemIdSelectedPixelForcedChoice = m_vlngItemIdCounterPixel

            'We need to gather the Item Price calculation method first vdblPriceModePixelSelected
            vdblPriceModePixelSelected = 1
            vlngItemPriceMethod = 1
            Select Case vlngItemPriceMethod
                Case 0
                    vdblPriceModePixelSelected = 11
                Case 1 To 10
                    vdblPriceModePixelSelected = vlngItemPriceMethod
                Case 11
                    vdblPriceModePixelSelected = 12
                Case 12
                    vdblPriceModePixelSelected = 13
            End Select

            If _vintEnabledStationDefaultPrice = 1 Then 'Search for the Item Price Method by StationNo. 
                'Nota: if the enabling setting is turn off or if the record is missing the default setup, then the price methood by Item is used in the phone order
                Dim vintPriceMethodByStationNo As Integer = 0
                If m_vboolEnabledCompanyID = True Then
                    vintPriceMethodByStationNo = Modgrl.FindItemPriceMethodByStationNo(_vintPOSStationDefaultInuse, 1, vintSelectedCallCpnyID)
                Else
                    vintPriceMethodByStationNo = Modgrl.FindItemPriceMethodByStationNo(_vintPOSStationDefaultInuse, 0, vintSelectedCallCpnyID)
                End If
                If vintPriceMethodByStationNo <> -1 And vintPriceMethodByStationNo <> 0 Then
                    vdblPriceModePixelSelected = vintPriceMethodByStationNo
                End If
            End If

            ' An empty page modifier leaves any earlier combo id in place, while the answer id is
            ' cleared on every call.
            If vstrShftOrdrPgeMod.Trim.Trim <> "" Then
                m_vlngComboItemIdSelectedPixel = 0
            End If
            m_vlngAnswerIDSelectedPixel = 0

            If vdblPriceModePixelSelected = 12 Or vdblPriceModePixelSelected = 11 Then
                vintItemIdSelectedForceAnswerPrice = 1
                ' The combo fixed-price lookup is reused here, keyed by the page modifier text in
                ' place of a combo id.
                vdblFixedPriceValuePixelSelected = Modgrl.FindItmHasPixelComboFixedPrice(vstrItemCode.Trim, vstrShftOrdrPgeMod.Trim, vintEnableCompanyId, vintCompanyId)
            Else
                vintItemIdSelectedForceAnswerPrice = 0
                vdblFixedPriceValuePixelSelected = 0
            End If

            vstrModDocID = Modgrl.fSearchRandom(6)
            'vdblQtySelected is the multipy item qty value 
            AddPizzaItemsModifierPixelFeatureCodeMain(vstrItemCode.Trim, vdbolQtySelectedPixelFeatureCode, vstrItemCodeDefined, vstrItemDesc, vstrActiveMenuOpt, vstrSelModifierCodeID.Trim, vintValueItemModifier, vstrItemModifierCodeValue.Trim, vintNextModQueEnabled, vstrActiveCatOpt.Trim, vintModIsTakeOutPrice, vstrModDocID, vdblPriceModePixelSelected)

            vboolModifiersItemDisplayed = False

            If EvviTixVariables.m_gvintPOSOnlineInterfaceInUse = 2 Then
                If EvviTixVariables.m_vboolPolicyEnabledForcedChoiceList = True Then
                    ' When the main add has set the done flag, the question lookup is skipped for
                    ' this one call and the flag is put back to False; the non-list branch always
                    ' looks up.
                    If EvviTixVariables.m_gvboolAddPizzaItemsModifierPixelFeature_CodeMainDone = False Then
                        FindItemHasForceQuestionClassList(vstrItemCode.Trim, 1, vintEnableCompanyId, vintCompanyId)
                    Else
                        EvviTixVariables.m_gvboolAddPizzaItemsModifierPixelFeature_CodeMainDone = False
                    End If
                Else
                    FindItemHasForceQuestion(vstrItemCode.Trim, 1, vintEnableCompanyId, vintCompanyId) 'validate if the item has a force question.
                End If

            End If

            ' Only the doc id is kept here, since the item id was already saved before the add.
            If vboolItemHasForceQuestion = True Then
                mvstrLastRandomItemModDocID = vstrModDocID
            End If

        Catch ex As Exception
            MsgBox("Error #220092 " + Err.Description + ". Please contact your system manager.", MsgBoxStyle.OkOnly)
        End Try
    End Sub

#End Region

End Class
