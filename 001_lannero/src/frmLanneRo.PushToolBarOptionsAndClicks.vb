' Handles touch navigation through menus on the order form. PushToolBarOptions and
' PushToolBarOptionsCombo take a menu group and an option key, look up the option type for the
' current company, switch between the offers toolbar and the modifiers toolbar, and call the
' matching product display routine. The toolbar click handlers read an integer from the clicked
' button's Tag and pass it to offer, modifier or allowed-option routines. The two push methods and
' the modifier click each append their step to four parallel go-back arrays that share one index.
' They then rebuild the breadcrumb label from those arrays and clear the go-forward arrays, so a
' new selection discards any forward path.
Imports System
Imports System.ComponentModel
Imports System.Windows.Forms
Imports System.Data.SqlClient
Imports System.Math
Imports System.Web
Imports System.Net.Mail
Imports MySql.Data.MySqlClient
Imports System.Xml
Imports System.Drawing.Printing

Partial Public Class frmLanneRo
    Inherits System.Windows.Forms.Form

    'Dim declarations for history
    'Dim declarations for history

    Public Sub PushToolBarOptions(ByVal ptboOption As String, ByVal ptboMenu As String)
        'Added 20151204
        Dim li_i As Integer
        Dim vstrKeyMenuOption As String

        Dim vintProductTypeOpt As Integer
        Dim vintCompnayIDOpt As Integer

        vstrKeyMenuOption = ""

        ' Product type and company ID default to 0. They become 1 and the selected call company
        ' only when company IDs are enabled. Both values are passed to the option-type lookup and
        ' to the display call.
        vintProductTypeOpt = 0
        vintCompnayIDOpt = 0
        If m_vboolEnabledCompanyID Then
            vintCompnayIDOpt = vintSelectedCallCpnyID
            vintProductTypeOpt = 1
        End If
        'Added 20151204

        'Begin Menu Option Selected - Gets products for this menu Id
        Try
            'Added 20161205
            vMenuGrp = ptboMenu
            ' Any exception in this method is swallowed by the outer Try with no message. The
            ' trimmed key goes into both vstrKeyOpt and vstrCodeIdMod, and the latter is later
            ' written into the modifier-group column of the go-back history.
            vstrGeneralMenuSelected = ptboMenu
            vstrKeyOpt = ptboOption.Trim()
            vstrCodeIdMod = ptboOption.Trim()
            'Added 20161205
            vstrActiveMenuOpt = vstrKeyOpt.Trim()
            'Added 20190102
            vboolRestaurantToppingOption = FindMenuOptionsType(vstrKeyOpt.Trim(), vintProductTypeOpt, vintCompnayIDOpt) 'Added 20160329
            'Added 20190102

            If vboolOfferMenuOptionSelected = True Then
                ' vboolOfferMenuOptionSelected is read only after FindMenuOptionsType has run.
                ' When it is set, the offers toolbar replaces the modifiers toolbar, and after
                ' this step exactly one of the two is visible.
                ctToolBarOfertas.Visible = True
                ctToolBarModifiers.Visible = False ' added on 02-11-2026
            Else
                ctToolBarOfertas.Visible = False
                ctToolBarModifiers.Visible = True
            End If
            ' The key is compared after Trim, and for EXIT also after upper-casing, so " exit "
            ' goes to the exit handler. An empty key skips both branches but is still recorded in
            ' the history below, where the breadcrumb loop skips blank keys.
            If vstrKeyOpt.Trim() <> "" And vstrKeyOpt.Trim().ToUpper() <> "EXIT" Then 'Option Selected 
                'Added 20161205
                If vboolOfferMenuOptionSelected = True Then
                    ' Offer options show their categories here and load no products, because the
                    ' product display below runs only for non-offer options.
                    DisplayMenuCategories(vstrKeyOpt.Trim())
                End If
                'Added 20161205
                vstrKeyMenuOption = vstroptLastSizeSelected

                ' The last selected size is passed to the display routine as the menu option key.
                If vboolOfferMenuOptionSelected = False Then
                    ' Interface 0 uses DisplayProductMenuOptions and interface 3 uses
                    ' DisplayProductMenuOptionsNewPOS. The values 1, 2 and 4 and any other value
                    ' all go to DisplayProductMenuOptionsMics.
                    If EvviTixVariables.m_gvintPOSOnlineInterfaceInUse = 0 Then
                        DisplayProductMenuOptions(vMenuGrp.Trim(), vstrKeyOpt.Trim(), vstrKeyMenuOption, vintProductTypeOpt, vintCompnayIDOpt) 'Added 20160223

                    ElseIf EvviTixVariables.m_gvintPOSOnlineInterfaceInUse = 1 Then 'Revel
                        DisplayProductMenuOptionsMics(vMenuGrp.Trim(), vstrKeyOpt.Trim(), vstrKeyMenuOption, vintProductTypeOpt, vintCompnayIDOpt) 'Added 20170118

                    ElseIf EvviTixVariables.m_gvintPOSOnlineInterfaceInUse = 2 Then 'Agilysys
                        DisplayProductMenuOptionsMics(vMenuGrp.Trim(), vstrKeyOpt.Trim(), vstrKeyMenuOption, vintProductTypeOpt, vintCompnayIDOpt) 'Added 20170118

                    ElseIf EvviTixVariables.m_gvintPOSOnlineInterfaceInUse = 3 Then 'New POS
                        DisplayProductMenuOptionsNewPOS(vMenuGrp.Trim(), vstrKeyOpt.Trim(), vstrKeyMenuOption, vintProductTypeOpt, vintCompnayIDOpt) 'Added 20170118

                    ElseIf EvviTixVariables.m_gvintPOSOnlineInterfaceInUse = 4 Then 'Toast
                        DisplayProductMenuOptionsMics(vMenuGrp.Trim(), vstrKeyOpt.Trim(), vstrKeyMenuOption, vintProductTypeOpt, vintCompnayIDOpt) 'Added 20190103

                    Else
                        DisplayProductMenuOptionsMics(vMenuGrp.Trim(), vstrKeyOpt.Trim(), vstrKeyMenuOption, vintProductTypeOpt, vintCompnayIDOpt) 'Added 20180220
                    End If

                End If
            ElseIf vstrKeyOpt.Trim().ToUpper() = "EXIT" Then
                ' The exit handler is called directly, with Nothing for sender and arguments. The
                ' history push below still runs afterwards for the EXIT key.
                tstBtnExit_Click(Nothing, Nothing)
            End If

            'Begin Added 20191002
            Try
                ' The count is one past the current upper bound, because the arrays keep one empty
                ' slot at the top and the new entry fills the old top slot. With UBound 2 the
                ' count is 3, the arrays grow to UBound 3, and index 2 receives the entry.
                vlngMenuKeyOptCountGoBack = UBound(vstrLastKeyOptSelectedGoBack) + 1
            Catch exc As Exception
                ' Error 9 restarts the count at 1, so the entry lands in slot 0. Any other error
                ' advances the previous count by one.
                If Err.Number = 9 Then
                    vlngMenuKeyOptCountGoBack = 1
                Else
                    vlngMenuKeyOptCountGoBack = vlngMenuKeyOptCountGoBack + 1
                End If
            End Try

            ' All four go-back arrays are resized together with Preserve so they keep the same
            ' bound. One index then addresses the group, key, type and modifier group of the same
            ' step.
            ReDim Preserve vstrLastKeyOptSelectedGoBack(vlngMenuKeyOptCountGoBack)
            ReDim Preserve vstrLastMenuGrpIDSelectedGoBack(vlngMenuKeyOptCountGoBack)
            ReDim Preserve vstrLastKeyOptTypeSelectedGoBack(vlngMenuKeyOptCountGoBack)
            ReDim Preserve vstrLastModGroupIDSelectedGoBack(vlngMenuKeyOptCountGoBack)

            vstrLastMenuGrpIDSelectedGoBack(vlngMenuKeyOptCountGoBack - 1L) = vMenuGrp
            vstrLastKeyOptSelectedGoBack(vlngMenuKeyOptCountGoBack - 1L) = vstrKeyOpt
            ' Type 1 marks a menu-option step. Modifier clicks write 2, and the modifier handler
            ' checks for that value when deciding whether to replace the previous step.
            vstrLastKeyOptTypeSelectedGoBack(vlngMenuKeyOptCountGoBack - 1L) = 1 'Initial Dimension 1 = Menu Options
            vstrLastModGroupIDSelectedGoBack(vlngMenuKeyOptCountGoBack - 1L) = vstrCodeIdMod

            ' The breadcrumb is rebuilt from slot 0 up to UBound-1, skipping the empty top slot
            ' and any blank keys. Keys "Pizza" then "Toppings" give "»Pizza»Toppings".
            lblHInfo14MenuSelections.Text = ""
            For li_i = 0 To (UBound(vstrLastKeyOptSelectedGoBack) - 1)
                If Not String.IsNullOrEmpty(vstrLastKeyOptSelectedGoBack(li_i).ToString()) And _
                    vstrLastKeyOptSelectedGoBack(li_i).Trim() <> "" Then
                    lblHInfo14MenuSelections.Text = lblHInfo14MenuSelections.Text.Trim() & "" & "»" & vstrLastKeyOptSelectedGoBack(li_i)
                End If
            Next

            ' Every new selection starts a fresh forward path. The flag is set, and ReDim without
            ' Preserve empties the four go-forward arrays to two blank slots each.
            vboolMenuKeyOptCountGoForwardStart = True
            ReDim vstrLastKeyOptSelectedGoForward(1)
            ReDim vstrLastMenuGrpIDSelectedGoForward(1)
            ReDim vstrLastKeyOptTypeSelectedGoForward(1)
            ReDim vstrLastModGroupIDSelectedGoForward(1)
            'End Added 20191002
        Catch exc As Exception
        End Try
        'End Menu Option Selected - Gets products for this menu Id

    End Sub

    ''' <summary>
    ''' Follows the same flow as PushToolBarOptions for combo options, with three differences. The
    ''' key is stored untrimmed, products always load through the combo display routine whatever the
    ''' interface setting, and failures are reported in a message.
    ''' </summary>
    Public Sub PushToolBarOptionsCombo(ByVal ptboOption As String, ByVal ptboMenu As String)
        ' Records the last step reached. The value is appended to the error message, so a message
        ' ending in 15 means the failure came while resizing the go-back arrays.
        Dim vintErrorHandler As Integer = 0 'Added 20151111
        Dim li_i As Integer 'Added 20170502
        Dim vstrKeyMenuOption As String '  2.4.7.1
        Dim vintProductTypeOpt As Integer
        Dim vintCompnayIDOpt As Integer
        'Added 20180320
        vstrKeyMenuOption = ""

        vintProductTypeOpt = 0
        vintCompnayIDOpt = 0
        ' Uses the same company and product-type defaults as PushToolBarOptions.
        If m_vboolEnabledCompanyID Then
            vintCompnayIDOpt = vintSelectedCallCpnyID
            vintProductTypeOpt = 1
        End If
        'Added 20180320

        'Begin Menu Option Selected - Gets products for this menu Id
        Try
            vintErrorHandler = 1 'Added 20151111
            vMenuGrp = ptboMenu
            vstrGeneralMenuSelected = ptboMenu
            vintErrorHandler = 0 'Added 20151111
            ' The key is stored as given, with Trim applied only where it is compared or passed
            ' on. History and the breadcrumb therefore hold the untrimmed text.
            vstrKeyOpt = ptboOption
            vstrCodeIdMod = ptboOption
            vintErrorHandler = 3 'Added 20151111
            vstrActiveMenuOpt = vstrKeyOpt
            vintErrorHandler = 4 'Added 20151111
            vboolRestaurantToppingOption = FindMenuOptionsType(vstrKeyOpt, vintProductTypeOpt, vintCompnayIDOpt) 'Added 20160510
            'Added 20170217
            vintErrorHandler = 5 'Added 20151111
            If vboolOfferMenuOptionSelected = True Then
                ctToolBarOfertas.Visible = True
                ctToolBarModifiers.Visible = False 'Added 20170312
            Else
                ctToolBarOfertas.Visible = False
                ctToolBarModifiers.Visible = True
            End If
            'Added 20170217
            vintErrorHandler = 6 'Added 20151111
            ' As in PushToolBarOptions, offer options show categories and only non-offer options
            ' load products.
            If vstrKeyOpt <> "" And vstrKeyOpt.Trim().ToUpper() <> "EXIT" Then 'Option Selected 
                vintErrorHandler = 7 'Added 20151111
                'Added 20161204
                If vboolOfferMenuOptionSelected = True Then
                    DisplayMenuCategories(vstrKeyOpt.Trim())
                End If
                'Added 20161204

                vintErrorHandler = 8 'Added 20151111
                vstrKeyMenuOption = vstroptLastSizeSelected
                vintErrorHandler = 9 'Added 20151111
                'Added 20170503
                If vboolOfferMenuOptionSelected = False Then
                    ' The interface setting is not consulted here; every non-offer combo option
                    ' uses DisplayProductMenuOptionsComboMics.
                    DisplayProductMenuOptionsComboMics(vMenuGrp.Trim(), vstrKeyOpt.Trim(), vstrKeyMenuOption, vintProductTypeOpt, vintCompnayIDOpt)
                End If
                'Added 20170503
                vintErrorHandler = 10 'Added 20151111
            Else
                vintErrorHandler = 11 'Added 20151111
                ' An empty key also reaches this Else branch and does nothing here, but it is
                ' still pushed to history below.
                If vstrKeyOpt.Trim().ToUpper() = "EXIT" Then
                    tstBtnExit_Click(Nothing, Nothing)

                End If
            End If

            'Begin Added 20191002
            vintErrorHandler = 12 'Added 20151111
            Try
                vintErrorHandler = 13 'Added 20151111
                ' The slot count and the error-9 handling match PushToolBarOptions.
                vlngMenuKeyOptCountGoBack = UBound(vstrLastKeyOptSelectedGoBack) + 1
            Catch exc As Exception
                vintErrorHandler = 14 'Added 20151111
                If Err.Number = 9 Then
                    vlngMenuKeyOptCountGoBack = 1
                Else
                    vlngMenuKeyOptCountGoBack = vlngMenuKeyOptCountGoBack + 1
                End If
            End Try

            vintErrorHandler = 15 'Added 20151111
            ReDim Preserve vstrLastKeyOptSelectedGoBack(vlngMenuKeyOptCountGoBack)
            ReDim Preserve vstrLastMenuGrpIDSelectedGoBack(vlngMenuKeyOptCountGoBack)
            ReDim Preserve vstrLastKeyOptTypeSelectedGoBack(vlngMenuKeyOptCountGoBack)
            ReDim Preserve vstrLastModGroupIDSelectedGoBack(vlngMenuKeyOptCountGoBack)

            vintErrorHandler = 16 'Added 20151111
            vstrLastMenuGrpIDSelectedGoBack(vlngMenuKeyOptCountGoBack - 1L) = vMenuGrp
            vstrLastKeyOptSelectedGoBack(vlngMenuKeyOptCountGoBack - 1L) = vstrKeyOpt
            vintErrorHandler = 17 'Added 20151111
            vstrLastKeyOptTypeSelectedGoBack(vlngMenuKeyOptCountGoBack - 1L) = 1 'Initial Dimension 1 = Menu Options
            vstrLastModGroupIDSelectedGoBack(vlngMenuKeyOptCountGoBack - 1L) = vstrCodeIdMod

            vintErrorHandler = 18 'Added 20151111
            lblHInfo14MenuSelections.Text = ""
            vintErrorHandler = 19 'Added 20151111
            ' This loop has its own Try. A failure while building the breadcrumb leaves a partial
            ' label, and the forward-history reset below still runs.
            Try
                For li_i = 0 To (UBound(vstrLastKeyOptSelectedGoBack) - 1)
                    vintErrorHandler = 20 'Added 20151111
                    If Not String.IsNullOrEmpty(vstrLastKeyOptSelectedGoBack(li_i).ToString()) And _
                        vstrLastKeyOptSelectedGoBack(li_i).Trim() <> "" Then
                        vintErrorHandler = 21 'Added 20151111
                        lblHInfo14MenuSelections.Text = lblHInfo14MenuSelections.Text.Trim() & "" & "»" & vstrLastKeyOptSelectedGoBack(li_i)
                    End If
                Next
            Catch exc As Exception
            End Try

            vintErrorHandler = 22 'Added 20151111
            vboolMenuKeyOptCountGoForwardStart = True
            ReDim vstrLastKeyOptSelectedGoForward(1)
            ReDim vstrLastMenuGrpIDSelectedGoForward(1)
            ReDim vstrLastKeyOptTypeSelectedGoForward(1)
            ReDim vstrLastModGroupIDSelectedGoForward(1)
            'End Added 20191002
            vintErrorHandler = 23 'Added 20151111
        Catch exc As Exception
            ' The progress number at the end of the message identifies the step that failed.
            MsgBox("Error 4493809, " & Err.Description & ". Please contact your system manager. " & vintErrorHandler)
        End Try
        'End Menu Option Selected - Gets products for this menu Id

    End Sub

    ''' <summary>
    ''' Takes the clicked offers button's Tag as a category ID. If the Tag cannot be converted, the
    ''' ID stays 0 and the lookup still runs.
    ''' </summary>
    Private Sub ToolStripButtonBarOfertas_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) 'Added 20170504
        Dim vintErrorNumber As Integer = 0
        Dim vintShowOfferCategoryIdSelected As Integer
        Try
            Dim vbutShowOfferCategoryIdSelected As ToolStripButton = DirectCast(sender, System.Windows.Forms.ToolStripButton)

            vintShowOfferCategoryIdSelected = 0
            Try
                vintShowOfferCategoryIdSelected = vbutShowOfferCategoryIdSelected.Tag
            Catch
            End Try

            ' vstrCategorySalesIdOptions is checked after this lookup. The value "2" shows the
            ' offer details, and any other value adds a new offer item.
            vstrMenuCategoryNameID = FindCategoryMenuIdOptions(vintShowOfferCategoryIdSelected)

            If vstrCategorySalesIdOptions.Trim() = "2" Then
                ShowOfferDetails(vstrMenuCategoryNameID)
            Else
                AddNewItemOffer(vstrMenuCategoryNameID)
            End If

        Catch exc As Exception
            ' vintErrorNumber is never changed in this handler, so the message always ends in 0.
            MsgBox("Error #353544 " & Err.Description & ". Please contact your system manager. " & vintErrorNumber)
        End Try
    End Sub

    ''' <summary>
    ''' Opens a modifier page from the clicked button. It finds the active menu group, displays the
    ''' modifier group's products, and pushes a type-2 step onto the go-back history.
    ''' </summary>
    Private Sub ToolStripButtonBarModifiers_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) 'Modifications 20141020
        Dim vintErrorNumber As Integer = 0
        Dim li_i As Integer
        Dim vintProductPageByMOdifiersSelected As Integer
        Dim vintFindMenuOptionID As Integer
        Dim vintProductTypeOpt As Integer
        Dim vintCompnayIDOpt As Integer

        Try
            Dim vbutProductPageByMOdifiersSelected As ToolStripButton = DirectCast(sender, System.Windows.Forms.ToolStripButton)

            vintProductPageByMOdifiersSelected = 0
            Try
                ' The Tag is taken as the modifier page number; an unreadable Tag leaves 0.
                vintProductPageByMOdifiersSelected = vbutProductPageByMOdifiersSelected.Tag
            Catch
            End Try

            li_i = 0
            vintFindMenuOptionID = 0

            vintProductTypeOpt = 0
            vintCompnayIDOpt = 0
            If m_vboolEnabledCompanyID Then
                vintCompnayIDOpt = vintSelectedCallCpnyID
                vintProductTypeOpt = 1
            End If
            ' The discount-touched flag is cleared on every modifier click, before the menu group
            ' is resolved.
            EvviTixVariables.m_gboolItemTouchedForDiscount = False
            'Begin Menu Option Selected - Gets products for this menu Id
            vintFindMenuOptionID = -1
            ' The first checked of the four menu-type options supplies vMenuGrp from its Tag. If
            ' none is checked, vMenuGrp keeps its previous value and the ID of -1 is turned into
            ' 0.
            For li_i = 1 To 4
                Select Case li_i
                    Case 1
                        If OptMenuTypes1.Checked = True Then
                            vintFindMenuOptionID = li_i
                            vMenuGrp = OptMenuTypes1.Tag
                            Exit For
                        End If
                    Case 2
                        If OptMenuTypes2.Checked = True Then
                            vintFindMenuOptionID = li_i
                            vMenuGrp = OptMenuTypes2.Tag
                            Exit For
                        End If
                    Case 3
                        If OptMenuTypes3.Checked = True Then ' Added 20181019
                            vintFindMenuOptionID = li_i
                            vMenuGrp = OptMenuTypes3.Tag
                            Exit For
                        End If
                    Case 4
                        If OptMenuTypes4.Checked = True Then ' Added 20181019
                            vintFindMenuOptionID = li_i
                            vMenuGrp = OptMenuTypes4.Tag
                            Exit For
                        End If
                End Select
            Next

            vboolNovalidateMinimumOrMaximum = False

            If vintFindMenuOptionID = -1 Then
                vintFindMenuOptionID = 0
            End If

            ' The page number and "modifier.xml" give the displayed modifier key. The group ID is
            ' read from m_vstrOptionModifierGroupIdSelected after this call.
            vstrKeyMod = GetMenuModifierItemDisplayed(vintProductPageByMOdifiersSelected, "modifier.xml") '20150916
            'Begin 20200924 Found Issue
            vstrCodeIdMod = m_vstrOptionModifierGroupIdSelected
            'End 20200924 Found Issue

            vstrActiveModifierOpt = vstrKeyMod.Trim()
            'Added 20190102
            vboolRestaurantToppingOption = True ' Added 20190102
            'Added 20190102

            vboolModMenuKeyOptCountGoForwardStart = True
            ' An empty key displays nothing, but the step is still pushed to history.
            If vstrKeyMod <> "" Then 'Option Selected 
                'Added 20160721
                EvviTixVariables.m_gvintTotalProductPagesByModifiers = SearchModifierPages(vstrCodeIdMod.Trim(), m_vboolEnabledCompanyID, vintSelectedCallCpnyID)
                ' Page filtering is turned on only when the group spans more than one page. For
                ' example, 3 pages enable it, while 1 or 0 pages disable it.
                If EvviTixVariables.m_gvintTotalProductPagesByModifiers > 1 Then
                    EvviTixVariables.m_gvboolEnabledUsePagesByModifiersToFilterProducts = True
                Else
                    EvviTixVariables.m_gvboolEnabledUsePagesByModifiersToFilterProducts = False 'Added 20160814
                End If
                'Added 20160721
                EvviTixVariables.m_gvintNextProductPagesByCategory = 1 'Added 20160208
                EvviTixVariables.m_gvstrCurrentModifiers_filterNextBack = vstrCodeIdMod.Trim() 'Added 20160319
                ' Paging restarts at page 1 with this group as the filter, and processing mode 4
                ' is set before the group's products are displayed.
                EvviTixVariables.m_gvintProccessingMenuOptionOrForcedChoiceOrCombo = 4 'Added 20170210
                DisplayProductGroupModifiers(vstrCodeIdMod.Trim(), vintProductTypeOpt, vintCompnayIDOpt)
                vstrGroupModifierIdItemSelected = m_vstrOptionModifierGroupIdSelected 'Added 20200828

            End If

            'Begin Added 20191002
            Try
                ' After the usual count, if the step at count-2 (the last one recorded) is a
                ' modifier, the count drops by one. The resize then keeps the same size and the
                ' new modifier overwrites that slot. With UBound 3 and slot 2 of type "2", the
                ' count goes from 4 to 3 and slot 2 is replaced. With a single slot the index is
                ' -1, so control reaches the Catch.
                vlngMenuKeyOptCountGoBack = UBound(vstrLastKeyOptSelectedGoBack) + 1
                ' A modifier step is added after a menu option, and takes the place of a modifier
                ' step.
                If vstrLastKeyOptTypeSelectedGoBack(vlngMenuKeyOptCountGoBack - 2) = "2" Then vlngMenuKeyOptCountGoBack = vlngMenuKeyOptCountGoBack - 1
            Catch exc As Exception
                If Err.Number = 9 Then
                    vlngMenuKeyOptCountGoBack = 1
                Else
                    vlngMenuKeyOptCountGoBack = vlngMenuKeyOptCountGoBack + 1
                End If
            End Try

            ReDim Preserve vstrLastKeyOptSelectedGoBack(vlngMenuKeyOptCountGoBack)
            ReDim Preserve vstrLastMenuGrpIDSelectedGoBack(vlngMenuKeyOptCountGoBack)
            ReDim Preserve vstrLastKeyOptTypeSelectedGoBack(vlngMenuKeyOptCountGoBack)
            ReDim Preserve vstrLastModGroupIDSelectedGoBack(vlngMenuKeyOptCountGoBack)

            vstrLastMenuGrpIDSelectedGoBack(vlngMenuKeyOptCountGoBack - 1L) = vMenuGrp
            vstrLastKeyOptSelectedGoBack(vlngMenuKeyOptCountGoBack - 1L) = vstrKeyMod
            ' This marks the step as a modifier, which a following modifier click detects and
            ' replaces.
            vstrLastKeyOptTypeSelectedGoBack(vlngMenuKeyOptCountGoBack - 1L) = 2 '2 = Modifiers
            vstrLastModGroupIDSelectedGoBack(vlngMenuKeyOptCountGoBack - 1L) = vstrCodeIdMod


            lblHInfo14MenuSelections.Text = ""

            Try
                ' Rebuilds the same breadcrumb as the push methods, from slot 0 to UBound-1,
                ' skipping blank keys.
                For li_i = 0 To (UBound(vstrLastKeyOptSelectedGoBack) - 1)
                    If Not String.IsNullOrEmpty(vstrLastKeyOptSelectedGoBack(li_i).ToString()) And _
                        vstrLastKeyOptSelectedGoBack(li_i).Trim() <> "" Then
                        lblHInfo14MenuSelections.Text = lblHInfo14MenuSelections.Text.Trim() & "" & "»" & vstrLastKeyOptSelectedGoBack(li_i)
                    End If
                Next
            Catch exc As Exception
            End Try

            ' A modifier click also clears the forward history.
            vboolMenuKeyOptCountGoForwardStart = True
            ReDim vstrLastKeyOptSelectedGoForward(1)
            ReDim vstrLastMenuGrpIDSelectedGoForward(1)
            ReDim vstrLastKeyOptTypeSelectedGoForward(1)
            ReDim vstrLastModGroupIDSelectedGoForward(1)
            'End Added 20191002

        Catch exc As Exception
            MsgBox("Error #567689 " & Err.Description & ". Please contact your system manager. " & vintErrorNumber)
        End Try
    End Sub

    ''' <summary>
    ''' Sets all four topping flags to True before the Tag is read. They stay set even when the Tag
    ''' cannot be read and the click ends early.
    ''' </summary>
    Private Sub ToolStripButtonToolBarGral4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) 'Modifications 20141020
        'Added 20150107
        Dim vintErrorHandler As Integer = 0
        Dim vintAllowedOptionIdSelected As Integer
        Try
            vintErrorHandler = 1 'Added 20150121
            Dim vbutToolBarGral4Selected As ToolStripButton = DirectCast(sender, System.Windows.Forms.ToolStripButton)
            vboolRestaurantToppingOption = True
            vboolRestaurantToppingOptionPriceEnabled = True
            vboolRestaurantToppingOptionDisableReq = True
            vboolRestaurantToppingOptionCondiment = True

            vintAllowedOptionIdSelected = 0
            'Added 20182003
            vintErrorHandler = 2 'Added 20150121
            Try
                vintAllowedOptionIdSelected = vbutToolBarGral4Selected.Tag
            Catch ex As Exception
                Return
            End Try

            vintErrorHandler = 3 'Added 20150121
            ' ClickAllowedModifiers receives the ID read from the Tag; an unreadable Tag returns
            ' before this call.
            ClickAllowedModifiers(vintAllowedOptionIdSelected)
            'End Added 20182003
        Catch exc As Exception
            MsgBox("Error #45452009 " & Err.Description & ". Please contact your system manager. " & vintErrorHandler)
        End Try
        'End Added 20150107
    End Sub

    ''' <summary>
    ''' Passes the button's Tag as an ID to AllowedMenuOptionAditionalButtons and changes no topping
    ''' flags. Its error message carries no step number.
    ''' </summary>
    Private Sub ToolStripButonToolBarGral6AllowedCond_Click(sender As Object, e As EventArgs)
        Try
            Dim vbutToolBarGral6Selected As ToolStripButton = DirectCast(sender, System.Windows.Forms.ToolStripButton)

            Dim vintAllowedCondSelected As Integer
            vintAllowedCondSelected = 0
            Try
                vintAllowedCondSelected = vbutToolBarGral6Selected.Tag
            Catch ex As Exception
                ' An unreadable Tag ends the click silently. Any later error is reported by the
                ' outer Try.
                Return
            End Try

            AllowedMenuOptionAditionalButtons(vintAllowedCondSelected)

        Catch exc As Exception
            MsgBox("Error " & Err.Description & ". Please contact your system manager.")
        End Try
    End Sub

    ''' <summary>
    ''' Works like the Gral4 handler but leaves the topping flags untouched and calls
    ''' ClickAllowedMenuModifiers instead.
    ''' </summary>
    Private Sub ToolStripButtonToolBarGral5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) 'Modifications 20141020
        'Added 20150107
        Dim vintErrorHandler As Integer = 0
        Dim vintAllowedDisabledSelected As Integer
        Try
            vintErrorHandler = 1 'Added 20150121
            Dim vbutToolBarGral5Selected As ToolStripButton = DirectCast(sender, System.Windows.Forms.ToolStripButton)

            vintAllowedDisabledSelected = 0
            vintErrorHandler = 2 'Added 20150121
            Try
                vintAllowedDisabledSelected = vbutToolBarGral5Selected.Tag
            Catch ex As Exception
                Return
            End Try
            vintErrorHandler = 3 'Added 20150121
            ' The progress number in the error message is 3 when the failure comes from this call.
            ClickAllowedMenuModifiers(vintAllowedDisabledSelected)
            'End Added 20182003
        Catch exc As Exception
            MsgBox("Error #590950 " & Err.Description & ". Please contact your system manager. " & vintErrorHandler)
        End Try
        'End Added 20150107
    End Sub
End Class
