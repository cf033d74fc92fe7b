' Adds one item or ingredient to the order shown in the shopping cart grid, in two modes chosen by
' vboolRestaurantToppingOption. After the input checks it reads fixed cells of the selected cart
' row, scans the form-level maximum and minimum modifier rule arrays, and credits at most one
' minimum rule through up to three matching passes. In topping mode those passes can also claim a
' slot in the group-slot grids, which are built when a parent item with maximum groups is added
' and consumed when a later topping matches a slot. The row is then added through AddPizzaItems or
' AddPizzaItemsModifierMicros, modifier menus are displayed, the go-back history is extended, and
' the toolbar for the next unfinished rule is pushed. All rule arrays, grids and history arrays
' live on the form and persist between calls, so results depend on the items added before.
Imports System.Data.SqlClient
Imports MySql.Data.MySqlClient
Partial Public Class frmLanneRo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Adds the item or ingredient aioItemCode to the current order. It checks branch, order type
    ''' and customer, credits the matching minimum and maximum modifier rules, then shows the next
    ''' required or allowed modifier choices. Any exception is caught at the end and shown in a
    ''' message, and changes made before the failure are kept.
    ''' </summary>
    Private Sub AddNewItemOrderAllowedCondMicros(ByVal aioItemCode As String)
        ' Any unexpected failure, such as a bad quantity or a grid read outside the small Try
        ' blocks, jumps straight to the message at the end and skips every remaining step,
        ' including the add and the display calls.
        Try
            ' Set before any validation, so the flag is True on return even when a check below
            ' exits early; it is set again just before the topping add.
            vboolNovalidateMinimumOrMaximum = True

            Dim strRequiredModifierCodeId As String = ""
            Dim strRequiredModifierItemId As String = ""
            ' Counters ending in MyBased drive the scans tied to the selected cart row; the plain
            ' Maximum counters serve the group-slot block further down, and the plain Minimum ones
            ' the closing scans that choose what to show next.
            Dim lngMinimumArrayCountMyBased As Integer = 0
            Dim lngMinimumArrayCount As Integer = 0
            Dim lngMinimumArrayLngtMyBased As Long = 0
            Dim lngMinimumArrayLngt As Long = 0
            Dim lngMaximumArrayLngtMyBased As Long = 0
            Dim lngMaximumArrayLngt As Long = 0
            Dim lngGroupCodeIdArrayParentCount As Long = 0
            Dim lngGroupCodeIdArrayChildCount As Long = 0
            Dim lngNewLastRowCount As Long = 0
            Dim boolLeaveLoop As Boolean = False
            Dim lngGroupCodeIdArrayParentCountLoop As Integer = 0
            Dim lngGroupCodeIdArrayChildCountLoop As Integer = 0
            Dim lngMaximumArrayCountMyBased As Long = 0
            Dim lngMaximumArrayCount As Long = 0
            Dim boolAllowedMinimumFound As Boolean = False
            Dim boolSameItemModOptFoundMin As Boolean = False
            Dim boolRequiredFound As Boolean = False
            Dim boolAllowedMinimumAddedTopping As Boolean = False
            Dim lngMinimumArrayLngtCount As Integer = 0
            Dim vlngModifierCompletedMinSum As Integer = 0

            'Validate Order Type and Store
            If cmbOrderType.Text.Trim = "" Then
                ' The three checks run in a fixed order and stop at the first failure, so only one
                ' message is shown; apart from the flag above, no order, grid or rule state has
                ' been touched yet.
                MsgBox("The order type can not be emtpy.", MsgBoxStyle.Critical)
                Exit Sub
            End If
            If cmbStores.Text.Trim = "" Then
                MsgBox("The branch can not be emtpy.", MsgBoxStyle.Critical)
                Exit Sub
            End If
            'Validate Caller Selected
            If txtPhoneClient.Text.Trim = "" Then
                MsgBox("Please select the Customer prior to add items.", MsgBoxStyle.Critical)
                Exit Sub
            End If

            ' In topping mode an ingredient is attached to an existing cart line, so a current row
            ' is required; outside topping mode no row is needed and the later grid reads fall
            ' back to their defaults inside their Try blocks.
            If vboolRestaurantToppingOption Then
                'check if the index is greather than 0 wich means an item has been selected
                If grdShoppingCar.CurrentRow Is Nothing OrElse grdShoppingCar.CurrentRow.Index = -1 Then

                    'no row found
                    MsgBox("Please select a valid item prior to add Ingredient.", MsgBoxStyle.Critical)
                    Exit Sub
                End If

            End If

            'Menu Category Info
            Dim strRequiredItemId As String
            ' Category sequence and name come from the checked category button; lngCatSeq is a
            ' String despite its prefix and takes the button's Tag.
            Dim lngCatSeq As String = ""
            Dim strMenuCAt As String = ""
            Dim dblItemQuantity As Double = 0
            strRequiredItemId = ""


            ' The empty quantity box is filled with "1" on screen before the item code is checked,
            ' so the default stays visible even when the method exits at the empty-code test.
            If txtQtyPizza.Text = "" Then
                txtQtyPizza.Text = "1"
            End If

            strRequiredItemId = aioItemCode

            Dim btn As ToolStripButton
            ' If more than one button is checked the last one in toolbar order wins; if none is,
            ' both values stay empty and are passed on empty to the add calls.
            For Each btn In ctToolBarGral3MenuCategory.Items.OfType(Of ToolStripButton)()
                If btn.Checked Then
                    lngCatSeq = btn.Tag
                    strMenuCAt = btn.Text
                End If
            Next

            If strRequiredItemId = "" Then
                Exit Sub
            End If

            'Validate Item
            'Your item is validated above
            boolRequiredFound = False
            Dim lngMyCallCpnyIDEnabled As Integer = 0
            Dim lngMyCallCpnyIDReal As Integer = 0
            ' With company IDs enabled the pair becomes 1 and the selected company; otherwise both
            ' stay 0. The same pair goes to the topping add call and both display calls.
            If m_vboolEnabledCompanyID Then
                lngMyCallCpnyIDReal = vintSelectedCallCpnyID
                lngMyCallCpnyIDEnabled = 1
            End If

            Dim strSelectedModifierGroupIDMyBased As String = ""
            Dim strSelectedOptionBasedModifierGroupOpt As String = ""
            Dim strSelectedModifierMyBased As String = ""
            Dim boolSameItemModOptFoundMyBased As Boolean = False
            Dim strSelectedMinModItemBaseMyBased As String = ""
            Dim strCommentLineBased As String = ""
            Dim strBaseOptionsSelectedInfoType2 As String = ""
            Dim strSelectedFromComboItemCode As String = ""
            Dim lngFromLevelMenu As Integer = 0
            Dim lngSeqOrderForID As Integer = 0
            Dim strSelectedModGroupIDMyBased As String = ""
            Dim boolSameItemModOptFoundMaxNotCompleted As Boolean = False

            If vboolRestaurantToppingOption Then

                ' Each cell is read in its own Try, so an empty or unconvertible cell only leaves
                ' its variable at the default above. The indices are fixed column positions in the
                ' cart grid, so moving a grid column means changing every read in this method.
                Try
                    strSelectedMinModItemBaseMyBased = grdShoppingCar.Rows.Item(grdShoppingCar.CurrentRow.Index).Cells(6).Value
                Catch ex As Exception

                End Try

                Try
                    strSelectedModifierGroupIDMyBased = grdShoppingCar.Rows.Item(grdShoppingCar.CurrentRow.Index).Cells(19).Value
                Catch ex As Exception

                End Try

                Try
                    strCommentLineBased = grdShoppingCar.Rows.Item(grdShoppingCar.CurrentRow.Index).Cells(16).Value
                Catch ex As Exception

                End Try

                Try
                    lngFromLevelMenu = grdShoppingCar.Rows.Item(grdShoppingCar.CurrentRow.Index).Cells(24).Value
                Catch ex As Exception

                End Try

                Try
                    strBaseOptionsSelectedInfoType2 = grdShoppingCar.Rows.Item(grdShoppingCar.CurrentRow.Index).Cells(25).Value
                Catch ex As Exception

                End Try

                Try
                    strSelectedOptionBasedModifierGroupOpt = grdShoppingCar.Rows.Item(grdShoppingCar.CurrentRow.Index).Cells(23).Value
                Catch ex As Exception

                End Try
                Try
                    lngSeqOrderForID = grdShoppingCar.Rows.Item(grdShoppingCar.CurrentRow.Index).Cells(26).Value
                Catch ex As Exception

                End Try

                ' Starts True and is cleared by the two scans below when an open maximum rule
                ' matches the selected row.
                boolSameItemModOptFoundMyBased = True

                'Validate if maximum found Item Qty exceed
                Try
                    ' When UBound fails with error 9 (subscript out of range) the bound becomes 0;
                    ' because the scan runs only above 0, an array holding just index 0 is treated
                    ' the same as having no rules.
                    lngMaximumArrayLngtMyBased = UBound(vlngModifiersMaximumItem)
                Catch ex As Exception
                    If Err.Number = 9 Then
                        lngMaximumArrayLngtMyBased = 0
                    End If
                End Try

                If lngMaximumArrayLngtMyBased > 0 Then
                    ' Maximum rules are scanned from index 1, so slot 0 of the maximum arrays is
                    ' never considered, while the minimum passes below start at 0.
                    For lngMaximumArrayCountMyBased = 1 To lngMaximumArrayLngtMyBased
                        If vlngModifiersMaximumItem(lngMaximumArrayCountMyBased) > 0 Then
                            ' Each active rule is copied into the form-level Max fields and its
                            ' name looked up with FindItemNameInfo; after the loop these fields
                            ' hold the last rule visited, which is the matched one when the loop
                            ' exits early.
                            vlngModifiersItemIdMax = vlngModifiersRequiredItemIdMax(lngMaximumArrayCountMyBased)
                            vlngModifiersModNameMax = vlngModifiersRequiredModNameMax(lngMaximumArrayCountMyBased)
                            FindItemNameInfo(vlngModifiersItemIdMax)
                            vboolModifierDeletedMax = vboolModifierRequiredDeletedMax(lngMaximumArrayCountMyBased)
                            vlngModifiersGroupIdMax = vlngModifiersRequiredGroupIdMax(lngMaximumArrayCountMyBased)
                            vlngModifiersMaximumAdded = vlngModifiersMaximumItemAdded(lngMaximumArrayCountMyBased)
                            vstrModifiersRndDocMax = vstrModifiersRequiredRndDocMax(lngMaximumArrayCountMyBased)
                            vlngModifiersMaximumCompleted = vlngModifiersMaximumItemCompleted(lngMaximumArrayCountMyBased)
                            vlngModifiersRowCountSelMax = vlngModifiersRowCountItemSelMax(lngMaximumArrayCountMyBased)

                            If Not vboolModifierDeletedMax Then
                                If Not vlngModifiersMaximumItemCompleted(lngMaximumArrayCountMyBased) Then


                                    ' A rule counts only if it is neither deleted nor completed
                                    ' and its item equals the row's cell 6 value after trimming;
                                    ' the first such rule ends the scan.
                                    If strSelectedMinModItemBaseMyBased.Trim = vlngModifiersItemIdMax.Trim Then
                                        boolSameItemModOptFoundMyBased = False
                                        Exit For
                                    End If
                                End If
                            End If
                        End If
                    Next lngMaximumArrayCountMyBased

                    ' Runs only when the first scan found no match. For a level-1 row the rule
                    ' item is compared to cell 23 instead; for any other level the first open rule
                    ' clears the flag without exiting, so the Max fields end on the last active
                    ' rule.
                    If boolSameItemModOptFoundMyBased And vboolRestaurantToppingOption Then
                        For lngMaximumArrayCountMyBased = 1 To lngMaximumArrayLngtMyBased
                            If vlngModifiersMaximumItem(lngMaximumArrayCountMyBased) > 0 Then
                                vlngModifiersItemIdMax = vlngModifiersRequiredItemIdMax(lngMaximumArrayCountMyBased)
                                vlngModifiersModNameMax = vlngModifiersRequiredModNameMax(lngMaximumArrayCountMyBased)
                                FindItemNameInfo(vlngModifiersItemIdMax)
                                vboolModifierDeletedMax = vboolModifierRequiredDeletedMax(lngMaximumArrayCountMyBased)
                                vlngModifiersGroupIdMax = vlngModifiersRequiredGroupIdMax(lngMaximumArrayCountMyBased)
                                vlngModifiersMaximumAdded = vlngModifiersMaximumItemAdded(lngMaximumArrayCountMyBased)
                                vlngModifiersMaximumCompleted = vlngModifiersMaximumItemCompleted(lngMaximumArrayCountMyBased)
                                vlngModifiersRowCountSelMax = vlngModifiersRowCountItemSelMax(lngMaximumArrayCountMyBased)
                                vstrModifiersRndDocMax = vstrModifiersRequiredRndDocMax(lngMaximumArrayCountMyBased)
                                If Not vboolModifierDeletedMax Then
                                    If Not vlngModifiersMaximumItemCompleted(lngMaximumArrayCountMyBased) Then

                                        If lngFromLevelMenu = 1 Then
                                            If strSelectedOptionBasedModifierGroupOpt.Trim = vlngModifiersItemIdMax.Trim Then
                                                boolSameItemModOptFoundMyBased = False
                                                Exit For
                                            End If
                                        Else
                                            boolSameItemModOptFoundMyBased = False
                                        End If
                                    End If
                                End If
                            End If
                        Next lngMaximumArrayCountMyBased
                    End If
                End If
                'Validate if maximum found Item Qty exceed - end
            End If

            ' Both flags start False on every call; of the two, only
            ' boolAllowedMinimumAddedTopping is set True below, when a group slot is claimed.
            boolAllowedMinimumAddedTopping = False
            boolAllowedMinimumFound = False
            'looks if there is any required and not completed
            'Sets Item Required as completed
            'This section veriffies compeleted
            Try
                ' Same bound handling as the maximum array: error 9 gives 0, and a bound of 0
                ' skips all three passes.
                lngMinimumArrayLngtMyBased = UBound(vlngModifiersMinumumItem)
            Catch ex As Exception
                If Err.Number = 9 Then
                    lngMinimumArrayLngtMyBased = 0
                End If
            End Try

            'determine if condiments has attached value
            Try
                ' These reads run in both modes and overwrite the topping-mode values read
                ' earlier; cell 25 now goes to strSelectedFromComboItemCode rather than
                ' strBaseOptionsSelectedInfoType2.
                strCommentLineBased = grdShoppingCar.Rows.Item(grdShoppingCar.CurrentRow.Index).Cells(16).Value
            Catch ex As Exception

            End Try

            'gets that it is from other menu type (Combo or Topping / selected item)
            Try
                lngFromLevelMenu = grdShoppingCar.Rows.Item(grdShoppingCar.CurrentRow.Index).Cells(24).Value
            Catch ex As Exception

            End Try

            'gets additional condiments (special condimentes)
            Try
                strSelectedFromComboItemCode = grdShoppingCar.Rows.Item(grdShoppingCar.CurrentRow.Index).Cells(25).Value
            Catch ex As Exception

            End Try


            ' The base item for the minimum rules depends on the menu level: level 1 uses cell 23,
            ' every other level uses cell 6. A level-0 row with comment type "2" uses cell 6, and
            ' any level-1 row uses cell 23 whatever its comment type.
            If strCommentLineBased.Trim = "2" And lngFromLevelMenu <> 1 Then
                Try
                    strSelectedMinModItemBaseMyBased = grdShoppingCar.Rows.Item(grdShoppingCar.CurrentRow.Index).Cells(6).Value
                Catch ex As Exception

                End Try
            ElseIf lngFromLevelMenu = 1 Then
                Try
                    strSelectedMinModItemBaseMyBased = grdShoppingCar.Rows.Item(grdShoppingCar.CurrentRow.Index).Cells(23).Value
                Catch ex As Exception

                End Try
            Else
                Try
                    strSelectedMinModItemBaseMyBased = grdShoppingCar.Rows.Item(grdShoppingCar.CurrentRow.Index).Cells(6).Value
                Catch ex As Exception

                End Try
            End If

            ' Pass 1 credits the first open minimum rule whose item equals the base item and whose
            ' group accepts the new item according to ValidateItemModRequirement. A rule is open
            ' while its completed count is below its minimum; with a minimum of 2 and 1 completed,
            ' this add raises the count to 2 and closes it.
            If lngMinimumArrayLngtMyBased > 0 Then
                For lngMinimumArrayCountMyBased = 0 To lngMinimumArrayLngtMyBased
                    ' Rules with a minimum of 0 or less are skipped; each active rule is first
                    ' copied into the form-level Min fields, so those fields end on the last rule
                    ' visited.
                    If vlngModifiersMinumumItem(lngMinimumArrayCountMyBased) > 0 Then
                        strRequiredModifierCodeId = vlngModifiersRequiredItemIdMin(lngMinimumArrayCountMyBased)
                        strRequiredModifierItemId = vlngModifiersRequiredModNameMin(lngMinimumArrayCountMyBased)
                        vboolModifierAddedMin = vboolModifierRequiredAddedMin(lngMinimumArrayCountMyBased)
                        vlngModifierCompletedMin = vlngModifierRequiredCompletedMin(lngMinimumArrayCountMyBased)
                        vboolModifierDisplayedMin = vboolModifierRequiredDisplayedMin(lngMinimumArrayCountMyBased)
                        vboolModifierDeletedMin = vboolModifierRequiredDeletedMin(lngMinimumArrayCountMyBased)
                        vlngModifiersGroupIdMin = vlngModifiersRequiredGroupIdMin(lngMinimumArrayCountMyBased)
                        vstrModifiersRndDocMin = vstrModifiersRequiredRndDocMin(lngMinimumArrayCountMyBased)

                        If Not vboolModifierDeletedMin Then
                            If vlngModifierCompletedMin < vlngModifiersMinumumItem(lngMinimumArrayCountMyBased) Then
                                If strSelectedMinModItemBaseMyBased.Trim = strRequiredModifierCodeId.Trim Then

                                    ' When the base item matches but the group check fails, the
                                    ' loop moves on to the next rule instead of stopping.
                                    If ValidateItemModRequirement(vlngModifiersGroupIdMin.Trim, strRequiredItemId.Trim) Then
                                        boolRequiredFound = True
                                        vboolModifierRequiredAddedMin(lngMinimumArrayCountMyBased) = True
                                        ' Crediting marks the rule as added and raises its
                                        ' completed count by exactly one per call, whatever
                                        ' quantity was entered.
                                        vlngModifierRequiredCompletedMin(lngMinimumArrayCountMyBased) = vlngModifierRequiredCompletedMin(lngMinimumArrayCountMyBased) + 1
                                        If vboolRestaurantToppingOption Then
                                            boolAllowedMinimumFound = False
                                            'Verify modifier topping id and group code idboolGroupCodeIdFoundArray
                                            Try
                                                ' In topping mode the credited rule may also claim a
                                                ' group slot: the first slot whose parent equals the
                                                ' rule's item and is not yet found gets the new item
                                                ' code as its child. A grid with an upper bound of 0
                                                ' in either dimension is skipped.
                                                lngGroupCodeIdArrayParentCount = UBound(vstrGroupCodeIdParentArray, 1)
                                                lngGroupCodeIdArrayChildCount = UBound(vstrGroupCodeIdParentArray, 2)
                                            Catch ex As Exception
                                                If Err.Number = 9 Then
                                                    lngGroupCodeIdArrayParentCount = 0
                                                    lngGroupCodeIdArrayChildCount = 0
                                                End If
                                            End Try

                                            If lngGroupCodeIdArrayParentCount > 0 And lngGroupCodeIdArrayChildCount > 0 Then
                                                boolLeaveLoop = False
                                                For lngGroupCodeIdArrayParentCountLoop = 0 To lngGroupCodeIdArrayParentCount
                                                    For lngGroupCodeIdArrayChildCountLoop = 0 To lngGroupCodeIdArrayChildCount
                                                        If strRequiredModifierCodeId.Trim = vstrGroupCodeIdParentArray(lngGroupCodeIdArrayParentCountLoop, lngGroupCodeIdArrayChildCountLoop).Trim Then
                                                            If Not vboolGroupCodeIdFoundArray(lngGroupCodeIdArrayParentCountLoop, lngGroupCodeIdArrayChildCountLoop) Then
                                                                vstrGroupCodeIdChaildArray(lngGroupCodeIdArrayParentCountLoop, lngGroupCodeIdArrayChildCountLoop) = strRequiredItemId.Trim
                                                                boolAllowedMinimumAddedTopping = True
                                                                boolLeaveLoop = True
                                                                Exit For
                                                            End If
                                                        End If
                                                    Next lngGroupCodeIdArrayChildCountLoop

                                                    ' The outer loop stops only through boolLeaveLoop,
                                                    ' which is reset right away so the next slot search
                                                    ' starts clean.
                                                    If boolLeaveLoop Then
                                                        boolLeaveLoop = False
                                                        Exit For
                                                    End If
                                                Next lngGroupCodeIdArrayParentCountLoop
                                            End If
                                        End If

                                        ' Leaving here means this pass credits at most one rule,
                                        ' and boolRequiredFound keeps passes 2 and 3 from running.
                                        Exit For
                                    End If
                                End If
                            End If
                        End If
                    End If

                Next lngMinimumArrayCountMyBased
            End If

            If Not boolRequiredFound Then

                ' Pass 2 drops the base-item match: the first open rule whose group accepts the
                ' new item is credited, with the same optional slot claim as pass 1.
                If lngMinimumArrayLngtMyBased > 0 Then
                    For lngMinimumArrayCountMyBased = 0 To lngMinimumArrayLngtMyBased
                        If vlngModifiersMinumumItem(lngMinimumArrayCountMyBased) > 0 Then
                            strRequiredModifierCodeId = vlngModifiersRequiredItemIdMin(lngMinimumArrayCountMyBased)
                            strRequiredModifierItemId = vlngModifiersRequiredModNameMin(lngMinimumArrayCountMyBased)
                            vboolModifierAddedMin = vboolModifierRequiredAddedMin(lngMinimumArrayCountMyBased)
                            vlngModifierCompletedMin = vlngModifierRequiredCompletedMin(lngMinimumArrayCountMyBased)
                            vboolModifierDisplayedMin = vboolModifierRequiredDisplayedMin(lngMinimumArrayCountMyBased)
                            vboolModifierDeletedMin = vboolModifierRequiredDeletedMin(lngMinimumArrayCountMyBased)
                            vlngModifiersGroupIdMin = vlngModifiersRequiredGroupIdMin(lngMinimumArrayCountMyBased)
                            vstrModifiersRndDocMin = vstrModifiersRequiredRndDocMin(lngMinimumArrayCountMyBased)

                            If Not vboolModifierDeletedMin Then
                                If vlngModifierCompletedMin < vlngModifiersMinumumItem(lngMinimumArrayCountMyBased) Then

                                    ' Rules whose group check fails are skipped and the scan goes
                                    ' on to the next one.
                                    If ValidateItemModRequirement(vlngModifiersGroupIdMin.Trim, strRequiredItemId.Trim) Then
                                        boolRequiredFound = True
                                        vboolModifierRequiredAddedMin(lngMinimumArrayCountMyBased) = True
                                        vlngModifierRequiredCompletedMin(lngMinimumArrayCountMyBased) = vlngModifierRequiredCompletedMin(lngMinimumArrayCountMyBased) + 1
                                        If vboolRestaurantToppingOption Then
                                            boolAllowedMinimumFound = False
                                            'Verify modifier topping id and group code idboolGroupCodeIdFoundArray
                                            Try
                                                lngGroupCodeIdArrayParentCount = UBound(vstrGroupCodeIdParentArray, 1)
                                                lngGroupCodeIdArrayChildCount = UBound(vstrGroupCodeIdParentArray, 2)
                                            Catch ex As Exception
                                                If Err.Number = 9 Then
                                                    lngGroupCodeIdArrayParentCount = 0
                                                    lngGroupCodeIdArrayChildCount = 0
                                                End If
                                            End Try

                                            If lngGroupCodeIdArrayParentCount > 0 And lngGroupCodeIdArrayChildCount > 0 Then
                                                boolLeaveLoop = False
                                                For lngGroupCodeIdArrayParentCountLoop = 0 To lngGroupCodeIdArrayParentCount
                                                    For lngGroupCodeIdArrayChildCountLoop = 0 To lngGroupCodeIdArrayChildCount
                                                        If strRequiredModifierCodeId.Trim = vstrGroupCodeIdParentArray(lngGroupCodeIdArrayParentCountLoop, lngGroupCodeIdArrayChildCountLoop).Trim Then
                                                            If Not vboolGroupCodeIdFoundArray(lngGroupCodeIdArrayParentCountLoop, lngGroupCodeIdArrayChildCountLoop) Then
                                                                vstrGroupCodeIdChaildArray(lngGroupCodeIdArrayParentCountLoop, lngGroupCodeIdArrayChildCountLoop) = strRequiredItemId.Trim
                                                                boolAllowedMinimumAddedTopping = True
                                                                boolLeaveLoop = True
                                                                Exit For
                                                            End If
                                                        End If
                                                    Next lngGroupCodeIdArrayChildCountLoop

                                                    If boolLeaveLoop Then
                                                        boolLeaveLoop = False
                                                        Exit For
                                                    End If
                                                Next lngGroupCodeIdArrayParentCountLoop
                                            End If
                                        End If

                                        Exit For
                                    End If
                                End If
                            End If
                        End If

                    Next lngMinimumArrayCountMyBased
                End If
            End If

            ' Pass 3 runs only in topping mode when neither earlier pass credited a rule. It looks
            ' up both names with FindItemNameInfo and then tests only the first open rule: a
            ' rejection ends the pass without trying later rules, an acceptance credits it.
            ' boolRequiredFound is not set here.
            If Not boolRequiredFound And vboolRestaurantToppingOption Then
                If lngMinimumArrayLngtMyBased > 0 Then
                    For lngMinimumArrayCountMyBased = 0 To lngMinimumArrayLngtMyBased
                        If vlngModifiersMinumumItem(lngMinimumArrayCountMyBased) > 0 Then
                            strRequiredModifierCodeId = vlngModifiersRequiredItemIdMin(lngMinimumArrayCountMyBased)
                            strRequiredModifierItemId = vlngModifiersRequiredModNameMin(lngMinimumArrayCountMyBased)
                            vboolModifierAddedMin = vboolModifierRequiredAddedMin(lngMinimumArrayCountMyBased)
                            vlngModifierCompletedMin = vlngModifierRequiredCompletedMin(lngMinimumArrayCountMyBased)
                            vboolModifierDisplayedMin = vboolModifierRequiredDisplayedMin(lngMinimumArrayCountMyBased)
                            vboolModifierDeletedMin = vboolModifierRequiredDeletedMin(lngMinimumArrayCountMyBased)
                            vlngModifiersGroupIdMin = vlngModifiersRequiredGroupIdMin(lngMinimumArrayCountMyBased)
                            vstrModifiersRndDocMin = vstrModifiersRequiredRndDocMin(lngMinimumArrayCountMyBased)

                            If Not vboolModifierDeletedMin Then
                                If vlngModifierCompletedMin < vlngModifiersMinumumItem(lngMinimumArrayCountMyBased) Then
                                    FindItemNameInfo(strRequiredModifierCodeId)
                                    FindItemNameInfo(strRequiredItemId.Trim)
                                    If Not ValidateItemModRequirement(vlngModifiersGroupIdMin.Trim, strRequiredItemId.Trim) Then
                                        Exit For
                                    End If
                                    ' Credit is given as in the earlier passes: the rule is marked
                                    ' added and its completed count goes up by one.
                                    vboolModifierRequiredAddedMin(lngMinimumArrayCountMyBased) = True
                                    vlngModifierRequiredCompletedMin(lngMinimumArrayCountMyBased) = vlngModifierRequiredCompletedMin(lngMinimumArrayCountMyBased) + 1
                                    If vboolRestaurantToppingOption Then
                                        boolAllowedMinimumFound = False
                                        'Verify modifier topping id and group code idboolGroupCodeIdFoundArray
                                        Try
                                            lngGroupCodeIdArrayParentCount = UBound(vstrGroupCodeIdParentArray, 1)
                                            lngGroupCodeIdArrayChildCount = UBound(vstrGroupCodeIdParentArray, 2)
                                        Catch ex As Exception
                                            If Err.Number = 9 Then
                                                lngGroupCodeIdArrayParentCount = 0
                                                lngGroupCodeIdArrayChildCount = 0
                                            End If
                                        End Try

                                        If lngGroupCodeIdArrayParentCount > 0 And lngGroupCodeIdArrayChildCount > 0 Then
                                            boolLeaveLoop = False
                                            For lngGroupCodeIdArrayParentCountLoop = 0 To lngGroupCodeIdArrayParentCount
                                                For lngGroupCodeIdArrayChildCountLoop = 0 To lngGroupCodeIdArrayChildCount
                                                    If strRequiredModifierCodeId.Trim = vstrGroupCodeIdParentArray(lngGroupCodeIdArrayParentCountLoop, lngGroupCodeIdArrayChildCountLoop).Trim Then
                                                        If Not vboolGroupCodeIdFoundArray(lngGroupCodeIdArrayParentCountLoop, lngGroupCodeIdArrayChildCountLoop) Then
                                                            vstrGroupCodeIdChaildArray(lngGroupCodeIdArrayParentCountLoop, lngGroupCodeIdArrayChildCountLoop) = strRequiredItemId.Trim
                                                            boolAllowedMinimumAddedTopping = True
                                                            boolLeaveLoop = True
                                                            ' As in the first two passes, claiming a slot here
                                                            ' only leaves the group search; the item is still
                                                            ' added to the cart below.
                                                            Exit For
                                                        End If
                                                    End If
                                                Next lngGroupCodeIdArrayChildCountLoop

                                                If boolLeaveLoop Then
                                                    boolLeaveLoop = False
                                                    Exit For
                                                End If
                                            Next lngGroupCodeIdArrayParentCountLoop
                                        End If
                                    End If
                                    Exit For
                                End If
                            End If
                        End If

                    Next lngMinimumArrayCountMyBased
                End If
            End If
            'This section verifies compelted - end

            boolSameItemModOptFoundMaxNotCompleted = False
            ' When no pass claimed a slot in topping mode, a level-0 row with sequence order 1
            ' gets a second chance if the new item's group code under the active modifier option
            ' equals the row's group ID from cell 19.
            If Not boolAllowedMinimumFound And Not boolAllowedMinimumAddedTopping And vboolRestaurantToppingOption Then
                If lngFromLevelMenu = 0 And lngSeqOrderForID = 1 Then
                    If fFindModifierGroupCodeID(strRequiredItemId.Trim, vstrActiveModifierOpt.Trim).Trim = strSelectedModifierGroupIDMyBased.Trim Then

                        Try
                            strSelectedModGroupIDMyBased = grdShoppingCar.Rows.Item(grdShoppingCar.CurrentRow.Index).Cells(23).Value
                        Catch ex As Exception

                        End Try
                        ' This flag makes the add below reuse the row's cell 28 sequence ID,
                        ' unless a slot match further down clears it.
                        boolSameItemModOptFoundMaxNotCompleted = True
                        Try
                            ' Same bound handling as before; only maximum rules from index 1 are
                            ' checked.
                            lngMaximumArrayLngt = UBound(vlngModifiersMaximumItem)
                        Catch ex As Exception
                            If Err.Number = 9 Then
                                lngMaximumArrayLngt = 0
                            End If
                        End Try

                        If lngMaximumArrayLngt > 0 Then
                            For lngMaximumArrayCount = 1 To lngMaximumArrayLngt
                                If vlngModifiersMaximumItem(lngMaximumArrayCount) > 0 Then
                                    vlngModifiersItemIdMax = vlngModifiersRequiredItemIdMax(lngMaximumArrayCount)
                                    vlngModifiersModNameMax = vlngModifiersRequiredModNameMax(lngMaximumArrayCount)
                                    FindItemNameInfo(vlngModifiersItemIdMax)
                                    vboolModifierDeletedMax = vboolModifierRequiredDeletedMax(lngMaximumArrayCount)
                                    vlngModifiersGroupIdMax = vlngModifiersRequiredGroupIdMax(lngMaximumArrayCount)
                                    vlngModifiersMaximumAdded = vlngModifiersMaximumItemAdded(lngMaximumArrayCount)
                                    vstrModifiersRndDocMax = vstrModifiersRequiredRndDocMax(lngMaximumArrayCount)
                                    vlngModifiersMaximumCompleted = vlngModifiersMaximumItemCompleted(lngMaximumArrayCount)
                                    vlngModifiersRowCountSelMax = vlngModifiersRowCountItemSelMax(lngMaximumArrayCount)

                                    If Not vboolModifierDeletedMax Then
                                        If Not vlngModifiersMaximumItemCompleted(lngMaximumArrayCount) Then

                                            ' The first open maximum rule whose item equals the
                                            ' row's cell 23 value is used to claim a slot whose
                                            ' parent is that same value; the scan ends at that
                                            ' rule whether or not a free slot was found.
                                            If strSelectedModGroupIDMyBased.Trim = vlngModifiersItemIdMax.Trim Then

                                                Try
                                                    lngGroupCodeIdArrayParentCount = UBound(vstrGroupCodeIdParentArray, 1)
                                                    lngGroupCodeIdArrayChildCount = UBound(vstrGroupCodeIdParentArray, 2)
                                                Catch ex As Exception
                                                    If Err.Number = 9 Then
                                                        lngGroupCodeIdArrayParentCount = 0
                                                        lngGroupCodeIdArrayChildCount = 0
                                                    End If
                                                End Try

                                                If lngGroupCodeIdArrayParentCount > 0 And lngGroupCodeIdArrayChildCount > 0 Then
                                                    boolLeaveLoop = False
                                                    For lngGroupCodeIdArrayParentCountLoop = 0 To lngGroupCodeIdArrayParentCount
                                                        For lngGroupCodeIdArrayChildCountLoop = 0 To lngGroupCodeIdArrayChildCount
                                                            If strSelectedModGroupIDMyBased.Trim = vstrGroupCodeIdParentArray(lngGroupCodeIdArrayParentCountLoop, lngGroupCodeIdArrayChildCountLoop).Trim Then
                                                                If Not vboolGroupCodeIdFoundArray(lngGroupCodeIdArrayParentCountLoop, lngGroupCodeIdArrayChildCountLoop) Then
                                                                    ' Unlike the three passes, this claim does not set
                                                                    ' boolAllowedMinimumAddedTopping.
                                                                    vstrGroupCodeIdChaildArray(lngGroupCodeIdArrayParentCountLoop, lngGroupCodeIdArrayChildCountLoop) = strRequiredItemId.Trim
                                                                    boolLeaveLoop = True
                                                                    Exit For
                                                                End If
                                                            End If
                                                        Next lngGroupCodeIdArrayChildCountLoop

                                                        If boolLeaveLoop Then
                                                            boolLeaveLoop = False
                                                            Exit For
                                                        End If
                                                    Next lngGroupCodeIdArrayParentCountLoop
                                                End If

                                                Exit For
                                            End If
                                        End If
                                    End If
                                End If
                            Next lngMaximumArrayCount
                        End If
                    End If
                End If
            End If

            ' The quantity has to be numeric here. An empty box was already set to "1" above; any
            ' other non-numeric text makes CDbl throw, and the outer Catch shows the error and ends
            ' the method before the item is added.
            dblItemQuantity = CDbl(txtQtyPizza.Text)

            ' In topping mode the modifier option text decides vintValueItemModifier; outside it
            ' the field keeps its earlier value and is not passed to AddPizzaItems.
            strSelectedModifierMyBased = vstrActiveModifierOpt
            If vboolRestaurantToppingOption Then
                'This selects is value for ingridient action
                'properties of the item and execute the task
                If System.Text.RegularExpressions.Regex.IsMatch(strSelectedModifierMyBased.Trim.ToLower, "\bno\b") Then
                    vintValueItemModifier = 2
                ElseIf InStr(1, strSelectedModifierMyBased.Trim.ToLower, "extra", CompareMethod.Binary) > 0 Then
                    vintValueItemModifier = 3
                ElseIf InStr(1, strSelectedModifierMyBased.Trim.ToLower, "top", CompareMethod.Binary) > 0 Then
                    vintValueItemModifier = 3
                ElseIf InStr(1, strSelectedModifierMyBased.Trim.ToLower, "side", CompareMethod.Binary) > 0 Or InStr(1, strSelectedModifierMyBased.Trim.ToLower, "mitad", CompareMethod.Binary) > 0 Or InStr(1, strSelectedModifierMyBased.Trim.ToLower, "mtd", CompareMethod.Binary) > 0 Then
                    vintValueItemModifier = 4
                ElseIf InStr(1, strSelectedModifierMyBased.Trim.ToLower, "extra", CompareMethod.Binary) = 0 And InStr(1, strSelectedModifierMyBased.Trim.ToLower, "top", CompareMethod.Binary) > 0 Then
                    vintValueItemModifier = 1
                ElseIf InStr(1, strSelectedModifierMyBased.Trim.ToLower, "extra", CompareMethod.Binary) = 0 And InStr(1, strSelectedModifierMyBased.Trim.ToLower, "top", CompareMethod.Binary) = 0 _
                    And Not System.Text.RegularExpressions.Regex.IsMatch(strSelectedModifierMyBased.Trim.ToLower, "\bno\b") And InStr(1, strSelectedModifierMyBased.Trim.ToLower, "side", CompareMethod.Binary) = 0 Then
                    vintValueItemModifier = 1
                End If
            End If

            Dim strMyMainRndDocIDOptBased As String = ""
            Dim strMyRndDocIDOptBased As String = ""
            Dim strMyItemSeqIDOptBased As String = ""
            ' Outside topping mode one fresh value from fSearchRandom(6) serves as both the line's
            ' sequence ID and the random document ID handed to the display calls.
            If Not vboolRestaurantToppingOption Then
                strMyItemSeqIDOptBased = fSearchRandom(6)
                strMyRndDocIDOptBased = strMyItemSeqIDOptBased
                ' The returned row count is handed to both display calls below.
                lngNewLastRowCount = AddPizzaItems(strRequiredItemId.Trim, dblItemQuantity, lngCatSeq, strMenuCAt, vstrActiveMenuOpt, strSelectedModifierMyBased, strMyItemSeqIDOptBased)
            Else
                Dim lngFromLevelMenuOptBased As Integer = 0
                Dim lngSeqOrderForIDOptBased As Integer = 0
                Dim strItemFromLevelMenuOptBased As String = ""
                strMyMainRndDocIDOptBased = ""
                ' A group ID already chosen on the form takes priority; only when it is blank is
                ' the group looked up from the item and the modifier text.
                vstrSelModifierCodeID = m_vstrOptionModifierGroupIdSelected
                If vstrSelModifierCodeID.Trim = "" Then
                    vstrSelModifierCodeID = fFindModifierGroupCodeID(strRequiredItemId.Trim, strSelectedModifierMyBased.Trim)
                End If

                strMyItemSeqIDOptBased = ""
                'validates if topping ID has a predefined value
                ValidateItemModifierHasRequirementMics(strRequiredItemId.Trim)

                ' Tested right after ValidateItemModifierHasRequirementMics runs; a value above 0
                ' makes the new item the parent of fresh group-slot grids, replacing any grids
                ' left from an earlier parent.
                If CDbl(vlngFindItemMaximumCount) > 0 Then
                    ' The four grids share one shape, taken from the count and the total stored at
                    ' that count's index. With a count of 2 and vlngFindItemTotalMaximumCount(2) =
                    ' 3, each grid gets bounds (2, 3), which is 3 by 4 = 12 slots.
                    vstrGroupCodeIdParentArray = New String(CInt(vlngFindItemMaximumCount), CInt(vlngFindItemTotalMaximumCount(CInt(vlngFindItemMaximumCount)))) {}
                    vstrGroupCodeIdChaildArray = New String(CInt(vlngFindItemMaximumCount), CInt(vlngFindItemTotalMaximumCount(CInt(vlngFindItemMaximumCount)))) {}
                    vboolGroupCodeIdFoundArray = New Boolean(CInt(vlngFindItemMaximumCount), CInt(vlngFindItemTotalMaximumCount(CInt(vlngFindItemMaximumCount)))) {}
                    vstrGroupRndDOCIDParentArray = New String(CInt(vlngFindItemMaximumCount), CInt(vlngFindItemTotalMaximumCount(CInt(vlngFindItemMaximumCount)))) {}
                    ' A single new sequence ID is copied into every slot, so toppings later
                    ' matched to any slot are added with this same sequence ID.
                    strMyItemSeqIDOptBased = fSearchRandom(6)

                    ' Every slot starts with the new item as parent, no child, not found, and the
                    ' shared sequence ID.
                    For lngGroupCodeIdArrayParentCountLoop = 0 To CInt(vlngFindItemMaximumCount)
                        For lngGroupCodeIdArrayChildCountLoop = 0 To CInt(vlngFindItemTotalMaximumCount(CInt(vlngFindItemMaximumCount)))
                            vstrGroupCodeIdParentArray(lngGroupCodeIdArrayParentCountLoop, lngGroupCodeIdArrayChildCountLoop) = strRequiredItemId.Trim
                            vstrGroupCodeIdChaildArray(lngGroupCodeIdArrayParentCountLoop, lngGroupCodeIdArrayChildCountLoop) = ""
                            vboolGroupCodeIdFoundArray(lngGroupCodeIdArrayParentCountLoop, lngGroupCodeIdArrayChildCountLoop) = False
                            vstrGroupRndDOCIDParentArray(lngGroupCodeIdArrayParentCountLoop, lngGroupCodeIdArrayChildCountLoop) = strMyItemSeqIDOptBased
                        Next lngGroupCodeIdArrayChildCountLoop
                    Next lngGroupCodeIdArrayParentCountLoop

                    ' The parent line is added with itself as main document ID, menu level 1 and
                    ' sequence order 0.
                    strMyMainRndDocIDOptBased = strRequiredItemId.Trim
                    lngFromLevelMenuOptBased = 1
                    lngSeqOrderForIDOptBased = 0
                    strMyRndDocIDOptBased = strMyItemSeqIDOptBased
                Else
                    ' Otherwise the item is treated as a possible topping of an existing parent. A
                    ' slot whose child was filled by the passes above in this same call is matched
                    ' here, and the first such slot not yet found supplies the main document ID
                    ' and sequence ID.
                    boolAllowedMinimumFound = False
                    Try
                        lngGroupCodeIdArrayParentCount = UBound(vstrGroupCodeIdParentArray, 1)
                        lngGroupCodeIdArrayChildCount = UBound(vstrGroupCodeIdParentArray, 2)
                    Catch ex As Exception
                        If Err.Number = 9 Then
                            lngGroupCodeIdArrayParentCount = 0
                            lngGroupCodeIdArrayChildCount = 0
                        End If
                    End Try

                    If lngGroupCodeIdArrayParentCount > 0 AndAlso lngGroupCodeIdArrayChildCount > 0 Then
                        boolLeaveLoop = False
                        For lngGroupCodeIdArrayParentCountLoop = 0 To lngGroupCodeIdArrayParentCount
                            For lngGroupCodeIdArrayChildCountLoop = 0 To lngGroupCodeIdArrayChildCount
                                If vstrGroupCodeIdChaildArray(lngGroupCodeIdArrayParentCountLoop, lngGroupCodeIdArrayChildCountLoop) = strRequiredItemId.Trim Then
                                    If Not vboolGroupCodeIdFoundArray(lngGroupCodeIdArrayParentCountLoop, lngGroupCodeIdArrayChildCountLoop) Then
                                        ' A slot match overrides the group-match flag set earlier,
                                        ' so the slot's sequence ID wins over the row's cell 28
                                        ' value.
                                        boolSameItemModOptFoundMaxNotCompleted = False
                                        strMyMainRndDocIDOptBased = vstrGroupCodeIdParentArray(lngGroupCodeIdArrayParentCountLoop, lngGroupCodeIdArrayChildCountLoop)
                                        strMyItemSeqIDOptBased = vstrGroupRndDOCIDParentArray(lngGroupCodeIdArrayParentCountLoop, lngGroupCodeIdArrayChildCountLoop)
                                        ' Marking the slot found keeps it from being matched again
                                        ' by a later topping.
                                        vboolGroupCodeIdFoundArray(lngGroupCodeIdArrayParentCountLoop, lngGroupCodeIdArrayChildCountLoop) = True
                                        lngSeqOrderForIDOptBased = 1
                                        boolLeaveLoop = True
                                        Exit For
                                    End If
                                End If
                            Next lngGroupCodeIdArrayChildCountLoop

                            If boolLeaveLoop Then
                                boolLeaveLoop = False
                                Exit For
                            End If
                        Next lngGroupCodeIdArrayParentCountLoop
                    End If

                    ' Without a slot match, the earlier group match makes the add reuse the
                    ' selected row's cell 28 value with sequence order 1; a failed read leaves the
                    ' ID empty for the step below.
                    If boolSameItemModOptFoundMaxNotCompleted Then
                        Try
                            strMyItemSeqIDOptBased = grdShoppingCar.Rows.Item(grdShoppingCar.CurrentRow.Index).Cells(28).Value.ToString.Trim
                        Catch ex As Exception

                        End Try

                        lngSeqOrderForIDOptBased = 1
                    End If

                    ' If no sequence ID is known yet, a value of 2 or 3 on a row whose item name
                    ' contains "mitad" joins that row, reusing its cell 28 ID and cell 23 main ID;
                    ' if that row has no ID, a fresh one is made and the main ID cleared. All
                    ' other cases get a fresh ID.
                    If strMyItemSeqIDOptBased.Trim = "" Then
                        If vintValueItemModifier = 2 Or vintValueItemModifier = 3 Then
                            ' This read is outside any inner Try, so a Nothing value in cell 6
                            ' makes ToString fail and sends control to the outer Catch before the
                            ' add.
                            strItemFromLevelMenuOptBased = FindItemNameInfo(grdShoppingCar.Rows.Item(grdShoppingCar.CurrentRow.Index).Cells(6).Value.ToString.Trim)
                            If InStr(1, strItemFromLevelMenuOptBased.Trim.ToLower, "mitad", CompareMethod.Binary) > 0 Then
                                Try
                                    strMyItemSeqIDOptBased = grdShoppingCar.Rows.Item(grdShoppingCar.CurrentRow.Index).Cells(28).Value.ToString.Trim
                                Catch ex As Exception

                                End Try
                                Try
                                    strMyMainRndDocIDOptBased = grdShoppingCar.Rows.Item(grdShoppingCar.CurrentRow.Index).Cells(23).Value.ToString.Trim
                                Catch ex As Exception

                                End Try

                                If strMyItemSeqIDOptBased.Trim <> "" Then
                                    lngSeqOrderForIDOptBased = 1
                                Else
                                    strMyItemSeqIDOptBased = fSearchRandom(6)
                                    strMyMainRndDocIDOptBased = ""
                                End If
                            Else
                                strMyItemSeqIDOptBased = fSearchRandom(6)
                            End If
                        Else
                            strMyItemSeqIDOptBased = fSearchRandom(6)
                        End If
                    End If
                    ' The random document ID passed to the display calls equals the sequence ID
                    ' chosen above.
                    strMyRndDocIDOptBased = strMyItemSeqIDOptBased

                    ' A topping with no parent found falls back to its own code as main document
                    ' ID.
                    If strMyMainRndDocIDOptBased.Trim = "" Then
                        strMyMainRndDocIDOptBased = strRequiredItemId.Trim
                    End If
                End If
                vboolNovalidateMinimumOrMaximum = True

                ' The returned row count is handed to the display calls below.
                lngNewLastRowCount = AddPizzaItemsModifierMicros(strRequiredItemId.Trim, dblItemQuantity, lngCatSeq, strMenuCAt, vstrActiveMenuOpt, vstrSelModifierCodeID.Trim, vintValueItemModifier, strMyMainRndDocIDOptBased.Trim, lngFromLevelMenuOptBased, strSelectedModifierMyBased, lngSeqOrderForIDOptBased, strMyItemSeqIDOptBased, lngMyCallCpnyIDEnabled, lngMyCallCpnyIDReal)
            End If

            ' Reset here so that a True value seen after the display calls was set by the calls in
            ' between.
            vboolModifiersItemDisplayed = False

            ' Required modifiers are shown whenever a required group ID is set; allowed ones only
            ' outside topping mode and only when their ID differs from the required one, so the
            ' same group is not displayed twice.
            If vstrRequiredModifierIdSelectedMicros.Trim <> "" Then
                DisplayMenuModifiersItemsMics(vstrRequiredModifierIdSelectedMicros.Trim, True, lngNewLastRowCount, strMyRndDocIDOptBased, lngMyCallCpnyIDEnabled, lngMyCallCpnyIDReal)
            End If
            If Not vboolRestaurantToppingOption Then
                If (vstrAllowedModifierIdSelectedMicros.Trim <> "" And vstrAllowedModifierIdSelectedMicros.Trim <> vstrRequiredModifierIdSelectedMicros.Trim) Then
                    DisplayMenuModifierAllowedItemMics(vstrAllowedModifierIdSelectedMicros.Trim, True, lngNewLastRowCount, strMyRndDocIDOptBased, lngMyCallCpnyIDEnabled, lngMyCallCpnyIDReal)
                End If
            End If
            ' After a modifier menu was shown, the item is pushed onto the go-back history with
            ' type 2 and the go-forward history is cut back.
            If vboolModifiersItemDisplayed Then
                vboolModifiersItemDisplayed = False

                Dim boolIsError As Boolean = False
                ' If UBound fails with error 9 the history starts at index 1; otherwise the new
                ' index is one past the current upper bound. With an upper bound of 3 the entry
                ' goes to index 4, and both arrays grow to bound 4 while keeping entries 0 to 3.
                Try
                    vlngModMenuKeyOptCountGoBack = UBound(vstrLastModMenuGrpIDSelectedGoBack)
                Catch ex As Exception
                    If Err.Number = 9 Then
                        boolIsError = True
                    End If
                End Try

                If boolIsError Then
                    vlngModMenuKeyOptCountGoBack = 1
                Else
                    vlngModMenuKeyOptCountGoBack = vlngModMenuKeyOptCountGoBack + 1
                End If
                ReDim Preserve vstrLastModMenuGrpIDSelectedGoBack(vlngModMenuKeyOptCountGoBack)
                ReDim Preserve vstrLastModMenuIDTypeSelectedGoBack(vlngModMenuKeyOptCountGoBack)

                ' A failure in either assignment is ignored, leaving that history slot at its
                ' default.
                Try
                    vstrLastModMenuGrpIDSelectedGoBack(vlngModMenuKeyOptCountGoBack) = strRequiredItemId
                    vstrLastModMenuIDTypeSelectedGoBack(vlngModMenuKeyOptCountGoBack) = 2
                Catch ex As Exception

                End Try

                ' ReDim Preserve to an upper bound of 1 keeps only indices 0 and 1 of the
                ' go-forward arrays and drops the rest.
                vboolModMenuKeyOptCountGoForwardStart = True
                ReDim Preserve vstrLastModMenuGrpIDSelectedGoForward(1)
                ReDim Preserve vstrLastModMenuIDTypeSelectedGoForward(1)
            End If

            'Get info and enables button of the first Unfinished required or allowed info
            boolSameItemModOptFoundMin = False
            ' Picks the next minimum rule to show: first a not-yet-displayed rule whose item is
            ' the item just added, otherwise the first not-yet-displayed rule of any item. Here
            ' error 9 gives -1, and the scans run only when the bound is above 0.
            Try
                lngMinimumArrayLngt = UBound(vlngModifiersMinumumItem)
            Catch ex As Exception
                If Err.Number = 9 Then
                    lngMinimumArrayLngt = -1
                End If
            End Try

            If lngMinimumArrayLngt > 0 Then
                For lngMinimumArrayCount = 0 To lngMinimumArrayLngt
                    If vlngModifiersMinumumItem(lngMinimumArrayCount) > 0 Then
                        vboolModifierDeletedMin = vboolModifierRequiredDeletedMin(lngMinimumArrayCount)
                        vboolModifierDisplayedMin = vboolModifierRequiredDisplayedMin(lngMinimumArrayCount)
                        strRequiredModifierCodeId = vlngModifiersRequiredItemIdMin(lngMinimumArrayCount)
                        vstrModifiersRndDocMin = vstrModifiersRequiredRndDocMin(lngMinimumArrayCount)
                        If Not vboolModifierDeletedMin Then
                            If Not vboolModifierDisplayedMin Then
                                ' Deleted rules are skipped even if never displayed; the chosen
                                ' rule is marked displayed before its toolbar is pushed, so a
                                ' later call moves on to the next one.
                                If strRequiredItemId.Trim = strRequiredModifierCodeId.Trim Then
                                    'Sets the flag is Requires_Modifier as true
                                    vboolModifierRequiredDisplayedMin(lngMinimumArrayCount) = True
                                    strRequiredModifierItemId = vlngModifiersRequiredModNameMin(lngMinimumArrayCount)
                                    vlngModifiersGroupIdMin = vlngModifiersRequiredGroupIdMin(lngMinimumArrayCount)
                                    boolSameItemModOptFoundMin = True
                                    PushToolBarModifiers(vstrActiveMenuOpt.Trim, vlngModifiersGroupIdMin.Trim, Trim(strRequiredModifierItemId))

                                    Exit For
                                End If
                            End If
                        End If
                    End If
                Next lngMinimumArrayCount

                If Not boolSameItemModOptFoundMin Then
                    ' Fallback when no rule for the added item was waiting; at most one toolbar is
                    ' pushed per call, whichever scan finds it.
                    For lngMinimumArrayCount = 0 To lngMinimumArrayLngt
                        If vlngModifiersMinumumItem(lngMinimumArrayCount) > 0 Then
                            vboolModifierDeletedMin = vboolModifierRequiredDeletedMin(lngMinimumArrayCount)
                            vboolModifierDisplayedMin = vboolModifierRequiredDisplayedMin(lngMinimumArrayCount)
                            strRequiredModifierCodeId = vlngModifiersRequiredItemIdMin(lngMinimumArrayCount)
                            vstrModifiersRndDocMin = vstrModifiersRequiredRndDocMin(lngMinimumArrayCount)
                            If Not vboolModifierDeletedMin Then
                                If Not vboolModifierDisplayedMin Then
                                    'Sets the flag is Requires_Modifier as true
                                    vboolModifierRequiredDisplayedMin(lngMinimumArrayCount) = True
                                    strRequiredModifierItemId = vlngModifiersRequiredModNameMin(lngMinimumArrayCount)
                                    vlngModifiersGroupIdMin = vlngModifiersRequiredGroupIdMin(lngMinimumArrayCount)
                                    PushToolBarModifiers(vstrActiveMenuOpt.Trim, vlngModifiersGroupIdMin.Trim, strRequiredModifierItemId.Trim)

                                    Exit For
                                End If
                            End If
                        End If
                    Next lngMinimumArrayCount
                End If
            End If
            Try
                ' The bound is read again for the closing count, with the same error handling.
                lngMinimumArrayLngt = UBound(vlngModifiersMinumumItem)
            Catch ex As Exception
                If Err.Number = 9 Then
                    lngMinimumArrayLngt = -1
                End If
            End Try

            If lngMinimumArrayLngt > 0 Then
                ' Counts active rules whose completed count is exactly 1; a rule completed twice
                ' is not counted. In topping mode the option toolbar is pushed when that count
                ' equals the upper bound minus 1: with an upper bound of 4, three rules at exactly
                ' 1 meet the test.
                For lngMinimumArrayCount = 0 To lngMinimumArrayLngt
                    If vlngModifiersMinumumItem(lngMinimumArrayCount) > 0 Then
                        lngMinimumArrayLngtCount = lngMinimumArrayLngtCount + 1
                        vboolModifierDeletedMin = vboolModifierRequiredDeletedMin(lngMinimumArrayCount)
                        vboolModifierDisplayedMin = vboolModifierRequiredDisplayedMin(lngMinimumArrayCount)
                        strRequiredModifierCodeId = vlngModifiersRequiredItemIdMin(lngMinimumArrayCount)
                        vlngModifierCompletedMin = vlngModifierRequiredCompletedMin(lngMinimumArrayCount)
                        vstrModifiersRndDocMin = vstrModifiersRequiredRndDocMin(lngMinimumArrayCount)
                        If vlngModifierCompletedMin = 1 Then
                            vlngModifierCompletedMinSum = vlngModifierCompletedMinSum + 1
                        End If
                    End If
                Next lngMinimumArrayCount
                If vboolRestaurantToppingOption Then
                    If vlngModifierCompletedMinSum = lngMinimumArrayLngt - 1 Then
                        ' Both the active menu and the general menu must be non-empty before the
                        ' option toolbar is pushed.
                        If vstrActiveMenuOpt.Trim <> "" And vstrGeneralMenuSelected.Trim <> "" Then
                            PushToolBarOptions(vstrActiveMenuOpt.Trim, vstrGeneralMenuSelected.Trim)
                        End If
                    End If
                End If
            End If

        Catch ex As Exception
            ' Err.Description holds the message of the exception caught here; after the message
            ' the method returns with no further steps.
            MsgBox("Error #456595, " & Err.Description & ". Please contact your system manager.")
        End Try
    End Sub

End Class
