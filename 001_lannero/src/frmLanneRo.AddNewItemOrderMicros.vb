' Builds order lines for a phone-order form from menu picks. It works through state shared with
' the rest of the form: per-slot minimum and maximum modifier arrays, a two-dimensional grid that
' pairs parent item codes with expected child codes, and go-back and go-forward history arrays.
' The routine runs in fixed stages. First come the input guards and a read of the selected cart
' row. Then up to three passes credit one open minimum slot, AddPizzaItems or
' AddPizzaItemsModifierMicros creates the line, and the toolbars are refreshed. A crediting pass
' writes a child code into a grid cell, and the add step consumes that cell later in the same call
' or a later one, so the passes must run before the add step.
Partial Public Class frmLanneRo
    Inherits System.Windows.Forms.Form

#Region "  Micros Functions and Subs "

    ''' <summary>
    ''' Adds the picked menu item to the cart. With vboolRestaurantToppingOption off, it starts a
    ''' new top-level line and clears all modifier tracking arrays. With it on, the item becomes a
    ''' modifier of the selected cart row. Before adding, the item is counted against the open
    ''' minimum and maximum modifier slots and linked to a parent in the parent/child grid.
    ''' Afterwards the routine shows the allowed, combo and required modifier toolbars and, once the
    ''' required slots are filled, the option toolbar. Any exception that no inner handler catches
    ''' reaches the outer Catch, which shows it in a message and ends the routine.
    ''' </summary>
    Private Sub AddNewItemOrderMicros(ByVal aioItemCode As String)

        Dim ii, iii As Integer
        Dim mlngItemIdMin As Long
        Dim mstrRowItemReqMin As String
        Dim mstrRowDescriptionMin As String
        Dim vboolModTypeRequerimentFound As Boolean
        Dim i As Integer
        Dim lintRowItemMin As Long
        Dim lintRowItemMax As Long
        Dim lintRowItemFree As Long
        Dim vboolItemModifierFound As Boolean
        Dim lintModType As Integer
        Dim lintItemId As Long
        Dim vboolValidModifierRequirementFound As Boolean
        Dim vboolRowParentMatchFounded As Boolean
        Dim i1, i2 As Integer
        Dim lintRowParentItem As Integer
        Dim lintGroupCodeItem As Long
        Dim vboolLookingForMofierRequirementItemId As Boolean
        Dim vstrSelModifier As String
        Dim vlngModifierItemId As Long
        Dim lintModifierChaildId As Integer
        Dim lintSplitLine As Integer
        Dim lintItemChait As Integer
        Dim vstrRowItemGroupId As String
        Dim vstrRowItemChaildId As String
        Dim vstrRndDOCIDItem As String
        Dim vstrRowCatReqMin As String
        Dim vstrSeatNumber As String
        Dim vboolRowModifierFound As Boolean
        ' Starts as "" rather than Nothing because stage 50 calls Trim on it even when no cart row
        ' was read, as happens with an empty cart outside topping mode.
        Dim vstrRowItemKeyGrpId As String = ""
        Dim lintRowFreeItem As Integer
        Dim vstrKeyOptModID As String
        Dim vintComboModType As Integer
        Dim vstrModType As String
        Dim vstrRndDOCIDParent As String
        Dim m_lngModifiersFoundItem As Long
        Dim m_lngGroupCodeIdFound As Long


        Dim tmpItemCode As String
        ' Both start as "", so when no category button is checked AddPizzaItems and
        ' AddPizzaItemsModifierMicros receive empty strings for the category id and description.
        Dim tmpCatId As String = ""
        Dim tmpCatDescription As String = ""
        Dim vstrTmpFoundItem As String
        Dim dblActualQty As Double
        Dim vlngModCost As Double
        Dim vstrItemIdAuxComboLookingForMin As String
        Dim vboolChaildItemReqFound As Boolean


        Dim vintRowIndexCat As Integer
        Dim vstrParentItemModInfoMics As String
        Dim vintRowIndexMod As Integer
        Dim vstrMenuItemDisplayIDMicros As String
        Dim vboolItemNoRequirement As Boolean


        Dim i11, j As Integer
        Dim vboolItemModifierAddedIsCombo As Boolean
        Dim vlngCompanyIDSelected As Integer
        Dim vlngCompanyID As Integer

        Dim vboolModifiersFindItemMin As Boolean
        Dim vboolMenuItemParentGroupCodeFound As Boolean
        Dim vboolTmpRowParentMatchFounded As Boolean
        Dim vstrMenuItemDisplayModRqID As String
        Dim vlngItemKeyDoc As Long
        Dim vstrNewRndDOCIDItem As String
        Dim lintItemMod As Integer

        Dim vboolValidateItemCombo As Boolean
        Dim lintComboItem As Long

        ' Runs before the input guards, so it is called even when a guard below then ends the
        ' routine.
        vboolValidateItemCombo = ValidateItemIsPartofCombo(aioItemCode.Trim)

        ' lintComboItem holds the combo flag of the requirement slot being examined. Stages 100,
        ' 210, 220 and 230 reload it from vlngComboModTypeRequiredItemIdMin, and stage 240
        ' branches on the value that stage 230 leaves behind.
        lintComboItem = 0

        Try
            ' i is not a loop counter. It marks the stage reached (1, 4, 10 and so on up to 260)
            ' and is appended to every error message, the outer handler's included, so a message
            ' tells which stage was running when the error occurred.
            i = 1

            ' These three guards run before any cart or modifier state is touched, so an early
            ' exit leaves the cart and the slot arrays unchanged. Each test trims the text first,
            ' so a box that holds only spaces counts as empty.
            If cmbOrderType.Text.Trim = "" Then
                MsgBox("The order type can not be emtpy.", MsgBoxStyle.Critical)
                Exit Sub
            End If

            If cmbStores.Text.Trim = "" Then
                MsgBox("The branch can not be emtpy.", MsgBoxStyle.Critical)
                Exit Sub
            End If

            If txtPhoneClient.Text.Trim = "" Then
                MsgBox("Please enter a valid customer prior to add items.", MsgBoxStyle.Critical)
                Exit Sub
            End If

            i = 4
            ' In topping mode the new item is attached to the selected cart row, whose cells are
            ' read at stage 15. Without a current row there is nothing to attach to, so the
            ' routine stops before reading anything.
            If vboolRestaurantToppingOption = True Then
                If grdShoppingCar.CurrentRow Is Nothing OrElse grdShoppingCar.CurrentRow.Index = -1 Then
                    MsgBox("You must select the Item before add Ingredient.", MsgBoxStyle.Critical)
                    Exit Sub
                End If
            End If
            Dim vstrItemSubCat As String
            Dim vstrItemGrandCat As String

            Dim dblItemCost As Double

            ' These locals are reset on every call. vstrItemSubCat stays "" unless topping mode
            ' reads column 19 of the selected row at stage 15, and it is only compared at stage
            ' 120, which also requires topping mode.
            vstrItemSubCat = ""
            vstrItemGrandCat = ""
            dblActualQty = 0
            tmpItemCode = ""
            ' Only an empty box is defaulted to "1". Any other text goes unchanged to the numeric
            ' conversion at stage 140, where non-numeric text throws into the outer handler.
            If txtQtyPizza.Text = "" Then
                txtQtyPizza.Text = "1"
            End If
            ' An empty cart means this is the first item of the order, so SaveCustomerOrderInf
            ' runs first. It runs even when the empty-code check below then ends the routine.
            If grdShoppingCar.Rows.Count <= 0 Then
                SaveCustomerOrderInf()
            End If

            i = 10

            ' vlngCompanyIDSelected works as a 0 or 1 flag and vlngCompanyID carries the value.
            ' Both go to AddPizzaItemsModifierMicros and the three toolbar display calls, and both
            ' stay 0 when m_vboolEnabledCompanyID is off.
            vlngCompanyIDSelected = 0
            vlngCompanyID = 0

            If m_vboolEnabledCompanyID = True Then
                vlngCompanyID = vintSelectedCallCpnyID
                vlngCompanyIDSelected = 1
            End If

            ' When the grid has rows but no current row index, the first cell is made current so
            ' that later reads through CurrentRow have a target. Any exception here, such as when
            ' CurrentRow is Nothing outside topping mode, is ignored and the routine goes on.
            Try
                If grdShoppingCar.Rows.Count > 0 Then
                    If grdShoppingCar.CurrentRow.Index = -1 Then
                        grdShoppingCar.CurrentCell = grdShoppingCar.Rows(0).Cells(0)
                        grdShoppingCar.Rows(0).Selected = True
                    End If
                End If
            Catch ex As Exception

            End Try
            ' Kept untrimmed here. Most uses below call Trim, but the go-back history at stage 190
            ' stores this value exactly as it came in.
            tmpItemCode = aioItemCode

            Try
                ' The checked category button supplies the category id (its Tag) and its
                ' description. If several are checked, the last one wins; if none is, both stay
                ' Nothing. Strip items that are not buttons (separators, labels) are skipped.
                For Each mbtnMy As ToolStripItem In ctToolBarGral3MenuCategory.Items.OfType(Of ToolStripButton)()
                    If CType(mbtnMy, ToolStripButton).Checked = True Then
                        tmpCatId = CType(mbtnMy, ToolStripButton).Tag
                        tmpCatDescription = CType(mbtnMy, ToolStripButton).Text
                    End If
                Next mbtnMy
            Catch ex As Exception

            End Try

            ' An empty code ends the routine only after the guards, and after SaveCustomerOrderInf
            ' if the cart was empty.
            If tmpItemCode = "" Then Exit Sub


            ' Records whether stage 60 or stage 80 credited a minimum slot. Stage 80 runs only
            ' while it is False, and stage 100 only while it is still False and topping mode is
            ' on.
            vboolModifiersFindItemMin = False
            i = 15
            ' Stage 15 copies seven cells of the selected row into locals. One Try covers all
            ' seven reads, so the first cell that throws, for example a Nothing value whose
            ' ToString fails, skips the remaining reads and leaves those locals as they were.
            If vboolRestaurantToppingOption = True Then
                Try
                    ' The column 6 value is compared with the slot item ids of the maximum passes
                    ' here and of the minimum passes at stage 60.
                    If Not String.IsNullOrEmpty(grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells(6).Value.ToString()) Then
                        vstrTmpFoundItem = grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells(6).Value
                    Else
                        vstrTmpFoundItem = ""
                    End If
                    ' The column 19 value is compared at stage 120 with the modifier group code
                    ' found for the new item under the active option.
                    If Not String.IsNullOrEmpty(grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells(19).Value.ToString()) Then
                        vstrItemSubCat = grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells(19).Value
                    Else
                        vstrItemSubCat = ""
                    End If
                    If Not String.IsNullOrEmpty(grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells(16).Value.ToString()) Then
                        vstrRowItemKeyGrpId = grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells(16).Value
                    Else
                        vstrRowItemKeyGrpId = ""
                    End If
                    ' Column 24 is tested against 1 and 0. At 1, the row is identified by its
                    ' column 23 value instead of column 6 in the second maximum pass and at stage
                    ' 50.
                    If Not String.IsNullOrEmpty(grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells(24).Value.ToString()) Then
                        lintRowFreeItem = grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells(24).Value
                    Else
                        lintRowFreeItem = 0
                    End If

                    If Not String.IsNullOrEmpty(grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells(25).Value.ToString()) Then
                        vstrKeyOptModID = grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells(25).Value
                    Else
                        vstrKeyOptModID = ""
                    End If

                    If Not String.IsNullOrEmpty(grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells(23).Value.ToString()) Then
                        vstrItemIdAuxComboLookingForMin = grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells(23).Value
                    Else
                        vstrItemIdAuxComboLookingForMin = ""
                    End If

                    ' Column 26 must read 1 for the stage 120 search to run. A blank cell gives 0.
                    If Not String.IsNullOrEmpty(grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells(26).Value.ToString()) Then
                        vintComboModType = grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells(26).Value
                    Else
                        vintComboModType = 0
                    End If


                Catch ex As Exception

                End Try

                ' Starts True and is cleared when an open maximum slot matches the selected row.
                ' Stage 40 sets it back to False, so what lasts from these two passes is the
                ' copies, kept in variables declared outside this routine, of the fields of the
                ' last slot visited.
                vboolItemNoRequirement = True

                ' When UBound throws, the count ends at 0 either way: error 9 sets it, and any
                ' other error leaves the declared default. A count of 0 skips both maximum passes.
                Try
                    lintRowItemMax = UBound(vlngModifiersMaximumItem)

                Catch ex As Exception
                    If Err.Number = 9 Then lintRowItemMax = 0
                End Try
                i = 20
                ' The maximum slots are scanned from index 1, while the minimum passes further
                ' down start at index 0.
                If lintRowItemMax > 0 Then
                    Try
                        For lintItemId = 1 To lintRowItemMax
                            ' Slots with a maximum of 0 or less are skipped entirely, so their
                            ' stored ids and flags are not copied.
                            If vlngModifiersMaximumItem(lintItemId) > 0 Then

                                Try
                                    ' Every field of the slot goes through the same guard. A blank
                                    ' value, or an exception from the read, falls back to "",
                                    ' False or 0, so a short or missing array element cannot stop
                                    ' the scan.
                                    If Not String.IsNullOrEmpty(vlngModifiersRequiredItemIdMax(lintItemId)) Then
                                        vlngModifiersItemIdMax = vlngModifiersRequiredItemIdMax(lintItemId)
                                    Else
                                        vlngModifiersItemIdMax = ""
                                    End If
                                Catch ex As Exception
                                    vlngModifiersItemIdMax = ""
                                End Try

                                Try
                                    If Not String.IsNullOrEmpty(vlngModifiersRequiredModNameMax(lintItemId)) Then
                                        vlngModifiersModNameMax = vlngModifiersRequiredModNameMax(lintItemId)
                                    Else
                                        vlngModifiersModNameMax = ""
                                    End If
                                Catch ex As Exception
                                    vlngModifiersModNameMax = ""
                                End Try

                                vstrMenuItemDisplayIDMicros = FindItemNameInfo(vlngModifiersItemIdMax)

                                Try
                                    ' The deleted flag copied here is the first condition of the
                                    ' match test below. A deleted slot is passed over even when
                                    ' its item id matches.
                                    If Not String.IsNullOrEmpty(vboolModifierRequiredDeletedMax(lintItemId)) Then
                                        vboolModifierDeletedMax = vboolModifierRequiredDeletedMax(lintItemId)
                                    Else
                                        vboolModifierDeletedMax = False
                                    End If

                                Catch ex As Exception
                                    vboolModifierDeletedMax = False
                                End Try

                                Try
                                    If Not String.IsNullOrEmpty(vlngModifiersRequiredGroupIdMax(lintItemId)) Then
                                        vlngModifiersGroupIdMax = vlngModifiersRequiredGroupIdMax(lintItemId)
                                    Else
                                        vlngModifiersGroupIdMax = ""
                                    End If
                                Catch ex As Exception
                                    vlngModifiersGroupIdMax = ""
                                End Try

                                Try
                                    If Not String.IsNullOrEmpty(vlngModifiersMaximumItemAdded(lintItemId)) Then
                                        vlngModifiersMaximumAdded = vlngModifiersMaximumItemAdded(lintItemId)
                                    Else
                                        vlngModifiersMaximumAdded = 0
                                    End If


                                Catch ex As Exception
                                    vlngModifiersMaximumAdded = 0
                                End Try

                                Try
                                    If Not String.IsNullOrEmpty(vstrModifiersRequiredRndDocMax(lintItemId)) Then
                                        vstrModifiersRndDocMax = vstrModifiersRequiredRndDocMax(lintItemId)
                                    Else
                                        vstrModifiersRndDocMax = ""
                                    End If

                                Catch ex As Exception
                                    vstrModifiersRndDocMax = ""
                                End Try

                                Try
                                    If Not String.IsNullOrEmpty(vlngModifiersMaximumItemCompleted(lintItemId)) Then
                                        vlngModifiersMaximumCompleted = vlngModifiersMaximumItemCompleted(lintItemId)
                                    Else
                                        vlngModifiersMaximumCompleted = 0
                                    End If

                                Catch ex As Exception
                                    vlngModifiersMaximumCompleted = 0
                                End Try

                                Try
                                    If Not String.IsNullOrEmpty(vlngModifiersRowCountItemSelMax(lintItemId)) Then
                                        vlngModifiersRowCountSelMax = vlngModifiersRowCountItemSelMax(lintItemId)
                                    Else
                                        vlngModifiersRowCountSelMax = 0
                                    End If

                                Catch ex As Exception
                                    vlngModifiersRowCountSelMax = 0
                                End Try

                                ' A slot matches only when it is not deleted, its flag in
                                ' vlngModifiersMaximumItemCompleted is still False (read from the
                                ' array itself, not from the copy made above), and its item id
                                ' equals the column 6 value after both are trimmed. The first
                                ' match clears the flag and ends the scan.
                                If vboolModifierDeletedMax = False Then
                                    If vlngModifiersMaximumItemCompleted(lintItemId) = False Then
                                        If vstrTmpFoundItem.Trim = vlngModifiersItemIdMax.Trim Then
                                            vboolItemNoRequirement = False
                                            Exit For
                                        End If
                                    End If
                                End If

                            End If
                        Next
                    Catch ex As Exception
                        MsgBox("Error #818120 " & Err.Description & ". Please contact your system manager. " & i)
                    End Try

                    i = 30

                    Try

                        ' The second pass runs only when the first found no match. With column 24
                        ' at 1, a slot must name the column 23 id, and the first such slot ends
                        ' the scan. With any other value, every open slot clears the flag and the
                        ' scan continues, so with slots 1 and 2 both open the copies end holding
                        ' slot 2's fields.
                        If vboolItemNoRequirement = True And vboolRestaurantToppingOption = True Then
                            For lintItemId = 1 To lintRowItemMax
                                If vlngModifiersMaximumItem(lintItemId) > 0 Then
                                    Try
                                        ' The ToString calls in this pass make a Nothing element
                                        ' throw, and each Try turns that into the fallback value,
                                        ' so blank and missing elements end the same way.
                                        If Not String.IsNullOrEmpty(vlngModifiersRequiredItemIdMax(lintItemId).ToString()) Then
                                            vlngModifiersItemIdMax = vlngModifiersRequiredItemIdMax(lintItemId)
                                        Else
                                            vlngModifiersItemIdMax = ""
                                        End If
                                    Catch ex As Exception
                                        vlngModifiersItemIdMax = ""
                                    End Try

                                    Try
                                        If Not String.IsNullOrEmpty(vlngModifiersRequiredModNameMax(lintItemId).ToString()) Then
                                            vlngModifiersModNameMax = vlngModifiersRequiredModNameMax(lintItemId)
                                        Else
                                            vlngModifiersModNameMax = ""
                                        End If
                                    Catch ex As Exception
                                        vlngModifiersModNameMax = ""
                                    End Try
                                    vstrMenuItemDisplayIDMicros = FindItemNameInfo(vlngModifiersItemIdMax)

                                    Try
                                        If Not String.IsNullOrEmpty(vboolModifierRequiredDeletedMax(lintItemId).ToString()) Then
                                            vboolModifierDeletedMax = vboolModifierRequiredDeletedMax(lintItemId)
                                        Else
                                            vboolModifierDeletedMax = False
                                        End If
                                    Catch ex As Exception
                                        vboolModifierDeletedMax = False
                                    End Try

                                    Try
                                        If Not String.IsNullOrEmpty(vlngModifiersRequiredGroupIdMax(lintItemId).ToString()) Then
                                            vlngModifiersGroupIdMax = vlngModifiersRequiredGroupIdMax(lintItemId)
                                        Else
                                            vlngModifiersGroupIdMax = ""
                                        End If
                                    Catch ex As Exception
                                        vlngModifiersGroupIdMax = ""
                                    End Try

                                    Try
                                        If Not String.IsNullOrEmpty(vlngModifiersMaximumItemAdded(lintItemId).ToString()) Then
                                            vlngModifiersMaximumAdded = vlngModifiersMaximumItemAdded(lintItemId)
                                        Else
                                            vlngModifiersMaximumAdded = 0
                                        End If

                                    Catch ex As Exception
                                        vlngModifiersMaximumAdded = 0
                                    End Try

                                    Try
                                        If Not String.IsNullOrEmpty(vlngModifiersMaximumItemCompleted(lintItemId).ToString()) Then
                                            vlngModifiersMaximumCompleted = vlngModifiersMaximumItemCompleted(lintItemId)
                                        Else
                                            vlngModifiersMaximumCompleted = 0
                                        End If
                                    Catch ex As Exception
                                        vlngModifiersMaximumCompleted = 0
                                    End Try

                                    Try
                                        If Not String.IsNullOrEmpty(vlngModifiersRowCountItemSelMax(lintItemId).ToString()) Then
                                            vlngModifiersRowCountSelMax = vlngModifiersRowCountItemSelMax(lintItemId)
                                        Else
                                            vlngModifiersRowCountSelMax = 0
                                        End If
                                    Catch ex As Exception
                                        vlngModifiersRowCountSelMax = 0
                                    End Try

                                    Try
                                        If Not String.IsNullOrEmpty(vstrModifiersRequiredRndDocMax(lintItemId).ToString()) Then
                                            vstrModifiersRndDocMax = vstrModifiersRequiredRndDocMax(lintItemId)
                                        Else
                                            vstrModifiersRndDocMax = ""
                                        End If
                                    Catch ex As Exception
                                        vstrModifiersRndDocMax = ""
                                    End Try
                                    If vboolModifierDeletedMax = False Then
                                        If vlngModifiersMaximumItemCompleted(lintItemId) = False Then
                                            If lintRowFreeItem = 1 Then
                                                If vstrItemIdAuxComboLookingForMin.Trim = vlngModifiersItemIdMax.Trim Then
                                                    vboolItemNoRequirement = False
                                                    Exit For
                                                End If
                                            Else
                                                vboolItemNoRequirement = False
                                            End If
                                        End If
                                    End If
                                End If
                            Next
                        End If
                    Catch ex As Exception
                        MsgBox("Error #818121 " & Err.Description & ". Please contact your system manager. " & i)
                    End Try

                End If
            End If
            ' From stage 40 on, each call credits at most one minimum slot. Each pass stops at its
            ' first credit, and a later pass runs only when the earlier ones credited nothing.
            i = 40
            vboolItemNoRequirement = False
            vboolMenuItemParentGroupCodeFound = False



            ' A failed UBound leaves 0 here as well: error 9 sets it and any other error keeps the
            ' declared default. A value of 0 skips stages 60 to 110.
            Try
                lintRowItemMin = UBound(vlngModifiersMinumumItem)

            Catch ex As Exception
                If Err.Number = 9 Then lintRowItemMin = 0
            End Try
            i = 45
            ' Stage 45 reads columns 16, 24 and 25 of the selected row again in every mode, not
            ' only in topping mode. Each read has its own Try, so one failing cell falls back
            ' without stopping the others, and column 25 keeps its earlier value when blank.
            If grdShoppingCar.Rows.Count > 0 Then
                Try
                    Try
                        If Not String.IsNullOrEmpty(grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells(16).Value.ToString()) Then
                            vstrRowItemKeyGrpId = grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells(16).Value
                        Else
                            vstrRowItemKeyGrpId = ""
                        End If
                    Catch ex As Exception
                        vstrRowItemKeyGrpId = ""
                    End Try
                    i = 46

                    Try
                        If Not String.IsNullOrEmpty(grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells(24).Value.ToString()) Then
                            lintRowFreeItem = grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells(24).Value
                        Else
                            lintRowFreeItem = 0
                        End If
                    Catch ex As Exception
                        lintRowFreeItem = 0
                    End Try
                    i = 47
                    Try
                        If Not String.IsNullOrEmpty(grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells(25).Value.ToString()) Then
                            vstrKeyOptModID = grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells(25).Value
                        End If
                    Catch ex As Exception
                    End Try

                Catch ex As Exception
                    MsgBox("Error #818130 " & Err.Description & ". Please contact your system manager. " & i)

                End Try

            End If

            i = 50
            ' Picks the cell that names the row's item for the minimum passes: column 23 when
            ' column 24 is 1, otherwise column 6. For example, column 16 at "2" with column 24 at
            ' 0 takes the first branch and reads column 6, while column 24 at 1 reads column 23
            ' whatever column 16 holds.
            If vstrRowItemKeyGrpId.Trim = "2" And lintRowFreeItem <> 1 Then

                Try
                    If grdShoppingCar.Rows.Count > 0 Then

                        Try
                            If Not String.IsNullOrEmpty(grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells(6).Value.ToString()) Then
                                vstrTmpFoundItem = grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells(6).Value
                            Else
                                vstrTmpFoundItem = ""
                            End If
                        Catch ex As Exception
                            vstrTmpFoundItem = ""
                        End Try
                    End If

                Catch ex As Exception
                    MsgBox("Error #818131 " & Err.Description & ". Please contact your system manager. " & i)

                End Try
            ElseIf lintRowFreeItem = 1 Then
                Try
                    If grdShoppingCar.Rows.Count > 0 Then

                        Try
                            If Not String.IsNullOrEmpty(grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells(23).Value.ToString()) Then
                                vstrTmpFoundItem = grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells(23).Value
                            Else
                                vstrTmpFoundItem = ""
                            End If
                        Catch ex As Exception
                            vstrTmpFoundItem = ""
                        End Try
                    End If

                Catch ex As Exception
                    MsgBox("Error #818132 " & Err.Description & ". Please contact your system manager. " & i)

                End Try
            Else
                If grdShoppingCar.Rows.Count > 0 Then
                    Try
                        Try
                            If Not String.IsNullOrEmpty(grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells(6).Value.ToString()) Then
                                vstrTmpFoundItem = grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells(6).Value
                            Else
                                vstrTmpFoundItem = ""
                            End If
                        Catch ex As Exception
                            vstrTmpFoundItem = ""
                        End Try
                    Catch ex As Exception
                        MsgBox("Error #818133 " & Err.Description & ". Please contact your system manager. " & i)
                    End Try
                End If

            End If

            i = 60

            ' Stage 60, the first minimum pass, credits a slot only when the selected row's item
            ' is the slot's required item. The slot must not be deleted, its completed count must
            ' be below its minimum, and ValidateItemModRequirement must accept the new item for
            ' the slot's group. For example, with minimum 2 and completed 1 the count rises to 2,
            ' and the next call finds the slot closed.
            If lintRowItemMin > 0 Then

                For lintItemId = 0 To lintRowItemMin

                    If vlngModifiersMinumumItem(lintItemId) > 0 Then

                        ' The field copies use the same blank-or-exception fallback as the maximum
                        ' passes. The added, displayed and deleted flags fall back to 0.
                        Try
                            If Not String.IsNullOrEmpty(vlngModifiersRequiredItemIdMin(lintItemId).ToString()) Then
                                mstrRowItemReqMin = vlngModifiersRequiredItemIdMin(lintItemId)
                            Else
                                mstrRowItemReqMin = ""
                            End If
                        Catch ex As Exception
                            mstrRowItemReqMin = ""
                        End Try

                        Try
                            If Not String.IsNullOrEmpty(vlngModifiersRequiredModNameMin(lintItemId).ToString()) Then
                                mstrRowDescriptionMin = vlngModifiersRequiredModNameMin(lintItemId)
                            Else
                                mstrRowDescriptionMin = ""
                            End If
                        Catch ex As Exception
                            mstrRowDescriptionMin = ""
                        End Try

                        Try
                            If Not String.IsNullOrEmpty(vboolModifierRequiredAddedMin(lintItemId).ToString()) Then
                                vboolModifierAddedMin = vboolModifierRequiredAddedMin(lintItemId)
                            Else
                                vboolModifierAddedMin = 0
                            End If
                        Catch ex As Exception
                            vboolModifierAddedMin = 0
                        End Try

                        Try
                            ' The completed count copied here is the value that stage 68 compares
                            ' with the slot's minimum. A blank or unreadable count falls back to
                            ' 0, so the slot is treated as open.
                            If Not String.IsNullOrEmpty(vlngModifierRequiredCompletedMin(lintItemId).ToString()) Then
                                vlngModifierCompletedMin = vlngModifierRequiredCompletedMin(lintItemId)
                            Else
                                vlngModifierCompletedMin = 0
                            End If
                        Catch ex As Exception
                            vlngModifierCompletedMin = 0
                        End Try

                        Try
                            If Not String.IsNullOrEmpty(vboolModifierRequiredDisplayedMin(lintItemId).ToString()) Then
                                vboolModifierDisplayedMin = vboolModifierRequiredDisplayedMin(lintItemId)
                            Else
                                vboolModifierDisplayedMin = 0
                            End If
                        Catch ex As Exception
                            vboolModifierDisplayedMin = 0
                        End Try

                        Try
                            If Not String.IsNullOrEmpty(vboolModifierRequiredDeletedMin(lintItemId).ToString()) Then
                                vboolModifierDeletedMin = vboolModifierRequiredDeletedMin(lintItemId)
                            Else
                                vboolModifierDeletedMin = 0
                            End If
                        Catch ex As Exception
                            vboolModifierDeletedMin = 0
                        End Try

                        Try
                            If Not String.IsNullOrEmpty(vlngModifiersRequiredGroupIdMin(lintItemId).ToString()) Then
                                vlngModifiersGroupIdMin = vlngModifiersRequiredGroupIdMin(lintItemId)
                            Else
                                vlngModifiersGroupIdMin = ""
                            End If
                        Catch ex As Exception
                            vlngModifiersGroupIdMin = ""
                        End Try
                        Try
                            If Not String.IsNullOrEmpty(vstrModifiersRequiredRndDocMin(lintItemId).ToString()) Then
                                vstrModifiersRndDocMin = vstrModifiersRequiredRndDocMin(lintItemId)
                            Else
                                vstrModifiersRndDocMin = ""
                            End If

                        Catch ex As Exception
                            vstrModifiersRndDocMin = ""
                        End Try

                        i = 68
                        If vboolModifierDeletedMin = False Then
                            If vlngModifierCompletedMin < vlngModifiersMinumumItem(lintItemId) Then
                                If vstrTmpFoundItem.Trim = mstrRowItemReqMin.Trim Then
                                    ' The new item is checked against the slot's group id, not
                                    ' against the row. A False result leaves the slot untouched
                                    ' and the scan moves on to the next slot.
                                    vboolValidateItemCombo = ValidateItemModRequirement(vlngModifiersGroupIdMin.Trim, tmpItemCode.Trim)
                                    If vboolValidateItemCombo = True Then
                                        vboolModifiersFindItemMin = True
                                        vboolModifierRequiredAddedMin(lintItemId) = True
                                        ' The completed count is raised before any grid link is
                                        ' tried, so the credit stands even when no parent cell is
                                        ' found.
                                        vlngModifierRequiredCompletedMin(lintItemId) = vlngModifierRequiredCompletedMin(lintItemId) + 1

                                        '------------ this part is used for defining validation in case no parent item is found and you already added the item previously
                                        If vboolRestaurantToppingOption = True Then
                                            ' In topping mode the credited slot also reserves a
                                            ' child position in the parent and child grid. The add
                                            ' step at stage 160 looks that position up by the new
                                            ' item's code.
                                            vboolMenuItemParentGroupCodeFound = False

                                            Try
                                                ' Both upper bounds must be above 0 for the scan to
                                                ' run, and error 9 from UBound sets both to 0. For
                                                ' example, a grid sized (0, 3) has first bound 0 and
                                                ' is not scanned.
                                                m_lngModifiersFoundItem = UBound(vstrGroupCodeIdParentArray, 1)
                                                m_lngGroupCodeIdFound = UBound(vstrGroupCodeIdParentArray, 2)
                                            Catch ex As Exception
                                                If Err.Number = 9 Then
                                                    m_lngModifiersFoundItem = 0
                                                    m_lngGroupCodeIdFound = 0
                                                End If
                                            End Try

                                            If m_lngModifiersFoundItem > 0 And m_lngGroupCodeIdFound > 0 Then

                                                vboolTmpRowParentMatchFounded = False

                                                ' Finds the first cell, row by row, whose parent
                                                ' equals the slot's required item and whose found
                                                ' flag is False, and writes the new item as that
                                                ' cell's expected child. The inner Exit For leaves
                                                ' the column loop and the match flag then leaves the
                                                ' row loop, so only one cell is written. A cell that
                                                ' already holds an unfound child is overwritten.
                                                For i11 = 0 To m_lngModifiersFoundItem
                                                    For j = 0 To m_lngGroupCodeIdFound
                                                        Try
                                                            If mstrRowItemReqMin.Trim = vstrGroupCodeIdParentArray(i11, j).Trim Then
                                                                Try
                                                                    If vboolGroupCodeIdFoundArray(i11, j) = False Then
                                                                        vstrGroupCodeIdChaildArray(i11, j) = tmpItemCode.Trim
                                                                        vboolItemNoRequirement = True
                                                                        vboolTmpRowParentMatchFounded = True
                                                                        Exit For
                                                                    End If
                                                                Catch ex As Exception
                                                                End Try
                                                            End If
                                                        Catch ex As Exception
                                                        End Try
                                                    Next
                                                    If vboolTmpRowParentMatchFounded Then
                                                        vboolTmpRowParentMatchFounded = False
                                                        Exit For
                                                    End If
                                                Next
                                            End If
                                        End If

                                        ' Ends the pass after the first credited slot, even when
                                        ' no grid cell matched.
                                        Exit For
                                    End If

                                End If

                            End If
                        End If
                    End If
                Next

                i = 80

                ' Stage 80 runs only when stage 60 credited nothing, and it drops the row-item
                ' test. The first open slot whose group accepts the new item is credited, even
                ' when its required item differs from the selected row's item.
                If vboolModifiersFindItemMin = False Then
                    For lintItemId = 0 To lintRowItemMin

                        If vlngModifiersMinumumItem(lintItemId) > 0 Then

                            Try

                                Try
                                    If Not String.IsNullOrEmpty(vlngModifiersRequiredItemIdMin(lintItemId).ToString()) Then
                                        mstrRowItemReqMin = vlngModifiersRequiredItemIdMin(lintItemId)
                                    Else
                                        mstrRowItemReqMin = ""
                                    End If
                                Catch ex As Exception
                                    mstrRowItemReqMin = ""
                                End Try

                                Try
                                    If Not String.IsNullOrEmpty(vlngModifiersRequiredModNameMin(lintItemId).ToString()) Then
                                        mstrRowDescriptionMin = vlngModifiersRequiredModNameMin(lintItemId)
                                    Else
                                        mstrRowDescriptionMin = ""
                                    End If
                                Catch ex As Exception
                                    mstrRowDescriptionMin = ""
                                End Try

                                Try
                                    If Not String.IsNullOrEmpty(vboolModifierRequiredAddedMin(lintItemId).ToString()) Then
                                        vboolModifierAddedMin = vboolModifierRequiredAddedMin(lintItemId)
                                    Else
                                        vboolModifierAddedMin = 0
                                    End If
                                Catch ex As Exception
                                    vboolModifierAddedMin = 0
                                End Try

                                Try
                                    If Not String.IsNullOrEmpty(vlngModifierRequiredCompletedMin(lintItemId).ToString()) Then
                                        vlngModifierCompletedMin = vlngModifierRequiredCompletedMin(lintItemId)
                                    Else
                                        vlngModifierCompletedMin = 0
                                    End If
                                Catch ex As Exception
                                    vlngModifierCompletedMin = 0
                                End Try

                                Try
                                    If Not String.IsNullOrEmpty(vboolModifierRequiredDisplayedMin(lintItemId).ToString()) Then
                                        vboolModifierDisplayedMin = vboolModifierRequiredDisplayedMin(lintItemId)
                                    Else
                                        vboolModifierDisplayedMin = 0
                                    End If
                                Catch ex As Exception
                                    vboolModifierDisplayedMin = 0
                                End Try

                                Try
                                    If Not String.IsNullOrEmpty(vboolModifierRequiredDeletedMin(lintItemId).ToString()) Then
                                        vboolModifierDeletedMin = vboolModifierRequiredDeletedMin(lintItemId)
                                    Else
                                        vboolModifierDeletedMin = 0
                                    End If
                                Catch ex As Exception
                                    vboolModifierDeletedMin = 0
                                End Try

                                Try
                                    If Not String.IsNullOrEmpty(vlngModifiersRequiredGroupIdMin(lintItemId).ToString()) Then
                                        vlngModifiersGroupIdMin = vlngModifiersRequiredGroupIdMin(lintItemId)
                                    Else
                                        vlngModifiersGroupIdMin = ""
                                    End If
                                Catch ex As Exception
                                    vlngModifiersGroupIdMin = ""
                                End Try
                                Try
                                    If Not String.IsNullOrEmpty(vstrModifiersRequiredRndDocMin(lintItemId)) Then
                                        vstrModifiersRndDocMin = vstrModifiersRequiredRndDocMin(lintItemId)
                                    Else
                                        vstrModifiersRndDocMin = ""
                                    End If

                                Catch ex As Exception
                                    vstrModifiersRndDocMin = ""
                                End Try
                            Catch ex As Exception
                                MsgBox("Error #818135 " & Err.Description & ". Please contact your system manager. " & i)

                            End Try
                            i = 90
                            If vboolModifierDeletedMin = False Then
                                If vlngModifierCompletedMin < vlngModifiersMinumumItem(lintItemId) Then
                                    ' Apart from the missing row-item test, the conditions match
                                    ' stage 60: the slot must not be deleted, its completed count
                                    ' must be below the minimum, and the group check must return
                                    ' True.
                                    vboolValidateItemCombo = ValidateItemModRequirement(vlngModifiersGroupIdMin.Trim, tmpItemCode.Trim)
                                    If vboolValidateItemCombo = True Then
                                        vboolModifiersFindItemMin = True
                                        vboolModifierRequiredAddedMin(lintItemId) = True

                                        Try

                                            ' A blank count becomes 1 instead of being raised, and
                                            ' an exception while reading it also sets 1.
                                            If Not String.IsNullOrEmpty(vlngModifierRequiredCompletedMin(lintItemId).ToString()) Then
                                                vlngModifierRequiredCompletedMin(lintItemId) = vlngModifierRequiredCompletedMin(lintItemId) + 1
                                            Else
                                                vlngModifierRequiredCompletedMin(lintItemId) = 1
                                            End If
                                        Catch ex As Exception
                                            vlngModifierRequiredCompletedMin(lintItemId) = 1
                                        End Try

                                        ' The grid link works as in stage 60: the first unfound
                                        ' cell whose parent is the slot's required item receives
                                        ' the new item as expected child. Here exceptions in the
                                        ' row loop are swallowed per row, so a failing row does
                                        ' not end the search.
                                        If vboolRestaurantToppingOption Then
                                            vboolMenuItemParentGroupCodeFound = False

                                            Try
                                                m_lngModifiersFoundItem = UBound(vstrGroupCodeIdParentArray, 1)
                                                m_lngGroupCodeIdFound = UBound(vstrGroupCodeIdParentArray, 2)
                                            Catch ex As Exception
                                                If Err.Number = 9 Then
                                                    m_lngModifiersFoundItem = 0
                                                    m_lngGroupCodeIdFound = 0
                                                End If
                                            End Try

                                            Try
                                                If m_lngModifiersFoundItem > 0 And m_lngGroupCodeIdFound > 0 Then

                                                    vboolTmpRowParentMatchFounded = False

                                                    For i11 = 0 To m_lngModifiersFoundItem
                                                        Try
                                                            For j = 0 To m_lngGroupCodeIdFound
                                                                Try
                                                                    If mstrRowItemReqMin.Trim = vstrGroupCodeIdParentArray(i11, j).Trim Then
                                                                        If vboolGroupCodeIdFoundArray(i11, j) = False Then
                                                                            vstrGroupCodeIdChaildArray(i11, j) = tmpItemCode.Trim
                                                                            vboolItemNoRequirement = True
                                                                            vboolTmpRowParentMatchFounded = True
                                                                            Exit For
                                                                        End If

                                                                    End If
                                                                Catch ex As Exception
                                                                End Try
                                                            Next
                                                            If vboolTmpRowParentMatchFounded Then
                                                                vboolTmpRowParentMatchFounded = False
                                                                Exit For
                                                            End If
                                                        Catch ex As Exception

                                                        End Try
                                                    Next
                                                End If

                                            Catch ex As Exception
                                                MsgBox("Error #818138 " & Err.Description & ". Please contact your system manager. " & i)
                                            End Try
                                        End If

                                        Exit For
                                    End If
                                End If
                            End If
                        End If
                    Next
                End If

                i = 100
                ' Stage 100 runs only in topping mode and only when neither earlier pass credited
                ' a slot. It also reads each slot's combo flag. A flag of 1 sends the check to
                ' ValidateItemModRequirementCombo with the slot's required item, and any other
                ' value sends it to ValidateItemModRequirement with the slot's group.
                If vboolModifiersFindItemMin = False And vboolRestaurantToppingOption = True Then
                    For lintItemId = 0 To lintRowItemMin


                        If vlngModifiersMinumumItem(lintItemId) > 0 Then

                            Try

                                Try
                                    If Not String.IsNullOrEmpty(vlngModifiersRequiredItemIdMin(lintItemId).ToString()) Then
                                        mstrRowItemReqMin = vlngModifiersRequiredItemIdMin(lintItemId)
                                    Else
                                        mstrRowItemReqMin = ""
                                    End If
                                Catch ex As Exception
                                    mstrRowItemReqMin = ""
                                End Try

                                Try
                                    If Not String.IsNullOrEmpty(vlngModifiersRequiredModNameMin(lintItemId).ToString()) Then
                                        mstrRowDescriptionMin = vlngModifiersRequiredModNameMin(lintItemId)
                                    Else
                                        mstrRowDescriptionMin = ""
                                    End If
                                Catch ex As Exception
                                    mstrRowDescriptionMin = ""
                                End Try

                                Try
                                    If Not String.IsNullOrEmpty(vboolModifierRequiredAddedMin(lintItemId).ToString()) Then
                                        vboolModifierAddedMin = vboolModifierRequiredAddedMin(lintItemId)
                                    Else
                                        vboolModifierAddedMin = 0
                                    End If
                                Catch ex As Exception
                                    vboolModifierAddedMin = 0
                                End Try

                                Try
                                    If Not String.IsNullOrEmpty(vlngModifierRequiredCompletedMin(lintItemId).ToString()) Then
                                        vlngModifierCompletedMin = vlngModifierRequiredCompletedMin(lintItemId)
                                    Else
                                        vlngModifierCompletedMin = 0
                                    End If
                                Catch ex As Exception
                                    vlngModifierCompletedMin = 0
                                End Try

                                Try
                                    If Not String.IsNullOrEmpty(vboolModifierRequiredDisplayedMin(lintItemId).ToString()) Then
                                        vboolModifierDisplayedMin = vboolModifierRequiredDisplayedMin(lintItemId)
                                    Else
                                        vboolModifierDisplayedMin = 0
                                    End If
                                Catch ex As Exception
                                    vboolModifierDisplayedMin = 0
                                End Try

                                Try
                                    If Not String.IsNullOrEmpty(vboolModifierRequiredDeletedMin(lintItemId).ToString()) Then
                                        vboolModifierDeletedMin = vboolModifierRequiredDeletedMin(lintItemId)
                                    Else
                                        vboolModifierDeletedMin = 0
                                    End If
                                Catch ex As Exception
                                    vboolModifierDeletedMin = 0
                                End Try

                                Try
                                    If Not String.IsNullOrEmpty(vlngModifiersRequiredGroupIdMin(lintItemId).ToString()) Then
                                        vlngModifiersGroupIdMin = vlngModifiersRequiredGroupIdMin(lintItemId)
                                    Else
                                        vlngModifiersGroupIdMin = ""
                                    End If
                                Catch ex As Exception
                                    vlngModifiersGroupIdMin = ""
                                End Try

                                Try
                                    If Not String.IsNullOrEmpty(vstrModifiersRequiredRndDocMin(lintItemId).ToString()) Then
                                        vstrModifiersRndDocMin = vstrModifiersRequiredRndDocMin(lintItemId)
                                    Else
                                        vstrModifiersRndDocMin = ""
                                    End If
                                Catch ex As Exception
                                    vstrModifiersRndDocMin = ""
                                End Try

                                Try
                                    ' A blank or unreadable combo flag becomes 0, which selects
                                    ' the group-based check.
                                    If Not String.IsNullOrEmpty(vlngComboModTypeRequiredItemIdMin(lintItemId).ToString()) Then
                                        lintComboItem = vlngComboModTypeRequiredItemIdMin(lintItemId)
                                    Else
                                        lintComboItem = 0
                                    End If
                                Catch ex As Exception
                                    lintComboItem = 0
                                End Try

                            Catch ex As Exception
                                MsgBox("Error #818139 " & Err.Description & ". Please contact your system manager. " & i)

                            End Try
                            i = 110
                            If vboolModifierDeletedMin = False Then
                                Try
                                    If vlngModifierCompletedMin < vlngModifiersMinumumItem(lintItemId) Then

                                        FindItemNameInfo(mstrRowItemReqMin)
                                        FindItemNameInfo(tmpItemCode.Trim)
                                        If lintComboItem = 1 Then
                                            vboolValidateItemCombo = ValidateItemModRequirementCombo(mstrRowItemReqMin.Trim, tmpItemCode.Trim)
                                        Else
                                            vboolValidateItemCombo = ValidateItemModRequirement(vlngModifiersGroupIdMin.Trim, tmpItemCode.Trim)
                                        End If
                                        If vboolValidateItemCombo = True Then
                                            ' Unlike stages 60 and 80, this pass does not set
                                            ' vboolModifiersFindItemMin when it credits a slot.
                                            vboolModifierRequiredAddedMin(lintItemId) = True
                                            Try

                                                If Not String.IsNullOrEmpty(vlngModifierRequiredCompletedMin(lintItemId).ToString()) Then
                                                    vlngModifierRequiredCompletedMin(lintItemId) = vlngModifierRequiredCompletedMin(lintItemId) + 1
                                                Else
                                                    vlngModifierRequiredCompletedMin(lintItemId) = 1
                                                End If
                                            Catch ex As Exception
                                                vlngModifierRequiredCompletedMin(lintItemId) = 1
                                            End Try

                                            If vboolRestaurantToppingOption Then
                                                vboolMenuItemParentGroupCodeFound = False

                                                Try
                                                    m_lngModifiersFoundItem = UBound(vstrGroupCodeIdParentArray, 1)
                                                    m_lngGroupCodeIdFound = UBound(vstrGroupCodeIdParentArray, 2)
                                                Catch ex As Exception
                                                    If Err.Number = 9 Then
                                                        m_lngModifiersFoundItem = 0
                                                        m_lngGroupCodeIdFound = 0
                                                    End If
                                                End Try

                                                ' The same one-cell grid link as the earlier passes.
                                                ' It writes only when the grid has both bounds above
                                                ' 0.
                                                If m_lngModifiersFoundItem > 0 And m_lngGroupCodeIdFound > 0 Then

                                                    vboolTmpRowParentMatchFounded = False

                                                    Try
                                                        For i11 = 0 To m_lngModifiersFoundItem
                                                            For j = 0 To m_lngGroupCodeIdFound
                                                                Try
                                                                    If mstrRowItemReqMin.Trim = vstrGroupCodeIdParentArray(i11, j).Trim Then
                                                                        If vboolGroupCodeIdFoundArray(i11, j) = False Then
                                                                            vstrGroupCodeIdChaildArray(i11, j) = tmpItemCode.Trim
                                                                            vboolItemNoRequirement = True
                                                                            vboolTmpRowParentMatchFounded = True
                                                                            Exit For
                                                                        End If

                                                                    End If
                                                                Catch ex As Exception
                                                                End Try
                                                            Next
                                                            If vboolTmpRowParentMatchFounded Then
                                                                vboolTmpRowParentMatchFounded = False
                                                                Exit For
                                                            End If
                                                        Next

                                                    Catch ex As Exception
                                                        MsgBox("Error #818139 " & Err.Description & ". Please conta40ct your system manager. " & i)
                                                    End Try
                                                End If
                                            End If
                                        End If
                                        ' This Exit For sits outside the validation test, so stage
                                        ' 100 examines only the first open slot. If that slot's
                                        ' check fails, later slots are not tried and nothing is
                                        ' credited.
                                        Exit For
                                    End If

                                Catch ex As Exception
                                End Try
                            End If
                        End If
                    Next
                    If vboolMenuItemParentGroupCodeFound Then Exit Sub
                End If
            End If

            ' Stage 120 handles a row with combo type 1 and a free flag of 0 when no grid cell was
            ' written above. It goes on only if the group code found for the new item under the
            ' active option equals the row's column 19 value.
            i = 120
            vboolChaildItemReqFound = False
            If vboolMenuItemParentGroupCodeFound = False And vboolItemNoRequirement = False And vboolRestaurantToppingOption = True And lintRowFreeItem = 0 And vintComboModType = 1 Then
                If fFindModifierGroupCodeID(tmpItemCode.Trim, vstrActiveModifierOpt.Trim).Trim = vstrItemSubCat.Trim Then

                    Try
                        If Not String.IsNullOrEmpty(grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells(23).Value.ToString()) Then
                            vstrItemIdAuxComboLookingForMin = grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells(23).Value
                        Else
                            vstrItemIdAuxComboLookingForMin = ""
                        End If
                    Catch ex As Exception
                        vstrItemIdAuxComboLookingForMin = ""
                    End Try

                    ' Stays True unless stage 160 then finds a grid cell for this item. If it is
                    ' still True there, the parent document id is taken from column 28 of the
                    ' selected row.
                    vboolChaildItemReqFound = True

                    Try
                        ' lintRowItemMax may already hold the value from stage 15. An exception
                        ' other than error 9 keeps that earlier value.
                        lintRowItemMax = UBound(vlngModifiersMaximumItem)

                    Catch ex As Exception
                        If Err.Number = 9 Then lintRowItemMax = 0
                    End Try

                    If lintRowItemMax > 0 Then
                        For lintItemId = 1 To lintRowItemMax
                            If vlngModifiersMaximumItem(lintItemId) > 0 Then

                                Try
                                    Try
                                        If Not String.IsNullOrEmpty(vlngModifiersRequiredItemIdMax(lintItemId).ToString()) Then
                                            vlngModifiersItemIdMax = vlngModifiersRequiredItemIdMax(lintItemId)
                                        Else
                                            vlngModifiersItemIdMax = ""
                                        End If
                                    Catch ex As Exception
                                        vlngModifiersItemIdMax = ""
                                    End Try

                                    Try
                                        If Not String.IsNullOrEmpty(vlngModifiersRequiredModNameMax(lintItemId).ToString()) Then
                                            vlngModifiersModNameMax = vlngModifiersRequiredModNameMax(lintItemId)
                                        Else
                                            vlngModifiersModNameMax = ""
                                        End If
                                    Catch ex As Exception
                                        vlngModifiersModNameMax = ""
                                    End Try

                                    vstrMenuItemDisplayIDMicros = FindItemNameInfo(vlngModifiersItemIdMax)

                                    Try
                                        If Not String.IsNullOrEmpty(vboolModifierRequiredDeletedMax(lintItemId).ToString()) Then
                                            vboolModifierDeletedMax = vboolModifierRequiredDeletedMax(lintItemId)
                                        Else
                                            vboolModifierDeletedMax = False
                                        End If
                                    Catch ex As Exception
                                        vboolModifierDeletedMax = False
                                    End Try

                                    Try
                                        If Not String.IsNullOrEmpty(vlngModifiersRequiredGroupIdMax(lintItemId).ToString()) Then
                                            vlngModifiersGroupIdMax = vlngModifiersRequiredGroupIdMax(lintItemId)
                                        Else
                                            vlngModifiersGroupIdMax = ""
                                        End If
                                    Catch ex As Exception
                                        vlngModifiersGroupIdMax = ""
                                    End Try

                                    Try
                                        If Not String.IsNullOrEmpty(vlngModifiersMaximumItemAdded(lintItemId).ToString()) Then
                                            vlngModifiersMaximumAdded = vlngModifiersMaximumItemAdded(lintItemId)
                                        Else
                                            vlngModifiersMaximumAdded = 0
                                        End If
                                    Catch ex As Exception
                                        vlngModifiersMaximumAdded = 0
                                    End Try
                                    Try
                                        If Not String.IsNullOrEmpty(vstrModifiersRequiredRndDocMax(lintItemId).ToString()) Then
                                            vstrModifiersRndDocMax = vstrModifiersRequiredRndDocMax(lintItemId)
                                        Else
                                            vstrModifiersRndDocMax = ""
                                        End If

                                    Catch ex As Exception
                                        vstrModifiersRndDocMax = ""
                                    End Try

                                    i = 130

                                    Try
                                        If Not String.IsNullOrEmpty(vlngModifiersMaximumItemCompleted(lintItemId).ToString()) Then
                                            vlngModifiersMaximumCompleted = vlngModifiersMaximumItemCompleted(lintItemId)
                                        Else
                                            vlngModifiersMaximumCompleted = 0
                                        End If
                                    Catch ex As Exception
                                        vlngModifiersMaximumCompleted = 0
                                    End Try
                                    Try
                                        If Not String.IsNullOrEmpty(vlngModifiersRowCountItemSelMax(lintItemId).ToString()) Then
                                            vlngModifiersRowCountSelMax = vlngModifiersRowCountItemSelMax(lintItemId)
                                        Else
                                            vlngModifiersRowCountSelMax = 0
                                        End If

                                    Catch ex As Exception
                                        vlngModifiersRowCountSelMax = 0
                                    End Try
                                Catch ex As Exception
                                    MsgBox("Error #818145 " & Err.Description & ". Please conta40ct your system manager. " & i)
                                End Try

                                ' A maximum slot whose item id equals the row's column 23 value is
                                ' treated as the parent. The grid search uses that same id as the
                                ' parent. Unlike the minimum passes, it does not set
                                ' vboolItemNoRequirement, and the scan stops at this slot even
                                ' when no grid cell matched.
                                If vboolModifierDeletedMax = False Then
                                    Try
                                        If vlngModifiersMaximumItemCompleted(lintItemId) = False Then
                                            If vstrItemIdAuxComboLookingForMin.Trim = vlngModifiersItemIdMax.Trim Then

                                                '------------ this part is used for defining validation in case no parent item is found and you already added the item previously
                                                Try
                                                    m_lngModifiersFoundItem = UBound(vstrGroupCodeIdParentArray, 1)
                                                    m_lngGroupCodeIdFound = UBound(vstrGroupCodeIdParentArray, 2)
                                                Catch ex As Exception
                                                    If Err.Number = 9 Then
                                                        m_lngModifiersFoundItem = 0
                                                        m_lngGroupCodeIdFound = 0
                                                    End If
                                                End Try

                                                If m_lngModifiersFoundItem > 0 And m_lngGroupCodeIdFound > 0 Then

                                                    vboolTmpRowParentMatchFounded = False

                                                    Try
                                                        For i11 = 0 To m_lngModifiersFoundItem
                                                            For j = 0 To m_lngGroupCodeIdFound
                                                                Try
                                                                    If vstrItemIdAuxComboLookingForMin.Trim = vstrGroupCodeIdParentArray(i11, j).Trim Then
                                                                        If vboolGroupCodeIdFoundArray(i11, j) = False Then
                                                                            vstrGroupCodeIdChaildArray(i11, j) = tmpItemCode.Trim
                                                                            vboolTmpRowParentMatchFounded = True
                                                                            Exit For
                                                                        End If
                                                                    End If
                                                                Catch ex As Exception
                                                                End Try
                                                            Next
                                                            If vboolTmpRowParentMatchFounded Then
                                                                vboolTmpRowParentMatchFounded = False
                                                                Exit For
                                                            End If
                                                        Next
                                                    Catch ex As Exception
                                                        MsgBox("Error #818147 " & Err.Description & ". Please conta40ct your system manager. " & i)
                                                    End Try
                                                End If
                                                Exit For
                                            End If
                                        End If
                                    Catch ex As Exception
                                    End Try
                                End If
                            End If
                        Next
                    End If
                End If

            End If


            i = 140

            Dim dblTmpActualQty As Double
            Dim vintTmpValueItemModifier As Integer


            ' Non-numeric quantity text throws here. The outer handler then shows the error and ends
            ' the routine without adding a line, while counts raised by the passes above stay raised.
            dblActualQty = txtQtyPizza.Text
            ' From here on, vstrRowItemKeyGrpId no longer holds the row's column 16 value but the
            ' active modifier option text. That text drives the keyword test and, outside topping
            ' mode, is saved as the last option used.
            vstrRowItemKeyGrpId = vstrActiveModifierOpt
            If vboolRestaurantToppingOption = True Then

                ' The keywords are tested in order on the lower-case option text, and the first
                ' hit wins: "no" gives 2, "extra" or "top" gives 3, and "side", "mitad" or "mtd"
                ' give 4. "no" must stand as a whole word; the other keywords are tested as
                ' substrings. When no keyword matches, vintValueItemModifier is set to 1.
                If System.Text.RegularExpressions.Regex.IsMatch(vstrRowItemKeyGrpId.Trim.ToLower, "\bno\b") Then
                    ' For example, "No Cheese" lowers to "no cheese" and gives 2. "Notes" fails
                    ' the whole-word test and, with no other keyword, gives 1. "Stop" contains
                    ' "top" and gives 3. Outside topping mode vintValueItemModifier is not changed
                    ' here.
                    vintValueItemModifier = 2
                ElseIf InStr(1, vstrRowItemKeyGrpId.Trim.ToLower, "extra", CompareMethod.Binary) > 0 Then
                    vintValueItemModifier = 3
                ElseIf InStr(1, vstrRowItemKeyGrpId.Trim.ToLower, "top", CompareMethod.Binary) > 0 Then
                    vintValueItemModifier = 3
                ElseIf InStr(1, vstrRowItemKeyGrpId.Trim.ToLower, "side", CompareMethod.Binary) > 0 Or InStr(1, vstrRowItemKeyGrpId.Trim.ToLower, "mitad", CompareMethod.Binary) > 0 Or InStr(1, vstrRowItemKeyGrpId.Trim.ToLower, "mtd", CompareMethod.Binary) > 0 Then
                    vintValueItemModifier = 4
                ElseIf InStr(1, vstrRowItemKeyGrpId.Trim.ToLower, "extra", CompareMethod.Binary) = 0 And InStr(1, vstrRowItemKeyGrpId.Trim.ToLower, "top", CompareMethod.Binary) > 0 Then
                    vintValueItemModifier = 1
                ElseIf InStr(1, vstrRowItemKeyGrpId.Trim.ToLower, "extra", CompareMethod.Binary) = 0 And InStr(1, vstrRowItemKeyGrpId.Trim.ToLower, "top", CompareMethod.Binary) = 0 And Not System.Text.RegularExpressions.Regex.IsMatch(vstrRowItemKeyGrpId.Trim.ToLower, "\bno\b") And InStr(1, vstrRowItemKeyGrpId.Trim.ToLower, "side", CompareMethod.Binary) = 0 Then
                    vintValueItemModifier = 1
                End If

            End If
            i = 150

            ' Outside topping mode each pick starts a new top-level line. Every slot array is
            ' reallocated by ReDim without Preserve to indices 0 and 1 with default values, which
            ' drops all tracking from the previous item. The parent and child grid arrays are not
            ' reallocated here.
            If vboolRestaurantToppingOption = False Then

                ReDim vlngModifiersMinumumItem(1)
                ReDim vlngModifiersMaximumItem(1)
                ReDim vlngModifiersFreeItem(1)

                ReDim vlngModifiersRequiredModNameMin(1)
                ReDim vlngModifiersRequiredModNameMax(1)
                ReDim vlngModifiersRequiredModNameFree(1)

                ReDim vlngModifiersRequiredItemIdMin(1)
                ReDim vlngModifiersRequiredItemIdMax(1)
                ReDim vlngModifiersRequiredItemIdFree(1)

                ReDim vstrModifiersRequiredRndDocMin(1)
                ReDim vstrModifiersRequiredRndDocMax(1)
                ReDim vstrModifiersRequiredRndDocFree(1)

                ReDim vlngComboModTypeRequiredItemIdMin(1)
                ReDim vlngComboModTypeRequiredItemIdMax(1)
                ReDim vlngComboModTypeRequiredItemIdFree(1)

                ReDim vlngModifiersRequiredItemDs(1)

                ReDim vboolModifierRequiredAddedMin(1)
                ReDim vlngModifierRequiredCompletedMin(1)
                ReDim vboolModifierRequiredDisplayedMin(1)
                ReDim vboolModifierRequiredDeletedMin(1)
                ReDim vboolModifierRequiredDisplayedMax(1)
                ReDim vboolModifierRequiredDeletedMax(1)


                ReDim vlngModifiersFreeItemAdded(1)
                ReDim vlngModifiersMaximumItemAdded(1)

                ReDim vlngModifiersRequiredGroupIdMin(1)
                ReDim vlngModifiersRequiredGroupIdMax(1)
                ReDim vlngModifiersRequiredGroupIdFree(1)


                ReDim vlngModifiersMaximumItemCompleted(1)
                ReDim vlngModifiersRowCountItemSelMin(1)
                ReDim vlngModifiersRowCountItemSelMax(1)
                ReDim vlngModifiersRowCountItemSelFree(1)

                ' The id from fSearchRandom(6) tags the new line. The same id goes into
                ' vstrNewRndDOCIDItem, which the three toolbar display calls receive.
                vstrRndDOCIDItem = fSearchRandom(6)

                vstrNewRndDOCIDItem = vstrRndDOCIDItem

                ' The active option and menu are recorded as the last ones used for an item before
                ' AddPizzaItems runs.
                vstrLastGenrealKeyOptSelectedForItem = vstrRowItemKeyGrpId.Trim
                vstrLastGenrealMenuSelectedForItem = vstrActiveMenuOpt.Trim

                ' The value AddPizzaItems returns is kept in vlngItemKeyDoc and handed to the
                ' toolbar display calls at stage 180.
                vlngItemKeyDoc = AddPizzaItems(tmpItemCode.Trim, dblActualQty, tmpCatId, tmpCatDescription, vstrActiveMenuOpt, vstrActiveCatOpt.Trim, vstrRndDOCIDItem)

            Else

                ' Stage 160 decides the new modifier line's parent. lintRowParentItem marks the
                ' item as a parent itself, lintSplitLine marks a line attached to an existing
                ' parent, and vstrItemIdAuxComboLookingForMin carries the parent item id. All
                ' three start cleared.
                i = 160
                lintRowParentItem = 0
                lintSplitLine = 0
                vstrItemIdAuxComboLookingForMin = ""
                ' The selected option group id takes precedence. Only when it is blank is the
                ' group code looked up from the item code and the active option text.
                vstrSelModifierCodeID = m_vstrOptionModifierGroupIdSelected

                If vstrSelModifierCodeID.Trim = "" Then
                    vstrSelModifierCodeID = fFindModifierGroupCodeID(tmpItemCode.Trim, vstrRowItemKeyGrpId.Trim)
                End If
                vstrRndDOCIDParent = ""

                ' vlngFindItemMaximumCount is read straight after
                ' ValidateItemModifierHasRequirementMics runs for the new item. A count above 0
                ' makes the new item a parent line and rebuilds the grid around it.
                ValidateItemModifierHasRequirementMics(tmpItemCode.Trim)

                If CDbl(vlngFindItemMaximumCount) > 0 Then

                    ' The four grid arrays are reallocated without Preserve, so any pending links
                    ' from the previous parent are dropped. Both bounds come from the count: with
                    ' vlngFindItemMaximumCount at 2 and vlngFindItemTotalMaximumCount(2) at 3,
                    ' each array gets 3 rows of 4 cells.
                    ReDim vstrGroupCodeIdParentArray(CInt(vlngFindItemMaximumCount), vlngFindItemTotalMaximumCount(CInt(vlngFindItemMaximumCount)))
                    ReDim vstrGroupCodeIdChaildArray(CInt(vlngFindItemMaximumCount), vlngFindItemTotalMaximumCount(CInt(vlngFindItemMaximumCount)))
                    ReDim vboolGroupCodeIdFoundArray(CInt(vlngFindItemMaximumCount), vlngFindItemTotalMaximumCount(CInt(vlngFindItemMaximumCount)))
                    ReDim vstrGroupRndDOCIDParentArray(CInt(vlngFindItemMaximumCount), vlngFindItemTotalMaximumCount(CInt(vlngFindItemMaximumCount)))
                    i = 160

                    ' One random parent document id is shared by every cell, so every child later
                    ' matched to this grid receives the same parent document id.
                    vstrRndDOCIDParent = fSearchRandom(6)
                    Try
                        ' Every cell starts with the new item as its parent, no expected child and
                        ' found False. The crediting passes of later calls fill the expected
                        ' children.
                        For i1 = 0 To CInt(vlngFindItemMaximumCount)
                            Try
                                For j = 0 To vlngFindItemTotalMaximumCount(CInt(vlngFindItemMaximumCount))
                                    vstrGroupCodeIdParentArray(i1, j) = tmpItemCode.Trim
                                    vstrGroupCodeIdChaildArray(i1, j) = ""
                                    vboolGroupCodeIdFoundArray(i1, j) = False
                                    vstrGroupRndDOCIDParentArray(i1, j) = vstrRndDOCIDParent
                                Next
                            Catch ex As Exception

                            End Try
                        Next
                    Catch ex As Exception
                        MsgBox("Error #818149 " & Err.Description & ". Please conta40ct your system manager. " & i)
                    End Try


                    ' The parent line points at itself: its parent id is its own code and split
                    ' stays 0. Its new document id is also handed to the toolbar calls.
                    vstrItemIdAuxComboLookingForMin = tmpItemCode.Trim
                    lintRowParentItem = 1
                    lintSplitLine = 0

                    vstrNewRndDOCIDItem = vstrRndDOCIDParent
                Else

                    ' Otherwise the item is a modifier. The grid is searched for a cell whose
                    ' expected child is this item and which is not yet found, which is a cell that
                    ' a crediting pass wrote in this call or an earlier one.
                    vboolMenuItemParentGroupCodeFound = False

                    Try
                        m_lngModifiersFoundItem = UBound(vstrGroupCodeIdParentArray, 1)
                        m_lngGroupCodeIdFound = UBound(vstrGroupCodeIdParentArray, 2)
                    Catch ex As Exception
                        If Err.Number = 9 Then
                            m_lngModifiersFoundItem = 0
                            m_lngGroupCodeIdFound = 0
                        End If
                    End Try

                    If m_lngModifiersFoundItem > 0 AndAlso m_lngGroupCodeIdFound > 0 Then
                        vboolTmpRowParentMatchFounded = False
                        Try
                            For i1 = 0 To m_lngModifiersFoundItem
                                For j = 0 To m_lngGroupCodeIdFound
                                    Try
                                        ' A matching cell supplies the parent item and the parent
                                        ' document id. Its found flag is set so the same cell
                                        ' cannot be consumed twice, and lintSplitLine 1 marks the
                                        ' line as attached to that parent.
                                        If vstrGroupCodeIdChaildArray(i1, j) = tmpItemCode.Trim Then
                                            If vboolGroupCodeIdFoundArray(i1, j) = False Then
                                                vboolChaildItemReqFound = False
                                                vstrItemIdAuxComboLookingForMin = vstrGroupCodeIdParentArray(i1, j)
                                                vstrRndDOCIDParent = vstrGroupRndDOCIDParentArray(i1, j)

                                                vboolGroupCodeIdFoundArray(i1, j) = True
                                                lintSplitLine = 1
                                                vboolTmpRowParentMatchFounded = True
                                                Exit For
                                            End If
                                        End If
                                    Catch ex As Exception
                                    End Try
                                Next
                                If vboolTmpRowParentMatchFounded Then
                                    vboolTmpRowParentMatchFounded = False
                                    Exit For
                                End If
                            Next
                        Catch ex As Exception
                            MsgBox("Error #818150 " & Err.Description & ". Please conta40ct your system manager. " & i)
                        End Try
                    End If

                    ' Stage 120 set this flag and no grid cell matched, so the parent document id
                    ' comes from column 28 of the selected row. It is blank when that cell is
                    ' empty or unreadable.
                    If vboolChaildItemReqFound = True Then
                        Try
                            If Not String.IsNullOrEmpty(grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells(28).Value.ToString()) Then
                                vstrRndDOCIDParent = grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells(28).Value
                            Else
                                vstrRndDOCIDParent = ""
                            End If
                        Catch ex As Exception
                            vstrRndDOCIDParent = ""
                        End Try

                        lintSplitLine = 1
                    End If


                    ' When there is still no parent document id, a modifier with value 2 or 3 on a
                    ' row whose item name info contains "mitad" takes that row's column 28 and
                    ' column 23 values as parent document and parent id. In every other case a
                    ' fresh random id is used.
                    If vstrRndDOCIDParent.Trim = "" Then
                        If vintValueItemModifier = 2 Or vintValueItemModifier = 3 Then
                            Try
                                ' If reading column 6 or the lookup fails, the text is empty, so
                                ' the "mitad" test fails and a fresh id is generated.
                                vstrParentItemModInfoMics = FindItemNameInfo(grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells(6).Value)
                            Catch ex As Exception
                                vstrParentItemModInfoMics = ""
                            End Try

                            If InStr(1, vstrParentItemModInfoMics.Trim.ToLower, "mitad", CompareMethod.Binary) > 0 Then

                                If Not String.IsNullOrEmpty(grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells(28).Value.ToString()) Then
                                    vstrRndDOCIDParent = grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells(28).Value.ToString().Trim
                                Else
                                    vstrRndDOCIDParent = ""
                                End If


                                If Not String.IsNullOrEmpty(grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells(23).Value.ToString()) Then
                                    vstrItemIdAuxComboLookingForMin = grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells(23).Value.ToString().Trim
                                Else
                                    vstrItemIdAuxComboLookingForMin = ""
                                End If

                                ' If column 28 was blank, the attach is dropped: a fresh id is
                                ' generated and the parent id is cleared, and the cleared id is
                                ' then set to the item's own code below.
                                If vstrRndDOCIDParent.Trim <> "" Then
                                    lintSplitLine = 1
                                Else
                                    vstrRndDOCIDParent = fSearchRandom(6)
                                    vstrItemIdAuxComboLookingForMin = ""
                                End If

                            Else
                                vstrRndDOCIDParent = fSearchRandom(6)

                            End If

                        Else
                            vstrRndDOCIDParent = fSearchRandom(6)

                        End If

                    End If

                    ' Whatever parent document id was chosen is also handed to the toolbar display
                    ' calls.
                    vstrNewRndDOCIDItem = vstrRndDOCIDParent

                    ' With no parent found, the item names itself as parent.
                    If vstrItemIdAuxComboLookingForMin.Trim = "" Then
                        vstrItemIdAuxComboLookingForMin = tmpItemCode.Trim
                    End If
                End If

                i = 170

                ' The stage 160 results go to AddPizzaItemsModifierMicros together with the
                ' modifier value from stage 140 and the company values. Its return value goes into
                ' vlngItemKeyDoc.
                vlngItemKeyDoc = AddPizzaItemsModifierMicros(tmpItemCode.Trim, dblActualQty, tmpCatId, tmpCatDescription, vstrActiveMenuOpt, vstrSelModifierCodeID.Trim, vintValueItemModifier, vstrItemIdAuxComboLookingForMin.Trim, lintRowParentItem, vstrActiveCatOpt.Trim, lintSplitLine, vstrRndDOCIDParent, vlngCompanyIDSelected, vlngCompanyID)

            End If

            ' Cleared before the display calls, so any True seen at stage 190 was set by one of
            ' the calls made in between.
            vboolModifiersItemDisplayed = False

            i = 180
            ' The allowed-modifier toolbar is skipped when its id is blank, "0", or equal to the
            ' required-modifier id, which has its own display call below.
            If vstrAllowedModifierIdSelectedMicros.Trim <> "" And vstrAllowedModifierIdSelectedMicros.Trim <> "0" And vstrAllowedModifierIdSelectedMicros.Trim <> vstrRequiredModifierIdSelectedMicros.Trim Then
                DisplayMenuModifierAllowedItemMics(vstrAllowedModifierIdSelectedMicros.Trim, True, vlngItemKeyDoc, vstrNewRndDOCIDItem, vlngCompanyIDSelected, vlngCompanyID)
            End If
            ' A combo item opens its component toolbar and disables the telephony toolbar,
            ' ctToolBarGral4 and the send, cut and payment controls. Stage 240 enables them again
            ' once the slot tally is reached and the last slot's combo flag is 1.
            If ValidateItemIsCombo(aioItemCode.Trim) = True Then
                DisplayMenuModComboItemsMics(aioItemCode.Trim, vstrRequiredModifierIdSelectedMicros.Trim, True, vlngItemKeyDoc, vstrNewRndDOCIDItem, vlngCompanyIDSelected, vlngCompanyID)
                ctToolBarTelephony.Enabled = False
                ctToolBarGral4.Enabled = False
                tstbtnSend.Enabled = False
                tstbtnCut.Enabled = False
                btnMenu1Payment.Enabled = False
            End If
            If vstrRequiredModifierIdSelectedMicros.Trim <> "" And vstrRequiredModifierIdSelectedMicros.Trim <> "0" Then
                DisplayMenuModifiersItemsMics(vstrRequiredModifierIdSelectedMicros.Trim, True, vlngItemKeyDoc, vstrNewRndDOCIDItem, vlngCompanyIDSelected, vlngCompanyID)
            End If

            ' The combo markers are cleared on every call. Stages 210 and 220 set them again when
            ' they push a combo requirement toolbar.
            _vboolLastItemComeFromCombo = False
            _vstrLastItemComboSelectedDisplayed = ""

            i = 190
            ' When a modifier toolbar was displayed, the item is appended to the go-back history
            ' with type 2. For example, a history with UBound 3 gives count 4, both arrays grow to
            ' index 4 with Preserve, and the item is written at index 3. When UBound fails with
            ' error 9, the count is 1 and the item goes to index 0.
            If vboolModifiersItemDisplayed = True Then
                vboolModifiersItemDisplayed = False


                Dim isNull1 As Boolean = False
                Try
                    vlngModMenuKeyOptCountGoBack = UBound(vstrLastModMenuGrpIDSelectedGoBack)
                Catch ex As Exception
                    If Err.Number = 9 Then
                        isNull1 = True
                    End If
                End Try
                If isNull1 = True Then
                    vlngModMenuKeyOptCountGoBack = 1
                Else
                    vlngModMenuKeyOptCountGoBack = vlngModMenuKeyOptCountGoBack + 1
                End If

                ReDim Preserve vstrLastModMenuGrpIDSelectedGoBack(vlngModMenuKeyOptCountGoBack)
                ReDim Preserve vstrLastModMenuIDTypeSelectedGoBack(vlngModMenuKeyOptCountGoBack)

                Try
                    vstrLastModMenuGrpIDSelectedGoBack(vlngModMenuKeyOptCountGoBack - 1) = tmpItemCode
                    vstrLastModMenuIDTypeSelectedGoBack(vlngModMenuKeyOptCountGoBack - 1) = 2
                Catch ex As Exception

                End Try

                ' The go-forward arrays are cut to indices 0 and 1 with Preserve, which keeps
                ' their first two entries, and the start flag is set.
                vboolModMenuKeyOptCountGoForwardStart = True
                ReDim Preserve vstrLastModMenuGrpIDSelectedGoForward(1)
                ReDim Preserve vstrLastModMenuIDTypeSelectedGoForward(1)

            End If

            i = 200

            ' Stages 210 and 220 together push the toolbar of at most one required slot per call.
            vboolItemModifierAddedIsCombo = False

            Try
                lintRowItemMin = UBound(vlngModifiersMinumumItem)

            Catch ex As Exception
                ' An exception other than error 9 keeps the value from stage 40. Error 9 sets -1,
                ' which skips stages 210 to 240.
                If Err.Number = 9 Then lintRowItemMin = -1
            End Try
            i = 210
            ' Stage 210 looks for the first slot that is not deleted, not yet displayed and whose
            ' required item is the item just added, marks it displayed and pushes its toolbar.
            If lintRowItemMin > 0 Then

                Try
                    For lintItemId = 0 To lintRowItemMin

                        Try
                            If vlngModifiersMinumumItem(lintItemId) > 0 Then

                                Try
                                    If Not String.IsNullOrEmpty(vboolModifierRequiredDeletedMin(lintItemId).ToString()) Then
                                        vboolModifierDeletedMin = vboolModifierRequiredDeletedMin(lintItemId)
                                    Else
                                        vboolModifierDeletedMin = False
                                    End If
                                Catch ex As Exception
                                    vboolModifierDeletedMin = False
                                End Try

                                Try
                                    If Not String.IsNullOrEmpty(vboolModifierRequiredDisplayedMin(lintItemId).ToString()) Then
                                        vboolModifierDisplayedMin = vboolModifierRequiredDisplayedMin(lintItemId)
                                    Else
                                        vboolModifierDisplayedMin = False
                                    End If
                                Catch ex As Exception
                                    vboolModifierDisplayedMin = False
                                End Try

                                Try
                                    If Not String.IsNullOrEmpty(vlngModifiersRequiredItemIdMin(lintItemId).ToString()) Then
                                        mstrRowItemReqMin = vlngModifiersRequiredItemIdMin(lintItemId)
                                    Else
                                        mstrRowItemReqMin = ""
                                    End If
                                Catch ex As Exception
                                    mstrRowItemReqMin = ""
                                End Try

                                Try
                                    If Not String.IsNullOrEmpty(vstrModifiersRequiredRndDocMin(lintItemId).ToString()) Then
                                        vstrModifiersRndDocMin = vstrModifiersRequiredRndDocMin(lintItemId)
                                    Else
                                        vstrModifiersRndDocMin = ""
                                    End If
                                Catch ex As Exception
                                    vstrModifiersRndDocMin = ""
                                End Try

                                If vboolModifierDeletedMin = False Then

                                    If vboolModifierDisplayedMin = False Then
                                        If tmpItemCode.Trim = mstrRowItemReqMin.Trim Then
                                            ' Marking the slot displayed before pushing keeps the
                                            ' same slot from being pushed again by later calls.
                                            vboolModifierRequiredDisplayedMin(lintItemId) = True

                                            Try
                                                If Not String.IsNullOrEmpty(vlngModifiersRequiredModNameMin(lintItemId).ToString()) Then
                                                    vstrMenuItemDisplayModRqID = vlngModifiersRequiredModNameMin(lintItemId)
                                                Else
                                                    vstrMenuItemDisplayModRqID = ""
                                                End If
                                            Catch ex As Exception
                                                vstrMenuItemDisplayModRqID = ""
                                            End Try

                                            Try
                                                If Not String.IsNullOrEmpty(vlngModifiersRequiredGroupIdMin(lintItemId).ToString()) Then
                                                    vlngModifiersGroupIdMin = vlngModifiersRequiredGroupIdMin(lintItemId)
                                                Else
                                                    vlngModifiersGroupIdMin = ""
                                                End If
                                            Catch ex As Exception
                                                vlngModifiersGroupIdMin = ""
                                            End Try

                                            Try
                                                If Not String.IsNullOrEmpty(vlngComboModTypeRequiredItemIdMin(lintItemId).ToString()) Then
                                                    lintComboItem = vlngComboModTypeRequiredItemIdMin(lintItemId)
                                                Else
                                                    lintComboItem = 0
                                                End If
                                            Catch ex As Exception
                                                lintComboItem = 0
                                            End Try

                                            Try
                                                If Not String.IsNullOrEmpty(vlngModifiersRequiredItemIdMin(lintItemId).ToString()) Then
                                                    mstrRowItemReqMin = vlngModifiersRequiredItemIdMin(lintItemId)
                                                Else
                                                    mstrRowItemReqMin = ""
                                                End If
                                            Catch ex As Exception
                                                mstrRowItemReqMin = ""
                                            End Try
                                            ' Set whenever this pass pushes a toolbar, whether
                                            ' combo or plain. It makes stage 220 skip.
                                            vboolItemModifierAddedIsCombo = True

                                            ' A combo flag of 0 pushes the plain modifier toolbar.
                                            ' Any other value records the slot's group in the
                                            ' last-combo markers and pushes the combo toolbar
                                            ' instead.
                                            If lintComboItem = 0 Then
                                                PushToolBarModifiers(mstrRowItemReqMin.Trim, vlngModifiersGroupIdMin.Trim, vstrMenuItemDisplayModRqID.Trim)
                                            Else
                                                _vboolLastItemComeFromCombo = True
                                                _vstrLastItemComboSelectedDisplayed = vlngModifiersGroupIdMin.Trim
                                                PushToolBarModifiersCombo(mstrRowItemReqMin.Trim, vlngModifiersGroupIdMin.Trim, vstrMenuItemDisplayModRqID.Trim)
                                            End If
                                            Exit For
                                        End If
                                    End If
                                End If
                            End If
                        Catch ex As Exception
                            MsgBox("Error #456569 " & Err.Description & ". Please contact your system manager. " & i)
                        End Try
                    Next

                Catch ex As Exception
                    MsgBox("Error #456570 " & Err.Description & ". Please contact your system manager. " & i)
                End Try
                i = 220
                ' Stage 220 runs only when stage 210 pushed nothing. It takes the first slot that
                ' is not deleted and not displayed, whatever its required item, marks it displayed
                ' and pushes its toolbar. The Try around each slot swallows errors, so one bad
                ' slot does not stop the scan.
                Try

                    If vboolItemModifierAddedIsCombo = False Then
                        For lintItemId = 0 To lintRowItemMin

                            Try
                                If vlngModifiersMinumumItem(lintItemId) > 0 Then
                                    Try
                                        If Not String.IsNullOrEmpty(vboolModifierRequiredDeletedMin(lintItemId).ToString()) Then
                                            vboolModifierDeletedMin = vboolModifierRequiredDeletedMin(lintItemId)
                                        Else
                                            vboolModifierDeletedMin = False
                                        End If
                                    Catch ex As Exception
                                        vboolModifierDeletedMin = False
                                    End Try

                                    Try
                                        If Not String.IsNullOrEmpty(vboolModifierRequiredDisplayedMin(lintItemId).ToString()) Then
                                            vboolModifierDisplayedMin = vboolModifierRequiredDisplayedMin(lintItemId)
                                        Else
                                            vboolModifierDisplayedMin = False
                                        End If
                                    Catch ex As Exception
                                        vboolModifierDisplayedMin = False
                                    End Try

                                    Try
                                        If Not String.IsNullOrEmpty(vlngModifiersRequiredItemIdMin(lintItemId).ToString()) Then
                                            mstrRowItemReqMin = vlngModifiersRequiredItemIdMin(lintItemId)
                                        Else
                                            mstrRowItemReqMin = ""
                                        End If
                                    Catch ex As Exception
                                        mstrRowItemReqMin = ""
                                    End Try

                                    Try
                                        If Not String.IsNullOrEmpty(vstrModifiersRequiredRndDocMin(lintItemId).ToString()) Then
                                            vstrModifiersRndDocMin = vstrModifiersRequiredRndDocMin(lintItemId)
                                        Else
                                            vstrModifiersRndDocMin = ""
                                        End If
                                    Catch ex As Exception
                                        vstrModifiersRndDocMin = ""
                                    End Try

                                    If vboolModifierDeletedMin = False Then

                                        If vboolModifierDisplayedMin = False Then
                                            ' The slot is marked displayed before its toolbar is
                                            ' pushed, so the next call moves on to the following
                                            ' open slot.
                                            vboolModifierRequiredDisplayedMin(lintItemId) = True

                                            Try
                                                If Not String.IsNullOrEmpty(vlngModifiersRequiredModNameMin(lintItemId).ToString()) Then
                                                    vstrMenuItemDisplayModRqID = vlngModifiersRequiredModNameMin(lintItemId)
                                                Else
                                                    vstrMenuItemDisplayModRqID = ""
                                                End If
                                            Catch ex As Exception
                                                vstrMenuItemDisplayModRqID = ""
                                            End Try

                                            Try
                                                If Not String.IsNullOrEmpty(vlngModifiersRequiredGroupIdMin(lintItemId).ToString()) Then
                                                    vlngModifiersGroupIdMin = vlngModifiersRequiredGroupIdMin(lintItemId)
                                                Else
                                                    vlngModifiersGroupIdMin = ""
                                                End If
                                            Catch ex As Exception
                                                vlngModifiersGroupIdMin = ""
                                            End Try

                                            Try
                                                If Not String.IsNullOrEmpty(vlngComboModTypeRequiredItemIdMin(lintItemId).ToString()) Then
                                                    lintComboItem = vlngComboModTypeRequiredItemIdMin(lintItemId)
                                                Else
                                                    lintComboItem = 0
                                                End If
                                            Catch ex As Exception
                                                lintComboItem = 0
                                            End Try

                                            Try
                                                If Not String.IsNullOrEmpty(vlngModifiersRequiredItemIdMin(lintItemId).ToString()) Then
                                                    mstrRowItemReqMin = vlngModifiersRequiredItemIdMin(lintItemId)
                                                Else
                                                    mstrRowItemReqMin = ""
                                                End If
                                            Catch ex As Exception
                                                mstrRowItemReqMin = ""
                                            End Try

                                            If lintComboItem = 0 Then
                                                PushToolBarModifiers(mstrRowItemReqMin.Trim, vlngModifiersGroupIdMin.Trim, vstrMenuItemDisplayModRqID.Trim)
                                            Else
                                                _vboolLastItemComeFromCombo = True
                                                _vstrLastItemComboSelectedDisplayed = vlngModifiersGroupIdMin.Trim
                                                PushToolBarModifiersCombo(mstrRowItemReqMin.Trim, vlngModifiersGroupIdMin.Trim, vstrMenuItemDisplayModRqID.Trim)
                                            End If
                                            Exit For
                                        End If
                                    End If
                                End If
                            Catch ex As Exception
                            End Try
                        Next
                    End If
                Catch ex As Exception
                    MsgBox("Error #456571 " & Err.Description & ". Please contact your system manager. " & i)

                End Try
            End If

            i = 230

            ' Stage 230 counts the minimum slots whose completed count is exactly 1 into
            ' lintItemMod. lintComboItem ends holding the combo flag of the last slot with a
            ' minimum above 0.
            Try
                lintRowItemMin = UBound(vlngModifiersMinumumItem)

            Catch ex As Exception
                If Err.Number = 9 Then lintRowItemMin = -1
            End Try

            lintComboItem = 0
            If lintRowItemMin > 0 Then
                Try
                    For lintItemId = 0 To lintRowItemMin

                        If vlngModifiersMinumumItem(lintItemId) > 0 Then
                            lintItemChait = lintItemChait + 1
                            Try
                                If Not String.IsNullOrEmpty(vboolModifierRequiredDeletedMin(lintItemId).ToString()) Then
                                    vboolModifierDeletedMin = vboolModifierRequiredDeletedMin(lintItemId)
                                Else
                                    vboolModifierDeletedMin = False
                                End If
                            Catch ex As Exception
                                vboolModifierDeletedMin = False
                            End Try

                            Try
                                If Not String.IsNullOrEmpty(vboolModifierRequiredDisplayedMin(lintItemId).ToString()) Then
                                    vboolModifierDisplayedMin = vboolModifierRequiredDisplayedMin(lintItemId)
                                Else
                                    vboolModifierDisplayedMin = False
                                End If
                            Catch ex As Exception
                                vboolModifierDisplayedMin = False
                            End Try

                            Try
                                If Not String.IsNullOrEmpty(vlngModifiersRequiredItemIdMin(lintItemId).ToString()) Then
                                    mstrRowItemReqMin = vlngModifiersRequiredItemIdMin(lintItemId)
                                Else
                                    mstrRowItemReqMin = ""
                                End If
                            Catch ex As Exception
                                mstrRowItemReqMin = ""
                            End Try

                            Try
                                If Not String.IsNullOrEmpty(vlngModifierRequiredCompletedMin(lintItemId).ToString()) Then
                                    vlngModifierCompletedMin = vlngModifierRequiredCompletedMin(lintItemId)
                                Else
                                    vlngModifierCompletedMin = 0
                                End If
                            Catch ex As Exception
                                vlngModifierCompletedMin = 0
                            End Try

                            Try
                                If Not String.IsNullOrEmpty(vstrModifiersRequiredRndDocMin(lintItemId).ToString()) Then
                                    vstrModifiersRndDocMin = vstrModifiersRequiredRndDocMin(lintItemId)
                                Else
                                    vstrModifiersRndDocMin = ""
                                End If
                            Catch ex As Exception
                                vstrModifiersRndDocMin = ""
                            End Try

                            Try
                                If Not String.IsNullOrEmpty(vlngComboModTypeRequiredItemIdMin(lintItemId).ToString()) Then
                                    lintComboItem = vlngComboModTypeRequiredItemIdMin(lintItemId)
                                Else
                                    lintComboItem = 0
                                End If
                            Catch ex As Exception
                                lintComboItem = 0
                            End Try

                            ' Only a count of exactly 1 adds to the tally, so a slot completed
                            ' twice does not count. lintItemMod starts at 0 from its declaration
                            ' on each call.
                            If vlngModifierCompletedMin = 1 Then
                                lintItemMod = lintItemMod + 1
                            End If

                        End If
                    Next

                Catch ex As Exception
                    MsgBox("Error #456572 " & Err.Description & ". Please contact your system manager. " & i)

                End Try

                i = 240

                Try
                    ' The option toolbar returns when topping mode is on, the tally equals the
                    ' last minimum index minus 1, and both menu values are non-blank. For example,
                    ' with slots at indices 0 to 3 and two of them at count 1, lintItemMod 2
                    ' equals 3 - 1, so the options are pushed.
                    If vboolRestaurantToppingOption = True AndAlso lintItemMod = lintRowItemMin - 1 AndAlso (vstrActiveMenuOpt.Trim <> "" And vstrGeneralMenuSelected.Trim <> "") Then
                        If lintComboItem = 0 Then
                            PushToolBarOptions(vstrActiveMenuOpt.Trim, vstrGeneralMenuSelected.Trim)
                        ElseIf lintComboItem = 1 Then
                            ' For a combo, the offer flag is cleared, the controls disabled at
                            ' stage 180 are enabled again, and the quantity box is reset to "1"
                            ' for the next pick.
                            vboolOfferMenuOptionSelected = False

                            PushToolBarOptions(vstrActiveMenuOpt.Trim, vstrGeneralMenuSelected.Trim)

                            ctToolBarTelephony.Enabled = True
                            ctToolBarGral4.Enabled = True
                            tstbtnSend.Enabled = True
                            tstbtnCut.Enabled = True
                            btnMenu1Payment.Enabled = True

                            txtQtyPizza.Text = "1"

                        End If
                    End If

                Catch ex As Exception
                    MsgBox("Error #456593 " & Err.Description & ". Please contact your system manager. " & i)
                End Try

            End If
            i = 250
            If mvboolComboProductDefaultSelect Then
            End If
            i = 260
        Catch ex As Exception
            ' The message ends with the last stage value held in i. For example, 140 points at the
            ' quantity conversion or the keyword test, and 160 at the grid rebuild or the parent
            ' lookup.
            MsgBox("Error #456594, " & Err.Description & ". Please contact your system manager. " & i)
        End Try
    End Sub

#End Region
End Class
