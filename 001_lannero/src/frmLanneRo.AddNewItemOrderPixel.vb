' Adds one item code to the shopping grid, either as a main line or, when
' vboolRestaurantToppingOption is on, as a modifier tied to the grid's current row. It first
' checks the order header and reads flags from fixed cells of the current row. It then walks the
' maximum and minimum modifier arrays, raising completion counters and binding the new code into
' the parent/child group-slot arrays. Next it takes a pixel line id and calls AddPizzaItems or
' AddPizzaItemsModifierOrderPixel, then runs the forced-question, pixel-combo and feature-code
' lookups in that order. Last, it records the code in the go-back history and pushes the next
' pending minimum modifier group to the modifiers toolbar. The modifier arrays, slot arrays and
' line-id counters live outside this method, so each call depends on what earlier calls left in
' them.
Partial Public Class frmLanneRo
    Inherits System.Windows.Forms.Form

    Private Sub AddNewItemOrderPixel(ByVal aioItemCode As String)
        ' intStep records how far the method got, and its last value is appended to the error
        ' message shown by the outer handler. Several values, among them 5, 8, 22 and 23, are
        ' assigned at more than one point. The number shown therefore narrows the failure only to
        ' one of those points, not to a single statement.
        Dim intStep As Integer = 0

        Try
            Dim vstrMinimumItemId As String = ""
            Dim strItemModifier As String = ""
            Dim strModifierNameMinimumAll As String = ""
            Dim vstrItemNameAll As String = ""
            ' intTotalQty and lngTotalQty serve as loop indexes over the minimum and maximum
            ' modifier arrays, not as quantities. The quantity actually added comes from
            ' txtQtyPizza or from vdbolQtyLastSelectedSelected.
            Dim intTotalQty As Integer = 0
            Dim vlngModifiersCount As Long = 0
            Dim vntGeneralParentGroupArrayRows As Long = 0
            Dim vntGeneralParentGroupArrayCols As Long = 0
            Dim vblooParentItemGridExists As Boolean = False
            Dim vintItemCounter As Integer = 0
            Dim vintItemCounter2 As Integer = 0
            Dim lngTotalQty As Long = 0
            Dim vblooNoPrintTicketInstruction As Boolean = False
            Dim vblooDisplayItemNoModifer As Boolean = False
            Dim vblooItemGridExisting As Boolean = False
            ' These three values describe the parent that a modifier line is tied to and go
            ' straight to AddPizzaItemsModifierOrderPixel. For a main item they stay blank and 0,
            ' because that branch never reads them.
            Dim vstrParentItemId As String = ""
            Dim vntIdParentItemNo As Integer = 0
            Dim vintParentItemFound As Integer = 0
            Dim strSelectedGroupID As String = ""
            Dim vintGridSelModifierLineNoParentId As String = ""
            Dim vblooModifierItemsPresent As Boolean = False
            Dim vintGridFeatureCode As String = ""
            ' Despite its prefix this is an Integer, read from cell 24 with CInt. The code only
            ' ever compares it with 0 and 1: 1 selects the free-of-charge paths, and 0 is one of
            ' the conditions for the group match before the add.
            Dim vblooFreeOfCharge As Integer = 0
            Dim vstrActivePOS As String = ""
            Dim vstrGridSelModifierGroupCodeByid As String = ""
            Dim strItemFOCUniqId As String = ""
            Dim strItemModifierGridSel As String = ""
            Dim strModifierRandomActive As String = ""
            Dim vblooItemSelectModifierAdded As Boolean = False
            Dim vintGridFeatureCodeValue As Integer = 0
            Dim vintGetSelGridModifierGrpId As String = ""
            ' Raised when the topping-mode group-code match before the add succeeds. The modifier
            ' add then takes its doc id from cell 28 of the current row and counts the parent as
            ' found, unless a free group slot for this code turns up first, which clears the flag
            ' again.
            Dim vblooGroupIdPixelCombo As Boolean = False

            ' Any exception below is passed on by the handler closing this block to the outer
            ' handler, which shows a message. Shared state already changed is kept.
            Try
                intStep = 1

                ' The three header checks run before anything is changed. A rejected call
                ' therefore returns with the grid, the counters and the modifier arrays exactly as
                ' they were.
                If cmbOrderType.Text.Trim = "" Then
                    MsgBox("The order type can not be emtpy.", MsgBoxStyle.Critical)
                    Exit Sub
                End If

                If cmbStores.Text.Trim = "" Then
                    MsgBox("The branch can not be emtpy.", MsgBoxStyle.Critical)
                    Exit Sub
                End If

                If txtPhoneClient.Text.Trim = "" Then
                    MsgBox("You must select the Customer before add items.", MsgBoxStyle.Critical)
                    Exit Sub
                End If

                intStep = 5
                ' In topping mode the new code becomes a modifier of the selected grid line, so a
                ' current row is required. The test also keeps the later CurrentRow.Index reads in
                ' this branch from meeting Nothing.
                If vboolRestaurantToppingOption = True Then
                    'don't allow modifiers if there are not parent item selected before
                    If grdShoppingCar.CurrentRow Is Nothing OrElse grdShoppingCar.CurrentRow.Index = -1 Then
                        MsgBox("You must select the Item before add Ingredient.", MsgBoxStyle.Critical)
                        Exit Sub
                    End If
                End If
                Dim vstrItemCode As String
                Dim vstrCategory As String = ""
                Dim vstrCateName As String = ""
                Dim InvQty As Double = 0
                Dim strItemForcedCode As String
                Dim strModifierLineNoActive As String

                intStep = 8
                vstrItemCode = ""
                Dim intCallCpnyID As Integer = 0
                Dim intCallCpnyIDParam As Integer = 0

                ' When company ids are enabled, the selected id and a flag of 1 go to each of the
                ' three lookup calls near the end. Otherwise both values stay 0 for those calls.
                If m_vboolEnabledCompanyID Then
                    intCallCpnyIDParam = vintSelectedCallCpnyID
                    intCallCpnyID = 1
                End If

                ' An empty quantity box is reset to 1 before any read, so Val below yields 1
                ' rather than 0. Other text still goes through Val, so "x" gives 0 and "2a" gives
                ' 2.
                If txtQtyPizza.Text = "" Then
                    txtQtyPizza.Text = 1
                End If

                ' vdbolQtySelectedForcedChoice takes the box value with Val on every call, whether
                ' the code is added as a main item or as a modifier.
                vdbolQtySelectedForcedChoice = Val(txtQtyPizza.Text())

                ' With no lines yet in the grid, SaveCustomerOrderInf runs before the item is
                ' added. It runs ahead of the empty-code check below, so an empty code on an empty
                ' grid still triggers it before the method returns.
                If Me.grdShoppingCar.Rows.Count <= 0 Then
                    SaveCustomerOrderInf()
                End If

                vstrItemCode = aioItemCode

                intStep = 9
                'get category info
                For Each btn As ToolStripButton In ctToolBarGral3MenuCategory.Items.OfType(Of ToolStripButton)()
                    If btn.Checked = True Then
                        vstrCategory = btn.Tag
                        vstrCateName = btn.Text
                    End If
                Next

                intStep = 12
                If vstrItemCode = "" Then Exit Sub
                vblooItemGridExisting = False
                intStep = 13
                If vboolRestaurantToppingOption = True Then
                    intStep = 16
                    ' Row index 0 is excluded, so when the first grid line is current all these
                    ' cell values keep their defaults of empty strings and zeros. Each cell has
                    ' its own Try, so a missing cell or a Nothing value blanks only that one field
                    ' and the other reads still run.
                    If grdShoppingCar.CurrentRow.Index > 0 Then
                        Try
                            ' IsNullOrEmpty is applied to ToString, so a Nothing cell value throws
                            ' rather than testing empty. The Catch then gives the same empty
                            ' result as an empty cell.
                            If Not String.IsNullOrEmpty(grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells(6).Value.ToString) Then
                                strSelectedGroupID = grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells(6).Value
                            Else
                                strSelectedGroupID = ""
                            End If
                        Catch err2 As Exception
                            strSelectedGroupID = ""
                        End Try

                        intStep = 17
                        Try
                            vstrGridSelModifierGroupCodeByid = grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells(19).Value
                        Catch err2 As Exception
                            vstrGridSelModifierGroupCodeByid = ""
                        End Try

                        intStep = 18
                        Try
                            If Not String.IsNullOrEmpty(grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells(16).Value.ToString) Then
                                vintGridFeatureCode = grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells(16).Value
                            Else
                                vintGridFeatureCode = ""
                            End If
                        Catch err2 As Exception
                            vintGridFeatureCode = ""
                        End Try

                        intStep = 19
                        Try
                            If Not String.IsNullOrEmpty(grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells(24).Value.ToString) Then
                                ' CInt on text that is not a number throws and lands in the Catch,
                                ' so anything but a number in cell 24 counts as 0. For example "1"
                                ' gives 1 and "yes" gives 0.
                                vblooFreeOfCharge = CInt(grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells(24).Value)
                            Else
                                vblooFreeOfCharge = 0
                            End If
                        Catch err2 As Exception
                            vblooFreeOfCharge = 0
                        End Try

                        intStep = 20
                        Try
                            strModifierLineNoActive = grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells(25).Value
                        Catch err2 As Exception

                        End Try

                        intStep = 21
                        Try
                            vintGridSelModifierLineNoParentId = grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells(23).Value
                        Catch err2 As Exception
                            vintGridSelModifierLineNoParentId = ""
                        End Try

                        intStep = 22
                        Try
                            If Not String.IsNullOrEmpty(grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells(26).Value.ToString) Then
                                vintGridFeatureCodeValue = CInt(grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells(26).Value)
                            Else
                                vintGridFeatureCodeValue = 0
                            End If
                        Catch err2 As Exception
                            vintGridFeatureCodeValue = 0
                        End Try
                    End If

                    intStep = 23
                    ' The flag starts True and the two passes below may clear it. Each pass also
                    ' overwrites the vlngModifiers...Max fields on every entry it visits, so after
                    ' a pass they hold the values of the last entry reached.
                    vblooModifierItemsPresent = True
                    Try
                        ' UBound gives the highest index of the maximum array. If reading it
                        ' throws with Err.Number 9, the count becomes 0; with another error number
                        ' the count keeps whatever value it already had.
                        vlngModifiersCount = UBound(vlngModifiersMaximumItem)
                    Catch ex As Exception
                        If Err.Number = 9 Then
                            vlngModifiersCount = 0
                        End If
                    End Try
                    intStep = 2
                    ' The maximum arrays are walked from index 1, so index 0 is never visited, and
                    ' an upper bound of 0 skips both passes. For example, an upper bound of 3
                    ' visits 1, 2 and 3.
                    If vlngModifiersCount > 0 Then
                        For lngTotalQty = 1 To vlngModifiersCount
                            ' Only entries with a positive maximum take part. An entry with a
                            ' maximum of 0 or below is skipped by both passes and by the group
                            ' match before the add.
                            If vlngModifiersMaximumItem(lngTotalQty) > 0 Then
                                intStep = 3
                                Try
                                    vlngModifiersItemIdMax = vlngModifiersRequiredItemIdMax(lngTotalQty)
                                Catch ex As Exception
                                    vlngModifiersItemIdMax = ""
                                End Try

                                Try
                                    vlngModifiersModNameMax = vlngModifiersRequiredModNameMax(lngTotalQty)
                                Catch ex As Exception
                                    vlngModifiersModNameMax = ""
                                End Try

                                ' Unlike the same lookup in the second pass, this call has no Try
                                ' of its own. A throw from it leaves through the outer handlers
                                ' and shows the error message.
                                strItemModifier = Modgrl.FindItemNameInfo(vlngModifiersItemIdMax)

                                Try
                                    vboolModifierDeletedMax = vboolModifierRequiredDeletedMax(lngTotalQty)
                                Catch ex As Exception
                                    vboolModifierDeletedMax = False
                                End Try

                                Try
                                    vlngModifiersGroupIdMax = vlngModifiersRequiredGroupIdMax(lngTotalQty)
                                Catch ex As Exception
                                    vlngModifiersGroupIdMax = ""
                                End Try

                                Try
                                    vlngModifiersMaximumAdded = vlngModifiersMaximumItemAdded(lngTotalQty)
                                Catch ex As Exception
                                    vlngModifiersMaximumAdded = 0
                                End Try

                                Try
                                    vstrModifiersRndDocMax = vstrModifiersRequiredRndDocMax(lngTotalQty)
                                Catch ex As Exception
                                    vstrModifiersRndDocMax = ""
                                End Try

                                Try
                                    vlngModifiersMaximumCompleted = vlngModifiersMaximumItemCompleted(lngTotalQty)
                                Catch ex As Exception
                                    vlngModifiersMaximumCompleted = False
                                End Try

                                Try
                                    vlngModifiersRowCountSelMax = vlngModifiersRowCountItemSelMax(lngTotalQty)
                                Catch ex As Exception
                                    vlngModifiersRowCountSelMax = 0
                                End Try

                                intStep = 4
                                ' The first pass stops at the first entry that is not deleted, not
                                ' completed and whose item id equals the group id from the current
                                ' row. For example, with selected group "P1" and entries 1 to 3
                                ' holding "P0", "P1" and "P1", where entry 2 is open, the loop
                                ' stops at 2 and clears the flag.
                                If vboolModifierDeletedMax = False Then
                                    If vlngModifiersMaximumItemCompleted(lngTotalQty) = False Then
                                        If strSelectedGroupID.Trim = vlngModifiersItemIdMax.Trim Then
                                            vblooModifierItemsPresent = False
                                            Exit For
                                        End If
                                    End If
                                End If
                            End If
                        Next
                        ' The second pass runs only if the first found no match. For a
                        ' free-of-charge current line it looks for an open entry whose item id
                        ' equals the cell 23 value, skipping the others with Continue For. For any
                        ' other line, every open entry clears the flag, but the loop runs on to
                        ' the end.
                        If vblooModifierItemsPresent And vboolRestaurantToppingOption = True Then
                            For lngTotalQty = 1 To vlngModifiersCount
                                If vlngModifiersMaximumItem(lngTotalQty) > 0 Then
                                    intStep = 5
                                    Try
                                        vlngModifiersItemIdMax = vlngModifiersRequiredItemIdMax(lngTotalQty)
                                    Catch ex As Exception
                                        vlngModifiersItemIdMax = ""
                                    End Try

                                    Try
                                        vlngModifiersModNameMax = vlngModifiersRequiredModNameMax(lngTotalQty)
                                    Catch ex As Exception
                                        vlngModifiersModNameMax = ""
                                    End Try
                                    Try
                                        strItemModifier = Modgrl.FindItemNameInfo(vlngModifiersItemIdMax)
                                    Catch ex As Exception
                                        strItemModifier = ""
                                    End Try

                                    Try
                                        vboolModifierDeletedMax = vboolModifierRequiredDeletedMax(lngTotalQty)
                                    Catch ex As Exception
                                        vboolModifierDeletedMax = False
                                    End Try

                                    Try
                                        vlngModifiersGroupIdMax = vlngModifiersRequiredGroupIdMax(lngTotalQty)
                                    Catch ex As Exception
                                        vlngModifiersGroupIdMax = ""
                                    End Try

                                    Try
                                        vlngModifiersMaximumAdded = vlngModifiersMaximumItemAdded(lngTotalQty)
                                    Catch ex As Exception
                                        vlngModifiersMaximumAdded = 0
                                    End Try
                                    Try
                                        vlngModifiersMaximumCompleted = vlngModifiersMaximumItemCompleted(lngTotalQty)
                                    Catch ex As Exception
                                        vlngModifiersMaximumCompleted = False
                                    End Try

                                    Try
                                        vlngModifiersRowCountSelMax = vlngModifiersRowCountItemSelMax(lngTotalQty)
                                    Catch ex As Exception
                                        vlngModifiersRowCountSelMax = 0
                                    End Try
                                    Try
                                        vstrModifiersRndDocMax = vstrModifiersRequiredRndDocMax(lngTotalQty)
                                    Catch ex As Exception
                                        vstrModifiersRndDocMax = ""
                                    End Try

                                    intStep = 6
                                    If vboolModifierDeletedMax = False Then
                                        If vlngModifiersMaximumItemCompleted(lngTotalQty) = False Then
                                            If vblooFreeOfCharge = 1 Then
                                                If vintGridSelModifierLineNoParentId.Trim = vlngModifiersItemIdMax.Trim Then
                                                    vblooModifierItemsPresent = False
                                                    Exit For
                                                Else
                                                    Continue For
                                                End If
                                            Else
                                                vblooModifierItemsPresent = False
                                            End If
                                        End If
                                    End If
                                End If
                            Next
                        End If
                    End If
                End If

                ' Both flags are cleared so the minimum passes start from a known state.
                ' vblooItemSelectModifierAdded is raised only when a minimum pass binds the code
                ' to a parent slot, and the group match before the add requires it to be False.
                vblooItemSelectModifierAdded = False
                vblooNoPrintTicketInstruction = False

                Try
                    ' From here on vlngModifiersCount refers to the minimum arrays instead of the
                    ' maximum arrays. If the read throws with a number other than 9, the count
                    ' keeps its earlier value.
                    vlngModifiersCount = UBound(vlngModifiersMinumumItem)
                Catch ex As Exception
                    If Err.Number = 9 Then
                        vlngModifiersCount = 0
                    End If
                End Try

                intStep = 7
                'find number of rows
                'when top 4 or 5 is available.
                If Me.grdShoppingCar.Rows.Count > 0 Then
                    Try
                        If Not String.IsNullOrEmpty(grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells(16).Value.ToString) And grdShoppingCar.CurrentRow.Index > 0 Then
                            vintGridFeatureCode = grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells(16).Value
                        Else
                            vintGridFeatureCode = ""
                        End If
                    Catch err2 As Exception
                        vintGridFeatureCode = ""
                    End Try
                    Try
                        If Not String.IsNullOrEmpty(grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells(24).Value.ToString) And grdShoppingCar.CurrentRow.Index > 0 Then
                            vblooFreeOfCharge = CInt(grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells(24).Value)
                        Else
                            vblooFreeOfCharge = 0
                        End If
                    Catch err2 As Exception
                        vblooFreeOfCharge = 0
                    End Try

                    Try
                        If Not String.IsNullOrEmpty(grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells(25).Value.ToString) And grdShoppingCar.CurrentRow.Index > 0 Then
                            strModifierLineNoActive = grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells(25).Value
                        End If
                    Catch err2 As Exception

                    End Try
                End If

                ' Chooses which cell supplies strSelectedGroupID for the minimum passes. Feature
                ' code "2" on a line that is not free of charge uses cell 6, a free-of-charge line
                ' uses cell 23, and any other line uses cell 6. With an empty grid, the value from
                ' the topping step above, or the initial empty string, is kept.
                If vintGridFeatureCode.Trim = "2" And Not vblooFreeOfCharge = 1 Then
                    If grdShoppingCar.Rows.Count > 0 Then
                        Try
                            If Not String.IsNullOrEmpty(grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells(6).Value.ToString) And grdShoppingCar.CurrentRow.Index > 0 Then
                                strSelectedGroupID = grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells(6).Value
                            Else
                                strSelectedGroupID = ""
                            End If
                        Catch err2 As Exception
                            strSelectedGroupID = ""
                        End Try
                    End If
                ElseIf Me.grdShoppingCar.Rows.Count > 0 Then
                    If vblooFreeOfCharge = 1 Then
                        Try
                            If Not String.IsNullOrEmpty(grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells(23).Value.ToString) And grdShoppingCar.CurrentRow.Index > 0 Then
                                strSelectedGroupID = grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells(23).Value
                            Else
                                strSelectedGroupID = ""
                            End If
                        Catch err2 As Exception
                            strSelectedGroupID = ""
                        End Try
                    Else
                        Try
                            If Not String.IsNullOrEmpty(grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells(6).Value.ToString) And grdShoppingCar.CurrentRow.Index > 0 Then
                                strSelectedGroupID = grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells(6).Value
                            Else
                                strSelectedGroupID = ""
                            End If
                        Catch err2 As Exception
                            strSelectedGroupID = ""
                        End Try
                    End If
                End If

                intStep = 8
                ' An entry is open while its completed count is below its minimum, and each match
                ' adds one. For example, an entry with minimum 2 and completed 1 is closed after
                ' this call. Each pass stops at the first entry it updates and the next pass runs
                ' only if nothing was updated, so one call fills at most one entry. The minimum
                ' arrays start at index 0, but an upper bound of 0 still skips all three passes.
                If vlngModifiersCount > 0 Then
                    'if the last item is there and touch an item not include like part of modifier get an error,out of range.
                    For intTotalQty = 0 To vlngModifiersCount
                        ' Entries with a minimum of 0 or below can never be open, and every pass
                        ' here skips them.
                        If vlngModifiersMinumumItem(intTotalQty) > 0 Then
                            intStep = 22
                            'if the last item is there and touch an item not include like part of modifier get an error,out of range.
                            Try
                                ' Each field has its own Try, so an array shorter than
                                ' vlngModifiersMinumumItem yields a default for that field instead
                                ' of ending the pass. The name read has no fallback, so on a throw
                                ' strModifierNameMinimumAll keeps the previous entry's name.
                                vstrMinimumItemId = vlngModifiersRequiredItemIdMin(intTotalQty)
                            Catch ex As Exception
                                vstrMinimumItemId = ""
                            End Try

                            Try
                                strModifierNameMinimumAll = vlngModifiersRequiredModNameMin(intTotalQty)
                            Catch ex As Exception
                            End Try

                            Try
                                vboolModifierAddedMin = vboolModifierRequiredAddedMin(intTotalQty)
                            Catch ex As Exception
                                vboolModifierAddedMin = False
                            End Try
                            Try
                                vlngModifierCompletedMin = vlngModifierRequiredCompletedMin(intTotalQty)
                            Catch ex As Exception
                                vlngModifierCompletedMin = 0
                            End Try
                            Try
                                vboolModifierDisplayedMin = vboolModifierRequiredDisplayedMin(intTotalQty)
                            Catch ex As Exception
                                vboolModifierDisplayedMin = False
                            End Try
                            Try
                                vboolModifierDeletedMin = vboolModifierRequiredDeletedMin(intTotalQty)
                            Catch ex As Exception
                                vboolModifierDeletedMin = False
                            End Try
                            Try
                                vlngModifiersGroupIdMin = vlngModifiersRequiredGroupIdMin(intTotalQty)
                            Catch ex As Exception
                                vlngModifiersGroupIdMin = ""
                            End Try

                            Try
                                vstrModifiersRndDocMin = vstrModifiersRequiredRndDocMin(intTotalQty)
                            Catch ex As Exception
                                vstrModifiersRndDocMin = ""
                            End Try
                            intStep = 23
                            If vboolModifierDeletedMin = False Then
                                'if the last item is there and touch an item not include like part of modifier get an error,out of range.
                                Try
                                    ' Pass one takes an open entry whose item id equals the group
                                    ' id from the current row, provided ValidateItemModRequirement
                                    ' accepts the entry's group id with the new item code. Any
                                    ' throw inside this block skips the entry through the empty
                                    ' Catch, and the loop moves on.
                                    If vlngModifierCompletedMin < vlngModifiersMinumumItem(intTotalQty) Then
                                        If strSelectedGroupID.Trim = vstrMinimumItemId.Trim Then
                                            'validation for every modifier level
                                            If Modgrl.ValidateItemModRequirement(vlngModifiersGroupIdMin.Trim(), aioItemCode.Trim()) = True Then
                                                vblooItemGridExisting = True
                                                'update incremental field
                                                vboolModifierRequiredAddedMin(intTotalQty) = True
                                                vlngModifierRequiredCompletedMin(intTotalQty) = vlngModifierRequiredCompletedMin(intTotalQty) + 1
                                                If vboolRestaurantToppingOption = True Then
                                                    vblooItemSelectModifierAdded = False
                                                    Try
                                                        vntGeneralParentGroupArrayRows = UBound(vstrGroupCodeIdParentArray, 1)
                                                        vntGeneralParentGroupArrayCols = UBound(vstrGroupCodeIdParentArray, 2)
                                                        If Err.Number = 9 Then
                                                            vntGeneralParentGroupArrayRows = 0
                                                            vntGeneralParentGroupArrayCols = 0
                                                        End If
                                                    Catch ex As Exception
                                                    End Try
                                                    ' Searches the slot grid row by row for the first
                                                    ' slot whose parent code equals this entry's item id
                                                    ' and that is not yet found, then records the new
                                                    ' code as that slot's child. For example, with "P1"
                                                    ' in slots (0,0) and (0,1) and (0,0) already found,
                                                    ' the child goes to (0,1). A bound of 0 in either
                                                    ' dimension skips the search, and the flag lets the
                                                    ' outer loop stop once the inner loop finds a slot.
                                                    If vntGeneralParentGroupArrayRows > 0 And vntGeneralParentGroupArrayCols > 0 Then
                                                        vblooParentItemGridExists = False
                                                        For vintItemCounter = 0 To vntGeneralParentGroupArrayRows
                                                            For vintItemCounter2 = 0 To vntGeneralParentGroupArrayCols
                                                                If vstrMinimumItemId.Trim = vstrGroupCodeIdParentArray(vintItemCounter, vintItemCounter2).Trim Then
                                                                    If Not vboolGroupCodeIdFoundArray(vintItemCounter, vintItemCounter2) Then
                                                                        vstrGroupCodeIdChaildArray(vintItemCounter, vintItemCounter2) = vstrItemCode.Trim
                                                                        vblooItemSelectModifierAdded = True
                                                                        vblooParentItemGridExists = True
                                                                        Exit For
                                                                    End If
                                                                End If
                                                            Next
                                                            If vblooParentItemGridExists = True Then
                                                                vblooParentItemGridExists = False
                                                                Exit For
                                                            End If
                                                        Next
                                                    End If
                                                End If
                                                ' Pass one ends after the first validated entry,
                                                ' even when no slot was bound.
                                                ' vblooItemGridExisting, already set, keeps the next
                                                ' two passes from running.
                                                Exit For
                                            End If
                                        End If
                                    End If
                                Catch ex As Exception

                                End Try
                            End If
                        End If
                    Next

                    'get cmb option only for minumum
                    If vblooItemGridExisting = False Then
                        ' Pass two runs only when pass one updated nothing, and it drops the
                        ' group-id match. The first open entry that ValidateItemModRequirement
                        ' accepts is counted, whatever item id it carries. The whole pass shares
                        ' one Try, so a throw anywhere ends the pass without a message and leaves
                        ' any count already raised.
                        Try
                            For intTotalQty = 0 To vlngModifiersCount
                                If vlngModifiersMinumumItem(intTotalQty) > 0 Then
                                    intStep = 28
                                    'if the last item is there and touch an item not include like part of modifier get an error,out of range.
                                    Try
                                        vstrMinimumItemId = vlngModifiersRequiredItemIdMin(intTotalQty)
                                    Catch ex As Exception
                                        vstrMinimumItemId = ""
                                    End Try

                                    Try
                                        strModifierNameMinimumAll = vlngModifiersRequiredModNameMin(intTotalQty)
                                    Catch ex As Exception

                                    End Try

                                    Try
                                        vboolModifierAddedMin = vboolModifierRequiredAddedMin(intTotalQty)
                                    Catch ex As Exception
                                        vboolModifierAddedMin = False
                                    End Try
                                    Try
                                        vlngModifierCompletedMin = vlngModifierRequiredCompletedMin(intTotalQty)
                                    Catch ex As Exception
                                        vlngModifierCompletedMin = 0
                                    End Try
                                    Try
                                        vboolModifierDisplayedMin = vboolModifierRequiredDisplayedMin(intTotalQty)
                                    Catch ex As Exception
                                        vboolModifierDisplayedMin = False
                                    End Try
                                    Try
                                        vboolModifierDeletedMin = vboolModifierRequiredDeletedMin(intTotalQty)
                                    Catch ex As Exception
                                        vboolModifierDeletedMin = False
                                    End Try
                                    Try
                                        vlngModifiersGroupIdMin = vlngModifiersRequiredGroupIdMin(intTotalQty)
                                    Catch ex As Exception
                                        vlngModifiersGroupIdMin = ""
                                    End Try
                                    Try
                                        vstrModifiersRndDocMin = vstrModifiersRequiredRndDocMin(intTotalQty)
                                    Catch ex As Exception
                                        vstrModifiersRndDocMin = ""
                                    End Try
                                    intStep = 29
                                    If vboolModifierDeletedMin = False Then
                                        If vlngModifierCompletedMin < vlngModifiersMinumumItem(intTotalQty) Then
                                            If Modgrl.ValidateItemModRequirement(vlngModifiersGroupIdMin.Trim(), aioItemCode.Trim()) = True Then
                                                vblooItemGridExisting = True
                                                'update incremental field
                                                vboolModifierRequiredAddedMin(intTotalQty) = True
                                                vlngModifierRequiredCompletedMin(intTotalQty) = vlngModifierRequiredCompletedMin(intTotalQty) + 1
                                                If vboolRestaurantToppingOption = True Then
                                                    vblooNoPrintTicketInstruction = False
                                                    ' These bound reads have no Try of their own. A
                                                    ' throw from them is taken by the Catch around the
                                                    ' whole pass, after the entry's count was already
                                                    ' raised.
                                                    vntGeneralParentGroupArrayRows = UBound(vstrGroupCodeIdParentArray, 1)
                                                    vntGeneralParentGroupArrayCols = UBound(vstrGroupCodeIdParentArray, 2)
                                                    If Err.Number = 9 Then
                                                        vntGeneralParentGroupArrayRows = 0
                                                        vntGeneralParentGroupArrayCols = 0
                                                    End If

                                                    If vntGeneralParentGroupArrayRows > 0 And vntGeneralParentGroupArrayCols > 0 Then
                                                        vblooParentItemGridExists = False
                                                        For vintItemCounter = 0 To vntGeneralParentGroupArrayRows
                                                            For vintItemCounter2 = 0 To vntGeneralParentGroupArrayCols
                                                                If vstrMinimumItemId.Trim = vstrGroupCodeIdParentArray(vintItemCounter, vintItemCounter2).Trim Then
                                                                    If Not vboolGroupCodeIdFoundArray(vintItemCounter, vintItemCounter2) Then
                                                                        vstrGroupCodeIdChaildArray(vintItemCounter, vintItemCounter2) = vstrItemCode.Trim
                                                                        vblooItemSelectModifierAdded = True
                                                                        vblooParentItemGridExists = True
                                                                        Exit For
                                                                    End If
                                                                End If
                                                            Next
                                                            If vblooParentItemGridExists = True Then
                                                                vblooParentItemGridExists = False
                                                                Exit For
                                                            End If
                                                        Next
                                                    End If
                                                End If
                                                Exit For
                                            End If
                                        End If
                                    End If
                                End If
                            Next
                        Catch ex As Exception

                        End Try

                    End If

                    ' Pass three runs only if neither earlier pass updated an entry. It takes the
                    ' first open entry without any group-id match. If validation rejects the new
                    ' code, a message names the required item and the chosen modifier, and the
                    ' method returns before anything is added.
                    If vblooItemGridExisting = False Then
                        Try
                            For intTotalQty = 0 To vlngModifiersCount
                                If vlngModifiersMinumumItem(intTotalQty) > 0 Then
                                    intStep = 30
                                    'if the last item is there and touch an item not include like part of modifier get an error,out of range.
                                    Try
                                        vstrMinimumItemId = vlngModifiersRequiredItemIdMin(intTotalQty)
                                    Catch ex As Exception
                                        vstrMinimumItemId = ""
                                    End Try

                                    Try
                                        strModifierNameMinimumAll = vlngModifiersRequiredModNameMin(intTotalQty)
                                    Catch ex As Exception

                                    End Try

                                    Try
                                        vboolModifierAddedMin = vboolModifierRequiredAddedMin(intTotalQty)
                                    Catch ex As Exception
                                        vboolModifierAddedMin = False
                                    End Try
                                    Try
                                        vlngModifierCompletedMin = vlngModifierRequiredCompletedMin(intTotalQty)
                                    Catch ex As Exception
                                        vlngModifierCompletedMin = 0
                                    End Try
                                    Try
                                        vboolModifierDisplayedMin = vboolModifierRequiredDisplayedMin(intTotalQty)
                                    Catch ex As Exception
                                        vboolModifierDisplayedMin = False
                                    End Try
                                    Try
                                        vboolModifierDeletedMin = vboolModifierRequiredDeletedMin(intTotalQty)
                                    Catch ex As Exception
                                        vboolModifierDeletedMin = False
                                    End Try
                                    Try
                                        vlngModifiersGroupIdMin = vlngModifiersRequiredGroupIdMin(intTotalQty)
                                    Catch ex As Exception
                                        vlngModifiersGroupIdMin = ""
                                    End Try
                                    Try
                                        vstrModifiersRndDocMin = vstrModifiersRequiredRndDocMin(intTotalQty)
                                    Catch ex As Exception
                                        vstrModifiersRndDocMin = ""
                                    End Try

                                    intStep = 31
                                    If vboolModifierDeletedMin = False Then
                                        If vlngModifierCompletedMin < vlngModifiersMinumumItem(intTotalQty) Then
                                            ' Both names are looked up before validation so that
                                            ' the rejection message can show them next to the
                                            ' codes.
                                            strItemModifier = Modgrl.FindItemNameInfo(vstrMinimumItemId)
                                            vstrItemNameAll = Modgrl.FindItemNameInfo(vstrItemCode.Trim)

                                            If Modgrl.ValidateItemModRequirement(vlngModifiersGroupIdMin.Trim(), aioItemCode.Trim()) = False Then
                                                MsgBox("Modifier requirements not met ITEM: " & vstrMinimumItemId & " [" & strItemModifier & "].  Modifier Selected [ " & vstrItemCode.Trim & " " & vstrItemNameAll & "] ", MsgBoxStyle.Critical)
                                                vblooNoPrintTicketInstruction = True
                                                Exit For
                                            Else

                                                'update incremental field
                                                vboolModifierRequiredAddedMin(intTotalQty) = True
                                                vlngModifierRequiredCompletedMin(intTotalQty) = vlngModifierRequiredCompletedMin(intTotalQty) + 1
                                                If vboolRestaurantToppingOption = True Then

                                                    vblooNoPrintTicketInstruction = False
                                                    Try
                                                        vntGeneralParentGroupArrayRows = UBound(vstrGroupCodeIdParentArray, 1)
                                                        vntGeneralParentGroupArrayCols = UBound(vstrGroupCodeIdParentArray, 2)
                                                    Catch ex As Exception
                                                        If Err.Number = 9 Then
                                                            vntGeneralParentGroupArrayRows = 0
                                                            vntGeneralParentGroupArrayCols = 0
                                                        End If
                                                    End Try

                                                    If vntGeneralParentGroupArrayRows > 0 And vntGeneralParentGroupArrayCols > 0 Then
                                                        vblooParentItemGridExists = False
                                                        For vintItemCounter = 0 To vntGeneralParentGroupArrayRows
                                                            For vintItemCounter2 = 0 To vntGeneralParentGroupArrayCols
                                                                If vstrMinimumItemId.Trim = vstrGroupCodeIdParentArray(vintItemCounter, vintItemCounter2).Trim Then
                                                                    If Not vboolGroupCodeIdFoundArray(vintItemCounter, vintItemCounter2) Then
                                                                        vstrGroupCodeIdChaildArray(vintItemCounter, vintItemCounter2) = vstrItemCode.Trim
                                                                        vblooItemSelectModifierAdded = True
                                                                        vblooParentItemGridExists = True
                                                                        ' Unlike the two passes above, binding a slot here
                                                                        ' returns from the whole method. No grid line is
                                                                        ' added, and the later lookups and history steps do
                                                                        ' not run for this code. When no slot matches,
                                                                        ' control reaches the Exit For below and the add
                                                                        ' goes ahead.
                                                                        Exit Sub
                                                                    End If
                                                                End If
                                                            Next
                                                            If vblooParentItemGridExists = True Then
                                                                vblooParentItemGridExists = False
                                                                Exit For
                                                            End If
                                                        Next
                                                    End If
                                                End If
                                                Exit For

                                            End If
                                        End If
                                    End If
                                End If
                            Next
                        Catch ex As Exception

                        End Try

                        ' A rejection message is the only reason to stop here; otherwise the add
                        ' continues. A throw inside the pass is swallowed before this test, so the
                        ' flag keeps the value it had when the throw happened.
                        If vblooNoPrintTicketInstruction = True Then Exit Sub
                    End If
                End If
                vblooNoPrintTicketInstruction = False
                ' Clearing the flag here means a combo doc id is used for the add only when the
                ' match just below succeeds during this call.
                vblooGroupIdPixelCombo = False
                'when top 4 or 5 is available.
                If vblooNoPrintTicketInstruction = False And vblooItemSelectModifierAdded = False And vboolRestaurantToppingOption = True And vblooFreeOfCharge = 0 And vintGridFeatureCodeValue = 1 Then
                    ' The modifier group code looked up for the new item under the active modifier
                    ' option must equal the value read from cell 19. Only then is cell 23 read and
                    ' the combo flag raised.
                    If Modgrl.fFindModifierGroupCodeID(vstrItemCode.Trim, vstrActiveModifierOpt.Trim).Trim = vstrGridSelModifierGroupCodeByid.Trim Then
                        Try
                            If Not String.IsNullOrEmpty(grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells(23).Value.ToString) Then
                                vintGetSelGridModifierGrpId = grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells(23).Value
                            Else
                                vintGetSelGridModifierGrpId = ""
                            End If
                        Catch err2 As Exception
                            vintGetSelGridModifierGrpId = ""
                        End Try
                        ' The flag is raised once the group codes agree, even if the walk below
                        ' binds no slot.
                        vblooGroupIdPixelCombo = True

                        Try
                            vlngModifiersCount = UBound(vlngModifiersMaximumItem)
                        Catch ex As Exception
                            If Err.Number = 9 Then
                                vlngModifiersCount = 0
                            End If
                        End Try
                        ' Finds the first open maximum entry, one not deleted and not completed,
                        ' whose item id equals the cell 23 value. It then binds the new code as
                        ' child to the first unfound parent slot with that id, and ends at that
                        ' entry whether or not a slot was free. A throw anywhere ends the walk
                        ' through the empty Catch. Unlike the minimum passes, no counter is raised
                        ' here.
                        If vlngModifiersCount > 0 Then
                            Try
                                For lngTotalQty = 1 To vlngModifiersCount
                                    If vlngModifiersMaximumItem(lngTotalQty) > 0 Then
                                        Try
                                            vlngModifiersItemIdMax = vlngModifiersRequiredItemIdMax(lngTotalQty)
                                        Catch ex As Exception
                                            vlngModifiersItemIdMax = ""
                                        End Try

                                        Try
                                            vlngModifiersModNameMax = vlngModifiersRequiredModNameMax(lngTotalQty)
                                        Catch ex As Exception
                                            vlngModifiersModNameMax = ""
                                        End Try
                                        strItemModifier = Modgrl.FindItemNameInfo(vlngModifiersItemIdMax)

                                        Try
                                            vboolModifierDeletedMax = vboolModifierRequiredDeletedMax(lngTotalQty)
                                        Catch ex As Exception
                                            vboolModifierDeletedMax = False
                                        End Try

                                        Try
                                            vlngModifiersGroupIdMax = vlngModifiersRequiredGroupIdMax(lngTotalQty)
                                        Catch ex As Exception
                                            vlngModifiersGroupIdMax = ""
                                        End Try

                                        Try
                                            vlngModifiersMaximumAdded = vlngModifiersMaximumItemAdded(lngTotalQty)
                                        Catch ex As Exception
                                            vlngModifiersMaximumAdded = 0
                                        End Try
                                        Try
                                            vstrModifiersRndDocMax = vstrModifiersRequiredRndDocMax(lngTotalQty)
                                        Catch ex As Exception
                                            vstrModifiersRndDocMax = ""
                                        End Try
                                        Try
                                            vlngModifiersMaximumCompleted = vlngModifiersMaximumItemCompleted(lngTotalQty)
                                        Catch ex As Exception
                                            vlngModifiersMaximumCompleted = False
                                        End Try

                                        Try
                                            vlngModifiersRowCountSelMax = vlngModifiersRowCountItemSelMax(lngTotalQty)
                                        Catch ex As Exception
                                            vlngModifiersRowCountSelMax = 0
                                        End Try

                                        If vboolModifierDeletedMax = False Then
                                            If vlngModifiersMaximumItemCompleted(lngTotalQty) = False Then
                                                If vintGetSelGridModifierGrpId.Trim = vlngModifiersItemIdMax.Trim Then
                                                    'only do if the current line has a feature code = 1 or there is no modifier option with top for the parent item
                                                    Try
                                                        vntGeneralParentGroupArrayRows = UBound(vstrGroupCodeIdParentArray, 1)
                                                        vntGeneralParentGroupArrayCols = UBound(vstrGroupCodeIdParentArray, 2)
                                                    Catch ex As Exception
                                                        If Err.Number = 9 Then
                                                            vntGeneralParentGroupArrayRows = 0
                                                            vntGeneralParentGroupArrayCols = 0
                                                        End If
                                                    End Try

                                                    If vntGeneralParentGroupArrayRows > 0 And vntGeneralParentGroupArrayCols > 0 Then
                                                        vblooParentItemGridExists = False
                                                        For vintItemCounter = 0 To vntGeneralParentGroupArrayRows
                                                            For vintItemCounter2 = 0 To vntGeneralParentGroupArrayCols
                                                                ' The parent code searched for is the cell 23 value,
                                                                ' not the entry's item id. The walk reaches this
                                                                ' point only when the two agree after Trim, so both
                                                                ' give the same match.
                                                                If Trim(vintGetSelGridModifierGrpId) = vstrGroupCodeIdParentArray(vintItemCounter, vintItemCounter2).Trim Then
                                                                    If Not vboolGroupCodeIdFoundArray(vintItemCounter, vintItemCounter2) Then
                                                                        vstrGroupCodeIdChaildArray(vintItemCounter, vintItemCounter2) = vstrItemCode.Trim
                                                                        vblooParentItemGridExists = True
                                                                        Exit For
                                                                    End If
                                                                End If
                                                            Next
                                                            If vblooParentItemGridExists = True Then
                                                                vblooParentItemGridExists = False
                                                                Exit For
                                                            End If
                                                        Next
                                                    End If
                                                    Exit For
                                                End If

                                            End If
                                        End If
                                    End If
                                Next lngTotalQty
                            Catch ex As Exception
                            End Try
                        End If
                    End If
                End If

                ' Text that does not parse as a number falls back to Val, as the quantity reads
                ' above do.
                If Not Double.TryParse(txtQtyPizza.Text, InvQty) Then
                    InvQty = Val(txtQtyPizza.Text)
                End If
                ' vstrActivePOS is the copy of the active modifier option that both the keyword
                ' test below and the group-code lookup for the modifier add read.
                vstrActivePOS = vstrActiveModifierOpt

                intStep = 32
                If vboolRestaurantToppingOption = True Then
                    ' The branch order decides ties: "no" is tested first, then "extra", then
                    ' side/mitad/mtd, then "top". Example: "extra top" gives 3, "top" gives 1,
                    ' "mitad" gives 4, and text with "no" as a whole word gives 2. Text
                    ' with none of these keywords, including an empty option, gives 1. Outside
                    ' topping mode vintValueItemModifier keeps its previous value.
                    If System.Text.RegularExpressions.Regex.IsMatch(vstrActivePOS.Trim.ToLower, "\bno\b") Then
                        vintValueItemModifier = 2
                    ElseIf InStr(1, vstrActivePOS.Trim.ToLower, "extra") > 0 Then
                        vintValueItemModifier = 3
                    ElseIf InStr(1, vstrActivePOS.Trim.ToLower, "side") > 0 Or InStr(1, vstrActivePOS.Trim.ToLower, "mitad") > 0 Or InStr(1, vstrActivePOS.Trim.ToLower, "mtd") > 0 Then
                        vintValueItemModifier = 4
                    ElseIf InStr(1, vstrActivePOS.Trim.ToLower, "extra") = 0 And InStr(1, vstrActivePOS.Trim.ToLower, "top") > 0 Then
                        vintValueItemModifier = 1
                    ElseIf InStr(1, vstrActivePOS.Trim.ToLower, "extra") = 0 And InStr(1, vstrActivePOS.Trim.ToLower, "top") = 0 And Not System.Text.RegularExpressions.Regex.IsMatch(vstrActivePOS.Trim.ToLower, "\bno\b") And InStr(1, vstrActivePOS.Trim.ToLower, "side") = 0 Then
                        vintValueItemModifier = 1
                    End If
                End If
                ' Each call takes the next pixel line id, and topping mode takes one more below,
                ' so a modifier line uses two numbers. For example, a counter of 10 becomes 11
                ' here. A main item then gets id 11; a modifier gets 12, and the counter ends at
                ' 12.
                m_vlngItemIdCounterPixel = m_vlngItemIdCounterPixel + 1
                'update forced choice combobox
                If CheckIfItemHasForceQuestion(vstrItemCode.Trim()) Then
                    strItemForcedCode = "F" & vstrItemCode.Trim()
                    mvstrForcedChoiceParentItemSelectedFirst = vstrItemCode.Trim()
                Else
                    mvstrForcedChoiceParentItemSelectedFirst = ""
                    strItemForcedCode = ""
                End If

                'Adding FOC code using addPizzaItems
                m_vlngComboItemIdSelectedPixel = 0

                ' A main item becomes the new parent. The last, parent, forced-choice and
                ' feature-code ids all take the new line id, so later modifier adds attach to it.
                ' A fresh value from fSearchRandom(6) is kept in mvstrLastRandomItemModDocID, and
                ' the modifiers toolbar is emptied.
                If vboolRestaurantToppingOption = False Then
                    m_vlngLastItemIdSelectedPixel = m_vlngItemIdCounterPixel
                    m_vlngItemParentIdSelectedPixel = m_vlngItemIdCounterPixel
                    m_vlngLastItemIdSelectedPixelForcedChoice = m_vlngItemIdCounterPixel
                    m_vlngLastItemIdSelectedPixelFeatureCode = m_vlngItemIdCounterPixel
                    strItemFOCUniqId = Modgrl.fSearchRandom(6)
                    mvstrLastRandomItemModDocID = strItemFOCUniqId
                    ctToolBarModifiers.Items.Clear()

                    vintItemIdSelectedForceAnswerPrice = 0
                    ' The quantity stored here is what every later modifier add passes. Modifiers
                    ' therefore follow the quantity of the main item they were added under, not
                    ' what the text box holds when they are added.
                    vdbolQtyLastSelectedSelected = Val(txtQtyPizza.Text())
                    ' An automatic coupon item is added with quantity 1 whatever the box holds.
                    ' The flag is consumed, so only this one add is affected. The order-type
                    ' coupon flag is consumed too, but it does not change the quantity.
                    If mvboolAutomaticCouponItemCode = True Then
                        mvboolAutomaticCouponItemCode = False
                        InvQty = 1
                        vdbolQtyLastSelectedSelected = 1
                    End If
                    If mvboolAutomaticCouponItemCodeByOrderType = True Then
                        mvboolAutomaticCouponItemCodeByOrderType = False
                    End If
                    'set the qty value for this items equal to the quantity for the modifiers.
                    AddPizzaItems(vstrItemCode.Trim(), InvQty, vstrCategory, strItemForcedCode, vstrActiveMenuOpt, vstrActiveCatOpt.Trim(), strItemFOCUniqId)
                Else

                    m_vlngItemParentIdSelectedModifierPixel = m_vlngItemIdCounterPixel + 1
                    m_vlngItemIdCounterPixel = m_vlngItemParentIdSelectedModifierPixel
                    Try
                        ' If cells 29 and 30 of the current row differ, the parent line id comes
                        ' from cell 30. A value of 0 or below, including text that Val turns into
                        ' 0, falls back to the last main item's id, and equal cells also use it.
                        ' For example, "15" and "12" give 12, while "15" and "" give the last main
                        ' id. A throw keeps the previous value.
                        If grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells(29).Value.ToString.Trim <> grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells(30).Value.ToString.Trim Then
                            m_vlngParentIdSelectedModifierPixel = Val(grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells(30).Value)
                            If m_vlngParentIdSelectedModifierPixel <= 0 Then
                                m_vlngParentIdSelectedModifierPixel = m_vlngLastItemIdSelectedPixel
                            End If
                        Else
                            m_vlngParentIdSelectedModifierPixel = m_vlngLastItemIdSelectedPixel
                        End If
                    Catch ex As Exception
                    End Try

                    m_vlngComboItemIdSelectedPixel = m_vlngItemParentIdSelectedPixel
                    vntIdParentItemNo = 0
                    vintParentItemFound = 0
                    vstrParentItemId = ""
                    ' vstrSelModifierCodeID takes the modifier group code for the new code under
                    ' the active option. It is passed trimmed to the modifier add.
                    vstrSelModifierCodeID = Modgrl.fFindModifierGroupCodeID(vstrItemCode.Trim(), vstrActivePOS.Trim)
                    strModifierRandomActive = ""

                    intStep = 36
                    'don't allow to insert the same modifier twice.
                    'check it before and after. Only allow it for top/extra/no.
                    ValidateItemModifierHasRequirement(vstrItemCode.Trim)

                    If vlngFindItemMaximumCount > 0 Then
                        ' With a positive count, the four slot arrays are rebuilt from scratch and
                        ' every slot from an earlier parent is dropped. Rows run from 0 to the
                        ' count, and columns run from 0 to the total stored at that same index.
                        ' For example, a count of 2 with total(2) = 3 gives a 3 by 4 grid of 12
                        ' slots.
                        ReDim vstrGroupCodeIdParentArray(0 To vlngFindItemMaximumCount, 0 To vlngFindItemTotalMaximumCount(vlngFindItemMaximumCount))
                        ReDim vstrGroupCodeIdChaildArray(0 To vlngFindItemMaximumCount, 0 To vlngFindItemTotalMaximumCount(vlngFindItemMaximumCount))
                        ReDim vboolGroupCodeIdFoundArray(0 To vlngFindItemMaximumCount, 0 To vlngFindItemTotalMaximumCount(vlngFindItemMaximumCount))
                        ReDim vstrGroupRndDOCIDParentArray(0 To vlngFindItemMaximumCount, 0 To vlngFindItemTotalMaximumCount(vlngFindItemMaximumCount))
                        strItemModifierGridSel = Modgrl.fSearchRandom(6)

                        Try
                            For vintItemCounter = 0 To vlngFindItemMaximumCount
                                For vintItemCounter2 = 0 To vlngFindItemTotalMaximumCount(vlngFindItemMaximumCount)
                                    ' Every slot starts with this code as parent, an empty child,
                                    ' found False and the one doc id drawn above. Later minimum
                                    ' passes fill in the children, and the search below marks
                                    ' slots found.
                                    vstrGroupCodeIdParentArray(vintItemCounter, vintItemCounter2) = vstrItemCode.Trim
                                    vstrGroupCodeIdChaildArray(vintItemCounter, vintItemCounter2) = ""
                                    vboolGroupCodeIdFoundArray(vintItemCounter, vintItemCounter2) = False
                                    vstrGroupRndDOCIDParentArray(vintItemCounter, vintItemCounter2) = strItemModifierGridSel
                                Next
                            Next
                        Catch ex As Exception
                        End Try
                        ' The new line is its own parent: the parent id is its own code,
                        ' vntIdParentItemNo is 1 and the found flag is 0, and it carries the new
                        ' grid's doc id.
                        vstrParentItemId = vstrItemCode.Trim
                        vntIdParentItemNo = 1
                        vintParentItemFound = 0
                        strModifierRandomActive = strItemModifierGridSel
                    Else
                        ' Otherwise the existing grid is searched row by row for the first slot
                        ' whose child equals this code and that is not yet found. That slot
                        ' supplies the parent code and doc id and is marked found, so adding the
                        ' same code again takes the next matching slot. For example, with child
                        ' "X" in (0,1) and (1,0), the first add of X takes (0,1), the second takes
                        ' (1,0) and a third finds none.
                        vblooNoPrintTicketInstruction = False
                        Try
                            vntGeneralParentGroupArrayRows = UBound(vstrGroupCodeIdParentArray, 1)
                            vntGeneralParentGroupArrayCols = UBound(vstrGroupCodeIdParentArray, 2)
                        Catch ex As Exception
                            If Err.Number = 9 Then
                                vntGeneralParentGroupArrayRows = 0
                                vntGeneralParentGroupArrayCols = 0
                            End If
                        End Try
                        If vntGeneralParentGroupArrayRows > 0 AndAlso vntGeneralParentGroupArrayCols > 0 Then
                            vblooParentItemGridExists = False
                            Try
                                For vintItemCounter = 0 To vntGeneralParentGroupArrayRows
                                    For vintItemCounter2 = 0 To vntGeneralParentGroupArrayCols
                                        If vstrGroupCodeIdChaildArray(vintItemCounter, vintItemCounter2) = vstrItemCode.Trim Then
                                            If Not vboolGroupCodeIdFoundArray(vintItemCounter, vintItemCounter2) Then
                                                ' A slot match clears the combo flag, so the slot's
                                                ' doc id is used instead of cell 28.
                                                vblooGroupIdPixelCombo = False
                                                vstrParentItemId = vstrGroupCodeIdParentArray(vintItemCounter, vintItemCounter2)
                                                strModifierRandomActive = vstrGroupRndDOCIDParentArray(vintItemCounter, vintItemCounter2)
                                                vboolGroupCodeIdFoundArray(vintItemCounter, vintItemCounter2) = True
                                                vintParentItemFound = 1
                                                vblooParentItemGridExists = True
                                                Exit For
                                            End If
                                        End If
                                    Next
                                    If vblooParentItemGridExists = True Then
                                        vblooParentItemGridExists = False
                                        Exit For
                                    End If
                                Next
                            Catch ex As Exception
                            End Try
                        End If
                        ' If the combo flag is still set, the doc id comes from cell 28 of the
                        ' current row, and the line counts as found even though no slot matched.
                        If vblooGroupIdPixelCombo = True Then
                            Try
                                strModifierRandomActive = grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells(28).Value.ToString.Trim
                            Catch ex As Exception
                                strModifierRandomActive = ""
                            End Try
                            vintParentItemFound = 1
                        End If
                        ' A line still without a doc id gets a fresh value from fSearchRandom(6),
                        ' and one without a parent code becomes its own parent.
                        If strModifierRandomActive.Trim = "" Then
                            strModifierRandomActive = Modgrl.fSearchRandom(6)
                        End If
                        If vstrParentItemId.Trim = "" Then
                            vstrParentItemId = vstrItemCode.Trim
                        End If
                    End If
                    vintItemIdSelectedForceAnswerPrice = 0
                    ' The quantity passed is vdbolQtyLastSelectedSelected from the last main item,
                    ' not InvQty from the text box.
                    AddPizzaItemsModifierOrderPixel(vstrItemCode.Trim(), vdbolQtyLastSelectedSelected, vstrCategory, _
                                                           strItemForcedCode, vstrActiveMenuOpt, Trim(vstrSelModifierCodeID), _
                                                           vintValueItemModifier, vstrParentItemId.Trim, _
                                                           vntIdParentItemNo, vstrActiveCatOpt.Trim, _
                                                           vintParentItemFound, strModifierRandomActive)

                End If
                ' The flag is cleared before the lookups, so the history test further down is True
                ' only if something in between sets it again.
                vboolModifiersItemDisplayed = False

                intStep = 40
                ' With online interface mode 2, a main item also shows its category report
                ' modifiers. When vintUseItemCategoryPixel is 0 the item code is used; otherwise
                ' vstrReportNoItemCatPixel is used if it is not blank. Modifier adds skip this
                ' step.
                If EvviTixVariables.m_gvintPOSOnlineInterfaceInUse = 2 Then
                    If Not vboolRestaurantToppingOption Then
                        If vintUseItemCategoryPixel = 0 Then
                            Call DisplayCatReportModifiersPixel(vstrItemCode.Trim(), True)

                        Else

                            If Not vstrReportNoItemCatPixel.Trim = "" Then
                                DisplayCatReportNoModifiersPixel(vstrReportNoItemCatPixel.Trim(), True)

                            End If
                        End If
                    End If
                End If

                intStep = 45
                ' The result flags are reset before the lookups so that the tests after them see
                ' only this item's result. The forced-question lookup runs first, in its
                ' class-list form when that policy is on. The pixel-combo and feature-code lookups
                ' run only if no forced question was flagged.
                _vboolFindItemHasFoundForceQuestion = False
                _vboolFindItemHasQuestionCombinedWithPixelCb_FChoice = False
                m_vstrCurrentForcedQuestionUniqIDClassLstInUse = ""
                If EvviTixVariables.m_vboolPolicyEnabledForcedChoiceList = True Then
                    Call FindItemHasForceQuestionClassList(vstrItemCode.Trim(), 0, intCallCpnyID, intCallCpnyIDParam)
                Else
                    Call FindItemHasForceQuestion(vstrItemCode.Trim(), 0, intCallCpnyID, intCallCpnyIDParam)
                End If

                'Pixel Combo Code
                _vboolFindIfItemHasPixelCombo = False
                _vboolFindItemHasQuestionCombinedWithPixelCmbo = False
                _vboolFindItemHasQuestionCombinedWithPixelCbo_Running = False
                If _vboolFindItemHasFoundForceQuestion = False Then
                    FindItemHasPixelCombo(vstrItemCode.Trim(), 0, intCallCpnyID, intCallCpnyIDParam)
                End If

                'Pixel Feature Code
                _vboolFindItemHasPixelFeatureCode = False
                _vboolFindItemHasQuestionCombinedWithPixelFeatureCode = False
                _vboolFindItemHasQuestionCombinedWithPixelFeatureCode_Running = False
                If _vboolFindItemHasFoundForceQuestion = False Then
                    ' The feature-code quantity counter restarts at 0 for each item that reaches
                    ' the feature-code lookup.
                    vintQtyPixelFeatureCodeCounter = 0
                    FindItemHasPixelFeatureCodeHH(vstrItemCode.Trim(), 0, intCallCpnyID, intCallCpnyIDParam)
                End If


                ' When modifiers were displayed, the item code is appended to the go-back history
                ' with type "2". Entries fill from index 0, and the array ends one slot longer
                ' than the number of entries. For example, with no array yet, Err 9 gives count 1,
                ' the array becomes 0..1 and the code goes to 0. Next time UBound 1 gives count 2,
                ' the array becomes 0..2 and the code goes to 1.
                If vboolModifiersItemDisplayed = True Then
                    vboolModifiersItemDisplayed = False
                    Dim vlngModMenuKeyOptCountGoBackErr As Boolean = False
                    Try
                        vlngModMenuKeyOptCountGoBack = UBound(vstrLastModMenuGrpIDSelectedGoBack, 1)
                    Catch ex As Exception
                        If Err.Number = 9 Then
                            vlngModMenuKeyOptCountGoBackErr = True
                        End If
                    End Try
                    If vlngModMenuKeyOptCountGoBackErr = True Then
                        vlngModMenuKeyOptCountGoBack = 1
                    Else
                        vlngModMenuKeyOptCountGoBack = vlngModMenuKeyOptCountGoBack + 1
                    End If

                    ReDim Preserve vstrLastModMenuGrpIDSelectedGoBack(0 To vlngModMenuKeyOptCountGoBack)
                    ReDim Preserve vstrLastModMenuIDTypeSelectedGoBack(0 To vlngModMenuKeyOptCountGoBack)
                    vstrLastModMenuGrpIDSelectedGoBack(vlngModMenuKeyOptCountGoBack - 1) = vstrItemCode
                    vstrLastModMenuIDTypeSelectedGoBack(vlngModMenuKeyOptCountGoBack - 1) = CStr(2)
                    vboolModMenuKeyOptCountGoForwardStart = True
                    ' Resizing the forward arrays to 0..1 with Preserve keeps only their first two
                    ' slots. The start flag set just above is raised together with this reset.
                    ReDim Preserve vstrLastModMenuGrpIDSelectedGoForward(0 To 1)
                    ReDim Preserve vstrLastModMenuIDTypeSelectedGoForward(0 To 1)
                End If
                vblooDisplayItemNoModifer = False
                Try
                    ' If the read throws with Err 9, the count becomes -1, which skips both
                    ' display passes just as 0 does. Any other error number keeps the earlier
                    ' count.
                    vlngModifiersCount = UBound(vlngModifiersMinumumItem)
                Catch ex As Exception
                    If Err.Number = 9 Then
                        vlngModifiersCount = -1
                    End If
                End Try

                intStep = 47
                'find number of rows
                If vlngModifiersCount > 0 Then
                    ' First choice: the first minimum entry for this exact code that is not
                    ' deleted and not yet displayed is marked displayed, and its group is pushed
                    ' to the modifiers toolbar under the active menu option. Completion counts are
                    ' not checked here.
                    For intTotalQty = 0 To vlngModifiersCount
                        If vlngModifiersMinumumItem(intTotalQty) > 0 Then
                            intStep = 48
                            Try
                                vboolModifierDeletedMin = vboolModifierRequiredDeletedMin(intTotalQty)
                            Catch ex As Exception
                                vboolModifierDeletedMin = False
                            End Try
                            Try
                                vboolModifierDisplayedMin = vboolModifierRequiredDisplayedMin(intTotalQty)
                            Catch ex As Exception
                                vboolModifierDisplayedMin = False
                            End Try

                            'if the last item is there and touch an item not include like part of modifier get an error,out of range.
                            Try
                                vstrMinimumItemId = vlngModifiersRequiredItemIdMin(intTotalQty)
                            Catch ex As Exception
                                vstrMinimumItemId = ""
                            End Try

                            Try
                                vstrModifiersRndDocMin = vstrModifiersRequiredRndDocMin(intTotalQty)
                            Catch ex As Exception
                                vstrModifiersRndDocMin = ""
                            End Try
                            If vboolModifierDeletedMin = False Then
                                If vboolModifierDisplayedMin = False Then
                                    If vstrItemCode.Trim = vstrMinimumItemId.Trim Then
                                        vboolModifierRequiredDisplayedMin(intTotalQty) = True
                                        ' The name and group reads have no Try of their own. An
                                        ' array shorter than the index reaches the outer handler
                                        ' and shows the error message after the entry was already
                                        ' marked displayed.
                                        strModifierNameMinimumAll = vlngModifiersRequiredModNameMin(intTotalQty)
                                        vlngModifiersGroupIdMin = vlngModifiersRequiredGroupIdMin(intTotalQty)
                                        vblooDisplayItemNoModifer = True
                                        PushToolBarModifiers(vstrActiveMenuOpt.Trim, vlngModifiersGroupIdMin.Trim, strModifierNameMinimumAll.Trim)
                                        Exit For
                                    End If
                                End If
                            End If
                        End If
                    Next
                    intStep = 49
                    ' Fallback: if no entry for this code was waiting, the first undisplayed,
                    ' undeleted entry of any item is pushed instead. The toolbar thus moves on to
                    ' the next outstanding requirement, one group per call.
                    If vblooDisplayItemNoModifer = False Then
                        For intTotalQty = 0 To vlngModifiersCount
                            If vlngModifiersMinumumItem(intTotalQty) > 0 Then
                                intStep = 54
                                Try
                                    vboolModifierDeletedMin = vboolModifierRequiredDeletedMin(intTotalQty)
                                Catch ex As Exception
                                    vboolModifierDeletedMin = False
                                End Try
                                Try
                                    vboolModifierDisplayedMin = vboolModifierRequiredDisplayedMin(intTotalQty)
                                Catch ex As Exception
                                    vboolModifierDisplayedMin = False
                                End Try

                                'if the last item is there and touch an item not include like part of modifier get an error,out of range.
                                Try
                                    vstrMinimumItemId = vlngModifiersRequiredItemIdMin(intTotalQty)
                                Catch ex As Exception
                                    vstrMinimumItemId = ""
                                End Try

                                Try
                                    vstrModifiersRndDocMin = vstrModifiersRequiredRndDocMin(intTotalQty)
                                Catch ex As Exception
                                    vstrModifiersRndDocMin = ""
                                End Try
                                If vboolModifierDeletedMin = False Then
                                    If vboolModifierDisplayedMin = False Then
                                        vboolModifierRequiredDisplayedMin(intTotalQty) = True
                                        strModifierNameMinimumAll = vlngModifiersRequiredModNameMin(intTotalQty)
                                        vlngModifiersGroupIdMin = vlngModifiersRequiredGroupIdMin(intTotalQty)
                                        PushToolBarModifiers(vstrActiveMenuOpt.Trim, vlngModifiersGroupIdMin.Trim, Trim(strModifierNameMinimumAll))
                                        Exit For
                                    End If
                                End If
                            End If
                        Next
                    End If

                End If
            Catch ex As Exception
                Throw
            End Try

        Catch ex As Exception
            MsgBox("Error #449010, " & Err.Description & ". Please contact your system manager. " & intStep)
        End Try

    End Sub

End Class
