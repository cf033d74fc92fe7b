' Adds a clicked menu item to the order's shopping cart grid, either as a new order line or, in
' topping mode, as a modifier of the selected cart row. First it checks the clicked item against
' the form-level maximum and minimum modifier rule arrays, using values read from fixed cell
' indexes of the selected row. The click is credited to the first open minimum rule that accepts
' it, and is written into the parent/child group slot matrices so that a later modifier click can
' find its parent group and random document id. The line is then added through AddPizzaItems or
' AddPizzaItemsModifier, and DisplayMenuModifiersItems refreshes the modifier menu. If that menu
' was shown, the click is pushed onto the go-back history, and the next undisplayed minimum rule
' is pushed to the modifier toolbar. All of these steps share state only through form fields and
' grid cells, so their order matters: the slot matrices filled for one parent click are read and
' consumed by the clicks that follow.
Imports lannero.LanneRoControls
Imports System.Data.Odbc
Imports System.Data.SqlClient
Imports taxcalculate
Imports System.Drawing.Printing
Imports System.Windows.Forms.DataGridView


Partial Public Class frmLanneRo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' aioItemCode is the clicked menu item id. Whether it becomes an order line or a modifier
    ''' depends only on vboolRestaurantToppingOption. The method returns nothing. Its results are
    ''' the new grid line, the raised rule counters, the updated slot matrices, and the menu and
    ''' toolbar state. An empty code still passes the guards, can default the quantity and save the
    ''' customer, and then does nothing more.
    ''' </summary>
    Private Sub AddNewItemOrder(ByVal aioItemCode As String)
        Dim iSugestedItem As String = ""
        Dim strNewLine As String = ""
        Dim i As Integer = 0
        Dim lngUBoundArray As Long = 0
        Dim lngUBoundArrayGroupParent As Long = 0
        Dim lngUBoundArrayGroupChailCol As Long = 0
        Dim intColumn As Integer = 0
        Dim lngRows As Long = 0
        Dim boolErrScreen As Boolean = False
        Dim intFoundItem As Boolean = False
        Dim boolSuggestedItem As Boolean = False
        Dim lngItemCreated As Long = 0

        Dim vstrFalseItemGroupModifier As String = ""
        Dim vstrFoundItemid As String = ""
        Dim boolValidateModifierMaximumReq As Boolean = True

        Dim vstrItemToLookForParent As String = ""
        Dim vstrItemToFindChail As String = ""

        Dim vstrMatrixGroupRandomDocID As String = ""
        Dim vstrGroupCodeFoundID As String = ""
        Dim vintGroupCodeFoundType As Integer = 0
        Dim vintItemOptMaxItemAddedFound As Integer = 0
        Dim vboolFoundModifierGroupCodeID As Boolean = False

        Dim vstrItemModifierSuggestedNamFound As String = ""

        Dim vstrSelectedModGrdRquired As String = ""
        Dim vstrItemModOptRquiredID As String = ""
        Dim vstrItemModOptNameFound As String = ""
        Dim vstrItemGroupRandomDocID As String = ""
        Dim vintItemSelGroupID As Integer = 0
        Dim vstrItemModifierArrayGroupID As String = ""

        Dim vstrItemModifierArrayModifierGrpID As String = ""
        Dim vintItemSelGroupCodeFound As Integer = 0
        Dim boolAddNewItemModifier As Boolean = False
        Dim vlngModifiersItemIdMin As String = ""
        Dim vlngModifiersModNameMin As String = ""
        Dim vboolTrueItemGroupModifier As Boolean = False
        Dim lngRowsGrpCodeFomd As Integer = 0
        Dim strRandomDOC As String = ""

        ' The guard checks run before anything is changed, so a rejected click leaves the cart,
        ' the rule arrays and the quantity box as they were.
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

        ' Topping mode reads many cells of the current row below without further null checks. This
        ' guard is what keeps those reads valid, along with the later CurrentRow reads in the
        ' topping branch.
        If vboolRestaurantToppingOption = True Then
            If grdShoppingCar.CurrentRow Is Nothing OrElse grdShoppingCar.CurrentRow.Index = -1 Then
                MsgBox("Please select a valid item prior to add Ingredient.", MsgBoxStyle.Critical)
                Exit Sub
            End If
        End If

        Dim vstrPizzaItemTopitemid As String = ""
        Dim vstrPizzaItemName As String = ""
        Dim vdoubleQtyPizzaString As Double = 0
        Dim vstrItemThisClickid As String = ""

        Dim btncat As ToolStripButton
        Dim vintCompanyIDUsed As Integer
        Dim vintSelCompanyID As Integer

        ' An empty quantity box becomes 1 before the text is converted to Double further down. Any
        ' other text is left as it is and must convert at that step.
        If txtQtyPizza.Text = "" Then txtQtyPizza.Text = "1"
        ' Customer data is saved only while the cart is still empty, just before its first line.
        ' In topping mode the cart always has a current row at this point, so this only happens
        ' for a plain item.
        If (grdShoppingCar.Rows.Count <= 0) Then SaveCustomerOrderInf()

        vstrItemThisClickid = aioItemCode
        ' Each checked category button overwrites both values, so with several checked the last
        ' one in toolbar order wins. With none checked, both stay empty and are passed that way to
        ' the add calls.
        For Each btncat In ctToolBarGral3MenuCategory.Items.OfType(Of ToolStripButton)()
            If btncat.Checked = True Then
                vstrPizzaItemTopitemid = btncat.Tag
                vstrPizzaItemName = btncat.Text
            End If
        Next
        ' Everything from the rule checks to the toolbar push happens only for a non-empty item
        ' code.
        If vstrItemThisClickid <> "" Then
            boolSuggestedItem = False
            ' The company id pair is used only by DisplayMenuModifiersItems at the end: flag 1
            ' with the selected call company id when company ids are enabled, otherwise 0 and 0.
            If m_vboolEnabledCompanyID Then
                vintSelCompanyID = vintSelectedCallCpnyID
                vintCompanyIDUsed = 1
            Else
                vintSelCompanyID = 0
                vintCompanyIDUsed = 0
            End If

            If vboolRestaurantToppingOption Then
                ' Cell 6 holds the item id that is compared with rule item ids. Cell 19 is the
                ' group code matched by fFindModifierGroupCodeID later, cell 16 is the option flag
                ' compared with "2", and cell 26 is the value tested against 1 before the
                ' group-code match.
                vstrItemToFindChail = grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells(6).Value
                vstrGroupCodeFoundID = grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells(19).Value
                vstrItemModOptRquiredID = grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells(16).Value
                vintGroupCodeFoundType = grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells(24).Value 'Selected Modifier value
                vstrSelectedModGrdRquired = grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells(25).Value  'Selected Modifier Limit
                iSugestedItem = grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells(23).Value 'Suggested/Parent item
                vintItemOptMaxItemAddedFound = grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells(26).Value

                ' True here means no open maximum rule has allowed the click yet. Either pass
                ' below clears it when a rule still has room.
                boolValidateModifierMaximumReq = True
                Try
                    ' If the bound can't be read and Err.Number is 9, the bound becomes 0 and the
                    ' whole maximum check is skipped.
                    lngUBoundArray = UBound(vlngModifiersMaximumItem, 1)
                Catch exUboundArray As Exception
                    If Err.Number = 9 Then
                        lngUBoundArray = 0
                    End If
                End Try

                ' Maximum and minimum arrays are read from index 0, where their first rule is. In both
                ' cases an upper bound of 0 counts as no rules.
                If lngUBoundArray > 0 Then
                    For lngRows = 0 To lngUBoundArray
                        ' Rules whose maximum is 0 are ignored. Each rule's fields are copied into
                        ' form-level variables before it is tested, so after the loop those
                        ' variables hold the last rule looked at.
                        If vlngModifiersMaximumItem(lngRows) > 0 Then
                            vlngModifiersItemIdMax = vlngModifiersRequiredItemIdMax(lngRows)
                            vlngModifiersModNameMax = vlngModifiersRequiredModNameMax(lngRows)
                            vstrItemModOptNameFound = FindItemNameInfo(vlngModifiersItemIdMax)
                            vboolModifierDeletedMax = vboolModifierRequiredDeletedMax(lngRows)
                            vlngModifiersGroupIdMax = vlngModifiersRequiredGroupIdMax(lngRows)
                            vlngModifiersMaximumAdded = vlngModifiersMaximumItemAdded(lngRows)
                            vstrModifiersRndDocMax = vstrModifiersRequiredRndDocMax(lngRows)
                            vlngModifiersMaximumCompleted = vlngModifiersMaximumItemCompleted(lngRows)
                            vlngModifiersRowCountSelMax = vlngModifiersRowCountItemSelMax(lngRows)

                            ' First pass: an open rule (not deleted, not completed) whose item id
                            ' equals the selected row's cell 6 lets the modifier through. Both
                            ' sides are trimmed, so a rule item "P12 " matches a row item "P12".
                            If Not vboolModifierDeletedMax AndAlso Not vlngModifiersMaximumItemCompleted(lngRows) Then
                                If vstrItemToFindChail.Trim = vlngModifiersItemIdMax.Trim Then
                                    boolValidateModifierMaximumReq = False
                                    Exit For
                                End If
                            End If
                        End If
                    Next lngRows
                    ' The second pass runs only when the first found nothing, and only in topping
                    ' mode.
                    If boolValidateModifierMaximumReq = True And vboolRestaurantToppingOption Then
                        For lngRows = 0 To lngUBoundArray
                            If vlngModifiersMaximumItem(lngRows) > 0 Then
                                vlngModifiersItemIdMax = vlngModifiersRequiredItemIdMax(lngRows)
                                vlngModifiersModNameMax = vlngModifiersRequiredModNameMax(lngRows)
                                vstrItemModOptNameFound = FindItemNameInfo(vlngModifiersItemIdMax)
                                vboolModifierDeletedMax = vboolModifierRequiredDeletedMax(lngRows)
                                vlngModifiersGroupIdMax = vlngModifiersRequiredGroupIdMax(lngRows)
                                vlngModifiersMaximumAdded = vlngModifiersMaximumItemAdded(lngRows)
                                vlngModifiersMaximumCompleted = vlngModifiersMaximumItemCompleted(lngRows)
                                vlngModifiersRowCountSelMax = vlngModifiersRowCountItemSelMax(lngRows)
                                vstrModifiersRndDocMax = vstrModifiersRequiredRndDocMax(lngRows)

                                If Not vboolModifierDeletedMax AndAlso Not vlngModifiersMaximumItemCompleted(lngRows) Then
                                    ' For a row with group type 1, the rule must instead match
                                    ' cell 23, the suggested/parent item read above.
                                    If vintGroupCodeFoundType = 1 Then
                                        If iSugestedItem.Trim = vlngModifiersItemIdMax.Trim Then
                                            boolValidateModifierMaximumReq = False
                                            Exit For
                                        End If
                                    Else
                                        ' For any other group type, the first open rule with a
                                        ' positive maximum clears the flag. There is no Exit For,
                                        ' so the loop keeps going, but it only copies later rules
                                        ' into the shared variables.
                                        boolValidateModifierMaximumReq = False
                                    End If
                                End If
                            End If
                        Next lngRows
                    End If

                    ' A flag still True means no open rule allowed the click. Nothing is added and
                    ' no counter changes.
                    If boolValidateModifierMaximumReq = True Then
                        MsgBox("Exceeds maximum requeriments", MsgBoxStyle.Critical)
                        Exit Sub
                    End If

                End If

            End If
            'Check for minimum Requeriment

            boolAddNewItemModifier = False
            boolErrScreen = False
            Try
                ' The minimum check runs in both modes. A bound that fails with Err 9 becomes 0
                ' here, which skips all three passes.
                lngUBoundArray = UBound(vlngModifiersMinumumItem, 1)
            Catch exUboundArray As Exception
                If Err.Number = 9 Then
                    lngUBoundArray = 0
                End If
            End Try

            ' These cells are read in both modes when the cart has a current row. The first item
            ' of an empty cart leaves them empty.
            If grdShoppingCar.CurrentRow IsNot Nothing Then
            vstrItemModOptRquiredID = grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells(16).Value
            vintGroupCodeFoundType = grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells(24).Value
            vstrSelectedModGrdRquired = grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells(25).Value
            ' Cell 23 becomes the parent only when the group type is 1. The "2" option case and
            ' the else case both take cell 6, so the result is the same either way.
            If vstrItemModOptRquiredID.Trim = "2" And Not vintGroupCodeFoundType = 1 Then
                vstrItemToLookForParent = grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells(6).Value
            ElseIf vintGroupCodeFoundType = 1 Then
                vstrItemToLookForParent = grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells(23).Value
            Else
                vstrItemToLookForParent = grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells(6).Value
            End If
            End If

            ' Up to three passes look for one open minimum rule to credit this click to: a rule
            ' that is not deleted and whose completed count is below its minimum. The first rule
            ' that qualifies gets its added flag set and its completed count raised by 1. Example:
            ' minimum 2 with completed 1 becomes 2, and that rule is then closed for the next
            ' click.
            If lngUBoundArray > 0 Then
                For i = 0 To lngUBoundArray
                    If vlngModifiersMinumumItem(i) > 0 Then
                        vlngModifiersItemIdMin = vlngModifiersRequiredItemIdMin(i)
                        vlngModifiersModNameMin = vlngModifiersRequiredModNameMin(i)
                        vboolModifierAddedMin = vboolModifierRequiredAddedMin(i)
                        vlngModifierCompletedMin = vlngModifierRequiredCompletedMin(i)
                        vboolModifierDisplayedMin = vboolModifierRequiredDisplayedMin(i)
                        vboolModifierDeletedMin = vboolModifierRequiredDeletedMin(i)
                        vlngModifiersGroupIdMin = vlngModifiersRequiredGroupIdMin(i)
                        vstrModifiersRndDocMin = vstrModifiersRequiredRndDocMin(i)
                        ' Pass 1 is the strictest. The rule's item must equal the parent chosen
                        ' above, and ValidateItemModRequirement must accept the clicked item for
                        ' the rule's group id.
                        If Not vboolModifierDeletedMin AndAlso vlngModifierCompletedMin < vlngModifiersMinumumItem(i) AndAlso vstrItemToLookForParent.Trim = vlngModifiersItemIdMin.Trim AndAlso ValidateItemModRequirement(vlngModifiersGroupIdMin.Trim, vstrItemThisClickid.Trim) Then
                            boolSuggestedItem = True
                            vboolModifierRequiredAddedMin(i) = True
                            vlngModifierRequiredCompletedMin(i) = vlngModifierRequiredCompletedMin(i) + 1

                            ' Outside topping mode, raising the counter is all that happens; the
                            ' group slots are used only for modifiers.
                            If Not vboolRestaurantToppingOption Then
                                Exit For
                            End If
                            'Add New Topping
                            boolErrScreen = False

                            Try
                                ' The slot matrices are indexed [row, column]. Both bounds must be
                                ' above 0 for the search to run, so a matrix with a single row or
                                ' a single column is never searched.
                                lngUBoundArrayGroupParent = UBound(vstrGroupCodeIdParentArray, 1)
                                lngUBoundArrayGroupChailCol = UBound(vstrGroupCodeIdParentArray, 2)
                            Catch exUboundArray As Exception
                                MsgBox("UBound(vstrGroupCodeIdParentArray, 1) " & Err.Description & "  " & Err.Number)
                                If Err.Number = 9 Then
                                    lngUBoundArrayGroupParent = 0
                                    lngUBoundArrayGroupChailCol = 0
                                End If
                            End Try

                            If lngUBoundArrayGroupParent > 0 And lngUBoundArrayGroupChailCol > 0 Then
                                vboolTrueItemGroupModifier = False
                                For lngRowsGrpCodeFomd = 0 To lngUBoundArrayGroupParent
                                    For intColumn = 0 To lngUBoundArrayGroupChailCol
                                        ' The first unconsumed slot whose parent equals the rule's
                                        ' item gets the clicked id as its child. The slot search
                                        ' in the topping branch further down finds the slot by
                                        ' this child id and takes its parent and document id.
                                        If vlngModifiersItemIdMin.Trim = vstrGroupCodeIdParentArray(lngRowsGrpCodeFomd, intColumn) And vboolGroupCodeIdFoundArray(lngRowsGrpCodeFomd, intColumn) = False Then
                                            vstrGroupCodeIdChaildArray(lngRowsGrpCodeFomd, intColumn) = vstrItemThisClickid.Trim
                                            boolAddNewItemModifier = True
                                            vboolTrueItemGroupModifier = True
                                            Exit For
                                        End If
                                    Next intColumn
                                    If vboolTrueItemGroupModifier Then
                                        vboolTrueItemGroupModifier = False
                                        Exit For 'Go to add item modifier
                                    End If
                                Next lngRowsGrpCodeFomd
                            End If

                            'End of Add new topping
                            Exit For
                        End If
                    End If
                Next i
                ' Pass 2 runs only if pass 1 credited nothing. It is the same as pass 1 except
                ' that the rule no longer has to belong to the selected row's parent.
                If boolSuggestedItem = False Then
                    For i = 0 To lngUBoundArray
                        If vlngModifiersMinumumItem(i) > 0 Then
                            vlngModifiersItemIdMin = vlngModifiersRequiredItemIdMin(i)
                            vlngModifiersModNameMin = vlngModifiersRequiredModNameMin(i)
                            vboolModifierAddedMin = vboolModifierRequiredAddedMin(i)
                            vlngModifierCompletedMin = vlngModifierRequiredCompletedMin(i)
                            vboolModifierDisplayedMin = vboolModifierRequiredDisplayedMin(i)
                            vboolModifierDeletedMin = vboolModifierRequiredDeletedMin(i)
                            vlngModifiersGroupIdMin = vlngModifiersRequiredGroupIdMin(i)
                            vstrModifiersRndDocMin = vstrModifiersRequiredRndDocMin(i)
                            ' Apart from dropping the parent comparison, the slot search differs
                            ' from pass 1 only in that slot parents are trimmed before comparing.
                            If Not vboolModifierDeletedMin AndAlso vlngModifierCompletedMin < vlngModifiersMinumumItem(i) AndAlso ValidateItemModRequirement(vlngModifiersGroupIdMin.Trim, vstrItemThisClickid.Trim) Then
                                boolSuggestedItem = True
                                vboolModifierRequiredAddedMin(i) = True
                                vlngModifierRequiredCompletedMin(i) = vlngModifierRequiredCompletedMin(i) + 1

                                If Not vboolRestaurantToppingOption Then
                                    Exit For
                                End If
                                'Add New Topping
                                boolErrScreen = False
                                Try
                                    lngUBoundArrayGroupParent = UBound(vstrGroupCodeIdParentArray, 1)
                                    lngUBoundArrayGroupChailCol = UBound(vstrGroupCodeIdParentArray, 2)
                                Catch exUboundArray As Exception
                                    If Err.Number = 9 Then
                                        lngUBoundArrayGroupParent = 0
                                        lngUBoundArrayGroupChailCol = 0
                                    End If
                                End Try

                                If lngUBoundArrayGroupParent > 0 And lngUBoundArrayGroupChailCol > 0 Then
                                    vboolTrueItemGroupModifier = False
                                    For lngRowsGrpCodeFomd = 0 To lngUBoundArrayGroupParent
                                        For intColumn = 0 To lngUBoundArrayGroupChailCol
                                            If vlngModifiersItemIdMin.Trim = vstrGroupCodeIdParentArray(lngRowsGrpCodeFomd, intColumn).Trim And vboolGroupCodeIdFoundArray(lngRowsGrpCodeFomd, intColumn) = False Then
                                                vstrGroupCodeIdChaildArray(lngRowsGrpCodeFomd, intColumn) = vstrItemThisClickid.Trim
                                                boolAddNewItemModifier = True
                                                vboolTrueItemGroupModifier = True
                                                Exit For
                                            End If
                                        Next intColumn
                                        If vboolTrueItemGroupModifier Then
                                            vboolTrueItemGroupModifier = False
                                            Exit For 'Go to add item modifier
                                        End If
                                    Next lngRowsGrpCodeFomd
                                End If

                                'End of Add new topping
                                Exit For
                            End If
                        End If
                    Next i
                End If

                ' Pass 3 is the fallback: the first open rule decides. If the clicked item does
                ' not meet that rule's group requirement, the click is rejected with a message.
                ' Otherwise it is credited and slotted like in the other passes.
                If boolSuggestedItem = False Then
                    For i = 0 To lngUBoundArray
                        If vlngModifiersMinumumItem(i) > 0 Then
                            vlngModifiersItemIdMin = vlngModifiersRequiredItemIdMin(i)
                            vlngModifiersModNameMin = vlngModifiersRequiredModNameMin(i)
                            vboolModifierAddedMin = vboolModifierRequiredAddedMin(i)
                            vlngModifierCompletedMin = vlngModifierRequiredCompletedMin(i)
                            vboolModifierDisplayedMin = vboolModifierRequiredDisplayedMin(i)
                            vboolModifierDeletedMin = vboolModifierRequiredDeletedMin(i)
                            vlngModifiersGroupIdMin = vlngModifiersRequiredGroupIdMin(i)
                            vstrModifiersRndDocMin = vstrModifiersRequiredRndDocMin(i)
                            If Not vboolModifierDeletedMin AndAlso vlngModifierCompletedMin < vlngModifiersMinumumItem(i) Then
                                vstrItemModOptNameFound = FindItemNameInfo(vlngModifiersItemIdMin)
                                vstrItemModifierSuggestedNamFound = FindItemNameInfo(vstrItemThisClickid.Trim)
                                ' The message shows the rule's item and the clicked modifier, each
                                ' with the name returned by FindItemNameInfo.
                                If Not ValidateItemModRequirement(vlngModifiersGroupIdMin.Trim, vstrItemThisClickid.Trim) Then
                                    MsgBox("Modifier requirements not met ITEM: " & vlngModifiersItemIdMin & " [" & vstrItemModOptNameFound & "]" & ".  Modifier Selected [ " & vstrItemThisClickid.Trim & " " & vstrItemModifierSuggestedNamFound & "] ", MsgBoxStyle.Critical)
                                    boolErrScreen = True
                                    Exit For
                                Else
                                    vboolModifierRequiredAddedMin(i) = True
                                    vlngModifierRequiredCompletedMin(i) = vlngModifierRequiredCompletedMin(i) + 1

                                    If Not vboolRestaurantToppingOption Then
                                        Exit For
                                    End If
                                    'Add New Topping
                                    boolErrScreen = False
                                    Try
                                        lngUBoundArrayGroupParent = UBound(vstrGroupCodeIdParentArray, 1)
                                        lngUBoundArrayGroupChailCol = UBound(vstrGroupCodeIdParentArray, 2)
                                    Catch exUboundArray As Exception
                                        If Err.Number = 9 Then
                                            lngUBoundArrayGroupParent = 0
                                            lngUBoundArrayGroupChailCol = 0
                                        End If
                                    End Try

                                    If lngUBoundArrayGroupParent > 0 And lngUBoundArrayGroupChailCol > 0 Then
                                        vboolTrueItemGroupModifier = False
                                        For lngRowsGrpCodeFomd = 0 To lngUBoundArrayGroupParent
                                            For intColumn = 0 To lngUBoundArrayGroupChailCol
                                                If vlngModifiersItemIdMin.Trim = vstrGroupCodeIdParentArray(lngRowsGrpCodeFomd, intColumn).Trim And vboolGroupCodeIdFoundArray(lngRowsGrpCodeFomd, intColumn) = False Then
                                                    vstrGroupCodeIdChaildArray(lngRowsGrpCodeFomd, intColumn) = vstrItemThisClickid.Trim
                                                    boolAddNewItemModifier = True
                                                    vboolTrueItemGroupModifier = True
                                                    Exit For
                                                End If
                                            Next intColumn
                                            If vboolTrueItemGroupModifier Then
                                                vboolTrueItemGroupModifier = False
                                                Exit For
                                            End If
                                        Next lngRowsGrpCodeFomd
                                    End If

                                    'End of Add new topping
                                    Exit For
                                End If
                            End If
                        End If
                    Next i
                    ' Pass 3 stops at its first open rule whether or not it accepts, so a
                    ' rejection happens before any counter in this pass is raised.
                    If boolErrScreen Then Exit Sub
                End If
            End If
            vboolFoundModifierGroupCodeID = False
            ' A group-code match is tried only if no minimum rule placed the click in a slot, in
            ' topping mode, for a row with group type 0 whose cell 26 equals 1. The match needs
            ' the clicked item's group code for the active modifier option to equal the row's cell
            ' 19.
            If Not boolErrScreen And Not boolAddNewItemModifier And vboolRestaurantToppingOption And vintGroupCodeFoundType = 0 And vintItemOptMaxItemAddedFound = 1 Then
                If fFindModifierGroupCodeID(vstrItemThisClickid.Trim, vstrActiveModifierOpt.Trim).Trim = vstrGroupCodeFoundID.Trim Then
                    ' The parent comes from cell 23. If the slot search further down consumes no
                    ' slot for this click, the flag stays True and the row's document id in cell
                    ' 28 is reused.
                    vstrFoundItemid = grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells(23).Value
                    vboolFoundModifierGroupCodeID = True
                    'Loop to add modifiers
                    Try
                        lngUBoundArray = UBound(vlngModifiersMaximumItem, 1)
                    Catch exUboundArray As Exception
                        If Err.Number = 9 Then
                            lngUBoundArray = 0
                        End If
                    End Try

                    ' Only an open maximum rule whose item equals that parent admits the click.
                    ' The first free slot with that parent gets the clicked id as its child.
                    ' Unlike the minimum passes, no counter is raised here.
                    If lngUBoundArray > 0 Then
                        For lngRows = 0 To lngUBoundArray
                            If vlngModifiersMaximumItem(lngRows) > 0 Then
                                vlngModifiersItemIdMax = vlngModifiersRequiredItemIdMax(lngRows)
                                vlngModifiersModNameMax = vlngModifiersRequiredModNameMax(lngRows)
                                vstrItemModOptNameFound = FindItemNameInfo(vlngModifiersItemIdMax)
                                vboolModifierDeletedMax = vboolModifierRequiredDeletedMax(lngRows)
                                vlngModifiersGroupIdMax = vlngModifiersRequiredGroupIdMax(lngRows)

                                vlngModifiersMaximumAdded = vlngModifiersMaximumItemAdded(lngRows)
                                vstrModifiersRndDocMax = vstrModifiersRequiredRndDocMax(lngRows)

                                vlngModifiersMaximumCompleted = vlngModifiersMaximumItemCompleted(lngRows)
                                vlngModifiersRowCountSelMax = vlngModifiersRowCountItemSelMax(lngRows)
                                If Not vboolModifierDeletedMax AndAlso Not vlngModifiersMaximumItemCompleted(lngRows) Then
                                    If vstrFoundItemid.Trim = vlngModifiersItemIdMax.Trim Then
                                        Try
                                            lngUBoundArrayGroupParent = UBound(vstrGroupCodeIdParentArray, 1)
                                            lngUBoundArrayGroupChailCol = UBound(vstrGroupCodeIdParentArray, 2)
                                        Catch exUboundArray As Exception
                                            If Err.Number = 9 Then
                                                lngUBoundArrayGroupParent = 0
                                                lngUBoundArrayGroupChailCol = 0
                                            End If
                                        End Try

                                        If lngUBoundArrayGroupParent > 0 And lngUBoundArrayGroupChailCol > 0 Then
                                            vboolTrueItemGroupModifier = False
                                            For lngRowsGrpCodeFomd = 0 To lngUBoundArrayGroupParent
                                                For intColumn = 0 To lngUBoundArrayGroupChailCol
                                                    ' Slots are matched on the cell 23 parent here, not
                                                    ' on a minimum rule's item as in the passes above.
                                                    If vstrFoundItemid.Trim = vstrGroupCodeIdParentArray(lngRowsGrpCodeFomd, intColumn).Trim And vboolGroupCodeIdFoundArray(lngRowsGrpCodeFomd, intColumn) = False Then
                                                        vstrGroupCodeIdChaildArray(lngRowsGrpCodeFomd, intColumn) = vstrItemThisClickid.Trim
                                                        vboolTrueItemGroupModifier = True
                                                        Exit For
                                                    End If
                                                Next intColumn
                                                If vboolTrueItemGroupModifier Then
                                                    vboolTrueItemGroupModifier = False
                                                    Exit For 'Go to add item modifier
                                                End If
                                            Next lngRowsGrpCodeFomd
                                        End If

                                        Exit For
                                    End If
                                End If
                            End If
                        Next lngRows
                    End If
                End If
            End If

            ' The quantity text is converted implicitly to Double; it was defaulted to 1 above if
            ' it was empty.
            vdoubleQtyPizzaString = txtQtyPizza.Text
            strNewLine = vstrActiveModifierOpt

            ' The modifier kind comes from the active modifier option text, trimmed and
            ' lower-cased, and the first matching branch wins. The whole word "no" gives 2,
            ' "extra" or "top" gives 3, "side", "mitad" or "mtd" gives 4, and anything else gives
            ' 1. Examples: "No Onion" gives 2, "Topping" gives 3, and "None" gives 1, because
            ' \bno\b needs a word boundary after "no".
            If vboolRestaurantToppingOption Then
                'Changing object type
                If System.Text.RegularExpressions.Regex.IsMatch(strNewLine.Trim.ToLower, "\bno\b") Then
                    vintValueItemModifier = 2
                ElseIf InStr(1, strNewLine.Trim.ToLower, "extra") > 0 Then
                    vintValueItemModifier = 3
                ElseIf InStr(1, strNewLine.Trim.ToLower, "top") > 0 Then
                    vintValueItemModifier = 3
                ElseIf InStr(1, strNewLine.Trim.ToLower, "side") > 0 Or InStr(1, strNewLine.Trim.ToLower, "mitad") > 0 Or InStr(1, strNewLine.Trim.ToLower, "mtd") > 0 Then
                    vintValueItemModifier = 4
                ElseIf InStr(1, strNewLine.Trim.ToLower, "extra") = 0 And InStr(1, strNewLine.Trim.ToLower, "top") > 0 Then
                    vintValueItemModifier = 1
                ElseIf InStr(1, strNewLine.Trim.ToLower, "extra") = 0 And InStr(1, strNewLine.Trim.ToLower, "top") = 0 And Not System.Text.RegularExpressions.Regex.IsMatch(strNewLine.Trim.ToLower, "\bno\b") And InStr(1, strNewLine.Trim.ToLower, "side") = 0 Then
                    vintValueItemModifier = 1
                End If
            End If
            ' A plain item gets a fresh random document id. It is stored as the matrix group id
            ' for the menu refresh and in mvstrLastRandomItemModDocID. AddPizzaItems returns the
            ' created-item value that is passed to DisplayMenuModifiersItems.
            If Not vboolRestaurantToppingOption Then
                strRandomDOC = fSearchRandom(6)
                vstrMatrixGroupRandomDocID = strRandomDOC
                mvstrLastRandomItemModDocID = strRandomDOC
                lngItemCreated = AddPizzaItems(vstrItemThisClickid.Trim, vdoubleQtyPizzaString, vstrPizzaItemTopitemid, vstrPizzaItemName, vstrActiveMenuOpt, strNewLine, strRandomDOC)
            Else
                vintItemSelGroupID = 0
                vintItemSelGroupCodeFound = 0
                vstrItemModifierArrayModifierGrpID = ""
                ' The group id selected with the option takes priority. Only when it is blank is
                ' the group code looked up from the clicked item and the option text.
                vstrSelModifierCodeID = m_vstrOptionModifierGroupIdSelected
                If vstrSelModifierCodeID.Trim = "" Then
                    vstrSelModifierCodeID = fFindModifierGroupCodeID(vstrItemThisClickid.Trim, strNewLine.Trim)
                End If
                vstrItemGroupRandomDocID = ""
                ' The count read right after this call decides whether the clicked modifier starts
                ' a new group of its own.
                Call ValidateItemModifierHasRequirement(vstrItemThisClickid.Trim)
                ' With a positive count, the four slot matrices are reallocated without Preserve,
                ' which drops any slots left by an earlier parent. Rows run from 0 to count and
                ' columns from 0 to total(count). Example: count 2 and total(2) = 3 give 3×4 = 12
                ' slots. Each slot has the clicked item as parent, an empty child, no consumed
                ' mark and one shared new random document id.
                If vlngFindItemMaximumCount > 0 Then
                    'Resize the group arrays
                    ReDim vstrGroupCodeIdParentArray(CInt(vlngFindItemMaximumCount), CInt(vlngFindItemTotalMaximumCount(CInt(vlngFindItemMaximumCount))))
                    ReDim vstrGroupCodeIdChaildArray(CInt(vlngFindItemMaximumCount), CInt(vlngFindItemTotalMaximumCount(CInt(vlngFindItemMaximumCount))))
                    ReDim vboolGroupCodeIdFoundArray(CInt(vlngFindItemMaximumCount), CInt(vlngFindItemTotalMaximumCount(CInt(vlngFindItemMaximumCount))))
                    ReDim vstrGroupRndDOCIDParentArray(CInt(vlngFindItemMaximumCount), CInt(vlngFindItemTotalMaximumCount(CInt(vlngFindItemMaximumCount))))

                    vstrItemModifierArrayGroupID = fSearchRandom(6)

                    For lngRowsGrpCodeFomd = 0 To CInt(vlngFindItemMaximumCount)
                        For intColumn = 0 To CInt(vlngFindItemTotalMaximumCount(CInt(vlngFindItemMaximumCount)))
                            vstrGroupCodeIdParentArray(lngRowsGrpCodeFomd, intColumn) = vstrItemThisClickid.Trim
                            vstrGroupCodeIdChaildArray(lngRowsGrpCodeFomd, intColumn) = ""
                            vboolGroupCodeIdFoundArray(lngRowsGrpCodeFomd, intColumn) = False
                            vstrGroupRndDOCIDParentArray(lngRowsGrpCodeFomd, intColumn) = vstrItemModifierArrayGroupID
                        Next intColumn
                    Next lngRowsGrpCodeFomd
                    ' The clicked item is the group's parent, vintItemSelGroupID = 1 marks the
                    ' start of a group, and no slot is consumed.
                    vstrItemModifierArrayModifierGrpID = vstrItemThisClickid.Trim
                    vintItemSelGroupID = 1
                    vintItemSelGroupCodeFound = 0
                    vstrItemGroupRandomDocID = vstrItemModifierArrayGroupID
                    vstrMatrixGroupRandomDocID = vstrItemGroupRandomDocID
                Else
                    ' Otherwise the click is matched to an existing group. The first unconsumed
                    ' slot whose child is the clicked id supplies the parent and the group
                    ' document id, and is marked consumed so that it can't be used twice.
                    boolErrScreen = False
                    Try
                        lngUBoundArrayGroupParent = UBound(vstrGroupCodeIdParentArray, 1)
                        lngUBoundArrayGroupChailCol = UBound(vstrGroupCodeIdParentArray, 2)
                    Catch exUboundArray As Exception
                        If Err.Number = 9 Then
                            lngUBoundArrayGroupParent = 0
                            lngUBoundArrayGroupChailCol = 0
                        End If
                    End Try

                    If lngUBoundArrayGroupParent > 0 And lngUBoundArrayGroupChailCol > 0 Then
                        vboolTrueItemGroupModifier = False
                        For lngRowsGrpCodeFomd = 0 To lngUBoundArrayGroupParent
                            For intColumn = 0 To lngUBoundArrayGroupChailCol
                                ' Finding a slot clears vboolFoundModifierGroupCodeID, so the cell
                                ' 28 reuse below applies only when no slot matched.
                                If vstrGroupCodeIdChaildArray(lngRowsGrpCodeFomd, intColumn) = vstrItemThisClickid.Trim And vboolGroupCodeIdFoundArray(lngRowsGrpCodeFomd, intColumn) = False Then
                                    vboolFoundModifierGroupCodeID = False
                                    vstrItemModifierArrayModifierGrpID = vstrGroupCodeIdParentArray(lngRowsGrpCodeFomd, intColumn)
                                    vstrItemGroupRandomDocID = vstrGroupRndDOCIDParentArray(lngRowsGrpCodeFomd, intColumn)
                                    vboolGroupCodeIdFoundArray(lngRowsGrpCodeFomd, intColumn) = True
                                    vintItemSelGroupCodeFound = 1
                                    vboolTrueItemGroupModifier = True
                                    Exit For
                                End If
                            Next intColumn
                            If vboolTrueItemGroupModifier Then
                                vboolTrueItemGroupModifier = False
                                Exit For 'Go to add item modifier
                            End If
                        Next lngRowsGrpCodeFomd
                    End If

                    ' There was a group-code match earlier but no slot was consumed. The selected
                    ' row's document id from cell 28 is reused and the modifier joins that group.
                    ' The parent stays blank, so it becomes the clicked id below.
                    If vboolFoundModifierGroupCodeID Then
                        vstrItemGroupRandomDocID = grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells(28).Value.ToString.Trim
                        vintItemSelGroupCodeFound = 1
                    End If

                    ' Still no group document id. For kinds 2 and 3, a row whose item name
                    ' contains "mitad" lends its document id and parent (cells 28 and 23). If that
                    ' document id is blank, a new random id is made and the parent is cleared.
                    ' Every other case gets a new random id.
                    If vstrItemGroupRandomDocID.Trim = "" Then
                        ' The selected row's cell 6 item name is looked up only for modifier kinds
                        ' 2 and 3.
                        If vintValueItemModifier = 2 Or vintValueItemModifier = 3 Then
                            vstrFalseItemGroupModifier = FindItemNameInfo(grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells(6).Value.ToString.Trim)
                            If InStr(1, vstrFalseItemGroupModifier.Trim.ToLower, "mitad") > 0 Then 'Lo agregue para poder asignarle ingredientes a la mitad en seleccion de mitades 5-04-15
                                vstrItemGroupRandomDocID = grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells(28).Value.ToString.Trim
                                vstrItemModifierArrayModifierGrpID = grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells(23).Value.ToString.Trim
                                If vstrItemGroupRandomDocID.Trim <> "" Then
                                    vintItemSelGroupCodeFound = 1
                                Else
                                    vstrItemGroupRandomDocID = fSearchRandom(6)
                                    vstrItemModifierArrayModifierGrpID = ""
                                End If
                            Else
                                vstrItemGroupRandomDocID = fSearchRandom(6)
                            End If
                        Else
                            vstrItemGroupRandomDocID = fSearchRandom(6)
                        End If

                    End If
                    ' The matrix id passed to the menu refresh is the group document id chosen
                    ' above.
                    vstrMatrixGroupRandomDocID = vstrItemGroupRandomDocID

                    ' A modifier with no parent found becomes its own parent id.
                    If vstrItemModifierArrayModifierGrpID.Trim = "" Then
                        vstrItemModifierArrayModifierGrpID = vstrItemThisClickid.Trim
                    End If
                End If
                ' vintItemSelGroupCodeFound is 1 when the document id came from a consumed slot,
                ' from cell 28 through the group-code match, or from a "mitad" row that had one.
                ' It is 0 when the id is new.
                lngItemCreated = AddPizzaItemsModifier(vstrItemThisClickid.Trim, vdoubleQtyPizzaString, vstrPizzaItemTopitemid, vstrPizzaItemName, vstrActiveMenuOpt, vstrSelModifierCodeID.Trim, vintValueItemModifier, vstrItemModifierArrayModifierGrpID.Trim, vintItemSelGroupID, strNewLine, vintItemSelGroupCodeFound, vstrItemGroupRandomDocID)

            End If
            ' The display flag is reset before the refresh, so a True value afterwards comes from
            ' this call.
            vboolModifiersItemDisplayed = False
            Call DisplayMenuModifiersItems(vstrItemThisClickid.Trim, True, lngItemCreated, vstrMatrixGroupRandomDocID, vintCompanyIDUsed, vintSelCompanyID)

            ' The click is recorded in the go-back history only when the refresh showed a modifier
            ' menu.
            If vboolModifiersItemDisplayed Then
                vboolModifiersItemDisplayed = False
                Dim boolGoBackArrayEmpty As Boolean = False
                ' Go-back index: if reading the bound fails with Err 9, the first entry goes to
                ' index 1 and index 0 is left unused. Otherwise the entry goes one past the
                ' current bound. Example: with bound 3, both arrays grow to 0..4, and the clicked
                ' id with type 2 is stored at index 4.
                Try
                    vlngModMenuKeyOptCountGoBack = UBound(vstrLastModMenuGrpIDSelectedGoBack, 1)
                Catch exUboundArray As Exception
                    If Err.Number = 9 Then
                        boolGoBackArrayEmpty = True
                    End If
                End Try
                If boolGoBackArrayEmpty Then
                    vlngModMenuKeyOptCountGoBack = 1
                Else
                    vlngModMenuKeyOptCountGoBack += 1
                End If
                ' ReDim Preserve keeps the earlier entries of both parallel arrays while adding
                ' the new index.
                ReDim Preserve vstrLastModMenuGrpIDSelectedGoBack(vlngModMenuKeyOptCountGoBack)
                ReDim Preserve vstrLastModMenuIDTypeSelectedGoBack(vlngModMenuKeyOptCountGoBack)
                vstrLastModMenuGrpIDSelectedGoBack(vlngModMenuKeyOptCountGoBack) = vstrItemThisClickid
                vstrLastModMenuIDTypeSelectedGoBack(vlngModMenuKeyOptCountGoBack) = 2
                vboolModMenuKeyOptCountGoForwardStart = True
                ' A new go-back entry resets forward navigation: both forward arrays are resized
                ' to bounds 0..1 and the start flag is set.
                ReDim Preserve vstrLastModMenuGrpIDSelectedGoForward(1)
                ReDim Preserve vstrLastModMenuIDTypeSelectedGoForward(1)
            End If

            ' Last step: push the next minimum-rule modifier group to the toolbar. Here a bound
            ' that fails with Err 9 becomes -1, and like 0 it skips this step.
            intFoundItem = False
            Try
                lngUBoundArray = UBound(vlngModifiersMinumumItem, 1)
            Catch exUboundArray As Exception
                If Err.Number = 9 Then
                    lngUBoundArray = -1
                End If
            End Try

            ' First choice is an open rule, not yet displayed, whose item is the one just clicked.
            ' It is marked displayed, so each rule is pushed at most once.
            If lngUBoundArray > 0 Then
                For i = 0 To lngUBoundArray
                    If vlngModifiersMinumumItem(i) > 0 Then
                        vboolModifierDeletedMin = vboolModifierRequiredDeletedMin(i)
                        vboolModifierDisplayedMin = vboolModifierRequiredDisplayedMin(i)
                        vlngModifiersItemIdMin = vlngModifiersRequiredItemIdMin(i)
                        vstrModifiersRndDocMin = vstrModifiersRequiredRndDocMin(i)
                        If Not vboolModifierDeletedMin AndAlso vboolModifierDisplayedMin = False Then
                            If vstrItemThisClickid.Trim = vlngModifiersItemIdMin.Trim Then
                                vboolModifierRequiredDisplayedMin(i) = True
                                vlngModifiersModNameMin = vlngModifiersRequiredModNameMin(i)
                                vlngModifiersGroupIdMin = vlngModifiersRequiredGroupIdMin(i)
                                intFoundItem = True
                                PushToolBarModifiers(vstrActiveMenuOpt.Trim, vlngModifiersGroupIdMin.Trim, vlngModifiersModNameMin.Trim)
                                Exit For
                            End If
                        End If
                    End If
                Next i
                ' If no such rule belongs to the clicked item, the first open undisplayed rule of
                ' any item is pushed instead, and only that one.
                If intFoundItem = False Then
                    For i = 0 To lngUBoundArray
                        If vlngModifiersMinumumItem(i) > 0 Then
                            vboolModifierDeletedMin = vboolModifierRequiredDeletedMin(i)
                            vboolModifierDisplayedMin = vboolModifierRequiredDisplayedMin(i)
                            vlngModifiersItemIdMin = vlngModifiersRequiredItemIdMin(i)
                            vstrModifiersRndDocMin = vstrModifiersRequiredRndDocMin(i)
                            If Not vboolModifierDeletedMin AndAlso vboolModifierDisplayedMin = False Then
                                vboolModifierRequiredDisplayedMin(i) = True
                                vlngModifiersModNameMin = vlngModifiersRequiredModNameMin(i)
                                vlngModifiersGroupIdMin = vlngModifiersRequiredGroupIdMin(i)
                                PushToolBarModifiers(vstrActiveMenuOpt.Trim, vlngModifiersGroupIdMin.Trim, vlngModifiersModNameMin.Trim)
                                Exit Sub
                            End If
                        End If
                    Next i
                End If
            End If

        End If


    End Sub

End Class
