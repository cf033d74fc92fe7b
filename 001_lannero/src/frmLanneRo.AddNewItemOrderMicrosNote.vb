' Adds a menu item to the current order and then steers the screen toward any modifiers the item
' needs. It checks that the order type, store and customer are set, then finds the checked
' category button and hands the item to AddPizzaItemsNoteMicros. After that, a forced-question
' lookup may open a modifier screen, which is recorded in the back/forward history arrays.
' Finally, it scans the shared required-modifier arrays and pushes the next pending modifier group
' onto the modifier toolbar.
Partial Public Class frmLanneRo
    Inherits Form

    Friend WithEvents ctToolBarGral3MenuCategory As ToolStrip

    ''' <summary>
    ''' Parallel back-history arrays: the same index holds a group or item code and a screen type,
    ''' where "2" marks the modifier screen. This method fills them from index 1.
    ''' </summary>
    Dim vstrLastModMenuGrpIDSelectedGoBack() As String
    Dim vstrLastModMenuIDTypeSelectedGoBack() As String
    ''' <summary>
    ''' Forward-history counterparts; they are cut back to indexes 0 and 1 whenever a new modifier
    ''' screen is pushed onto the back history.
    ''' </summary>
    Dim vstrLastModMenuGrpIDSelectedGoForward() As String
    Dim vstrLastModMenuIDTypeSelectedGoForward() As String

    Private Sub AddNewItemOrderMicrosNote(aioItemCode As String,
                                 aioItemName As String)

        Dim dblQty As Integer
        Dim vstrKeyOptParentSelected As String = ""
        Dim vstrItemName As String = ""

        Dim intCpnyId As Integer

        Dim vstrKeyOptParentSelected1 As String = ""
        Dim intQueue1 As Integer

        Dim vstrMenuItemOptSelected As String = ""
        Dim vstrMenuItemNameOptSelected As String = ""

        Dim lngItemIdParent As Integer
        Dim vstrRndDoc As String = ""

        ' This parent key is used only for the modifier-group lookup below. It is replaced by
        ' vstrActiveModifierOpt before the item is added.
        vstrKeyOptParentSelected = ModuloVariables.m_vstrParentKeyOptSelectedToApplyCustomNote.Trim
        ' intQueue1 is a progress marker. It is appended to each error message so the failing
        ' stage can be told apart.
        intQueue1 = 1


        If cmbOrderType.Text.Trim = "" Then
            MsgBox("Order type can not be emtpy.", vbCritical)
            Exit Sub
        End If
        If cmbStores.Text.Trim = "" Then
            MsgBox("Order location can not be emtpy.", vbCritical)
            Exit Sub
        End If


        If txtPhoneClient.Text.Trim = "" Then
            MsgBox("You must select the Customer before add items.", vbCritical)
            Exit Sub
        End If

        ' A modifier group already chosen on screen takes priority. The group is looked up from
        ' the item code and parent key only when that choice is blank.
        vstrSelModifierCodeID = m_vstrOptionModifierGroupIdSelected

        If vstrSelModifierCodeID.Trim = "" Then
            vstrSelModifierCodeID = fFindModifierGroupCodeID(aioItemCode.Trim, vstrKeyOptParentSelected.Trim)
        End If

        If vstrItemName.Trim = "" Then
            vstrItemName = aioItemCode.Trim
        End If


        Dim intCallCpnyID As Integer

        intCallCpnyID = 0
        intCpnyId = 0

        ' With company IDs enabled, the selected call company is passed to the forced-question
        ' lookups, and intCallCpnyID = 1 tells them to use it. Otherwise both values stay 0.
        If m_vboolEnabledCompanyID = True Then
            intCpnyId = vintSelectedCallCpnyID
            intCallCpnyID = 1
        End If


        intQueue1 = 5

        Dim vstrItemCodeToPrint As String
        Dim dblItemPrice As Double

        intQueue1 = 8
        vstrItemCodeToPrint = ""
        ' An empty quantity box is set to 1, so the conversion to a number at the price assignment
        ' below has a value to read.
        If txtQtyPizza.Text = "" Then
            txtQtyPizza.Text = 1
        End If


        vstrItemCodeToPrint = aioItemCode

        intQueue1 = 9

        Try
            ' The last checked button wins. With none checked, the category tag and name stay
            ' empty. Toolbar items that are not buttons (separators, labels) are skipped.
            For Each vstrCategoryOpt As ToolStripButton In ctToolBarGral3MenuCategory.Items.OfType(Of ToolStripButton)()

                If vstrCategoryOpt.Checked Then
                    vstrMenuItemOptSelected = vstrCategoryOpt.Tag
                    vstrMenuItemNameOptSelected = vstrCategoryOpt.Text
                End If
            Next vstrCategoryOpt
        Catch ex As Exception
            MsgBox("Error #344454, " & Err.Description & ". Please contact your system manager. " & intQueue1)
        End Try

        intQueue1 = 12

        ' vstrItemCodeToPrint is always the passed item code here, so a blank code skips the add
        ' and all the modifier handling.
        If vstrItemCodeToPrint <> "" Then 'If the Item code is empty, don't loop this data.
            intQueue1 = 13

            ' The value passed in the price position of AddPizzaItemsNoteMicros comes from the
            ' quantity box, defaulted to 1 above.
            dblItemPrice = txtQtyPizza.Text
            'Modulo name + Screen Name
            vstrKeyOptParentSelected = vstrActiveModifierOpt

            intQueue1 = 32
            ' Each added item gets the next counter value and becomes the selected parent, so
            ' modifiers added afterward attach to it. The combo selection is cleared.
            m_vlngItemIdCounterPixel = m_vlngItemIdCounterPixel + 1
            m_vlngComboItemIdSelectedPixel = 0

            Try
                m_vlngItemParentIdSelectedPixel = m_vlngItemIdCounterPixel
                vstrRndDoc = fSearchRandom(6)
                ' On failure, the method exits here, so no modifier screen or required-modifier
                ' prompt follows for an item that was not added.
                AddPizzaItemsNoteMicros(vstrItemCodeToPrint.Trim, aioItemName, dblItemPrice, vstrMenuItemOptSelected, vstrMenuItemNameOptSelected, vstrActiveMenuOpt, vstrSelModifierCodeID.Trim, vintValueItemModifier, vstrItemName.Trim, lngItemIdParent, vstrKeyOptParentSelected, dblQty, vstrKeyOptParentSelected1, vstrRndDoc)
            Catch ex As Exception
                MsgBox("Error #344455, " & Err.Description & ". Please contact your system manager. " & intQueue1)
                Exit Sub
            End Try

            'Add Modifier
            vboolModifiersItemDisplayed = False
            intQueue1 = 40
            Try
                Dim intModMinQty As Integer
                Dim lngUBoundAppendModifiers As Long
                Dim vboolModifierRequiredItem As Boolean
                Dim vstrItemFound As String
                Dim vstrItemDescFound As String

                intQueue1 = 45

                ' The policy flag chooses between the class-list and the plain forced-question
                ' lookup. Both receive the item code, 0 and the company values.
                If m_vboolPolicyEnabledForcedChoiceList Then
                    FindItemHasForceQuestionClassList(vstrItemCodeToPrint.Trim, 0, intCallCpnyID, intCpnyId)
                Else
                    FindItemHasForceQuestion(vstrItemCodeToPrint.Trim, 0, intCallCpnyID, intCpnyId)
                End If

                Try
                    If vboolModifiersItemDisplayed = True Then
                        vboolModifiersItemDisplayed = False
                        'Continue to show the Modifiers Options
                        Dim vboolRedimModMenuKeyOptCountGoBack As Boolean

                        vboolRedimModMenuKeyOptCountGoBack = False
                        Try
                            ' If reading the bound fails with error 9 (subscript out of range),
                            ' the history is taken as empty and restarts at index 1. Otherwise the
                            ' next index past the current top is used.
                            vlngModMenuKeyOptCountGoBack = UBound(vstrLastModMenuGrpIDSelectedGoBack)
                        Catch ex As Exception
                            If Err.Number = 9 Then
                                vboolRedimModMenuKeyOptCountGoBack = True
                            End If
                        End Try

                        If vboolRedimModMenuKeyOptCountGoBack = True Then
                            vlngModMenuKeyOptCountGoBack = 1
                        Else
                            vlngModMenuKeyOptCountGoBack = vlngModMenuKeyOptCountGoBack + 1
                        End If

                        ' ReDim Preserve grows both arrays together so they stay index-aligned.
                        ' The new top slot records this item and modifier type "2" as the screen
                        ' to return to.
                        ReDim Preserve vstrLastModMenuGrpIDSelectedGoBack(vlngModMenuKeyOptCountGoBack)
                        ReDim Preserve vstrLastModMenuIDTypeSelectedGoBack(vlngModMenuKeyOptCountGoBack)

                        vstrLastModMenuGrpIDSelectedGoBack(vlngModMenuKeyOptCountGoBack) = vstrItemCodeToPrint
                        vstrLastModMenuIDTypeSelectedGoBack(vlngModMenuKeyOptCountGoBack) = 2 'This Marks Modifiers Screen as Active

                        ' Starting a new back entry resets the forward history to two slots and
                        ' raises the flag that tells navigation the forward list begins afresh.
                        vboolModMenuKeyOptCountGoForwardStart = True
                        ReDim Preserve vstrLastModMenuGrpIDSelectedGoForward(1)
                        ReDim Preserve vstrLastModMenuIDTypeSelectedGoForward(1)
                    End If
                Catch ex As Exception
                    MsgBox("Error #344456, " & Err.Description & ". Please contact your system manager. " & intQueue1)
                End Try

                vboolModifierRequiredItem = False

                Try
                    ' When the required-modifier array cannot be bounded (error 9), the upper
                    ' bound is set to -1 so the scan below is skipped.
                    lngUBoundAppendModifiers = UBound(vlngModifiersMinumumItem)
                Catch ex As Exception
                    If Err.Number = 9 Then
                        lngUBoundAppendModifiers = -1
                    End If
                End Try
                intQueue1 = 47
                ' The first pass looks for a pending entry for this exact item: minimum above 0,
                ' not deleted, not yet displayed. The first such entry is marked displayed and its
                ' group is pushed to the toolbar.
                If lngUBoundAppendModifiers > 0 Then


                    For intModMinQty = 0 To lngUBoundAppendModifiers
                        If vlngModifiersMinumumItem(intModMinQty) > 0 Then
                            intQueue1 = 48
                            vboolModifierDeletedMin = vboolModifierRequiredDeletedMin(intModMinQty)
                            vboolModifierDisplayedMin = vboolModifierRequiredDisplayedMin(intModMinQty)

                            vstrItemFound = vlngModifiersRequiredItemIdMin(intModMinQty)
                            vstrModifiersRndDocMin = vstrModifiersRequiredRndDocMin(intModMinQty)
                            If vboolModifierDeletedMin = False Then
                                If vboolModifierDisplayedMin = False Then
                                    If vstrItemCodeToPrint.Trim = vstrItemFound.Trim Then
                                        vboolModifierRequiredDisplayedMin(intModMinQty) = True

                                        vstrItemDescFound = vlngModifiersRequiredModNameMin(intModMinQty)
                                        vlngModifiersGroupIdMin = vlngModifiersRequiredGroupIdMin(intModMinQty)
                                        vboolModifierRequiredItem = True

                                        PushToolBarModifiers(vstrActiveMenuOpt.Trim, vlngModifiersGroupIdMin.Trim, vstrItemDescFound.Trim)
                                        Exit For
                                    End If
                                End If
                            End If
                        End If
                    Next intModMinQty
                    intQueue1 = 49

                    ' If no entry matched this item, the second pass takes the first pending entry
                    ' for any item. Example: entries 1 (item "B") and 2 (item "A") are pending;
                    ' adding "A" picks entry 2 in the first pass, while adding "C" falls through
                    ' to entry 1 here.
                    If vboolModifierRequiredItem = False Then
                        For intModMinQty = 0 To lngUBoundAppendModifiers
                            If vlngModifiersMinumumItem(intModMinQty) > 0 Then
                                intQueue1 = 54
                                vboolModifierDeletedMin = vboolModifierRequiredDeletedMin(intModMinQty)
                                vboolModifierDisplayedMin = vboolModifierRequiredDisplayedMin(intModMinQty)

                                vstrItemFound = vlngModifiersRequiredItemIdMin(intModMinQty)
                                vstrModifiersRndDocMin = vstrModifiersRequiredRndDocMin(intModMinQty)
                                If vboolModifierDeletedMin = False Then
                                    If vboolModifierDisplayedMin = False Then
                                        ' Marking the entry displayed before pushing the toolbar
                                        ' means later calls move on to the next pending entry and
                                        ' do not show this one again.
                                        vboolModifierRequiredDisplayedMin(intModMinQty) = True

                                        vstrItemDescFound = vlngModifiersRequiredModNameMin(intModMinQty)
                                        vlngModifiersGroupIdMin = vlngModifiersRequiredGroupIdMin(intModMinQty)

                                        PushToolBarModifiers(vstrActiveMenuOpt.Trim, vlngModifiersGroupIdMin.Trim, vstrItemDescFound.Trim)
                                        Exit For
                                    End If
                                End If
                            End If
                        Next intModMinQty
                    End If
                End If
            Catch ex As Exception
                MsgBox("Error #344458, " & Err.Description & ". Please contact your system manager. " & intQueue1)
            End Try

        End If

    End Sub

End Class
