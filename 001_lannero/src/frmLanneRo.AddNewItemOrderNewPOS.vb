' Adds a picked item code to the open order on this form, either as a main item or, in topping
' mode, as a modifier of the current cart row. The single method checks the header fields and
' reads the current grid row. It credits the form-level required-minimum and maximum modifier
' arrays, then calls the add routine for the chosen path. Afterwards it drives the modifier,
' product dimension and forced question displays, records go-back history, and pushes the next
' open required-minimum group onto the modifiers toolbar. It reads and changes many form-level
' fields that persist between calls, so the order of picks affects the results.
Partial Public Class frmLanneRo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' aioItemCode is the code of the item or modifier being picked. Nothing is returned: the
    ''' effects land in the cart grid, the toolbars and form-level fields. Any error is caught and
    ''' shown in a message box that ends with iintPosition, the last progress marker reached, and is
    ''' not raised to the caller.
    ''' </summary>
    Private Sub AddNewItemOrderNewPOS(ByVal aioItemCode As String)
        ' Progress marker appended to both error messages. Some values are set in more than one
        ' place, such as 5, 8, 22 and 23, so a reported number can point to more than one step.
        Dim iintPosition As Integer
        ' The outer handler only sees failures outside the inner Try, which wraps all the work.
        ' Both handlers report in the same format but with a different error number in the text.
        Try
            Dim vlngModifierOptItemId As String = ""
            Dim vlngModifierOptModName As String = ""
            Dim iintCounter As Integer = 0
            Dim vlngGroupCodeIdParentCount As Int64 = 0
            Dim vlngNomOpti As Int64 = 0
            Dim vlngCounterItemCategoryChaild As Int64 = 0
            Dim vboolGroupFound As Boolean = False
            Dim vintCounterItemCategoryParent As Integer = 0
            Dim vintCounterItemCategoryChaild As Integer = 0
            ' Serves only as the loop index over the maximum-requirement arrays.
            Dim vlngModifierLastPixelUsed As Int64 = 0
            Dim vboolItemModifierSelectedFound As Boolean = False
            Dim vboolModifierMinimumNotFound As Boolean = False
            Dim vboolItemSelected2 As Boolean = False
            Dim vlngItemModifierCounter As Int64 = 0
            Dim vstrItemIdSelectedMod As String = ""
            Dim vintLastQtySelected As Integer = 0
            Dim vintRowOrderingCommingFromForce As Integer = 0
            Dim vintItemIdReadFromGrid As String = ""
            Dim vstrLastGroupId As String = ""
            Dim vboolLestTakeTheModifier As Boolean = False
            Dim vintModifierComboRowSelected As String = ""
            Dim vintGroupSelectionMode As Integer = 0
            Dim vstrModApply2ItemR As String = ""
            Dim vstrModifierDescriptionSelect As String = ""
            Dim vboolItemModifierResult As Boolean = False
            Dim vintLabelCodeFromRecipe As Integer = 0
            Dim aioButtonLabel As String = ""
            Dim vboolItemAddedCombo As Boolean = False
            Dim vstrRandomDocID As String = ""
            Dim vstrRandomDocIDModItemImportant As String = ""
            Dim vstrRandomCode As String = ""
            Dim vboolItemAddedraro1 As Boolean = False
            Dim vintItemIdSelForceItemAddDeleted As Integer = 0
            Dim vstrGroupCodeIdSelected As String = ""
            Dim vboolItemModifierImportantFound As Boolean = False
            Dim vstrParentRecipeCodeCommingFromChildRecipeVM As String = ""
            Dim vstrLabelCodeFromRecipe As String = ""
            Dim vintPosRdbCodeFromRecipe As Integer = 0
            Dim vboolItemIsCommingFromRecipeValueMeal As Boolean = False
            Dim vstrGroupCodeIdParentSelected As String = ""
            Dim vstrModifiersModNameMin As String = ""

            Try
                iintPosition = 1
                ' Three header checks run in order, and each one stops the add with a critical
                ' message. Nothing has been changed before them, so a rejected pick leaves the
                ' cart and all form-level state as they were.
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

                iintPosition = 5

                ' In topping mode a modifier must relate to an existing cart row, so a missing
                ' current row stops the add here. Later steps in this mode read CurrentRow.Index
                ' without their own Nothing check and rely on this test.
                If vboolRestaurantToppingOption = True Then
                    If Me.grdShoppingCar.CurrentRow Is Nothing OrElse Me.grdShoppingCar.CurrentRow.Index = -1 Then
                        MsgBox("You must select the Item before add Ingredient.", MsgBoxStyle.Critical)
                        Exit Sub
                    End If
                End If

                Dim aioCodeSelected As String
                Dim aioMenuCategoryLabel As String = "", aioMenuDescription As String = ""
                Dim vdblPriceSelected As Double = 0
                iintPosition = 8
                aioCodeSelected = ""
                Dim vintBranchId As Integer = 0, vintBranchCpnyID As Integer = 0

                ' vintBranchId becomes 1 only when company ids are enabled; otherwise both ids
                ' stay 0. The two values go to the auto-sales, menu, dimension and forced question
                ' calls below, and vintBranchId also sets the combo flag.
                If m_vboolEnabledCompanyID = True Then
                    vintBranchCpnyID = vintSelectedCallCpnyID
                    vintBranchId = 1
                End If
                ' An empty quantity box is filled with 1, so the Val reads below see 1 rather than
                ' 0. Val reads only leading numeric text, so "3x" gives 3 and text with no leading
                ' number gives 0.
                If Me.txtQtyPizza.Text = "" Then
                    Me.txtQtyPizza.Text = 1
                End If
                vdbolQtySelectedForcedChoice = Val(Me.txtQtyPizza.Text)
                m_vdblQuantitySelGroup = vdbolQtySelectedForcedChoice
                ' m_vdblQuantitySelGroup keeps the typed quantity even when child item groups are
                ' enabled and the forced-choice quantity is pinned to 1. Example: typing 4 with
                ' that option on leaves 4 in the group quantity and 1 in
                ' vdbolQtySelectedForcedChoice.
                If m_vboolEnabledChildItemsGroup = True Then
                    vdbolQtySelectedForcedChoice = 1
                End If
                ' The customer order information is saved only while the cart has no rows. This
                ' means it is saved once, ahead of the first line, and not again for later picks.
                If grdShoppingCar.Rows.Count <= 0 Then
                    SaveCustomerOrderInf()
                End If
                aioCodeSelected = aioItemCode

                iintPosition = 9
                ' Takes the Tag and Text of the checked category button. If several are checked,
                ' the last one in toolbar order wins; if none is checked, both values stay empty.
                For Each aioNewToolBarItem As ToolStripButton In ctToolBarGral3MenuCategory.Items.OfType(Of ToolStripButton)()
                    If aioNewToolBarItem.Checked = True Then
                        aioMenuCategoryLabel = aioNewToolBarItem.Tag
                        aioMenuDescription = aioNewToolBarItem.Text
                    End If
                Next

                iintPosition = 12
                ' An empty code stops here. By this point the quantity box may already have been
                ' filled and the customer information saved.
                If aioCodeSelected = "" Then
                    Exit Sub
                End If
                vboolItemSelected2 = False
                iintPosition = 13
                If vboolRestaurantToppingOption = True Then

                    iintPosition = 16
                    ' Current-row values are read only when the current row is past the first row
                    ' (index 0). Otherwise every value keeps its default: empty item id,
                    ' description, combo marker and group ids, selection mode 0 and marker 0. Each
                    ' cell is read in its own Try because an empty cell's Value can be Nothing,
                    ' and ToString on Nothing throws.
                    If Me.grdShoppingCar.CurrentRow.Index > 0 Then
                        Try
                            If Not String.IsNullOrEmpty(Me.grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells(6).Value.ToString) Then
                                vintItemIdReadFromGrid = Me.grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells(6).Value
                            Else
                                vintItemIdReadFromGrid = ""
                            End If
                        Catch ex As Exception
                            vintItemIdReadFromGrid = ""
                        End Try

                        iintPosition = 17
                        Try
                            ' Cell 19 holds the text that the linking path below compares with the
                            ' modifier group code found for the pick and the active option.
                            vstrModifierDescriptionSelect = Me.grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells(19).Value
                        Catch ex As Exception
                            vstrModifierDescriptionSelect = ""
                        End Try
                        iintPosition = 18
                        Try
                            If Not String.IsNullOrEmpty(Me.grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells(16).Value.ToString) Then
                                vintModifierComboRowSelected = Me.grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells(16).Value
                            Else
                                vintModifierComboRowSelected = ""
                            End If
                        Catch ex As Exception
                            vintModifierComboRowSelected = ""
                        End Try
                        iintPosition = 19

                        Try
                            If Not String.IsNullOrEmpty(Me.grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells(24).Value.ToString) Then
                                ' Cell 24 is assigned to an Integer, so text that does not convert
                                ' throws and the Catch sets mode 0. Modes 1 and 0 are the only
                                ' values the code below tests for.
                                vintGroupSelectionMode = Me.grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells(24).Value
                            Else
                                vintGroupSelectionMode = 0
                            End If
                        Catch ex As Exception
                            vintGroupSelectionMode = 0
                        End Try

                        iintPosition = 20
                        Try
                            ' Unlike the neighbouring reads, this Catch sets no fallback, so on
                            ' failure the variable keeps its initial empty string.
                            vstrGroupCodeIdParentSelected = Me.grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells(25).Value
                        Catch ex As Exception
                        End Try
                        iintPosition = 21
                        Try
                            ' Cell 23 is treated as a group id. In mode 1 it is matched against
                            ' the item ids of maximum slots, and the linking path reads it again
                            ' later.
                            vstrLastGroupId = Me.grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells(23).Value
                        Catch ex As Exception
                            vstrLastGroupId = ""
                        End Try
                        iintPosition = 22
                        Try
                            If Not String.IsNullOrEmpty(Me.grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells(26).Value.ToString) Then
                                ' The value from cell 26 matters later only when it equals 1,
                                ' which is one of the conditions for linking the pick to the group
                                ' in cell 23.
                                vintItemIdSelForceItemAddDeleted = Me.grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells(26).Value
                            Else
                                vintItemIdSelForceItemAddDeleted = 0
                            End If
                        Catch ex As Exception
                            vintItemIdSelForceItemAddDeleted = 0
                        End Try
                    End If

                    iintPosition = 23
                    ' The flag starts True and is cleared below when an open maximum-requirement
                    ' slot matches the current row.
                    vboolLestTakeTheModifier = True

                    Try
                        ' UBound gives the last index of the maximum array; error number 9
                        ' (subscript out of range) sets the count to 0 and the scans are skipped.
                        ' Example: an array declared 0 To 3 gives 3, so the scans visit slots 1, 2
                        ' and 3 and leave slot 0 unread.
                        vlngGroupCodeIdParentCount = UBound(vlngModifiersMaximumItem)
                    Catch ex As Exception
                        If Err.Number = 9 Then
                            vlngGroupCodeIdParentCount = 0
                        End If
                    End Try

                    iintPosition = 2

                    If vlngGroupCodeIdParentCount > 0 Then
                        ' The maximum-requirement arrays are parallel: one slot index holds one
                        ' requirement across the maximum, item id, name, deleted, group id, added,
                        ' completed, row count and random doc arrays. Slots with a maximum of 0 or
                        ' less are skipped. Each visited slot is copied into the form-level Max
                        ' fields, so after the loop those fields hold the slot where the scan
                        ' stopped.
                        For vlngModifierLastPixelUsed = 1 To vlngGroupCodeIdParentCount
                            If vlngModifiersMaximumItem(vlngModifierLastPixelUsed) > 0 Then
                                iintPosition = 3
                                Try
                                    vlngModifiersItemIdMax = vlngModifiersRequiredItemIdMax(vlngModifierLastPixelUsed)
                                Catch ex1 As Exception
                                    vlngModifiersItemIdMax = ""
                                End Try

                                Try
                                    vlngModifiersModNameMax = vlngModifiersRequiredModNameMax(vlngModifierLastPixelUsed)
                                Catch ex1 As Exception
                                    vlngModifiersModNameMax = ""
                                End Try

                                ' Called for each slot with a positive maximum, before the deleted
                                ' and completed tests, using that slot's required item id.
                                Call FindItemNameInfo(vlngModifiersItemIdMax)

                                Try
                                    vboolModifierDeletedMax = vboolModifierRequiredDeletedMax(vlngModifierLastPixelUsed)
                                Catch ex1 As Exception
                                    vboolModifierDeletedMax = False
                                End Try

                                Try
                                    vlngModifiersGroupIdMax = vlngModifiersRequiredGroupIdMax(vlngModifierLastPixelUsed)
                                Catch ex1 As Exception
                                    vlngModifiersGroupIdMax = ""
                                End Try

                                Try
                                    vlngModifiersMaximumAdded = vlngModifiersMaximumItemAdded(vlngModifierLastPixelUsed)
                                Catch ex1 As Exception
                                    vlngModifiersMaximumAdded = 0
                                End Try
                                Try
                                    vstrModifiersRndDocMax = vstrModifiersRequiredRndDocMax(vlngModifierLastPixelUsed)
                                Catch ex1 As Exception
                                    vstrModifiersRndDocMax = ""
                                End Try

                                Try
                                    vlngModifiersMaximumCompleted = vlngModifiersMaximumItemCompleted(vlngModifierLastPixelUsed)
                                Catch ex1 As Exception
                                    vlngModifiersMaximumCompleted = False
                                End Try

                                Try
                                    vlngModifiersRowCountSelMax = vlngModifiersRowCountItemSelMax(vlngModifierLastPixelUsed)
                                Catch ex1 As Exception
                                    vlngModifiersRowCountSelMax = 0
                                End Try

                                iintPosition = 4
                                ' A slot counts as open when it is neither deleted nor completed.
                                ' The first open slot whose required item id equals the item id
                                ' read from cell 6 clears the flag and ends the scan.
                                If vboolModifierDeletedMax = False AndAlso vlngModifiersMaximumItemCompleted(vlngModifierLastPixelUsed) = False Then
                                    If vintItemIdReadFromGrid.Trim = vlngModifiersItemIdMax.Trim Then
                                        vboolLestTakeTheModifier = False
                                        Exit For
                                    End If
                                End If
                            End If
                        Next
                        ' Runs only when the first scan found no match. In group selection mode 1,
                        ' an open slot must match the group id from cell 23, and the scan stops
                        ' there. In any other mode the first open slot clears the flag but the
                        ' scan continues, so the Max fields end up holding the last slot with a
                        ' positive maximum.
                        If vboolLestTakeTheModifier = True And vboolRestaurantToppingOption = True Then
                            For vlngModifierLastPixelUsed = 1 To vlngGroupCodeIdParentCount
                                If vlngModifiersMaximumItem(vlngModifierLastPixelUsed) > 0 Then
                                    iintPosition = 5
                                    Try
                                        vlngModifiersItemIdMax = vlngModifiersRequiredItemIdMax(vlngModifierLastPixelUsed)
                                    Catch ex1 As Exception
                                        vlngModifiersItemIdMax = ""
                                    End Try

                                    Try
                                        vlngModifiersModNameMax = vlngModifiersRequiredModNameMax(vlngModifierLastPixelUsed)
                                    Catch ex1 As Exception
                                        vlngModifiersModNameMax = ""
                                    End Try

                                    Try
                                        ' Here a failure in FindItemNameInfo is swallowed and the
                                        ' scan goes on. In the first scan the same call is not
                                        ' wrapped, so an error there reaches the method's handler.
                                        Call FindItemNameInfo(vlngModifiersItemIdMax)
                                    Catch ex1 As Exception
                                    End Try

                                    Try
                                        vboolModifierDeletedMax = vboolModifierRequiredDeletedMax(vlngModifierLastPixelUsed)
                                    Catch ex1 As Exception
                                        vboolModifierDeletedMax = False
                                    End Try

                                    Try
                                        vlngModifiersGroupIdMax = vlngModifiersRequiredGroupIdMax(vlngModifierLastPixelUsed)
                                    Catch ex1 As Exception
                                        vlngModifiersGroupIdMax = ""
                                    End Try

                                    Try
                                        vlngModifiersMaximumAdded = vlngModifiersMaximumItemAdded(vlngModifierLastPixelUsed)
                                    Catch ex1 As Exception
                                        vlngModifiersMaximumAdded = 0
                                    End Try

                                    Try
                                        vlngModifiersMaximumCompleted = vlngModifiersMaximumItemCompleted(vlngModifierLastPixelUsed)
                                    Catch ex1 As Exception
                                        vlngModifiersMaximumCompleted = False
                                    End Try

                                    Try
                                        vlngModifiersRowCountSelMax = vlngModifiersRowCountItemSelMax(vlngModifierLastPixelUsed)
                                    Catch ex1 As Exception
                                        vlngModifiersRowCountSelMax = 0
                                    End Try

                                    Try
                                        vstrModifiersRndDocMax = vstrModifiersRequiredRndDocMax(vlngModifierLastPixelUsed)
                                    Catch ex1 As Exception
                                        vstrModifiersRndDocMax = ""
                                    End Try

                                    iintPosition = 6

                                    If vboolModifierDeletedMax = False AndAlso vlngModifiersMaximumItemCompleted(vlngModifierLastPixelUsed) = False Then
                                        If vintGroupSelectionMode = 1 Then
                                            If vstrLastGroupId.Trim = vlngModifiersItemIdMax.Trim Then
                                                vboolLestTakeTheModifier = False
                                                Exit For
                                            End If
                                        Else
                                            vboolLestTakeTheModifier = False
                                        End If
                                    End If
                                End If
                            Next
                        End If
                    End If
                End If

                ' Records whether one of the minimum passes wrote the picked code into a child
                ' slot of the group arrays. Together with the selection mode and the cell 26
                ' marker, it decides whether the linking path below runs.
                vboolItemAddedraro1 = False
                vboolItemModifierSelectedFound = False
                Try
                    ' Count of the required-minimum slots, taken the same way as for the maximum
                    ' array. The minimum passes below start at slot 0, while the maximum scans
                    ' start at 1.
                    vlngGroupCodeIdParentCount = UBound(vlngModifiersMinumumItem)
                Catch ex As Exception
                    If Err.Number = 9 Then
                        vlngGroupCodeIdParentCount = 0
                    End If
                End Try

                iintPosition = 7
                ' These rereads run in every mode, not only topping mode, so outside topping mode
                ' the item id used to match minimum slots also comes from the cart. Each read
                ' again requires the current row to be past the first row.
                If grdShoppingCar.Rows.Count > 0 Then
                    Try
                        If Not String.IsNullOrEmpty(Me.grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells(16).Value.ToString) And Me.grdShoppingCar.CurrentRow.Index > 0 Then
                            vintModifierComboRowSelected = Me.grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells(16).Value
                        Else
                            vintModifierComboRowSelected = ""
                        End If
                    Catch ex As Exception
                        vintModifierComboRowSelected = ""
                    End Try
                    Try
                        If Not String.IsNullOrEmpty(Me.grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells(24).Value.ToString) And Me.grdShoppingCar.CurrentRow.Index > 0 Then
                            vintGroupSelectionMode = Me.grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells(24).Value
                        Else
                            vintGroupSelectionMode = 0
                        End If
                    Catch ex As Exception
                        vintGroupSelectionMode = 0
                    End Try
                    Try
                        If Not String.IsNullOrEmpty(Me.grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells(25).Value.ToString) And Me.grdShoppingCar.CurrentRow.Index > 0 Then
                            vstrGroupCodeIdParentSelected = Me.grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells(25).Value
                        End If
                    Catch ex As Exception
                    End Try
                End If

                ' Chooses which cell names the item to match against required-minimum slots. Cell
                ' 6 is used when the combo marker in cell 16 is "2" and the mode is not 1, cell 23
                ' is used in mode 1, and cell 6 is used otherwise. Example: cell 16 "2" with mode
                ' 0 gives cell 6, and cell 16 empty with mode 1 gives cell 23.
                If vintModifierComboRowSelected.Trim = "2" And vintGroupSelectionMode <> 1 Then
                    If grdShoppingCar.Rows.Count > 0 Then
                        Try
                            If Not String.IsNullOrEmpty(Me.grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells(6).Value.ToString) And Me.grdShoppingCar.CurrentRow.Index > 0 Then
                                vintItemIdReadFromGrid = Me.grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells(6).Value
                            Else
                                vintItemIdReadFromGrid = ""
                            End If
                        Catch ex As Exception
                            vintItemIdReadFromGrid = ""
                        End Try
                    End If
                ElseIf grdShoppingCar.Rows.Count > 0 Then
                    If vintGroupSelectionMode = 1 Then
                        Try
                            If Not String.IsNullOrEmpty(Me.grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells(23).Value.ToString) And Me.grdShoppingCar.CurrentRow.Index > 0 Then
                                vintItemIdReadFromGrid = Me.grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells(23).Value
                            Else
                                vintItemIdReadFromGrid = ""
                            End If
                        Catch ex As Exception
                            vintItemIdReadFromGrid = ""
                        End Try
                    Else
                        Try
                            If Not String.IsNullOrEmpty(Me.grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells(6).Value.ToString) And Me.grdShoppingCar.CurrentRow.Index > 0 Then
                                vintItemIdReadFromGrid = Me.grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells(6).Value
                            Else
                                vintItemIdReadFromGrid = ""
                            End If
                        Catch ex As Exception
                            vintItemIdReadFromGrid = ""
                        End Try
                    End If
                End If

                iintPosition = 8
                ' Up to three passes try to credit one required-minimum slot with the picked code,
                ' and each stops at its first success. A slot qualifies when it is not deleted,
                ' its completed count is below its minimum, and ValidateItemModRequirement accepts
                ' its group id with the picked code. The first pass also requires the slot's item
                ' id to equal the item id read from the cart.
                If vlngGroupCodeIdParentCount > 0 Then
                    For iintCounter = 0 To vlngGroupCodeIdParentCount
                        ' The minimum arrays are parallel like the maximum ones. Each field is
                        ' copied into a form-level Min variable, which falls back to a default
                        ' when its read fails.
                        If vlngModifiersMinumumItem(iintCounter) > 0 Then
                            iintPosition = 22
                            Try
                                vlngModifierOptItemId = vlngModifiersRequiredItemIdMin(iintCounter)
                            Catch ex1 As Exception
                                vlngModifierOptItemId = ""
                            End Try
                            Try
                                vstrModifiersModNameMin = vlngModifiersRequiredModNameMin(iintCounter)
                            Catch ex1 As Exception
                            End Try
                            Try
                                vboolModifierAddedMin = vboolModifierRequiredAddedMin(iintCounter)
                            Catch ex1 As Exception
                                vboolModifierAddedMin = False
                            End Try
                            Try
                                vlngModifierCompletedMin = vlngModifierRequiredCompletedMin(iintCounter)
                            Catch ex1 As Exception
                                vlngModifierCompletedMin = 0
                            End Try
                            Try
                                vboolModifierDisplayedMin = vboolModifierRequiredDisplayedMin(iintCounter)
                            Catch ex1 As Exception
                                vboolModifierDisplayedMin = False
                            End Try
                            Try
                                vboolModifierDeletedMin = vboolModifierRequiredDeletedMin(iintCounter)
                            Catch ex1 As Exception
                                vboolModifierDeletedMin = False
                            End Try
                            Try
                                vlngModifiersGroupIdMin = vlngModifiersRequiredGroupIdMin(iintCounter)
                            Catch ex1 As Exception
                                vlngModifiersGroupIdMin = ""
                            End Try
                            Try
                                vstrModifiersRndDocMin = vstrModifiersRequiredRndDocMin(iintCounter)
                            Catch ex1 As Exception
                                vstrModifiersRndDocMin = ""
                            End Try

                            iintPosition = 23
                            If vboolModifierDeletedMin = False Then
                                Try
                                    ' Crediting raises the completed count by one, so a slot with
                                    ' minimum 2 takes two picks: 0 becomes 1 and stays open, then
                                    ' 1 becomes 2, and the test 2 < 2 fails on the next pick. The
                                    ' whole test sits in a Try with an empty Catch, so an error
                                    ' here skips only this slot.
                                    If vlngModifierCompletedMin < vlngModifiersMinumumItem(iintCounter) AndAlso vintItemIdReadFromGrid.Trim = vlngModifierOptItemId.Trim Then
                                        If ValidateItemModRequirement(vlngModifiersGroupIdMin.Trim, aioCodeSelected.Trim) = True Then
                                            vboolItemSelected2 = True
                                            ' The added flag is set True on every credit, and this
                                            ' method never resets it.
                                            vboolModifierRequiredAddedMin(iintCounter) = True
                                            vlngModifierRequiredCompletedMin(iintCounter) = vlngModifierRequiredCompletedMin(iintCounter) + 1
                                            If vboolRestaurantToppingOption = True Then
                                                vboolItemModifierSelectedFound = False
                                                Try
                                                    ' Bounds of the two-dimensional group arrays. The
                                                    ' fill step later in this method sizes all four
                                                    ' group arrays together, so bounds read from the
                                                    ' parent array are used to index the child, found
                                                    ' and random doc arrays too.
                                                    vlngNomOpti = UBound(vstrGroupCodeIdParentArray, 1)
                                                    vlngCounterItemCategoryChaild = UBound(vstrGroupCodeIdParentArray, 2)
                                                    If Err.Number = 9 Then
                                                        vlngNomOpti = 0
                                                        vlngCounterItemCategoryChaild = 0
                                                    End If
                                                Catch ex As Exception
                                                End Try
                                                ' Both bounds must be above 0, so group arrays with
                                                ' only one row or only one column are not searched.
                                                If vlngNomOpti > 0 And vlngCounterItemCategoryChaild > 0 Then
                                                    vboolGroupFound = False
                                                    ' Scans row by row for the first slot whose parent
                                                    ' code equals the required item id and that is not
                                                    ' yet marked found, then writes the picked code into
                                                    ' the same child slot. vboolGroupFound carries the
                                                    ' inner Exit For out of the outer loop and is reset
                                                    ' before leaving. Example: with bounds (1, 2) the
                                                    ' order is (0,0), (0,1), (0,2), (1,0) and so on.
                                                    For vintCounterItemCategoryParent = 0 To vlngNomOpti
                                                        For vintCounterItemCategoryChaild = 0 To vlngCounterItemCategoryChaild
                                                            If vlngModifierOptItemId.Trim = vstrGroupCodeIdParentArray(vintCounterItemCategoryParent, vintCounterItemCategoryChaild).Trim AndAlso vboolGroupCodeIdFoundArray(vintCounterItemCategoryParent, vintCounterItemCategoryChaild) = False Then
                                                                ' Only the child slot is written here. The found
                                                                ' flag stays False, so the modifier step later in
                                                                ' the same call can still claim this slot.
                                                                vstrGroupCodeIdChaildArray(vintCounterItemCategoryParent, vintCounterItemCategoryChaild) = aioCodeSelected.Trim
                                                                vboolItemAddedraro1 = True
                                                                vboolGroupFound = True
                                                                Exit For
                                                            End If
                                                        Next
                                                        If vboolGroupFound = True Then
                                                            vboolGroupFound = False
                                                            Exit For
                                                        End If
                                                    Next
                                                End If
                                            End If
                                            ' Leaves the slot loop after the first credit, so a
                                            ' pass credits at most one slot per pick.
                                            Exit For
                                        End If
                                    End If
                                Catch ex1 As Exception
                                End Try
                            End If
                        End If
                    Next

                    ' Second pass, run only if the first credited nothing. It drops the match
                    ' against the cart row's item id, so the first open slot whose group accepts
                    ' the code is credited.
                    If vboolItemSelected2 = False Then
                        Try
                            For iintCounter = 0 To vlngGroupCodeIdParentCount
                                If vlngModifiersMinumumItem(iintCounter) > 0 Then
                                    iintPosition = 28
                                    Try
                                        vlngModifierOptItemId = vlngModifiersRequiredItemIdMin(iintCounter)
                                    Catch ex1 As Exception
                                        vlngModifierOptItemId = ""
                                    End Try
                                    Try
                                        vstrModifiersModNameMin = vlngModifiersRequiredModNameMin(iintCounter)
                                    Catch ex1 As Exception
                                    End Try
                                    Try
                                        vboolModifierAddedMin = vboolModifierRequiredAddedMin(iintCounter)
                                    Catch ex1 As Exception
                                        vboolModifierAddedMin = False
                                    End Try
                                    Try
                                        vlngModifierCompletedMin = vlngModifierRequiredCompletedMin(iintCounter)
                                    Catch ex1 As Exception
                                        vlngModifierCompletedMin = 0
                                    End Try
                                    Try
                                        vboolModifierDisplayedMin = vboolModifierRequiredDisplayedMin(iintCounter)
                                    Catch ex1 As Exception
                                        vboolModifierDisplayedMin = False
                                    End Try
                                    Try
                                        vboolModifierDeletedMin = vboolModifierRequiredDeletedMin(iintCounter)
                                    Catch ex1 As Exception
                                        vboolModifierDeletedMin = False
                                    End Try
                                    Try
                                        vlngModifiersGroupIdMin = vlngModifiersRequiredGroupIdMin(iintCounter)
                                    Catch ex1 As Exception
                                        vlngModifiersGroupIdMin = ""
                                    End Try
                                    Try
                                        vstrModifiersRndDocMin = vstrModifiersRequiredRndDocMin(iintCounter)
                                    Catch ex1 As Exception
                                        vstrModifiersRndDocMin = ""
                                    End Try

                                    iintPosition = 29

                                    If vboolModifierDeletedMin = False AndAlso vlngModifierCompletedMin < vlngModifiersMinumumItem(iintCounter) Then
                                        If ValidateItemModRequirement(vlngModifiersGroupIdMin.Trim, aioCodeSelected.Trim) = True Then
                                            vboolItemSelected2 = True
                                            vboolModifierRequiredAddedMin(iintCounter) = True
                                            vlngModifierRequiredCompletedMin(iintCounter) = vlngModifierRequiredCompletedMin(iintCounter) + 1
                                            If vboolRestaurantToppingOption = True Then
                                                vboolItemModifierSelectedFound = False
                                                ' In this pass the bound reads have no Try of their
                                                ' own; an error in them ends the whole pass through
                                                ' the pass's outer Catch.
                                                vlngNomOpti = UBound(vstrGroupCodeIdParentArray, 1)
                                                vlngCounterItemCategoryChaild = UBound(vstrGroupCodeIdParentArray, 2)
                                                If Err.Number = 9 Then
                                                    vlngNomOpti = 0
                                                    vlngCounterItemCategoryChaild = 0
                                                End If
                                                If vlngNomOpti > 0 And vlngCounterItemCategoryChaild > 0 Then
                                                    vboolGroupFound = False
                                                    For vintCounterItemCategoryParent = 0 To vlngNomOpti
                                                        For vintCounterItemCategoryChaild = 0 To vlngCounterItemCategoryChaild
                                                            If vlngModifierOptItemId.Trim = vstrGroupCodeIdParentArray(vintCounterItemCategoryParent, vintCounterItemCategoryChaild).Trim AndAlso vboolGroupCodeIdFoundArray(vintCounterItemCategoryParent, vintCounterItemCategoryChaild) = False Then
                                                                vstrGroupCodeIdChaildArray(vintCounterItemCategoryParent, vintCounterItemCategoryChaild) = aioCodeSelected.Trim
                                                                vboolItemAddedraro1 = True
                                                                vboolGroupFound = True
                                                                Exit For
                                                            End If
                                                        Next
                                                        If vboolGroupFound = True Then
                                                            vboolGroupFound = False
                                                            Exit For
                                                        End If
                                                    Next
                                                End If
                                            End If
                                            Exit For
                                        End If
                                    End If
                                End If
                            Next
                        Catch ex1 As Exception
                        End Try
                    End If
                    ' Third pass, with the same open-slot test as the second. It calls
                    ' FindItemNameInfo for the slot's item id and the picked code before
                    ' validating, and a success here does not set vboolItemSelected2.
                    If vboolItemSelected2 = False Then
                        Try
                            For iintCounter = 0 To vlngGroupCodeIdParentCount
                                If vlngModifiersMinumumItem(iintCounter) > 0 Then
                                    iintPosition = 30
                                    Try
                                        vlngModifierOptItemId = vlngModifiersRequiredItemIdMin(iintCounter)
                                    Catch ex1 As Exception
                                        vlngModifierOptItemId = ""
                                    End Try
                                    Try
                                        vstrModifiersModNameMin = vlngModifiersRequiredModNameMin(iintCounter)
                                    Catch ex1 As Exception
                                    End Try
                                    Try
                                        vboolModifierAddedMin = vboolModifierRequiredAddedMin(iintCounter)
                                    Catch ex1 As Exception
                                        vboolModifierAddedMin = False
                                    End Try
                                    Try
                                        vlngModifierCompletedMin = vlngModifierRequiredCompletedMin(iintCounter)
                                    Catch ex1 As Exception
                                        vlngModifierCompletedMin = 0
                                    End Try
                                    Try
                                        vboolModifierDisplayedMin = vboolModifierRequiredDisplayedMin(iintCounter)
                                    Catch ex1 As Exception
                                        vboolModifierDisplayedMin = False
                                    End Try
                                    Try
                                        vboolModifierDeletedMin = vboolModifierRequiredDeletedMin(iintCounter)
                                    Catch ex1 As Exception
                                        vboolModifierDeletedMin = False
                                    End Try
                                    Try
                                        vlngModifiersGroupIdMin = vlngModifiersRequiredGroupIdMin(iintCounter)
                                    Catch ex1 As Exception
                                        vlngModifiersGroupIdMin = ""
                                    End Try
                                    Try
                                        vstrModifiersRndDocMin = vstrModifiersRequiredRndDocMin(iintCounter)
                                    Catch ex1 As Exception
                                        vstrModifiersRndDocMin = ""
                                    End Try

                                    iintPosition = 31
                                    If vboolModifierDeletedMin = False AndAlso vlngModifierCompletedMin < vlngModifiersMinumumItem(iintCounter) Then
                                        Call FindItemNameInfo(vlngModifierOptItemId)
                                        Call FindItemNameInfo(aioCodeSelected.Trim)
                                        If ValidateItemModRequirement(vlngModifiersGroupIdMin.Trim, aioCodeSelected.Trim) = True Then
                                            vboolModifierRequiredAddedMin(iintCounter) = True
                                            vlngModifierRequiredCompletedMin(iintCounter) = vlngModifierRequiredCompletedMin(iintCounter) + 1
                                            If vboolRestaurantToppingOption = True Then
                                                vboolItemModifierSelectedFound = False
                                                Try
                                                    vlngNomOpti = UBound(vstrGroupCodeIdParentArray, 1)
                                                    vlngCounterItemCategoryChaild = UBound(vstrGroupCodeIdParentArray, 2)
                                                Catch ex As Exception
                                                    If Err.Number = 9 Then
                                                        vlngNomOpti = 0
                                                        vlngCounterItemCategoryChaild = 0
                                                    End If
                                                End Try
                                                If vlngNomOpti > 0 And vlngCounterItemCategoryChaild > 0 Then
                                                    vboolGroupFound = False
                                                    For vintCounterItemCategoryParent = 0 To vlngNomOpti
                                                        For vintCounterItemCategoryChaild = 0 To vlngCounterItemCategoryChaild
                                                            If vlngModifierOptItemId.Trim = vstrGroupCodeIdParentArray(vintCounterItemCategoryParent, vintCounterItemCategoryChaild).Trim AndAlso vboolGroupCodeIdFoundArray(vintCounterItemCategoryParent, vintCounterItemCategoryChaild) = False Then
                                                                vstrGroupCodeIdChaildArray(vintCounterItemCategoryParent, vintCounterItemCategoryChaild) = aioCodeSelected.Trim
                                                                vboolItemAddedraro1 = True
                                                                vboolGroupFound = True
                                                                Exit For
                                                            End If
                                                        Next
                                                        If vboolGroupFound = True Then
                                                            vboolGroupFound = False
                                                            Exit For
                                                        End If
                                                    Next
                                                End If
                                            End If
                                            Exit For
                                        End If
                                    End If
                                End If
                            Next
                        Catch ex1 As Exception
                        End Try
                        If vboolItemModifierSelectedFound = True Then
                            Exit Sub
                        End If
                    End If
                End If

                vboolItemModifierImportantFound = False
                ' Links the pick to the group named in cell 23, under five conditions: no minimum
                ' pass wrote a child slot, topping mode is on, the selection mode is 0, and the
                ' cell 26 marker is 1. In addition, the group code found for the picked code and
                ' the active option must equal the description read from cell 19.
                If vboolItemModifierSelectedFound = False And vboolItemAddedraro1 = False And vboolRestaurantToppingOption = True And vintGroupSelectionMode = 0 And vintItemIdSelForceItemAddDeleted = 1 Then
                    If fFindModifierGroupCodeID(aioCodeSelected.Trim, vstrActiveModifierOpt.Trim).Trim = vstrModifierDescriptionSelect.Trim Then
                        Try
                            If Not String.IsNullOrEmpty(Me.grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells(23).Value.ToString) Then
                                vstrGroupCodeIdSelected = Me.grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells(23).Value
                            Else
                                vstrGroupCodeIdSelected = ""
                            End If
                        Catch ex As Exception
                            vstrGroupCodeIdSelected = ""
                        End Try
                        ' Set as soon as the descriptions match, even if no slot is written below.
                        ' Later it makes the random doc id come from cell 28 of the current row,
                        ' unless a group slot is claimed first.
                        vboolItemModifierImportantFound = True
                        Try
                            vlngGroupCodeIdParentCount = UBound(vlngModifiersMaximumItem)
                        Catch ex As Exception
                            If Err.Number = 9 Then
                                vlngGroupCodeIdParentCount = 0
                            End If
                        End Try
                        ' Finds the first open maximum slot whose required item id equals the cell
                        ' 23 group id. It then writes the picked code into the first unfound group
                        ' slot whose parent is that group id.
                        If vlngGroupCodeIdParentCount > 0 Then
                            Try
                                For vlngModifierLastPixelUsed = 1 To vlngGroupCodeIdParentCount
                                    If vlngModifiersMaximumItem(vlngModifierLastPixelUsed) > 0 Then
                                        Try
                                            vlngModifiersItemIdMax = vlngModifiersRequiredItemIdMax(vlngModifierLastPixelUsed)
                                        Catch ex1 As Exception
                                            vlngModifiersItemIdMax = ""
                                        End Try
                                        Try
                                            vlngModifiersModNameMax = vlngModifiersRequiredModNameMax(vlngModifierLastPixelUsed)
                                        Catch ex1 As Exception
                                            vlngModifiersModNameMax = ""
                                        End Try

                                        Call FindItemNameInfo(vlngModifiersItemIdMax)

                                        Try
                                            vboolModifierDeletedMax = vboolModifierRequiredDeletedMax(vlngModifierLastPixelUsed)
                                        Catch ex1 As Exception
                                            vboolModifierDeletedMax = False
                                        End Try
                                        Try
                                            vlngModifiersGroupIdMax = vlngModifiersRequiredGroupIdMax(vlngModifierLastPixelUsed)
                                        Catch ex1 As Exception
                                            vlngModifiersGroupIdMax = ""
                                        End Try
                                        Try
                                            vlngModifiersMaximumAdded = vlngModifiersMaximumItemAdded(vlngModifierLastPixelUsed)
                                        Catch ex1 As Exception
                                            vlngModifiersMaximumAdded = 0
                                        End Try
                                        Try
                                            vstrModifiersRndDocMax = vstrModifiersRequiredRndDocMax(vlngModifierLastPixelUsed)
                                        Catch ex1 As Exception
                                            vstrModifiersRndDocMax = ""
                                        End Try
                                        Try
                                            vlngModifiersMaximumCompleted = vlngModifiersMaximumItemCompleted(vlngModifierLastPixelUsed)
                                        Catch ex1 As Exception
                                            vlngModifiersMaximumCompleted = False
                                        End Try
                                        Try
                                            vlngModifiersRowCountSelMax = vlngModifiersRowCountItemSelMax(vlngModifierLastPixelUsed)
                                        Catch ex1 As Exception
                                            vlngModifiersRowCountSelMax = 0
                                        End Try

                                        If vboolModifierDeletedMax = False AndAlso vlngModifiersMaximumItemCompleted(vlngModifierLastPixelUsed) = False AndAlso vstrGroupCodeIdSelected.Trim = vlngModifiersItemIdMax.Trim Then
                                            Try
                                                vlngNomOpti = UBound(vstrGroupCodeIdParentArray, 1)
                                                vlngCounterItemCategoryChaild = UBound(vstrGroupCodeIdParentArray, 2)
                                            Catch ex As Exception
                                                If Err.Number = 9 Then
                                                    vlngNomOpti = 0
                                                    vlngCounterItemCategoryChaild = 0
                                                End If
                                            End Try
                                            If vlngNomOpti > 0 And vlngCounterItemCategoryChaild > 0 Then
                                                vboolGroupFound = False
                                                For vintCounterItemCategoryParent = 0 To vlngNomOpti
                                                    For vintCounterItemCategoryChaild = 0 To vlngCounterItemCategoryChaild
                                                        If Trim(vstrGroupCodeIdSelected) = vstrGroupCodeIdParentArray(vintCounterItemCategoryParent, vintCounterItemCategoryChaild).Trim AndAlso vboolGroupCodeIdFoundArray(vintCounterItemCategoryParent, vintCounterItemCategoryChaild) = False Then
                                                            ' Unlike the writes in the minimum passes, this one
                                                            ' does not set vboolItemAddedraro1.
                                                            vstrGroupCodeIdChaildArray(vintCounterItemCategoryParent, vintCounterItemCategoryChaild) = aioCodeSelected.Trim
                                                            vboolGroupFound = True
                                                            Exit For
                                                        End If
                                                    Next
                                                    If vboolGroupFound = True Then
                                                        vboolGroupFound = False
                                                        Exit For
                                                    End If
                                                Next
                                            End If
                                            ' Stops after the first open maximum slot that
                                            ' matches, whether or not a group slot was written for
                                            ' it.
                                            Exit For
                                        End If
                                    End If
                                Next
                            Catch ex1 As Exception
                            End Try
                        End If
                    End If
                End If

                ' Quantity text that does not parse as a number falls back to Val, as the quantity
                ' read above does. The quantity is then passed in the price position of
                ' AddPizzaItemsNewPOS.
                If Not Double.TryParse(Me.txtQtyPizza.Text, vdblPriceSelected) Then
                    vdblPriceSelected = Val(Me.txtQtyPizza.Text)
                End If
                ' The active option text is copied once here. The copy feeds the modifier code,
                ' the group code lookups and the recipe label split below.
                vstrModApply2ItemR = vstrActiveModifierOpt
                iintPosition = 32
                ' The modifier code comes from substrings of the option text. The first match
                ' wins: "no" gives 2, "extra" gives 3, "side", "mitad" or "mtd" gives 4, and
                ' anything else gives 1. Example: "No Cheese" gives 2 and "Extra Cheese" gives 3.
                ' "no" must stand as a whole word, so it is not matched inside a longer word.
                ' Outside topping mode the form-level value is not changed here.
                If vboolRestaurantToppingOption = True Then
                    'maybe the user wants to add a topping
                    If System.Text.RegularExpressions.Regex.IsMatch(vstrModApply2ItemR.Trim.ToLower, "\bno\b") Then
                        vintValueItemModifier = 2
                    ElseIf InStr(1, vstrModApply2ItemR.Trim.ToLower, "extra") > 0 Then
                        vintValueItemModifier = 3
                    ElseIf InStr(1, vstrModApply2ItemR.Trim.ToLower, "side") > 0 Or InStr(1, vstrModApply2ItemR.Trim.ToLower, "mitad") > 0 Or InStr(1, vstrModApply2ItemR.Trim.ToLower, "mtd") > 0 Then
                        vintValueItemModifier = 4
                    ElseIf InStr(1, vstrModApply2ItemR.Trim.ToLower, "extra") = 0 And InStr(1, vstrModApply2ItemR.Trim.ToLower, "top") > 0 Then
                        vintValueItemModifier = 1
                    ElseIf InStr(1, vstrModApply2ItemR.Trim.ToLower, "extra") = 0 And InStr(1, vstrModApply2ItemR.Trim.ToLower, "top") = 0 And Not System.Text.RegularExpressions.Regex.IsMatch(vstrModApply2ItemR.Trim.ToLower, "\bno\b") And InStr(1, vstrModApply2ItemR.Trim.ToLower, "side") = 0 Then
                        vintValueItemModifier = 1
                    End If
                End If

                ' The item id counter advances once on every pick, and once more in topping mode.
                ' Example: with the counter at 10 on entry, a main item sets the last, parent and
                ' forced-choice ids to 11. A modifier instead gets 11 as its from-modifier id and
                ' 12 as its parent-modifier id, leaving the counter at 12.
                m_vlngItemIdCounterPixel = m_vlngItemIdCounterPixel + 1
                ' An item with a forced question gets the description "F" plus its code, so code
                ' "120" gives "F120", and it becomes the first selected forced-choice parent.
                ' Otherwise both values are cleared, so the category text read from the toolbar is
                ' replaced in both cases.
                If CheckIfItemHasForceQuestion(aioCodeSelected.Trim) = True Then
                    aioMenuDescription = "F" & aioCodeSelected.Trim
                    mvstrForcedChoiceParentItemSelectedFirst = aioCodeSelected.Trim
                Else
                    mvstrForcedChoiceParentItemSelectedFirst = ""
                    aioMenuDescription = ""
                End If
                ' Cleared for main items; the topping path sets it to the parent selected id.
                m_vlngComboItemIdSelectedPixel = 0
                ' Main item path: the new id becomes the last selected, parent and forced-choice
                ' id. A later topping pick falls back to the last selected id as its parent id.
                If vboolRestaurantToppingOption = False Then
                    m_vlngLastItemIdSelectedPixel = m_vlngItemIdCounterPixel
                    m_vlngItemParentIdSelectedPixel = m_vlngItemIdCounterPixel
                    m_vlngLastItemIdSelectedPixelForcedChoice = m_vlngItemIdCounterPixel
                    m_vboolLastProductChildItemComefromForceChoiceNewForcedChoiceIsGrill = False
                    ' One new six-character random code serves as three things: the button label
                    ' passed to the add call, the random code passed to the interface mode 3
                    ' modifier display, and the last random item modifier doc id.
                    aioButtonLabel = fSearchRandom(6)
                    vstrRandomCode = aioButtonLabel
                    mvstrLastRandomItemModDocID = aioButtonLabel
                    vboolItemModifierResult = False
                    ' The modifiers toolbar is emptied before the main item is added. Within this
                    ' method, only the minimum-group step at the end pushes a group back onto it.
                    Me.ctToolBarModifiers.Items.Clear()
                    vintItemIdSelectedForceAnswerPrice = 0

                    ' Stored only on the main item path. The topping path passes this stored value
                    ' as the modifier quantity, so a modifier takes the quantity typed for the
                    ' last main item, not the current box.
                    vdbolQtyLastSelectedSelected = Val(Me.txtQtyPizza.Text)

                    ' The returned counter is kept for the interface mode 3 modifier display.
                    vlngItemModifierCounter = AddPizzaItemsNewPOS(aioCodeSelected.Trim, vdblPriceSelected, aioMenuCategoryLabel, aioMenuDescription, vstrActiveMenuOpt, vstrActiveCatOpt.Trim, aioButtonLabel)

                    ' vintBranchId is 1 only when company ids are enabled, so the combo flag
                    ' follows that setting.
                    If vintBranchId = 1 Then
                        vboolItemAddedCombo = True
                    Else
                        vboolItemAddedCombo = False
                    End If

                    ' Related auto-sale items are added only when the check reports them for this
                    ' code. Each batch gets a new random doc id and the group code found for the
                    ' code and option text.
                    If fnValidateIfExistItemsRelatedAutoSales(aioCodeSelected.Trim, vboolItemAddedCombo, vintBranchCpnyID) = True Then
                        vstrRandomDocID = fSearchRandom(6)
                        Dim vstrModifierIDForceChoice As String = fFindModifierGroupCodeID(aioCodeSelected.Trim, vstrModApply2ItemR.Trim)

                        Call fnAddItemsRelatedAutoSales(aioCodeSelected.Trim, vstrActiveMenuOpt, vstrModifierIDForceChoice.Trim, CType(vintValueItemModifier, String), aioCodeSelected.Trim, 0, vstrModApply2ItemR, 0, vstrRandomDocID, 4, vboolItemAddedCombo, vintBranchCpnyID)
                    End If
                Else
                    ' Topping path: the pick is added as a modifier of the current cart row.
                    m_vboolLastItemProccessedWasModifier = True

                    m_vlngLastItemIdSelectedPixelFromModifier = m_vlngItemIdCounterPixel
                    m_vlngItemIdCounterPixel += 1
                    m_vlngItemParentIdSelectedModifierPixel = m_vlngItemIdCounterPixel

                    m_vlngItemIdCounterPixel = m_vlngItemParentIdSelectedModifierPixel

                    Try
                        ' The parent id comes from cell 30 when it differs from cell 29. If the
                        ' cells match, or Val of cell 30 is 0 or less (an empty text gives 0), the
                        ' last selected main item id is used. Example: cell 29 "12" and cell 30
                        ' "7" give 7. If either value is Nothing, ToString throws and the parent
                        ' id keeps its value from an earlier pick.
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

                    ' Takes the parent selected id, which in this method only main item picks set.
                    m_vlngComboItemIdSelectedPixel = m_vlngItemParentIdSelectedPixel
                    vintLastQtySelected = 0
                    vintRowOrderingCommingFromForce = 0
                    vstrItemIdSelectedMod = ""

                    ' The group code is looked up from the picked code and the option text, and is
                    ' passed unchanged to the modifier add call.
                    vstrSelModifierCodeID = fFindModifierGroupCodeID(aioCodeSelected.Trim, vstrModApply2ItemR.Trim)
                    vstrRandomDocIDModItemImportant = ""

                    iintPosition = 36

                    ' The branch below reads vlngFindItemMaximumCount immediately after this call.
                    Call ValidateItemModifierHasRequirement(aioCodeSelected.Trim)

                    ' When the count is positive, the four group arrays are rebuilt without
                    ' Preserve, which drops earlier contents. Their size comes from the count and
                    ' the total stored for that count. Example: count 2 with total 3 gives 3 by 4
                    ' arrays, 12 slots. Each slot gets the picked code as parent, an empty child,
                    ' found False and one shared random doc id.
                    If vlngFindItemMaximumCount > 0 Then
                        ReDim vstrGroupCodeIdParentArray(CType(vlngFindItemMaximumCount, Integer), CType(vlngFindItemTotalMaximumCount(vlngFindItemMaximumCount), Integer))
                        ReDim vstrGroupCodeIdChaildArray(CType(vlngFindItemMaximumCount, Integer), CType(vlngFindItemTotalMaximumCount(vlngFindItemMaximumCount), Integer))

                        ReDim vboolGroupCodeIdFoundArray(CType(vlngFindItemMaximumCount, Integer), CType(vlngFindItemTotalMaximumCount(vlngFindItemMaximumCount), Integer))

                        ReDim vstrGroupRndDOCIDParentArray(CType(vlngFindItemMaximumCount, Integer), CType(vlngFindItemTotalMaximumCount(vlngFindItemMaximumCount), Integer))

                        vstrRandomDocID = fSearchRandom(6)

                        ' The loops use the same bounds as the ReDim, and the Try guards the fill.
                        Try
                            For vintCounterItemCategoryParent = 0 To vlngFindItemMaximumCount
                                For vintCounterItemCategoryChaild = 0 To vlngFindItemTotalMaximumCount(vlngFindItemMaximumCount)
                                    vstrGroupCodeIdParentArray(vintCounterItemCategoryParent, vintCounterItemCategoryChaild) = aioCodeSelected.Trim
                                    vstrGroupCodeIdChaildArray(vintCounterItemCategoryParent, vintCounterItemCategoryChaild) = ""
                                    vboolGroupCodeIdFoundArray(vintCounterItemCategoryParent, vintCounterItemCategoryChaild) = False
                                    vstrGroupRndDOCIDParentArray(vintCounterItemCategoryParent, vintCounterItemCategoryChaild) = vstrRandomDocID
                                Next
                            Next
                        Catch ex As Exception
                        End Try

                        ' The pick then stands as its own parent for the add call, with quantity
                        ' value 1 and row ordering 0. The shared random doc id becomes both its
                        ' doc id and its random code.
                        vstrItemIdSelectedMod = aioCodeSelected.Trim
                        vintLastQtySelected = 1
                        vintRowOrderingCommingFromForce = 0
                        vstrRandomDocIDModItemImportant = vstrRandomDocID
                        vstrRandomCode = vstrRandomDocIDModItemImportant
                    Else
                        ' Without a maximum count, the pick is matched to an existing group slot,
                        ' such as one that a minimum pass stamped with this code earlier in this
                        ' same call.
                        vboolItemModifierSelectedFound = False
                        Try
                            vlngNomOpti = UBound(vstrGroupCodeIdParentArray, 1)
                            vlngCounterItemCategoryChaild = UBound(vstrGroupCodeIdParentArray, 2)
                        Catch ex As Exception
                            If Err.Number = 9 Then
                                vlngNomOpti = 0
                                vlngCounterItemCategoryChaild = 0
                            End If
                        End Try

                        'cuando viene de force choice
                        If vlngNomOpti > 0 AndAlso vlngCounterItemCategoryChaild > 0 Then
                            vboolGroupFound = False
                            Try
                                For vintCounterItemCategoryParent = 0 To vlngNomOpti
                                    For vintCounterItemCategoryChaild = 0 To vlngCounterItemCategoryChaild
                                        ' Takes the first slot whose child holds the picked code
                                        ' and is not yet found, and marks it found so a later pick
                                        ' cannot reuse it. The pick takes that slot's parent code
                                        ' and random doc id. A match also clears the important
                                        ' flag, so cell 28 is not read.
                                        If vstrGroupCodeIdChaildArray(vintCounterItemCategoryParent, vintCounterItemCategoryChaild) = aioCodeSelected.Trim AndAlso vboolGroupCodeIdFoundArray(vintCounterItemCategoryParent, vintCounterItemCategoryChaild) = False Then
                                            vboolItemModifierImportantFound = False
                                            vstrItemIdSelectedMod = vstrGroupCodeIdParentArray(vintCounterItemCategoryParent, vintCounterItemCategoryChaild)
                                            vstrRandomDocIDModItemImportant = vstrGroupRndDOCIDParentArray(vintCounterItemCategoryParent, vintCounterItemCategoryChaild)
                                            vboolGroupCodeIdFoundArray(vintCounterItemCategoryParent, vintCounterItemCategoryChaild) = True
                                            vintRowOrderingCommingFromForce = 1
                                            vboolGroupFound = True
                                            Exit For
                                        End If
                                    Next

                                    If vboolGroupFound = True Then
                                        vboolGroupFound = False
                                        Exit For
                                    End If
                                Next
                            Catch ex As Exception
                            End Try
                        End If
                        'cuando el item ya esta seleccionado y se esta cambiando el valor de la cantidad seleccionada de el
                        If vboolItemModifierImportantFound = True Then
                            Try
                                vstrRandomDocIDModItemImportant = grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells(28).Value.ToString.Trim
                            Catch ex As Exception
                                vstrRandomDocIDModItemImportant = ""
                            End Try

                            vintRowOrderingCommingFromForce = 1
                        End If
                        ' With no doc id from either source, a new random one is made. The parent
                        ' code falls back to the picked code in the same way.
                        If vstrRandomDocIDModItemImportant.Trim = "" Then
                            vstrRandomDocIDModItemImportant = fSearchRandom(6)
                        End If
                        vstrRandomCode = vstrRandomDocIDModItemImportant
                        If vstrItemIdSelectedMod.Trim = "" Then
                            vstrItemIdSelectedMod = aioCodeSelected.Trim
                        End If
                    End If
                    ' Setting vboolItemModifierResult True keeps the interface mode 3 modifier
                    ' menu from being shown for modifier picks.
                    vintItemIdSelectedForceAnswerPrice = 0
                    vboolItemModifierResult = True

                    _vboolSelectedProductIscommingFromRecipeValueMeal = False
                    _vstrSelectedRecipeCodeParentFromRecipeValueMeal = ""
                    vboolItemIsCommingFromRecipeValueMeal = False
                    ' The recipe flags are reset first, so a pick without a dash clears the
                    ' previous recipe parent. Text such as "NO-55" marks a value meal recipe
                    ' child: the dash is at position 3, Right keeps 5 - 3 = 2 characters, "55", as
                    ' the parent recipe code, and Left keeps 2 characters, "NO", as the label.
                    vintPosRdbCodeFromRecipe = InStr(vstrModApply2ItemR.Trim, "-", CompareMethod.Text)
                    If vintPosRdbCodeFromRecipe > 0 Then
                        vstrParentRecipeCodeCommingFromChildRecipeVM = Strings.Right(vstrModApply2ItemR.Trim, vstrModApply2ItemR.Trim.Length - vintPosRdbCodeFromRecipe)
                        vstrLabelCodeFromRecipe = Strings.Left(vstrModApply2ItemR.Trim, vintPosRdbCodeFromRecipe - 1)
                        vboolItemIsCommingFromRecipeValueMeal = True
                        _vboolSelectedProductIscommingFromRecipeValueMeal = True
                        _vstrSelectedRecipeCodeParentFromRecipeValueMeal = vstrParentRecipeCodeCommingFromChildRecipeVM.Trim
                    End If

                    If vboolItemIsCommingFromRecipeValueMeal = True Then
                        ' For recipe children only the no-type labels give 9; every other label,
                        ' matched or not, gives 8. The default label fields are compared after
                        ' Trim but not ToUpper, so they match only when held in upper case.
                        Select Case vstrLabelCodeFromRecipe.Trim.ToUpper
                            Case vstrDefaultLabelWithItem.Trim, "MORE", "MAS", "CON"
                                vintLabelCodeFromRecipe = 8
                            Case vstrDefaultLabelNoItem.Trim, "LESS", "MENOS", "NO"
                                vintLabelCodeFromRecipe = 9
                            Case vstrDefaultLabelExtraItem.Trim, "CAN ADD", "EXTRA"
                                vintLabelCodeFromRecipe = 8
                            Case Else
                                vintLabelCodeFromRecipe = 8
                        End Select
                    Else
                        ' Without a recipe label, the whole option text is matched in upper case.
                        ' With, no and extra labels give 1, 2 and 3, or 0 when the last product
                        ' child came from a forced choice, and anything else gives 4. Example:
                        ' "extra" gives 3, or 0 after a forced-choice child, and "Light" gives 4.
                        Select Case vstrModApply2ItemR.Trim.ToUpper
                            Case vstrDefaultLabelWithItem.Trim, "MORE", "MAS", "CON"
                                If m_vboolLastProductChildItemComefromForceChoice = False Then
                                    vintLabelCodeFromRecipe = 1
                                Else
                                    vintLabelCodeFromRecipe = 0
                                End If
                            Case vstrDefaultLabelNoItem.Trim, "LESS", "MENOS", "NO"
                                If m_vboolLastProductChildItemComefromForceChoice = False Then
                                    vintLabelCodeFromRecipe = 2
                                Else
                                    vintLabelCodeFromRecipe = 0
                                End If
                            Case vstrDefaultLabelExtraItem.Trim, "CAN ADD", "EXTRA"
                                If m_vboolLastProductChildItemComefromForceChoice = False Then
                                    vintLabelCodeFromRecipe = 3
                                Else
                                    vintLabelCodeFromRecipe = 0
                                End If
                            Case Else
                                vintLabelCodeFromRecipe = 4
                        End Select
                    End If

                    ' The modifier is added with these inputs: the stored main item quantity, the
                    ' group code, the modifier code from the option text, and its parent code. It
                    ' also gets vintLastQtySelected, which is 1 only when the pick has a maximum
                    ' count, plus the row ordering, doc id and label code.
                    vlngItemModifierCounter = AddPizzaItemsModifierOrderNewPOS(aioCodeSelected.Trim, vdbolQtyLastSelectedSelected, aioMenuCategoryLabel, aioMenuDescription, vstrActiveMenuOpt, Trim(vstrSelModifierCodeID), vintValueItemModifier, vstrItemIdSelectedMod.Trim, vintLastQtySelected, vstrActiveCatOpt.Trim, vintRowOrderingCommingFromForce, vstrRandomDocIDModItemImportant, vintLabelCodeFromRecipe)
                End If

                ' Cleared before the display calls, so a True seen later can only have been set
                ' while those calls ran. A True triggers the go-back history step.
                vboolModifiersItemDisplayed = False

                iintPosition = 40
                ' The interface mode decides which modifier display runs. In mode 2 only main
                ' items get one, chosen by vintUseItemCategoryPixel. In mode 3 only picks with
                ' vboolItemModifierResult False get one, which here means main items.
                If EvviTixVariables.m_gvintPOSOnlineInterfaceInUse = 2 Then
                    'find the items come from menu
                    If vboolRestaurantToppingOption = False Then
                        If vintUseItemCategoryPixel = 0 Then
                            Call DisplayCatReportModifiersPixel(aioCodeSelected.Trim, True)
                        Else
                            ' A blank report category means no modifier display for this pick.
                            If vstrReportNoItemCatPixel.Trim <> "" Then
                                Call DisplayCatReportNoModifiersPixel(vstrReportNoItemCatPixel.Trim, True)
                            End If
                        End If
                    End If
                ElseIf EvviTixVariables.m_gvintPOSOnlineInterfaceInUse = 3 Then
                    If vboolItemModifierResult = False Then
                        Call DisplayMenuModifiersItemsPixel(aioCodeSelected.Trim, True, vlngItemModifierCounter, vstrRandomCode, vintBranchId, vintBranchCpnyID)
                    End If
                End If

                ' Product dimension items are displayed for every pick that gets this far, main
                ' item or modifier.
                Call DisplayProdDimItemsNewPOS(aioCodeSelected.Trim, vintBranchId, vintBranchCpnyID)

                iintPosition = 45
                If vboolRestaurantToppingOption = True Then
                    ' For a modifier with its own forced question, the forced-choice id is moved
                    ' to the modifier's id instead of the last main item's id.
                    vboolForceQuestionLastParentIsItemID = ValidateIfItemHasForceQuestion(aioCodeSelected.Trim, 1, vintBranchId, vintBranchCpnyID)
                    If vboolForceQuestionLastParentIsItemID = True Then
                        m_vlngLastItemIdSelectedPixelForcedChoice = m_vlngLastItemIdSelectedPixelFromModifier
                    End If
                End If

                ' The same check runs for every pick. Its result is used after the forced question
                ' search below.
                vboolForceQuestionFromForceQuestionIsGrill = ValidateIfItemHasForceQuestion(aioCodeSelected.Trim, 1, vintBranchId, vintBranchCpnyID)

                'if coming from force choice, then recognize it, respond and finish
                FindItemHasForceQuestionNewPOS(aioCodeSelected.Trim, 0, vintBranchId, vintBranchCpnyID)

                ' Both flags are one-shot: the check result is cleared, and the forced-choice
                ' child flag moves to its grill variant only if it was set.
                If vboolForceQuestionFromForceQuestionIsGrill = True Then
                    vboolForceQuestionFromForceQuestionIsGrill = False
                    If m_vboolLastProductChildItemComefromForceChoice = True Then
                        m_vboolLastProductChildItemComefromForceChoice = False
                        m_vboolLastProductChildItemComefromForceChoiceNewForcedChoiceIsGrill = True
                    End If
                End If

                ' Records the picked code as a go-back entry of type 2. If UBound reports error 9,
                ' the count is 1, the arrays get slots 0 and 1, and slot 0 is written. On the next
                ' entry, with upper bound 1, the count becomes 2, the arrays grow to 0..2 and slot
                ' 1 is written. This step never writes the top slot.
                If vboolModifiersItemDisplayed = True Then
                    vboolModifiersItemDisplayed = False
                    Dim vboolWayFoundGoBack As Boolean = False

                    Try
                        vlngModMenuKeyOptCountGoBack = UBound(vstrLastModMenuGrpIDSelectedGoBack, 1)
                    Catch ex As Exception
                        If Err.Number = 9 Then
                            vboolWayFoundGoBack = True
                        End If
                    End Try
                    If vboolWayFoundGoBack = True Then
                        vlngModMenuKeyOptCountGoBack = 1
                    Else
                        vlngModMenuKeyOptCountGoBack = vlngModMenuKeyOptCountGoBack + 1
                    End If

                    ReDim Preserve vstrLastModMenuGrpIDSelectedGoBack(vlngModMenuKeyOptCountGoBack), vstrLastModMenuIDTypeSelectedGoBack(vlngModMenuKeyOptCountGoBack)
                    vstrLastModMenuGrpIDSelectedGoBack(vlngModMenuKeyOptCountGoBack - 1) = aioCodeSelected
                    vstrLastModMenuIDTypeSelectedGoBack(vlngModMenuKeyOptCountGoBack - 1) = CType(2, String)
                    vboolModMenuKeyOptCountGoForwardStart = True

                    ' The forward history arrays are resized to indexes 0 and 1, keeping any
                    ' values already there, and the go-forward start flag is set.
                    ReDim Preserve vstrLastModMenuGrpIDSelectedGoForward(1), vstrLastModMenuIDTypeSelectedGoForward(1)
                End If

                'Find if the item has minimum item
                vboolModifierMinimumNotFound = True

                Try
                    ' Here error 9 gives -1, and only counts above 0 run the search, so an array
                    ' with only slot 0 is not searched either.
                    vlngGroupCodeIdParentCount = UBound(vlngModifiersMinumumItem, 1)
                Catch ex As Exception
                    If Err.Number = 9 Then
                        vlngGroupCodeIdParentCount = -1
                    End If
                End Try

                iintPosition = 47
                ' Pushes at most one required-minimum group onto the modifiers toolbar per pick.
                ' Deleted or already displayed slots are passed over, and the chosen slot is
                ' marked displayed so it is not pushed again. A slot whose required item id equals
                ' the picked code is preferred.
                If vlngGroupCodeIdParentCount > 0 Then
                    For iintCounter = 0 To vlngGroupCodeIdParentCount
                        If vlngModifiersMinumumItem(iintCounter) > 0 Then
                            iintPosition = 48
                            Try
                                vboolModifierDeletedMin = vboolModifierRequiredDeletedMin(iintCounter)
                            Catch ex1 As Exception
                                vboolModifierDeletedMin = False
                            End Try
                            Try
                                vboolModifierDisplayedMin = vboolModifierRequiredDisplayedMin(iintCounter)
                            Catch ex1 As Exception
                                vboolModifierDisplayedMin = False
                            End Try
                            Try
                                vlngModifierOptItemId = vlngModifiersRequiredItemIdMin(iintCounter)
                            Catch ex1 As Exception
                                vlngModifierOptItemId = ""
                            End Try
                            Try
                                vstrModifiersRndDocMin = vstrModifiersRequiredRndDocMin(iintCounter)
                            Catch ex1 As Exception
                                vstrModifiersRndDocMin = ""
                            End Try
                            ' Preferred match: the slot's required item id must equal the picked
                            ' code.
                            If vboolModifierDeletedMin = False AndAlso vboolModifierDisplayedMin = False AndAlso aioCodeSelected.Trim = vlngModifierOptItemId.Trim Then
                                vboolModifierRequiredDisplayedMin(iintCounter) = True
                                vlngModifierOptModName = vlngModifiersRequiredModNameMin(iintCounter)
                                vlngModifiersGroupIdMin = vlngModifiersRequiredGroupIdMin(iintCounter)
                                vboolModifierMinimumNotFound = False

                                ' The toolbar push gets the active menu option, the slot's group
                                ' id and the required modifier's name.
                                Call PushToolBarModifiers(vstrActiveMenuOpt.Trim, vlngModifiersGroupIdMin.Trim, vlngModifierOptModName.Trim)

                                Exit For
                            End If
                        End If
                    Next
                    iintPosition = 49

                    ' Fallback when no slot matched the picked code: the first slot with a
                    ' positive minimum that is neither deleted nor displayed, whatever its item
                    ' id.
                    If vboolModifierMinimumNotFound = True Then
                        For iintCounter = 0 To vlngGroupCodeIdParentCount
                            If vlngModifiersMinumumItem(iintCounter) > 0 Then
                                iintPosition = 54
                                Try
                                    vboolModifierDeletedMin = vboolModifierRequiredDeletedMin(iintCounter)
                                Catch ex1 As Exception
                                    vboolModifierDeletedMin = False
                                End Try
                                Try
                                    vboolModifierDisplayedMin = vboolModifierRequiredDisplayedMin(iintCounter)
                                Catch ex1 As Exception
                                    vboolModifierDisplayedMin = False
                                End Try
                                Try
                                    vlngModifierOptItemId = vlngModifiersRequiredItemIdMin(iintCounter)
                                Catch ex1 As Exception
                                    vlngModifierOptItemId = ""
                                End Try
                                Try
                                    vstrModifiersRndDocMin = vstrModifiersRequiredRndDocMin(iintCounter)
                                Catch ex1 As Exception
                                    vstrModifiersRndDocMin = ""
                                End Try
                                If vboolModifierDeletedMin = False AndAlso vboolModifierDisplayedMin = False Then
                                    vboolModifierRequiredDisplayedMin(iintCounter) = True
                                    vlngModifierOptModName = vlngModifiersRequiredModNameMin(iintCounter)
                                    vlngModifiersGroupIdMin = vlngModifiersRequiredGroupIdMin(iintCounter)

                                    Call PushToolBarModifiers(vstrActiveMenuOpt.Trim, vlngModifiersGroupIdMin.Trim, Trim(vlngModifierOptModName))

                                    Exit For
                                End If
                            End If
                        Next
                    End If
                End If

            Catch ex1 As Exception
                ' The message shows Err.Description and the last iintPosition reached. Changes
                ' made before the failure are not undone, and the form stays open.
                MsgBox("Error #449008, " & Err.Description & ". Please contact your system manager. " & iintPosition, MsgBoxStyle.OkOnly)
            End Try
        Catch ex As Exception
            ' Same format as the inner handler, with its own error number.
            MsgBox("Error #449010, " & Err.Description & ". Please contact your system manager. " & iintPosition, MsgBoxStyle.OkOnly)
        End Try
    End Sub
End Class
