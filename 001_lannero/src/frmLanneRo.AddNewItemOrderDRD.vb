Partial Public Class frmLanneRo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' aioItemCode is the code being added. It is compared trimmed against the ids held in the
    ''' requirement and group-code arrays and passed trimmed to the add calls, but it is stored
    ''' untrimmed in the go-back history near the end.
    ''' </summary>
    Private Sub AddNewItemOrderDRD(ByVal aioItemCode As String)
        ' intStep records how far the method got, and both handlers at the end append its last
        ' assigned value to the error message. Some values are assigned at more than one point,
        ' for example 5, 8, 22 and 23.
        Dim intStep As Integer = 0
        Try
            Dim strModifierNameMin As String = ""
            Dim strModifierProdId As String = ""
            Dim strMenuName As String = ""
            Dim lngModifiersMaximumCount As Long = 0
            Dim lngModifiersMinumumCount As Long = 0
            Dim lngCountModifiersMaximumItem As Long = 0
            Dim blFoudMin As Boolean = False
            Dim intIndexParent As Integer = 0
            Dim intIndexChildren As Integer = 0
            Dim lngCountGroupCodeIdParentArray As Long = 0
            Dim lngCountGroupCodeIdChaildArray As Long = 0
            Dim blFound As Boolean = False
            Dim blModifierDeleted As Boolean = False
            Dim strItemIdComboSelect As String = ""
            Dim blFoundChildrenGrpCode As Boolean = False
            Dim intItemParentType As Integer = 0
            Dim strItemParentId As String = ""
            Dim strItemParentIdModifier As String = ""
            Dim blQtyModifierAdded As Boolean = False
            Dim intModifierValidatorPrice As Integer = 0
            Dim strModifierDescription As String = ""
            Dim blPickedItemisPartofComboFL As Boolean = False
            Dim intValueItemModifier As Integer = 0
            Dim blItemRequired As Boolean = False
            Dim strModifierRequire As String = ""
            Dim strItemComboID As String = ""
            Dim strComboItemCodeID As String = ""
            Dim strModifierGroupCodeSelected As String = ""
            Dim blModifierAddedIChildren As Boolean = False
            Dim intFullComboRemains As Integer = 0
            Dim strItemSelectedForChoice As String = ""
            Dim blFoundFullComboRemains As Boolean = False
            Dim strRandomDocIDComboExtra As String = ""
            Dim strRndDocIdItem As String = ""
            Dim blSkipPrice As Boolean = False
            Dim intModChoiceType As Integer = 0
            Dim strGroupCodePickForced As String = ""
            Dim blFoundAutoSells As Boolean = False
            Dim strItemIdAutoSells As String = ""
            Dim strModifierDescriptionAutoSells As String = ""
            Dim strItemComboType As String = ""
            Dim intItemComboType As Integer = 0
            Dim lngItemIdLastAdded As Long = 0
            Try
                intStep = 1
                ' The three form checks run in this order, and each one stops the method with a
                ' critical message. No order state is touched until the order type, the branch and
                ' the customer phone are all non-blank after trimming.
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
                ' In topping mode the new code becomes a child of the selected cart row, so a
                ' current row is required. The later reads of grdShoppingCar.CurrentRow.Index in
                ' this mode depend on this check having passed.
                If vboolRestaurantToppingOption = True Then
                    If grdShoppingCar.CurrentRow Is Nothing OrElse grdShoppingCar.CurrentRow.Index = -1 Then
                        MsgBox("You must select the Item before add Ingredient.", MsgBoxStyle.Critical)
                        Exit Sub
                    End If
                End If
                Dim strItemIdOrder As String = "", strCatIdOrder As String = "", strCatNameOrder As String = "", dblQtyPrdOrder As Double = 0
                intStep = 8
                Dim strWhereInternet As String = ""
                Dim intInternet As Integer = 0
                Dim lngItemCompanyId As Integer = 0
                ' With company IDs enabled, the selected call's company id and intInternet = 1 are
                ' passed on to the auto-sale, modifier display, dimension and forced-question
                ' calls below. Otherwise both stay 0.
                If m_vboolEnabledCompanyID = True Then
                    lngItemCompanyId = vintSelectedCallCpnyID
                    intInternet = 1
                End If
                ' An empty quantity box is set to 1 before it is read, so
                ' vdbolQtySelectedForcedChoice becomes 1 rather than 0 in that case. Val turns
                ' non-numeric text into 0, and text such as "2x" into 2.
                If txtQtyPizza.Text = "" Then txtQtyPizza.Text = 1
                vdbolQtySelectedForcedChoice = Val(txtQtyPizza.Text)

                ' For the first item of an order (no cart rows yet), the customer order
                ' information is saved before anything is added.
                If grdShoppingCar.Rows.Count <= 0 Then
                    SaveCustomerOrderInf()
                End If

                strItemIdOrder = aioItemCode
                intStep = 9
                ' Each checked category button overwrites the values from the one before it, so if
                ' several are checked, the last one in toolbar order supplies the id (from Tag)
                ' and the name. The name is replaced further down by the forced-question check, so
                ' only strCatIdOrder reaches the add calls as read here.
                For Each Itm As ToolStripButton In ctToolBarGral3MenuCategory.Items.OfType(Of ToolStripButton)()
                    If Itm.Checked Then
                        strCatIdOrder = Itm.Tag
                        strCatNameOrder = Itm.Text
                    End If
                Next
                intStep = 12
                ' This test comes after the category scan and the first-item save, so both of
                ' those still run for an empty code before the method returns.
                If strItemIdOrder = "" Then Exit Sub

                blItemRequired = False
                intStep = 13
                If vboolRestaurantToppingOption = True Then     'Only for restaurants.  The order for no is # 1, extra is #2 and any other modifier # 3
                    intStep = 16
                    ' Row index 0 fails this test, so when the first cart row is selected none of
                    ' these cells are read and the parent values keep their defaults (empty
                    ' strings and zeros). Each cell read has its own Try, so an empty cell, whose
                    ' Value.ToString throws on Nothing, only resets that one value.
                    If grdShoppingCar.CurrentRow.Index > 0 Then
                        Try
                            ' Column 6 supplies the parent item id. A DBNull cell converts to an
                            ' empty string and so takes the Else branch, just like a blank one.
                            If String.IsNullOrEmpty(grdShoppingCar.Rows.Item(grdShoppingCar.CurrentRow.Index).Cells(6).Value.ToString()) = False Then
                                strItemParentId = grdShoppingCar.Rows.Item(grdShoppingCar.CurrentRow.Index).Cells(6).Value
                            Else
                                strItemParentId = ""
                            End If
                        Catch ex As Exception
                            strItemParentId = ""
                        End Try
                        intStep = 17
                        Try
                            ' Columns 19, 16, 24, 25, 23 and 26 fill strItemSelectedForChoice,
                            ' strItemComboType, intItemParentType, strComboItemCodeID,
                            ' strItemIdComboSelect and intFullComboRemains in turn. Reads without
                            ' an IsNullOrEmpty test rely on the Catch alone. The column 25 read
                            ' has no fallback, so a failure leaves strComboItemCodeID as it was.
                            strItemSelectedForChoice = grdShoppingCar.Rows.Item(grdShoppingCar.CurrentRow.Index).Cells(19).Value
                        Catch ex As Exception
                            strItemSelectedForChoice = ""
                        End Try

                        intStep = 18
                        Try
                            If String.IsNullOrEmpty(grdShoppingCar.Rows.Item(grdShoppingCar.CurrentRow.Index).Cells(16).Value.ToString()) = False Then
                                strItemComboType = grdShoppingCar.Rows.Item(grdShoppingCar.CurrentRow.Index).Cells(16).Value
                            Else
                                strItemComboType = ""
                            End If
                        Catch ex As Exception
                            strItemComboType = ""
                        End Try
                        intStep = 19
                        Try
                            If String.IsNullOrEmpty(grdShoppingCar.Rows.Item(grdShoppingCar.CurrentRow.Index).Cells(24).Value.ToString()) = False Then
                                ' The assignment converts the cell to Integer, so text that does
                                ' not convert throws and the Catch sets intItemParentType to 0.
                                intItemParentType = grdShoppingCar.Rows.Item(grdShoppingCar.CurrentRow.Index).Cells(24).Value
                            Else
                                intItemParentType = 0
                            End If
                        Catch ex As Exception
                            intItemParentType = 0
                        End Try
                        intStep = 20
                        Try
                            strComboItemCodeID = grdShoppingCar.Rows.Item(grdShoppingCar.CurrentRow.Index).Cells(25).Value
                        Catch ex As Exception
                        End Try

                        intStep = 21
                        Try
                            strItemIdComboSelect = grdShoppingCar.Rows.Item(grdShoppingCar.CurrentRow.Index).Cells(23).Value
                        Catch ex As Exception
                            strItemIdComboSelect = ""
                        End Try
                        intStep = 22
                        Try
                            If String.IsNullOrEmpty(grdShoppingCar.Rows.Item(grdShoppingCar.CurrentRow.Index).Cells(26).Value.ToString()) = False Then
                                intFullComboRemains = grdShoppingCar.Rows.Item(grdShoppingCar.CurrentRow.Index).Cells(26).Value
                            Else
                                intFullComboRemains = 0
                            End If
                        Catch ex As Exception
                            intFullComboRemains = 0
                        End Try
                    End If
                    'if we're here, we're adding an no, extra or any other modifier type
                    intStep = 23
                    ' blFoundFullComboRemains starts True. It is cleared as soon as an entry that
                    ' is neither deleted nor completed is matched, by the first scan or, failing
                    ' that, by the second.
                    blFoundFullComboRemains = True
                    Try
                        ' Any failure of UBound leaves the count at 0, which is its initial value
                        ' and is also set explicitly for error 9. A count of 0 skips both maximum
                        ' scans.
                        lngModifiersMaximumCount = UBound(vlngModifiersMaximumItem, 1)
                    Catch ex As Exception
                        If Err.Number = 9 Then lngModifiersMaximumCount = 0
                    End Try

                    intStep = 2
                    If lngModifiersMaximumCount > 0 Then
                        ' These loops start at index 1, so entry 0 of the maximum arrays is never
                        ' examined here, while the minimum scans below start at 0. Entries whose
                        ' maximum is 0 or less are skipped.
                        For lngLoopA = 1 To lngModifiersMaximumCount
                            If vlngModifiersMaximumItem(lngLoopA) > 0 Then
                                'By default the combo is checking with a value with 0 which will jump next to the validation for Minimum
                                'Now, checking the maximum, all those combos with Maximum zero will not be included on this validation
                                intStep = 3
                                'Populating maximums
                                Try
                                    ' Each parallel array is copied into its module-level ...Max
                                    ' variable through its own Try, so an array shorter than
                                    ' vlngModifiersMaximumItem gives an empty, zero or False value
                                    ' for that field instead of ending the scan. After the loop
                                    ' these variables hold the entry where the scan stopped, or
                                    ' else the last entry with a positive maximum.
                                    vlngModifiersItemIdMax = vlngModifiersRequiredItemIdMax(lngLoopA)
                                Catch ex As Exception
                                    vlngModifiersItemIdMax = ""
                                End Try
                                Try
                                    vlngModifiersModNameMax = vlngModifiersRequiredModNameMax(lngLoopA)
                                Catch ex As Exception
                                    vlngModifiersModNameMax = ""
                                End Try
                                'Populate Menu Name
                                FindItemNameInfo(vlngModifiersItemIdMax)
                                Try
                                    vboolModifierDeletedMax = vboolModifierRequiredDeletedMax(lngLoopA)
                                Catch ex As Exception
                                    vboolModifierDeletedMax = False
                                End Try
                                Try
                                    vlngModifiersGroupIdMax = vlngModifiersRequiredGroupIdMax(lngLoopA)
                                Catch ex As Exception
                                    vlngModifiersGroupIdMax = ""
                                End Try
                                Try
                                    vlngModifiersMaximumAdded = vlngModifiersMaximumItemAdded(lngLoopA)
                                Catch ex As Exception
                                    vlngModifiersMaximumAdded = 0
                                End Try
                                Try
                                    vstrModifiersRndDocMax = vstrModifiersRequiredRndDocMax(lngLoopA)
                                Catch ex As Exception
                                    vstrModifiersRndDocMax = ""
                                End Try
                                Try
                                    vlngModifiersMaximumCompleted = vlngModifiersMaximumItemCompleted(lngLoopA)
                                Catch ex As Exception
                                    vlngModifiersMaximumCompleted = False
                                End Try
                                Try
                                    vlngModifiersRowCountSelMax = vlngModifiersRowCountItemSelMax(lngLoopA)
                                Catch ex As Exception
                                    vlngModifiersRowCountSelMax = 0
                                End Try
                                intStep = 4
                                'Validating if the combo item selected is included on the "Maximum" option

                                If vboolModifierDeletedMax = False Then
                                    ' This test reads vlngModifiersMaximumItemCompleted directly
                                    ' rather than the copied value. It has no local Try, so an
                                    ' index past that array's end goes to the method's error
                                    ' handler.
                                    If vlngModifiersMaximumItemCompleted(lngLoopA) = False Then
                                        ' In the first scan, the row's column 6 id is compared
                                        ' with the entry's item id, both trimmed. A match on an
                                        ' open entry clears the flag and stops the loop, so the
                                        ' second scan does not run.
                                        If strItemParentId.Trim = vlngModifiersItemIdMax.Trim Then
                                            blFoundFullComboRemains = False
                                            Exit For
                                        End If
                                    End If
                                End If
                            End If      'This condition verifies that the limit for the combo item has reached the Maximum level
                        Next lngLoopA
                        ' The second scan runs only when the first found no open entry for the
                        ' parent id. Its vboolRestaurantToppingOption test is always true here,
                        ' because the whole block sits inside the topping-mode branch.
                        If blFoundFullComboRemains = True Then
                            If vboolRestaurantToppingOption = True Then
                                'Second Scan
                                'This is the part of the buged remained the MAXIMUM for No, Extra and Any options
                                For lngLoopA = 1 To lngModifiersMaximumCount
                                    If vlngModifiersMaximumItem(lngLoopA) > 0 Then
                                        intStep = 5
                                        'Populating maximums
                                        Try
                                            vlngModifiersItemIdMax = vlngModifiersRequiredItemIdMax(lngLoopA)
                                        Catch ex As Exception
                                            vlngModifiersItemIdMax = ""
                                        End Try
                                        Try
                                            vlngModifiersModNameMax = vlngModifiersRequiredModNameMax(lngLoopA)
                                        Catch ex As Exception
                                            vlngModifiersModNameMax = ""
                                        End Try
                                        'Populate Menu Name
                                        Try
                                            FindItemNameInfo(vlngModifiersItemIdMax)
                                        Catch ex As Exception
                                        End Try
                                        Try
                                            vboolModifierDeletedMax = vboolModifierRequiredDeletedMax(lngLoopA)
                                        Catch ex As Exception
                                            vboolModifierDeletedMax = False
                                        End Try
                                        Try
                                            vlngModifiersGroupIdMax = vlngModifiersRequiredGroupIdMax(lngLoopA)
                                        Catch ex As Exception
                                            vlngModifiersGroupIdMax = ""
                                        End Try
                                        Try
                                            vlngModifiersMaximumAdded = vlngModifiersMaximumItemAdded(lngLoopA)
                                        Catch ex As Exception
                                            vlngModifiersMaximumAdded = 0
                                        End Try
                                        Try
                                            vlngModifiersMaximumCompleted = vlngModifiersMaximumItemCompleted(lngLoopA)
                                        Catch ex As Exception
                                            vlngModifiersMaximumCompleted = False
                                        End Try

                                        Try
                                            vlngModifiersRowCountSelMax = vlngModifiersRowCountItemSelMax(lngLoopA)
                                        Catch ex As Exception
                                            vlngModifiersRowCountSelMax = 0
                                        End Try
                                        'Validating already selected Maximum Item
                                        Try
                                            vstrModifiersRndDocMax = vstrModifiersRequiredRndDocMax(lngLoopA)
                                        Catch ex As Exception
                                            vstrModifiersRndDocMax = ""
                                        End Try
                                        intStep = 6
                                        'Validating if the combo item selected is included on the "Maximum" option
                                        If vboolModifierDeletedMax = False Then
                                            If vlngModifiersMaximumItemCompleted(lngLoopA) = False Then
                                                ' For a parent type 1 row, the entry must match
                                                ' column 23 (strItemIdComboSelect), and a non-match
                                                ' moves on to the next entry. For any other parent
                                                ' type, the first open entry clears the flag through
                                                ' the assignment below, with no id comparison.
                                                If intItemParentType = 1 Then
                                                    If strItemIdComboSelect.Trim = vlngModifiersItemIdMax.Trim Then
                                                        blFoundFullComboRemains = False
                                                        Exit For
                                                    Else
                                                        Continue For
                                                    End If

                                                End If
                                                blFoundFullComboRemains = False 'If any other Option
                                            End If
                                        End If
                                    End If      'This condition verifies that the limit for the combo item has reached the Maximum level
                                Next lngLoopA
                            End If
                        End If
                        'To this step, I am sure that the combo item hasn't reached the limit
                        'If the combo reached the limit, flag in on false and skip to next paso
                    End If
                End If
                ' Both flags are reset before the minimum scans, which set
                ' blModifierAddedIChildren when they place the new code in a child slot. The
                ' auto-sell check further down requires both flags to be False.
                blModifierAddedIChildren = False
                blFound = False

                ' As with the maximum count, a failing UBound leaves the minimum count at 0. A
                ' count of 0 skips all the minimum passes, so an array whose only entry is at
                ' index 0 is skipped as well.
                Try
                    lngModifiersMinumumCount = UBound(vlngModifiersMinumumItem, 1)
                Catch ex As Exception
                    If Err.Number = 9 Then lngModifiersMinumumCount = 0
                End Try
                intStep = 7
                ' This block runs in both modes whenever the cart has rows, and it overwrites the
                ' values read above. Because And does not short-circuit, Value.ToString is
                ' evaluated even on row 0 and throws for an empty cell. Either way, row 0 yields
                ' an empty combo type and parent type 0.
                If grdShoppingCar.Rows.Count > 0 Then
                    Try
                        If String.IsNullOrEmpty(grdShoppingCar.Rows.Item(grdShoppingCar.CurrentRow.Index).Cells(16).Value.ToString()) = False And grdShoppingCar.CurrentRow.Index > 0 Then
                            strItemComboType = grdShoppingCar.Rows.Item(grdShoppingCar.CurrentRow.Index).Cells(16).Value
                        Else
                            strItemComboType = ""
                        End If
                    Catch ex As Exception
                        strItemComboType = ""
                    End Try
                    Try
                        If String.IsNullOrEmpty(grdShoppingCar.Rows.Item(grdShoppingCar.CurrentRow.Index).Cells(24).Value.ToString()) = False And grdShoppingCar.CurrentRow.Index > 0 Then
                            intItemParentType = grdShoppingCar.Rows.Item(grdShoppingCar.CurrentRow.Index).Cells(24).Value
                        Else
                            intItemParentType = 0
                        End If
                    Catch ex As Exception
                        intItemParentType = 0
                    End Try
                    ' Added 2/6/2018  This will rescue the ID of the combo item.
                    Try
                        If String.IsNullOrEmpty(grdShoppingCar.Rows.Item(grdShoppingCar.CurrentRow.Index).Cells(25).Value.ToString()) = False And grdShoppingCar.CurrentRow.Index > 0 Then
                            strComboItemCodeID = grdShoppingCar.Rows.Item(grdShoppingCar.CurrentRow.Index).Cells(25).Value
                        End If
                    Catch ex As Exception
                    End Try
                End If

                ' The parent id is resolved by row type. Combo type "2" on a row whose parent type
                ' is not 1 uses column 6; a parent type 1 row uses column 23; any other row uses
                ' column 6. For example, a combo type "2" row with parent type 0 gives its column
                ' 6 value. With an empty cart no branch runs and strItemParentId stays empty.
                If strItemComboType.Trim = "2" And intItemParentType <> 1 Then
                    If grdShoppingCar.Rows.Count > 0 Then
                        Try
                            If String.IsNullOrEmpty(grdShoppingCar.Rows.Item(grdShoppingCar.CurrentRow.Index).Cells(6).Value.ToString()) = False And grdShoppingCar.CurrentRow.Index > 0 Then
                                strItemParentId = grdShoppingCar.Rows.Item(grdShoppingCar.CurrentRow.Index).Cells(6).Value
                            Else
                                strItemParentId = ""
                            End If
                        Catch ex As Exception
                            strItemParentId = ""
                        End Try
                    End If
                ElseIf grdShoppingCar.Rows.Count > 0 Then
                    If intItemParentType = 1 Then
                        Try
                            If String.IsNullOrEmpty(grdShoppingCar.Rows.Item(grdShoppingCar.CurrentRow.Index).Cells(23).Value.ToString()) = False And grdShoppingCar.CurrentRow.Index > 0 Then
                                strItemParentId = grdShoppingCar.Rows.Item(grdShoppingCar.CurrentRow.Index).Cells(23).Value
                            Else
                                strItemParentId = ""
                            End If
                        Catch ex As Exception
                            strItemParentId = ""
                        End Try
                        ' The jump skips the column 6 read that follows, which would otherwise
                        ' replace the column 23 id.
                        GoTo exitTopMayor
                    End If
                    Try
                        If String.IsNullOrEmpty(grdShoppingCar.Rows.Item(grdShoppingCar.CurrentRow.Index).Cells(6).Value.ToString()) = False And grdShoppingCar.CurrentRow.Index > 0 Then
                            strItemParentId = grdShoppingCar.Rows.Item(grdShoppingCar.CurrentRow.Index).Cells(6).Value
                        Else
                            strItemParentId = ""
                        End If
                    Catch ex As Exception
                        strItemParentId = ""
                    End Try
                End If
exitTopMayor:

                intStep = 8
                ' This is the first of three minimum passes. Each looks for the first entry that
                ' has a positive minimum, is not deleted, has a completed count still below its
                ' minimum, and whose group accepts the new code according to
                ' ValidateItemModRequirement. This pass also requires the entry's item id to equal
                ' the parent id resolved above, so the new code counts first against its own
                ' parent's requirement.
                If lngModifiersMinumumCount > 0 Then
                    For lngLoopA As Integer = 0 To lngModifiersMinumumCount
                        If vlngModifiersMinumumItem(lngLoopA) > 0 Then
                            intStep = 22
                            'Populating minimums

                            Try
                                strModifierProdId = vlngModifiersRequiredItemIdMin(lngLoopA)
                            Catch ex As Exception
                                strModifierProdId = ""
                            End Try

                            Try
                                strModifierNameMin = vlngModifiersRequiredModNameMin(lngLoopA)
                            Catch ex As Exception
                            End Try
                            Try
                                vboolModifierAddedMin = vboolModifierRequiredAddedMin(lngLoopA)
                            Catch ex As Exception
                                vboolModifierAddedMin = False
                            End Try
                            Try
                                vlngModifierCompletedMin = vlngModifierRequiredCompletedMin(lngLoopA)
                            Catch ex As Exception
                                vlngModifierCompletedMin = 0
                            End Try
                            Try
                                vboolModifierDisplayedMin = vboolModifierRequiredDisplayedMin(lngLoopA)
                            Catch ex As Exception
                                vboolModifierDisplayedMin = False
                            End Try
                            Try
                                vboolModifierDeletedMin = vboolModifierRequiredDeletedMin(lngLoopA)
                            Catch ex As Exception
                                vboolModifierDeletedMin = False
                            End Try
                            Try
                                vlngModifiersGroupIdMin = vlngModifiersRequiredGroupIdMin(lngLoopA)
                            Catch ex As Exception
                                vlngModifiersGroupIdMin = ""
                            End Try
                            Try
                                vstrModifiersRndDocMin = vstrModifiersRequiredRndDocMin(lngLoopA)
                            Catch ex As Exception
                                vstrModifiersRndDocMin = ""
                            End Try
                            intStep = 23
                            'Validating if the combo item selected is included on the "minimum" option
                            If vboolModifierDeletedMin = False Then
                                Try
                                    ' Example: an entry with minimum 2 and completed 1 is still
                                    ' open; after this match completed becomes 2, and later calls
                                    ' skip it. The Try around each entry swallows exceptions, so a
                                    ' bad entry is passed over and the loop continues.
                                    If vlngModifierCompletedMin < vlngModifiersMinumumItem(lngLoopA) Then
                                        If strItemParentId.Trim = strModifierProdId.Trim Then
                                            If ValidateItemModRequirement(vlngModifiersGroupIdMin.Trim, strItemIdOrder.Trim) = True Then
                                                blItemRequired = True
                                                ' The match is recorded in the shared arrays rather
                                                ' than the copied variables, so scans in later calls
                                                ' see it. The copies taken above reflect the state
                                                ' before this increment.
                                                vboolModifierRequiredAddedMin(lngLoopA) = True
                                                vlngModifierRequiredCompletedMin(lngLoopA) = vlngModifierRequiredCompletedMin(lngLoopA) + 1
                                                If vboolRestaurantToppingOption Then
                                                    blFound = False
                                                    Try
                                                        ' The group-code arrays are two-dimensional:
                                                        ' dimension 1 indexes the maximum groups and
                                                        ' dimension 2 the slots within each group. A failing
                                                        ' UBound leaves the counts at their previous values,
                                                        ' which are 0 unless an earlier block in this call
                                                        ' set them.
                                                        lngCountGroupCodeIdParentArray = UBound(vstrGroupCodeIdParentArray, 1)
                                                        lngCountGroupCodeIdChaildArray = UBound(vstrGroupCodeIdParentArray, 2)
                                                        If Err.Number = 9 Then
                                                            lngCountGroupCodeIdParentArray = 0
                                                            lngCountGroupCodeIdChaildArray = 0
                                                        End If
                                                    Catch ex As Exception
                                                    End Try
                                                    ' Both upper bounds must be above 0, so arrays
                                                    ' dimensioned with an upper bound of 0 in either
                                                    ' dimension are not searched.
                                                    If lngCountGroupCodeIdParentArray > 0 And lngCountGroupCodeIdChaildArray > 0 Then
                                                        blFoundChildrenGrpCode = False
                                                        ' The search runs row by row for the first slot
                                                        ' whose parent id equals the entry's item id and
                                                        ' that has not yet been consumed (found flag False).
                                                        ' The new code is written into that slot's child,
                                                        ' where the topping branch below later finds it. The
                                                        ' inner Exit For only leaves the slot loop, so the
                                                        ' flag is checked and reset to leave the group loop
                                                        ' as well.
                                                        For lngLoopB As Integer = 0 To lngCountGroupCodeIdParentArray
                                                            For lngLoopC As Integer = 0 To lngCountGroupCodeIdChaildArray
                                                                If strModifierProdId.Trim = vstrGroupCodeIdParentArray(lngLoopB, lngLoopC).Trim Then
                                                                    If vboolGroupCodeIdFoundArray(lngLoopB, lngLoopC) = False Then
                                                                        'Found it. Replacing new item to add
                                                                        vstrGroupCodeIdChaildArray(lngLoopB, lngLoopC) = strItemIdOrder.Trim
                                                                        blModifierAddedIChildren = True
                                                                        blFoundChildrenGrpCode = True
                                                                        Exit For
                                                                    End If
                                                                End If
                                                            Next
                                                            If blFoundChildrenGrpCode Then
                                                                blFoundChildrenGrpCode = False
                                                                Exit For
                                                            End If
                                                        Next
                                                    End If
                                                End If
                                                ' Only one requirement is counted per added item:
                                                ' the pass ends at the first accepted entry.
                                                Exit For
                                            End If
                                        End If
                                    End If
                                Catch ex As Exception
                                End Try

                            End If
                        End If
                    Next lngLoopA
                    ' The second pass runs only if the first counted nothing. It applies the same
                    ' tests without the parent-id match, so the code can fill any open requirement
                    ' whose group accepts it.
                    If blItemRequired = False Then
                        Try
                            For lngLoopA = 0 To lngModifiersMinumumCount
                                If vlngModifiersMinumumItem(lngLoopA) > 0 Then
                                    intStep = 28
                                    'Populating mimimums

                                    Try
                                        strModifierProdId = vlngModifiersRequiredItemIdMin(lngLoopA)
                                    Catch ex As Exception
                                        strModifierProdId = ""
                                    End Try

                                    Try
                                        strModifierNameMin = vlngModifiersRequiredModNameMin(lngLoopA)
                                    Catch ex As Exception
                                    End Try
                                    Try
                                        vboolModifierAddedMin = vboolModifierRequiredAddedMin(lngLoopA)
                                    Catch ex As Exception
                                        vboolModifierAddedMin = False
                                    End Try
                                    Try
                                        vlngModifierCompletedMin = vlngModifierRequiredCompletedMin(lngLoopA)
                                    Catch ex As Exception
                                        vlngModifierCompletedMin = 0
                                    End Try
                                    Try
                                        vboolModifierDisplayedMin = vboolModifierRequiredDisplayedMin(lngLoopA)
                                    Catch ex As Exception
                                        vboolModifierDisplayedMin = False
                                    End Try
                                    Try
                                        vboolModifierDeletedMin = vboolModifierRequiredDeletedMin(lngLoopA)
                                    Catch ex As Exception
                                        vboolModifierDeletedMin = False
                                    End Try
                                    Try
                                        vlngModifiersGroupIdMin = vlngModifiersRequiredGroupIdMin(lngLoopA)
                                    Catch ex As Exception
                                        vlngModifiersGroupIdMin = ""
                                    End Try
                                    Try
                                        vstrModifiersRndDocMin = vstrModifiersRequiredRndDocMin(lngLoopA)
                                    Catch ex As Exception
                                        vstrModifiersRndDocMin = ""
                                    End Try

                                    intStep = 29
                                    'Validating if the combo item selected is included on the "minimum" option
                                    If vboolModifierDeletedMin = False Then
                                        If vlngModifierCompletedMin < vlngModifiersMinumumItem(lngLoopA) Then
                                            If ValidateItemModRequirement(vlngModifiersGroupIdMin.Trim, strItemIdOrder.Trim) = True Then
                                                blItemRequired = True
                                                vboolModifierRequiredAddedMin(lngLoopA) = True
                                                vlngModifierRequiredCompletedMin(lngLoopA) = vlngModifierRequiredCompletedMin(lngLoopA) + 1
                                                If vboolRestaurantToppingOption = True Then
                                                    blFound = False
                                                    ' If the group-code arrays are not dimensioned,
                                                    ' UBound throws here and the Catch after the loop
                                                    ' ends the pass. The requirement counted just above
                                                    ' stays counted.
                                                    lngCountGroupCodeIdParentArray = UBound(vstrGroupCodeIdParentArray, 1)
                                                    lngCountGroupCodeIdChaildArray = UBound(vstrGroupCodeIdParentArray, 2)
                                                    If Err.Number = 9 Then
                                                        lngCountGroupCodeIdParentArray = 0
                                                        lngCountGroupCodeIdChaildArray = 0
                                                    End If
                                                    If lngCountGroupCodeIdParentArray > 0 And lngCountGroupCodeIdChaildArray > 0 Then
                                                        blFoundChildrenGrpCode = False
                                                        For lngLoopB As Integer = 0 To lngCountGroupCodeIdParentArray
                                                            For lngLoopC As Integer = 0 To lngCountGroupCodeIdChaildArray
                                                                If strModifierProdId.Trim = vstrGroupCodeIdParentArray(lngLoopB, lngLoopC).Trim Then
                                                                    If vboolGroupCodeIdFoundArray(lngLoopB, lngLoopC) = False Then
                                                                        'Found it. Replacing new item to add
                                                                        vstrGroupCodeIdChaildArray(lngLoopB, lngLoopC) = strItemIdOrder.Trim
                                                                        blModifierAddedIChildren = True
                                                                        blFoundChildrenGrpCode = True
                                                                        Exit For
                                                                    End If
                                                                End If
                                                            Next
                                                            If blFoundChildrenGrpCode Then
                                                                blFoundChildrenGrpCode = False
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
                            Next lngLoopA
                        Catch ex As Exception
                        End Try

                        ' The third pass runs only if neither earlier pass matched. It applies the
                        ' same tests, but first calls FindItemNameInfo for each open entry's item
                        ' and for the new code, and a match here does not set blItemRequired. As
                        ' before, only the first accepted entry is counted.
                        If blItemRequired = False Then
                            Try
                                For lngLoopA = 0 To lngModifiersMinumumCount

                                    If vlngModifiersMinumumItem(lngLoopA) > 0 Then
                                        intStep = 30
                                        'Populating mimimums

                                        Try
                                            strModifierProdId = vlngModifiersRequiredItemIdMin(lngLoopA)
                                        Catch ex As Exception
                                            strModifierProdId = ""
                                        End Try

                                        Try
                                            strModifierNameMin = vlngModifiersRequiredModNameMin(lngLoopA)
                                        Catch ex As Exception
                                        End Try
                                        Try
                                            vboolModifierAddedMin = vboolModifierRequiredAddedMin(lngLoopA)
                                        Catch ex As Exception
                                            vboolModifierAddedMin = False
                                        End Try
                                        Try
                                            vlngModifierCompletedMin = vlngModifierRequiredCompletedMin(lngLoopA)
                                        Catch ex As Exception
                                            vlngModifierCompletedMin = 0
                                        End Try
                                        Try
                                            vboolModifierDisplayedMin = vboolModifierRequiredDisplayedMin(lngLoopA)
                                        Catch ex As Exception
                                            vboolModifierDisplayedMin = False
                                        End Try
                                        Try
                                            vboolModifierDeletedMin = vboolModifierRequiredDeletedMin(lngLoopA)
                                        Catch ex As Exception
                                            vboolModifierDeletedMin = False
                                        End Try
                                        Try
                                            vlngModifiersGroupIdMin = vlngModifiersRequiredGroupIdMin(lngLoopA)
                                        Catch ex As Exception
                                            vlngModifiersGroupIdMin = ""
                                        End Try
                                        Try
                                            vstrModifiersRndDocMin = vstrModifiersRequiredRndDocMin(lngLoopA)
                                        Catch ex As Exception
                                            vstrModifiersRndDocMin = ""
                                        End Try
                                        intStep = 31
                                        'Validating if the combo item selected is included on the "minimum" option
                                        If vboolModifierDeletedMin = False Then
                                            If vlngModifierCompletedMin < vlngModifiersMinumumItem(lngLoopA) Then
                                                FindItemNameInfo(strModifierProdId)
                                                FindItemNameInfo(strItemIdOrder.Trim)
                                                If ValidateItemModRequirement(vlngModifiersGroupIdMin.Trim, strItemIdOrder.Trim) = True Then
                                                    vboolModifierRequiredAddedMin(lngLoopA) = True
                                                    vlngModifierRequiredCompletedMin(lngLoopA) = vlngModifierRequiredCompletedMin(lngLoopA) + 1
                                                    If vboolRestaurantToppingOption = True Then
                                                        blFound = False
                                                        Try
                                                            lngCountGroupCodeIdParentArray = UBound(vstrGroupCodeIdParentArray, 1)
                                                            lngCountGroupCodeIdChaildArray = UBound(vstrGroupCodeIdParentArray, 2)
                                                        Catch ex As Exception
                                                            If Err.Number = 9 Then
                                                                lngCountGroupCodeIdParentArray = 0
                                                                lngCountGroupCodeIdChaildArray = 0
                                                            End If
                                                        End Try
                                                        If lngCountGroupCodeIdParentArray > 0 And lngCountGroupCodeIdChaildArray > 0 Then
                                                            blFoundChildrenGrpCode = False
                                                            For lngLoopB As Integer = 0 To lngCountGroupCodeIdParentArray
                                                                For lngLoopC As Integer = 0 To lngCountGroupCodeIdChaildArray
                                                                    If strModifierProdId.Trim = vstrGroupCodeIdParentArray(lngLoopB, lngLoopC).Trim Then
                                                                        If vboolGroupCodeIdFoundArray(lngLoopB, lngLoopC) = False Then
                                                                            'Found it. Replacing new item to add
                                                                            vstrGroupCodeIdChaildArray(lngLoopB, lngLoopC) = strItemIdOrder.Trim
                                                                            blModifierAddedIChildren = True
                                                                            blFoundChildrenGrpCode = True
                                                                            Exit For
                                                                        End If
                                                                    End If
                                                                Next
                                                                If blFoundChildrenGrpCode Then
                                                                    blFoundChildrenGrpCode = False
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
                                Next lngLoopA
                            Catch ex As Exception
                            End Try
                            If blFound Then
                                Exit Try
                            End If
                        End If
                    End If
                End If

                'Second Validation
                blFoundAutoSells = False
                ' The conditions are evaluated left to right. And evaluates all of the first five,
                ' and only when they are all true does AndAlso call fFindModifierGroupCodeID,
                ' whose result must equal the row's column 19 value. The check needs topping mode,
                ' no child placement by the minimum passes in this call, parent type 0 and a
                ' column 26 value of 1. intFullComboRemains stays 0 unless the selected row is
                ' past row 0.
                If blFound = False And blModifierAddedIChildren = False And vboolRestaurantToppingOption = True And intItemParentType = 0 And intFullComboRemains = 1 AndAlso fFindModifierGroupCodeID(strItemIdOrder.Trim, vstrActiveModifierOpt.Trim).Trim = strItemSelectedForChoice.Trim Then
                    Try
                        If String.IsNullOrEmpty(grdShoppingCar.Rows.Item(grdShoppingCar.CurrentRow.Index).Cells(23).Value.ToString()) = False Then
                            strItemIdAutoSells = grdShoppingCar.Rows.Item(grdShoppingCar.CurrentRow.Index).Cells(23).Value
                        Else
                            strItemIdAutoSells = ""
                        End If
                    Catch ex As Exception
                        strItemIdAutoSells = ""
                    End Try
                    ' blFoundAutoSells stays True after this block. It makes the topping branch
                    ' below take the document id from column 28, unless that branch first finds
                    ' the new code in a child slot.
                    blFoundAutoSells = True
                    Try
                        lngModifiersMaximumCount = UBound(vlngModifiersMaximumItem, 1)
                    Catch ex As Exception
                        If Err.Number = 9 Then lngModifiersMaximumCount = 0
                    End Try
                    ' This walks the maximum entries as above (from index 1, positive maximums
                    ' only), but each entry must match column 23 of the selected row. The first
                    ' open match then claims a free slot under that id in the group-code arrays
                    ' for the new code. The Catch at the end swallows any exception in the walk.
                    If lngModifiersMaximumCount > 0 Then
                        Try
                            For lngLoopA = 1 To lngModifiersMaximumCount
                                If vlngModifiersMaximumItem(lngLoopA) > 0 Then
                                    'By default the combo is checking with a value with 0 which will jump next to the validation for Minimum
                                    'Now, checking the maximum, all those combos with Maximum zero will not be included on this validation
                                    'Populating maximums
                                    Try
                                        vlngModifiersItemIdMax = vlngModifiersRequiredItemIdMax(lngLoopA)
                                    Catch ex As Exception
                                        vlngModifiersItemIdMax = ""
                                    End Try
                                    Try
                                        vlngModifiersModNameMax = vlngModifiersRequiredModNameMax(lngLoopA)
                                    Catch ex As Exception
                                        vlngModifiersModNameMax = ""
                                    End Try
                                    'Populate Menu Name
                                    FindItemNameInfo(vlngModifiersItemIdMax)
                                    Try
                                        vboolModifierDeletedMax = vboolModifierRequiredDeletedMax(lngLoopA)
                                    Catch ex As Exception
                                        vboolModifierDeletedMax = False
                                    End Try
                                    Try
                                        vlngModifiersGroupIdMax = vlngModifiersRequiredGroupIdMax(lngLoopA)
                                    Catch ex As Exception
                                        vlngModifiersGroupIdMax = ""
                                    End Try
                                    Try
                                        vlngModifiersMaximumAdded = vlngModifiersMaximumItemAdded(lngLoopA)
                                    Catch ex As Exception
                                        vlngModifiersMaximumAdded = 0
                                    End Try
                                    Try
                                        vstrModifiersRndDocMax = vstrModifiersRequiredRndDocMax(lngLoopA)
                                    Catch ex As Exception
                                        vstrModifiersRndDocMax = ""
                                    End Try
                                    Try
                                        vlngModifiersMaximumCompleted = vlngModifiersMaximumItemCompleted(lngLoopA)
                                    Catch ex As Exception
                                        vlngModifiersMaximumCompleted = False
                                    End Try
                                    Try
                                        vlngModifiersRowCountSelMax = vlngModifiersRowCountItemSelMax(lngLoopA)
                                    Catch ex As Exception
                                        vlngModifiersRowCountSelMax = 0
                                    End Try
                                    'Validating if the combo item selected is included on the "Maximum" option
                                    If vboolModifierDeletedMax = False Then
                                        If vlngModifiersMaximumItemCompleted(lngLoopA) = False Then
                                            If strItemIdAutoSells.Trim = vlngModifiersItemIdMax.Trim Then
                                                Try
                                                    lngCountGroupCodeIdParentArray = UBound(vstrGroupCodeIdParentArray, 1)
                                                    lngCountGroupCodeIdChaildArray = UBound(vstrGroupCodeIdParentArray, 2)
                                                Catch ex As Exception
                                                    If Err.Number = 9 Then
                                                        lngCountGroupCodeIdParentArray = 0
                                                        lngCountGroupCodeIdChaildArray = 0
                                                    End If
                                                End Try
                                                If lngCountGroupCodeIdParentArray > 0 And lngCountGroupCodeIdChaildArray > 0 Then
                                                    blFoundChildrenGrpCode = False
                                                    For lngLoopB As Integer = 0 To lngCountGroupCodeIdParentArray
                                                        For lngLoopC As Integer = 0 To lngCountGroupCodeIdChaildArray
                                                            ' Slots here are matched against the auto-sell id,
                                                            ' and the first free one receives the new code. As
                                                            ' in the minimum passes, the found flag is not set
                                                            ' here; it is set only when the topping branch
                                                            ' consumes the slot.
                                                            If Trim(strItemIdAutoSells) = vstrGroupCodeIdParentArray(lngLoopB, lngLoopC).Trim Then
                                                                If vboolGroupCodeIdFoundArray(lngLoopB, lngLoopC) = False Then
                                                                    'Found it. Replacing new item to add
                                                                    vstrGroupCodeIdChaildArray(lngLoopB, lngLoopC) = strItemIdOrder.Trim
                                                                    blFoundChildrenGrpCode = True
                                                                    Exit For
                                                                End If
                                                            End If
                                                        Next
                                                        If blFoundChildrenGrpCode Then
                                                            blFoundChildrenGrpCode = False
                                                            Exit For
                                                        End If

                                                    Next
                                                End If
                                                ' The maximum walk ends after the first matched
                                                ' entry, whether or not a free slot was found.
                                                Exit For
                                            End If
                                        End If
                                    End If
                                End If
                            Next lngLoopA
                        Catch ex As Exception
                        End Try
                    End If
                End If

                ' Text that does not parse as a number falls back to Val, as the quantity reads
                ' above do.
                If Not Double.TryParse(txtQtyPizza.Text, dblQtyPrdOrder) Then
                    dblQtyPrdOrder = Val(txtQtyPizza.Text)
                End If
                ' The active modifier option name drives the classification below and is passed to
                ' the add calls as the group code. Outside topping mode vintValueItemModifier is
                ' not set here, so it keeps whatever value an earlier call left.
                strModifierGroupCodeSelected = vstrActiveModifierOpt
                intStep = 32
                ' The modifier value is chosen by substring tests on the active option name ("no"
                ' only as a whole word), and the first matching test wins. A name holding both "no"
                ' and "extra" maps to 2. In topping mode one branch always applies.
                If vboolRestaurantToppingOption Then
                    ' Examples: "No Onions" gives 2 and "Extra Cheese" gives 3. "Nothing" does not
                    ' give 2, because \b needs a word boundary after "no"; it falls through to the
                    ' last branch and gives 1.
                    If System.Text.RegularExpressions.Regex.IsMatch(strModifierGroupCodeSelected.Trim.ToLower, "\bno\b") Then
                        vintValueItemModifier = 2
                    ElseIf InStr(1, strModifierGroupCodeSelected.Trim.ToLower, "extra") > 0 Then
                        vintValueItemModifier = 3
                    ElseIf (InStr(1, strModifierGroupCodeSelected.Trim.ToLower, "side") > 0) Or (InStr(1, strModifierGroupCodeSelected.Trim.ToLower, "mitad") > 0) Or (InStr(1, strModifierGroupCodeSelected.Trim.ToLower, "mtd") > 0) Then
                        vintValueItemModifier = 4
                    ElseIf ((InStr(1, strModifierGroupCodeSelected.Trim.ToLower, "extra") < 1) And (InStr(1, strModifierGroupCodeSelected.Trim.ToLower, "top") > 0)) Then
                        vintValueItemModifier = 1
                    ElseIf (InStr(1, strModifierGroupCodeSelected.Trim.ToLower, "extra") < 1 And InStr(1, strModifierGroupCodeSelected.Trim.ToLower, "top") < 1 And Not System.Text.RegularExpressions.Regex.IsMatch(strModifierGroupCodeSelected.Trim.ToLower, "\bno\b") And InStr(1, strModifierGroupCodeSelected.Trim.ToLower, "side") < 1) Then   'These are for new cases
                        vintValueItemModifier = 1
                    End If
                End If
                ' The pixel counter advances once for every added item, and the topping branch
                ' advances it once more, so a modifier uses two values. Example: a counter of 10
                ' becomes 11 here, and in topping mode it becomes 12 in the branch below, which
                ' also stores 12 as m_vlngItemParentIdSelectedModifierPixel.
                m_vlngItemIdCounterPixel += 1
                ' An item with a forced question gets the category name "F" plus its code (item
                ' 123 gives "F123") and becomes the forced-choice parent. Any other item clears
                ' both, so the toolbar category name read earlier is never passed on.
                If CheckIfItemHasForceQuestion(strItemIdOrder.Trim) = True Then
                    strCatNameOrder = "F" & strItemIdOrder.Trim
                    mvstrForcedChoiceParentItemSelectedFirst = strItemIdOrder.Trim
                Else
                    mvstrForcedChoiceParentItemSelectedFirst = ""
                    strCatNameOrder = ""
                End If
                ' This is reset on every add; only the topping branch sets it again, to the
                ' current parent pixel id.
                m_vlngComboItemIdSelectedPixel = 0

                ' A standalone item's pixel id becomes the last item, the parent for modifiers and
                ' the forced-choice parent. The topping branch of a later call uses the last-item
                ' id as its fallback parent.
                If vboolRestaurantToppingOption = False Then
                    m_vlngLastItemIdSelectedPixel = m_vlngItemIdCounterPixel
                    m_vlngItemParentIdSelectedPixel = m_vlngItemIdCounterPixel
                    m_vlngLastItemIdSelectedPixelForcedChoice = m_vlngItemIdCounterPixel
                    '20171007: search a group of random numbers for Menu Items and Modifiers 
                    strRndDocIdItem = fSearchRandom(6)
                    strRandomDocIDComboExtra = strRndDocIdItem
                    mvstrLastRandomItemModDocID = strRndDocIdItem

                    blQtyModifierAdded = False
                    ' Clearing the modifiers toolbar and the forced-answer price starts the new
                    ' item with no pending modifier choices. The quantity is recorded in
                    ' vdbolQtyLastSelectedSelected, which the topping branch of later calls passes
                    ' as the modifier quantity instead of the current box value.
                    ctToolBarModifiers.Items.Clear()
                    vintItemIdSelectedForceAnswerPrice = 0
                    vdbolQtyLastSelectedSelected = Val(txtQtyPizza.Text)
                    ' The id returned here is passed to DisplayMenuModifiersItemsPixel below.
                    lngItemIdLastAdded = AddPizzaItemsNewPOS(strItemIdOrder.Trim, dblQtyPrdOrder, strCatIdOrder, strCatNameOrder, vstrActiveMenuOpt, strModifierGroupCodeSelected, strRndDocIdItem)

                    ' blModifierAddedIChildren is reused here as the internet flag for the
                    ' auto-sale calls; it is True exactly when company IDs are enabled.
                    If intInternet = 1 Then
                        blModifierAddedIChildren = True
                    Else
                        blModifierAddedIChildren = False
                    End If

                    ' Related auto-sale items get their own random document id, separate from the
                    ' item's. They are added with the item's code as their parent and with the
                    ' current vintValueItemModifier.
                    If fnValidateIfExistItemsRelatedAutoSales(strItemIdOrder.Trim, blModifierAddedIChildren, lngItemCompanyId) Then
                        strRandomDocIDComboExtra = fSearchRandom(6)
                        Dim strModfcationItemCode As String = fFindModifierGroupCodeID(strItemIdOrder.Trim, strModifierGroupCodeSelected.Trim)
                        Call fnAddItemsRelatedAutoSales(strItemIdOrder.Trim, vstrActiveMenuOpt, strModfcationItemCode.Trim, vintValueItemModifier, strItemIdOrder.Trim, 0, strModifierGroupCodeSelected, 0, strRandomDocIDComboExtra, 1, blModifierAddedIChildren, lngItemCompanyId)
                    End If
                Else

                    m_vlngItemParentIdSelectedModifierPixel = m_vlngItemIdCounterPixel + 1

                    m_vlngItemIdCounterPixel = m_vlngItemParentIdSelectedModifierPixel
                    Try
                        ' To pick the modifier's parent: when columns 29 and 30 of the selected
                        ' row differ, column 30 converted with Val is used, falling back to the
                        ' last standalone item's pixel id if that gives 0 or less. When the
                        ' columns match, the last standalone item is used. Example: "7" and ""
                        ' give Val("") = 0, so the last item is used. A failing read leaves the
                        ' previous parent id.
                        If grdShoppingCar.Rows.Item(grdShoppingCar.CurrentRow.Index).Cells(29).Value.ToString.Trim <> grdShoppingCar.Rows.Item(grdShoppingCar.CurrentRow.Index).Cells(30).Value.ToString.Trim Then
                            m_vlngParentIdSelectedModifierPixel = Val(grdShoppingCar.Rows.Item(grdShoppingCar.CurrentRow.Index).Cells(30).Value)
                            If m_vlngParentIdSelectedModifierPixel <= 0 Then
                                m_vlngParentIdSelectedModifierPixel = m_vlngLastItemIdSelectedPixel
                            End If
                        Else
                            m_vlngParentIdSelectedModifierPixel = m_vlngLastItemIdSelectedPixel
                        End If
                    Catch ex As Exception
                    End Try
                    ' m_vlngItemParentIdSelectedPixel was set by the last standalone add, so the
                    ' combo id points at that item. The local parent values read earlier are reset
                    ' here and rebuilt below.
                    m_vlngComboItemIdSelectedPixel = m_vlngItemParentIdSelectedPixel
                    intModifierValidatorPrice = 0
                    blPickedItemisPartofComboFL = False
                    intItemParentType = 0
                    intItemComboType = 0
                    strItemParentId = ""
                    ' The modifier code for this item under the active option is looked up once
                    ' here and passed to AddPizzaItemsModifierOrderNewPOS.
                    vstrSelModifierCodeID = fFindModifierGroupCodeID(strItemIdOrder.Trim, strModifierGroupCodeSelected.Trim)
                    strRndDocIdItem = ""
                    intStep = 36
                    ' vlngFindItemMaximumCount is read right after this call. A positive value
                    ' sends the new code down the combo-parent path; otherwise the code is treated
                    ' as a child.
                    ValidateItemModifierHasRequirement(strItemIdOrder.Trim)
                    If vlngFindItemMaximumCount > 0 Then
                        ' ReDim without Preserve discards the previous group-code arrays, so slots
                        ' reserved by an earlier combo item are dropped. The second bound comes
                        ' from vlngFindItemTotalMaximumCount at the last group index, so every
                        ' group gets the same number of slots. For example, counts of 2 and 3 give
                        ' 3 by 4, which is 12 slots.
                        ReDim vstrGroupCodeIdParentArray(vlngFindItemMaximumCount, vlngFindItemTotalMaximumCount(vlngFindItemMaximumCount))
                        ReDim vstrGroupCodeIdChaildArray(vlngFindItemMaximumCount, vlngFindItemTotalMaximumCount(vlngFindItemMaximumCount))
                        ReDim vboolGroupCodeIdFoundArray(vlngFindItemMaximumCount, vlngFindItemTotalMaximumCount(vlngFindItemMaximumCount))
                        ReDim vstrGroupRndDOCIDParentArray(vlngFindItemMaximumCount, vlngFindItemTotalMaximumCount(vlngFindItemMaximumCount))
                        strRandomDocIDComboExtra = fSearchRandom(6)
                        Try
                            ' Every slot starts with this item as parent, an empty child, found
                            ' set to False and the same new document id. Any child later placed in
                            ' a slot therefore inherits this item's id and document id.
                            For lngLoopB As Integer = 0 To vlngFindItemMaximumCount
                                For lngLoopC As Integer = 0 To vlngFindItemTotalMaximumCount(vlngFindItemMaximumCount)
                                    vstrGroupCodeIdParentArray(lngLoopB, lngLoopC) = strItemIdOrder.Trim
                                    vstrGroupCodeIdChaildArray(lngLoopB, lngLoopC) = ""
                                    vboolGroupCodeIdFoundArray(lngLoopB, lngLoopC) = False
                                    vstrGroupRndDOCIDParentArray(lngLoopB, lngLoopC) = strRandomDocIDComboExtra
                                Next lngLoopC
                            Next lngLoopB
                        Catch ex As Exception
                        End Try
                        ' The combo item is stored as its own parent, with parent type 1 and combo
                        ' type 0, under the new shared document id.
                        strItemParentId = strItemIdOrder.Trim
                        intItemParentType = 1
                        intItemComboType = 0
                        strRndDocIdItem = strRandomDocIDComboExtra
                        strItemComboID = strRndDocIdItem
                    Else
                        ' On the child path, the code finds the first unused slot whose child
                        ' equals the new code, takes the parent id and document id from it, and
                        ' marks it used so the slot is not consumed twice. A slot holds the code
                        ' only if a minimum pass or an auto-sell check, in this call or an earlier
                        ' one, wrote it there.
                        blFound = False
                        Try
                            lngCountGroupCodeIdParentArray = UBound(vstrGroupCodeIdParentArray, 1)
                            lngCountGroupCodeIdChaildArray = UBound(vstrGroupCodeIdParentArray, 2)

                        Catch ex As Exception
                            If Err.Number = 9 Then
                                lngCountGroupCodeIdParentArray = 0
                                lngCountGroupCodeIdChaildArray = 0

                            End If
                        End Try
                        ' Both bounds must be above 0, as in the minimum passes; AndAlso stops the
                        ' second test when the first fails.
                        If lngCountGroupCodeIdParentArray > 0 AndAlso lngCountGroupCodeIdChaildArray > 0 Then
                            blFoundChildrenGrpCode = False
                            Try
                                For lngLoopB As Integer = 0 To lngCountGroupCodeIdParentArray
                                    For lngLoopC As Integer = 0 To lngCountGroupCodeIdChaildArray
                                        If vstrGroupCodeIdChaildArray(lngLoopB, lngLoopC) = strItemIdOrder.Trim Then
                                            If vboolGroupCodeIdFoundArray(lngLoopB, lngLoopC) = False Then
                                                blFoundAutoSells = False
                                                'Found it. Replacing new item to add
                                                strItemParentId = vstrGroupCodeIdParentArray(lngLoopB, lngLoopC)
                                                strRndDocIdItem = vstrGroupRndDOCIDParentArray(lngLoopB, lngLoopC)

                                                vboolGroupCodeIdFoundArray(lngLoopB, lngLoopC) = True
                                                intItemComboType = 1
                                                blFoundChildrenGrpCode = True
                                                Exit For
                                            End If
                                        End If
                                    Next
                                    If blFoundChildrenGrpCode Then
                                        blFoundChildrenGrpCode = False
                                        Exit For
                                    End If

                                Next
                            Catch ex As Exception
                            End Try
                        End If
                        ' If no slot matched and the auto-sell check succeeded, the row's column
                        ' 28 value becomes the document id and the item is marked as a combo child
                        ' (type 1).
                        If blFoundAutoSells Then
                            Try
                                strRndDocIdItem = grdShoppingCar.Rows.Item(grdShoppingCar.CurrentRow.Index).Cells(28).Value.ToString.Trim
                            Catch ex As Exception
                                strRndDocIdItem = ""
                            End Try

                            intItemComboType = 1
                        End If


                        ' Whichever path ran, an empty document id is replaced by a new random
                        ' one, and an empty parent falls back to the item's own code.
                        If strRndDocIdItem.Trim = "" Then
                            strRndDocIdItem = fSearchRandom(6)
                        End If
                        strRandomDocIDComboExtra = strRndDocIdItem
                        If strItemParentId.Trim = "" Then strItemParentId = strItemIdOrder.Trim
                    End If


                    ' blQtyModifierAdded marks the topping path, and it is what suppresses
                    ' DisplayMenuModifiersItemsPixel below.
                    vintItemIdSelectedForceAnswerPrice = 0
                    blQtyModifierAdded = True
                    intModChoiceType = 1  'This variable is used to identify the type of answer on Modifers - 1=Combo Items/Menu Items, 2=Modifiers that is Yes or no answer, 3=Modifiers for Qty&Price&Text
                    ' The quantity passed is vdbolQtyLastSelectedSelected from the last standalone
                    ' add, not dblQtyPrdOrder. The returned id is kept, but the display call that
                    ' uses it is skipped on this path.
                    lngItemIdLastAdded = AddPizzaItemsModifierOrderNewPOS(strItemIdOrder.Trim, vdbolQtyLastSelectedSelected, strCatIdOrder, strCatNameOrder, vstrActiveMenuOpt, Trim(vstrSelModifierCodeID), vintValueItemModifier, strItemParentId.Trim, intItemParentType, strModifierGroupCodeSelected, intItemComboType, strRndDocIdItem, intModChoiceType)
                End If

                ' The flag is cleared before the display calls, so the check after them only sees
                ' a True that was set while they ran.
                vboolModifiersItemDisplayed = False

                intStep = 40


                If blQtyModifierAdded = False Then
                    DisplayMenuModifiersItemsPixel(strItemIdOrder.Trim, True, lngItemIdLastAdded, strRndDocIdItem, intInternet, lngItemCompanyId)
                End If

                'This is for the dimensions added - 11/24/2011
                DisplayProdDimItemsNewPOS(strItemIdOrder.Trim, intInternet, lngItemCompanyId)
                intStep = 45
                ' The dimension display above and this forced-question lookup run for both kinds
                ' of add, with the same company settings.
                FindItemHasForceQuestion(strItemIdOrder.Trim, 0, intInternet, lngItemCompanyId)

                If vboolModifiersItemDisplayed = True Then
                    vboolModifiersItemDisplayed = False
                    Dim blModCounter As Boolean = False
                    ' If UBound fails with error 9, the history was never started and the count
                    ' begins at 1; otherwise the count is the old upper bound plus 1. Example: an
                    ' old bound of 2 gives a count of 3, the arrays grow to 0..3 with Preserve,
                    ' and the code goes into index 2, the slot that was empty. After this code
                    ' runs, one empty slot trails the entries.
                    Try
                        vlngModMenuKeyOptCountGoBack = UBound(vstrLastModMenuGrpIDSelectedGoBack, 1)
                    Catch ex As Exception
                        If Err.Number = 9 Then
                            blModCounter = True
                        End If
                    End Try
                    If blModCounter Then
                        vlngModMenuKeyOptCountGoBack = 1
                    Else
                        vlngModMenuKeyOptCountGoBack = vlngModMenuKeyOptCountGoBack + 1
                    End If

                    ReDim Preserve vstrLastModMenuGrpIDSelectedGoBack(vlngModMenuKeyOptCountGoBack)
                    ReDim Preserve vstrLastModMenuIDTypeSelectedGoBack(vlngModMenuKeyOptCountGoBack)
                    vstrLastModMenuGrpIDSelectedGoBack(vlngModMenuKeyOptCountGoBack - 1) = strItemIdOrder
                    vstrLastModMenuIDTypeSelectedGoBack(vlngModMenuKeyOptCountGoBack - 1) = 2       'Item Menu type
                    vboolModMenuKeyOptCountGoForwardStart = True

                    ' Whenever a new item opens the modifier menu, the forward history is cut back
                    ' to indexes 0 and 1 with Preserve, keeping those two entries, and the start
                    ' flag above is set.
                    ReDim Preserve vstrLastModMenuGrpIDSelectedGoForward(1)
                    ReDim Preserve vstrLastModMenuIDTypeSelectedGoForward(1)

                End If
                blQtyModifierAdded = False
                blModifierDeleted = False
                strItemComboID = ""
                blFound = False
                strModifierRequire = ""
                blFoundAutoSells = False
                blFoundChildrenGrpCode = True
                blSkipPrice = False

                Dim blModifierFindRequire As Boolean = False
                blFound = False
                ' Here a failing UBound with error 9 sets the count to -1 instead of 0. Either
                ' value skips the scan, as does an array whose only entry is at index 0.
                Try
                    lngModifiersMinumumCount = UBound(vlngModifiersMinumumItem, 1)
                Catch ex As Exception
                    If Err.Number = 9 Then lngModifiersMinumumCount = -1
                End Try
                intStep = 47
                ' This is the final pass over the minimum requirements. The first entry with a
                ' positive minimum that is neither deleted nor yet shown, and whose item id equals
                ' the new code, is marked shown, and its modifier group is pushed to the modifiers
                ' toolbar under the active menu. At most one group is pushed per call.
                If lngModifiersMinumumCount > 0 Then
                    For lngLoopA = 0 To lngModifiersMinumumCount
                        If vlngModifiersMinumumItem(lngLoopA) > 0 Then
                            intStep = 48
                            'Populating mimimums
                            Try
                                vboolModifierDeletedMin = vboolModifierRequiredDeletedMin(lngLoopA)
                            Catch ex As Exception
                                vboolModifierDeletedMin = False
                            End Try
                            Try
                                vboolModifierDisplayedMin = vboolModifierRequiredDisplayedMin(lngLoopA)
                            Catch ex As Exception
                                vboolModifierDisplayedMin = False
                            End Try

                            Try
                                strModifierProdId = vlngModifiersRequiredItemIdMin(lngLoopA)
                            Catch ex As Exception
                                strModifierProdId = ""
                            End Try

                            Try
                                vstrModifiersRndDocMin = vstrModifiersRequiredRndDocMin(lngLoopA)
                            Catch ex As Exception
                                vstrModifiersRndDocMin = ""
                            End Try
                            If vboolModifierDeletedMin = False Then
                                If vboolModifierDisplayedMin = False Then
                                    ' Marking the entry as displayed in the shared array keeps
                                    ' later calls from pushing the same required group again.
                                    If strItemIdOrder.Trim = strModifierProdId.Trim Then
                                        vboolModifierRequiredDisplayedMin(lngLoopA) = True
                                        strModifierNameMin = vlngModifiersRequiredModNameMin(lngLoopA)
                                        vlngModifiersGroupIdMin = vlngModifiersRequiredGroupIdMin(lngLoopA)
                                        blModifierFindRequire = True
                                        PushToolBarModifiers(vstrActiveMenuOpt.Trim, vlngModifiersGroupIdMin.Trim, strModifierNameMin.Trim)
                                        Exit For
                                    End If
                                End If
                            End If
                        End If
                    Next lngLoopA
                    intStep = 49
                    ' If the new code has no required group of its own, the first still-hidden
                    ' required group of any item is pushed instead, so pending requirements keep
                    ' being offered one per add.
                    If blModifierFindRequire = False Then
                        'Catch for other modifiers that is not a child for the combo item that was inserted
                        For lngLoopA = 0 To lngModifiersMinumumCount
                            If vlngModifiersMinumumItem(lngLoopA) > 0 Then
                                intStep = 54
                                'Populating mimimums
                                Try
                                    vboolModifierDeletedMin = vboolModifierRequiredDeletedMin(lngLoopA)
                                Catch ex As Exception
                                    vboolModifierDeletedMin = False
                                End Try
                                Try
                                    vboolModifierDisplayedMin = vboolModifierRequiredDisplayedMin(lngLoopA)
                                Catch ex As Exception
                                    vboolModifierDisplayedMin = False
                                End Try

                                Try
                                    strModifierProdId = vlngModifiersRequiredItemIdMin(lngLoopA)
                                Catch ex As Exception
                                    strModifierProdId = ""
                                End Try

                                Try
                                    vstrModifiersRndDocMin = vstrModifiersRequiredRndDocMin(lngLoopA)
                                Catch ex As Exception
                                    vstrModifiersRndDocMin = ""
                                End Try

                                If vboolModifierDeletedMin = False Then
                                    If vboolModifierDisplayedMin = False Then
                                        vboolModifierRequiredDisplayedMin(lngLoopA) = True
                                        strModifierNameMin = vlngModifiersRequiredModNameMin(lngLoopA)
                                        vlngModifiersGroupIdMin = vlngModifiersRequiredGroupIdMin(lngLoopA)
                                        PushToolBarModifiers(vstrActiveMenuOpt.Trim, vlngModifiersGroupIdMin.Trim, Trim(strModifierNameMin))
                                        Exit For
                                    End If
                                End If
                            End If
                        Next lngLoopA
                    End If

                End If

                ' Normal completion returns here; the handlers below run only for exceptions.
                Exit Sub

            Catch ex As Exception
                ' An error that is not caught locally ends the add with this message. Shared
                ' arrays, counters and requirement flags changed before the failure are not
                ' restored.
                MsgBox("Error #449008, " & Err.Description & ". Please contact your system manager. " & intStep)
            End Try
        Catch ex As Exception
            ' The outer handler reports anything raised outside the inner Try, with its own error
            ' number and the last intStep.
            MsgBox("Error #449010, " & Err.Description & ". Please contact your system manager. " & intStep)
        End Try
    End Sub

End Class
