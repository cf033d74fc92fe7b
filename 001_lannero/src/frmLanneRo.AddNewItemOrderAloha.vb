' Adds one menu item, given by its code, to the order in grdShoppingCar: either as a standalone
' row or, in topping mode (vboolRestaurantToppingOption), as a modifier of the selected row. In
' topping mode it first checks the class-level maximum-requirement arrays. It then credits the
' minimum-requirement arrays and pairs the item with a parent through the two-dimensional
' group-code arrays. Those group arrays are rebuilt each time an item with a maximum count is
' added, and later children claim them cell by cell, so the parent must be added before its
' modifiers. After the add call it refreshes the modifier menu, records go-back history and shows
' the next unmet minimum requirement.
Imports System.Data.SqlClient
Imports Microsoft.DirectX.AudioVideoPlayback
Imports MySql.Data.MySqlClient
Imports System.Web.Script.Serialization

Partial Public Class frmLanneRo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns nothing; every result is a side effect on the grid, the requirement arrays and the
    ''' group-code arrays. Any exception inside the outer Try ends the method silently, so a row can
    ''' be missing after a call for reasons other than the message boxes. An empty aioItemCode
    ''' returns early, but only after the customer record may already have been saved.
    ''' </summary>
    Private Sub AddNewItemOrderAloha(ByVal aioItemCode As String)
        Dim vstrItemID1MinOptID As String = ""
        Dim vstrItemName1MinOption As String = ""
        Dim vstrItemName1MinOptName As String = ""
        Dim vstrItemNameSel1MinOption As String
        Dim vlngModCountRow1Min As Integer = 0
        ' Holds the upper bound of whichever requirement array is being walked. It is reused for
        ' the maximum array, then the minimum array, then the maximum array again in the
        ' template-parent path, so its value is only meaningful right after each UBound call.
        Dim vlngModifiersCountMinArray As Long = 0
        Dim vlngModMaxCountRow1Min As Long = 0
        Dim vlngModMaxCountCol1Min As Long = 0
        Dim vblnGroupCodeFound1Min As Boolean = False
        Dim vlngITMModCountRowMax As Integer = 0
        Dim vlngITMModCountColMax As Integer = 0
        Dim iCtMods As Long = 0
        Dim vblnModMaxProhibited As Boolean = False
        Dim vblnModifierMinimumisDisplayed As Boolean = False
        Dim vblnGroupCodeProcessed As Boolean = False
        ' Order detail ID returned by AddPizzaItemsAloha or AddPizzaItemsModifierAloha, passed on
        ' to DisplayMenuModifiersItems.
        Dim vlngFindItemOrderDetailID As Long = 0
        Dim vstrItemParentCodeBevAloha As String = ""
        Dim vintItemParentInOrder As Integer = 0
        Dim vintSubItemInOrder As Integer = 0
        Dim vstrItemToppingAloha As String = ""
        Dim vstrTemplateID As String = ""
        Dim vblnModifierExceed As Boolean = False
        Dim vstrModGroupCode As String = ""
        Dim vintFromModMaxReq As Integer = 0
        Dim vstrActiveModifierCodeIDMax As String = ""
        Dim vstrActiveTemplateOptID As String = ""
        Dim vstrParentItemName As String = ""
        Dim vstrRndDOCIDItem As String = ""
        Dim vstrRndDOCIDParent As String = ""
        Dim vstrRndDOCIDMod As String = ""
        Dim vstrRndDOCIDModFrmGrd As String = ""
        ' Becomes True when a minimum-requirement pass writes the new item into a child cell of
        ' the group arrays. While it is True the template-parent path is skipped, so the same item
        ' is not linked a second time.
        Dim vblnGroupCodeFound1Max As Boolean = False
        Dim vintFromModMinReq As Integer = 0
        Dim vstrTemplateParentID As String = ""
        ' Set True when the template-parent path runs and cleared again if the new item is later
        ' found as a child in the group arrays. If it is still True at that point, the doc ID
        ' comes from column 28 of the selected row.
        Dim vblnModifiersItemDeletedMin As Boolean = False
        Dim vstrFromModMaxRqRecID As String = ""

        Try
            ' The checks run in order, and the first empty field stops the method before any grid
            ' or array state changes. In topping mode a selected grid row is also required,
            ' because every later topping step reads that row's cells.
            If (cmbOrderType.Text.Trim = "") Then
                MsgBox("The order type can not be emtpy.", MsgBoxStyle.Critical)
                Exit Sub
            ElseIf (cmbStores.Text.Trim = "") Then
                MsgBox("The branch can not be emtpy.", MsgBoxStyle.Critical)
                Exit Sub
            ElseIf (txtPhoneClient.Text.Trim = "") Then
                MsgBox("Please select a valid patron prior to add items.", MsgBoxStyle.Critical)
                Exit Sub
            ElseIf (vboolRestaurantToppingOption) AndAlso (grdShoppingCar.CurrentRow Is Nothing OrElse grdShoppingCar.CurrentRow.Index = -1) Then
                MsgBox("Please select a valid item prior to add Ingredients.", MsgBoxStyle.Critical)
                Exit Sub
            End If

            Dim vstrItemCodeBevAloha As String = ""
            Dim vstrSizeID As String = ""
            Dim vstrSizeName As String = ""
            Dim vdblItemQty As Double = 0

            vstrItemCodeBevAloha = ""

            Dim vintForceGroupFilter As Integer
            Dim vintFromIdAlly As Integer

            ' A quantity shown as empty or 0 is forced to 1. The quantity for the add call is read
            ' later from txtQtyPizza.Text, after this adjustment.
            If (txtQtyPizza.Value.ToString.Trim = "" Or txtQtyPizza.Value.ToString.Trim = "0") Then
                txtQtyPizza.Value = 1
            End If

            ' With an empty grid the customer order header is saved first, so it exists before the
            ' first item row is written. This happens even if the item code checked below turns
            ' out to be empty.
            If (grdShoppingCar.Rows.Count <= 0) Then
                SaveCustomerOrderInf()
            End If

            vstrItemCodeBevAloha = aioItemCode

            'Find the size
            For Each btnSizeCat As ToolStripButton In ctToolBarGral3MenuCategory.Items.OfType(Of ToolStripButton)()

                ' The size comes from the checked ToolStripButton: Tag gives the ID and Text gives
                ' the name. If several buttons are checked, the last one in toolbar order wins; if
                ' none is checked, both stay empty and the add call receives empty strings.
                If btnSizeCat.Checked Then
                    vstrSizeID = btnSizeCat.Tag
                    vstrSizeName = btnSizeCat.Text
                End If
            Next

            ' An empty code ends the method here, before any requirement array is touched.
            If vstrItemCodeBevAloha = "" Then
                Exit Sub
            End If

            vblnGroupCodeProcessed = False

            'CHECK MODIFIER REQUIREMENT ITEM
            vintForceGroupFilter = 0 'No force filter
            vintFromIdAlly = 0
            ' With company filtering on, vintForceGroupFilter becomes 1 and the selected call
            ' company ID is kept. Both values are used only by DisplayMenuModifiersItems at the
            ' end.
            If (m_vboolEnabledCompanyID = True) Then
                vintFromIdAlly = vintSelectedCallCpnyID
                vintForceGroupFilter = 1
            End If

            ' Topping mode copies columns 6, 19, 16, 24, 25, 23 and 26 of the selected row into
            ' locals before any requirement check.
            If vboolRestaurantToppingOption Then
                ' Each read has its own Try because Value.ToString throws on a Nothing cell. A
                ' failed read keeps the local's initial value, so one empty cell does not stop the
                ' other columns from loading.
                Try
                    Try
                        If Not String.IsNullOrEmpty(grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells(6).Value.ToString) Then
                            vstrItemToppingAloha = grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells(6).Value
                        Else
                            vstrItemToppingAloha = ""
                        End If
                    Catch ex1 As Exception
                        Dim vstrMsg As String = "" 'Control Error
                    End Try
                    Try
                        If Not String.IsNullOrEmpty(grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells(19).Value.ToString) Then
                            vstrActiveTemplateOptID = grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells(19).Value
                        Else
                            vstrActiveTemplateOptID = ""
                        End If
                    Catch ex1 As Exception
                        Dim vstrMsg As String = "" 'Control Error
                    End Try
                    Try
                        If Not String.IsNullOrEmpty(grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells(16).Value.ToString) Then
                            vstrModGroupCode = grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells(16).Value
                        Else
                            vstrModGroupCode = ""
                        End If
                    Catch ex1 As Exception
                        Dim vstrMsg As String = "" 'Control Error
                    End Try
                    Try
                        If Not String.IsNullOrEmpty(grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells(24).Value.ToString) Then
                            ' The cell value is converted implicitly to Integer. Text that is not
                            ' numeric throws, is caught, and leaves vintFromModMaxReq at 0.
                            vintFromModMaxReq = grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells(24).Value
                        Else
                            vintFromModMaxReq = 0
                        End If
                    Catch ex1 As Exception
                        Dim vstrMsg As String = "" 'Control Error
                    End Try
                    Try
                        ' Unlike the other reads there is no Else branch, so an empty cell leaves
                        ' vstrFromModMaxRqRecID at the empty string it started with.
                        If Not String.IsNullOrEmpty(grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells(25).Value.ToString) Then
                            vstrFromModMaxRqRecID = grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells(25).Value
                        End If
                    Catch ex1 As Exception
                        Dim vstrMsg As String = "" 'Control Error
                    End Try

                    Try
                        If Not String.IsNullOrEmpty(grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells(23).Value.ToString) Then
                            vstrTemplateID = grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells(23).Value
                        Else
                            vstrTemplateID = ""
                        End If
                    Catch ex1 As Exception
                        Dim vstrMsg As String = "" 'Control Error
                    End Try

                    Try
                        If Not String.IsNullOrEmpty(grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells(26).Value.ToString) Then
                            vintFromModMinReq = grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells(26).Value
                        Else
                            vintFromModMinReq = 0
                        End If
                    Catch ex1 As Exception
                        Dim vstrMsg As String = "" 'Control Error
                    End Try
                Catch ex1 As Exception
                    Dim vstrMsg As String = "" 'Control Error
                End Try

                'ITEM BASED ONLY MAX
                vblnModifierExceed = True

                'Check for items maximum requirements
                Try
                    ' When UBound throws with Err.Number 9, the bound is set to 0. For any other
                    ' error number, the variable keeps its previous value.
                    vlngModifiersCountMinArray = UBound(vlngModifiersMaximumItem)
                Catch
                    If Err.Number = 9 Then
                        vlngModifiersCountMinArray = 0
                    End If
                End Try
                ' vblnModifierExceed starts True and only a matching live slot clears it. So when
                ' the maximum array has entries and none of them matches, the item is refused with
                ' the message below. A bound of 0 skips the maximum check entirely.
                If vlngModifiersCountMinArray > 0 Then

                    'MAXIMUM
                    Try
                        ' First pass over the maximum slots, from index 1 to the upper bound,
                        ' using only slots whose maximum is above 0. Each slot's values are copied
                        ' into class-level fields such as vlngModifiersItemIdMax. After the loop
                        ' those fields describe the last slot visited, not necessarily the
                        ' matching one.
                        For iCtMods = 1 To vlngModifiersCountMinArray
                            If (vlngModifiersMaximumItem(iCtMods) > 0) Then
                                Try
                                    If Not String.IsNullOrEmpty(vlngModifiersRequiredItemIdMax(iCtMods)) Then
                                        vlngModifiersItemIdMax = vlngModifiersRequiredItemIdMax(iCtMods)
                                    Else
                                        vlngModifiersItemIdMax = ""
                                    End If
                                Catch ex1 As Exception
                                    vlngModifiersItemIdMax = ""
                                End Try
                                Try
                                    If Not String.IsNullOrEmpty(vlngModifiersRequiredModNameMax(iCtMods)) Then
                                        vlngModifiersModNameMax = vlngModifiersRequiredModNameMax(iCtMods)
                                    Else
                                        vlngModifiersModNameMax = ""
                                    End If
                                Catch ex1 As Exception
                                    vlngModifiersModNameMax = ""
                                End Try
                                ' Overwritten for every slot; this name is only used later, in the
                                ' minimum-requirement refusal message.
                                vstrItemName1MinOption = FindItemNameInfo(vlngModifiersItemIdMax)
                                Try
                                    If Not String.IsNullOrEmpty(vboolModifierRequiredDeletedMax(iCtMods)) Then
                                        vboolModifierDeletedMax = vboolModifierRequiredDeletedMax(iCtMods)
                                    Else
                                        vboolModifierDeletedMax = False
                                    End If
                                Catch ex1 As Exception
                                    vboolModifierDeletedMax = False
                                End Try
                                Try
                                    If Not String.IsNullOrEmpty(vlngModifiersRequiredGroupIdMax(iCtMods)) Then
                                        vlngModifiersGroupIdMax = vlngModifiersRequiredGroupIdMax(iCtMods)
                                    Else
                                        vlngModifiersGroupIdMax = ""
                                    End If
                                Catch ex1 As Exception
                                    vlngModifiersGroupIdMax = ""
                                End Try
                                Try
                                    If Not String.IsNullOrEmpty(vlngModifiersMaximumItemAdded(iCtMods)) Then
                                        vlngModifiersMaximumAdded = vlngModifiersMaximumItemAdded(iCtMods)
                                    Else
                                        vlngModifiersMaximumAdded = 0
                                    End If
                                Catch ex1 As Exception
                                    vlngModifiersMaximumAdded = 0
                                End Try
                                Try
                                    If Not String.IsNullOrEmpty(vstrModifiersRequiredRndDocMax(iCtMods)) Then
                                        vstrModifiersRndDocMax = vstrModifiersRequiredRndDocMax(iCtMods)
                                    Else
                                        vstrModifiersRndDocMax = ""
                                    End If
                                Catch ex1 As Exception
                                    vstrModifiersRndDocMax = ""
                                End Try
                                Try
                                    If Not String.IsNullOrEmpty(vlngModifiersMaximumItemCompleted(iCtMods)) Then
                                        vlngModifiersMaximumCompleted = vlngModifiersMaximumItemCompleted(iCtMods)
                                    Else
                                        vlngModifiersMaximumCompleted = False
                                    End If
                                Catch ex1 As Exception
                                    vlngModifiersMaximumCompleted = False
                                End Try
                                Try
                                    If Not String.IsNullOrEmpty(vlngModifiersRowCountItemSelMax(iCtMods)) Then
                                        vlngModifiersRowCountSelMax = vlngModifiersRowCountItemSelMax(iCtMods)
                                    Else
                                        vlngModifiersRowCountSelMax = 0
                                    End If
                                Catch ex1 As Exception
                                    vlngModifiersRowCountSelMax = 0
                                End Try

                                ' A slot allows the addition when it is not deleted, not yet
                                ' completed, and its required item ID equals column 6 of the
                                ' selected row. Example: slots 1 and 2 require items A and B, and
                                ' the row's column 6 is B. If slot 2 is open, the loop stops there
                                ' with vblnModifierExceed False.
                                If Not (vboolModifierDeletedMax) Then
                                    If Not (vlngModifiersMaximumItemCompleted(iCtMods)) Then
                                        If vstrItemToppingAloha.Trim = vlngModifiersItemIdMax.Trim Then
                                            vblnModifierExceed = False
                                            Exit For
                                        End If
                                    End If
                                End If
                            End If
                        Next
                    Catch ex1 As Exception
                        Dim vstrMsg As String = "" 'Control Error
                    End Try

                    Try
                        'ONLY WITH TOPPINGS
                        If vblnModifierExceed And vboolRestaurantToppingOption Then
                            ' Second pass, reached only when the first pass found no match. It
                            ' reads the same slot values again through ToString and applies a
                            ' looser rule that depends on whether the selected row came from a
                            ' maximum requirement.
                            For iCtMods = 1 To vlngModifiersCountMinArray
                                If (vlngModifiersMaximumItem(iCtMods) > 0) Then
                                    Try
                                        If Not String.IsNullOrEmpty(vlngModifiersRequiredItemIdMax(iCtMods).ToString) Then
                                            vlngModifiersItemIdMax = vlngModifiersRequiredItemIdMax(iCtMods)
                                        Else
                                            vlngModifiersItemIdMax = ""
                                        End If
                                    Catch ex1 As Exception
                                        vlngModifiersItemIdMax = ""
                                    End Try
                                    Try
                                        If Not String.IsNullOrEmpty(vlngModifiersRequiredModNameMax(iCtMods).ToString) Then
                                            vlngModifiersModNameMax = vlngModifiersRequiredModNameMax(iCtMods)
                                        Else
                                            vlngModifiersModNameMax = ""
                                        End If
                                    Catch ex1 As Exception
                                        vlngModifiersModNameMax = ""
                                    End Try
                                    vstrItemName1MinOption = FindItemNameInfo(vlngModifiersItemIdMax)
                                    Try
                                        If Not String.IsNullOrEmpty(vboolModifierRequiredDeletedMax(iCtMods).ToString) Then
                                            vboolModifierDeletedMax = vboolModifierRequiredDeletedMax(iCtMods)
                                        Else
                                            vboolModifierDeletedMax = False
                                        End If
                                    Catch ex1 As Exception
                                        vboolModifierDeletedMax = False
                                    End Try
                                    Try
                                        If Not String.IsNullOrEmpty(vlngModifiersRequiredGroupIdMax(iCtMods).ToString) Then
                                            vlngModifiersGroupIdMax = vlngModifiersRequiredGroupIdMax(iCtMods)
                                        Else
                                            vlngModifiersGroupIdMax = ""
                                        End If
                                    Catch ex1 As Exception
                                        vlngModifiersGroupIdMax = ""
                                    End Try
                                    Try
                                        If Not String.IsNullOrEmpty(vlngModifiersMaximumItemAdded(iCtMods).ToString) Then
                                            vlngModifiersMaximumAdded = vlngModifiersMaximumItemAdded(iCtMods)
                                        Else
                                            vlngModifiersMaximumAdded = 0
                                        End If
                                    Catch ex1 As Exception
                                        vlngModifiersMaximumAdded = 0
                                    End Try
                                    Try
                                        If Not String.IsNullOrEmpty(vlngModifiersMaximumItemCompleted(iCtMods).ToString) Then
                                            vlngModifiersMaximumCompleted = vlngModifiersMaximumItemCompleted(iCtMods)
                                        Else
                                            vlngModifiersMaximumCompleted = False
                                        End If
                                    Catch ex1 As Exception
                                        vlngModifiersMaximumCompleted = False
                                    End Try
                                    Try
                                        If Not String.IsNullOrEmpty(vlngModifiersRowCountItemSelMax(iCtMods).ToString) Then
                                            vlngModifiersRowCountSelMax = vlngModifiersRowCountItemSelMax(iCtMods)
                                        Else
                                            vlngModifiersRowCountSelMax = 0
                                        End If
                                    Catch ex1 As Exception
                                        vlngModifiersRowCountSelMax = 0
                                    End Try
                                    Try
                                        If Not String.IsNullOrEmpty(vstrModifiersRequiredRndDocMax(iCtMods).ToString) Then
                                            vstrModifiersRndDocMax = vstrModifiersRequiredRndDocMax(iCtMods)
                                        Else
                                            vstrModifiersRndDocMax = ""
                                        End If
                                    Catch ex1 As Exception
                                        vstrModifiersRndDocMax = ""
                                    End Try

                                    If Not (vboolModifierDeletedMax) Then
                                        If Not (vlngModifiersMaximumItemCompleted(iCtMods)) Then
                                            ' A row marked 1 in column 24 came from a maximum
                                            ' requirement. Only the slot whose item ID equals the
                                            ' row's template ID (column 23) clears the flag; other
                                            ' slots are skipped. For any other row, the first
                                            ' live, incomplete slot clears the flag, but the loop
                                            ' keeps reading the remaining slots without changing
                                            ' the result.
                                            If vintFromModMaxReq = 1 Then
                                                If vstrTemplateID.Trim = vlngModifiersItemIdMax.Trim Then
                                                    vblnModifierExceed = False
                                                    Exit For
                                                Else
                                                    Continue For
                                                End If
                                            Else
                                                vblnModifierExceed = False
                                            End If
                                        End If
                                    End If
                                End If
                            Next
                        End If
                    Catch ex1 As Exception
                        Dim vstrMsg As String = "" 'Control Error
                    End Try

                    ' A refusal ends the method before any minimum count, group cell or grid row
                    ' is changed.
                    If vblnModifierExceed Then
                        MsgBox("Exceeds maximum requeriments", MsgBoxStyle.Critical)
                        Exit Sub
                    End If

                End If
            End If

            ' Both flags are reset before the minimum phase. vblnGroupCodeFound1Max then records
            ' whether any pass linked the new item as a child.
            vblnGroupCodeFound1Max = False
            vblnModMaxProhibited = False

            Try
                ' Upper bound of the minimum array, with the same Err.Number 9 handling as the
                ' maximum array.
                vlngModifiersCountMinArray = UBound(vlngModifiersMinumumItem)
            Catch
                If Err.Number = 9 Then
                    vlngModifiersCountMinArray = 0
                End If
            End Try
            'THE FIRST TIME IT WILL BE CALLED WITH AN EMPTY vstrModGroupCode
            'SINCE THE GROUP WILL BE CREATED
            Try
                ' These reads are repeated outside the topping guard and overwrite the earlier
                ' values. With no row selected, CurrentRow is Nothing and the read throws. The
                ' group code then becomes empty, vintFromModMaxReq becomes 0, and the record ID is
                ' left unchanged.
                vstrModGroupCode = grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells(16).Value
            Catch
                vstrModGroupCode = ""
            End Try

            Try
                vintFromModMaxReq = grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells(24).Value
            Catch
                vintFromModMaxReq = 0
            End Try
            Try
                vstrFromModMaxRqRecID = grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells(25).Value
            Catch
            End Try

            ' Chooses which row value the first minimum pass compares against. A row from a
            ' maximum requirement uses its template ID in column 23. Every other row, including
            ' one with group code 2, uses column 6.
            If vstrModGroupCode.Trim = "2" And vintFromModMaxReq <> 1 Then
                Try
                    vstrItemToppingAloha = grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells(6).Value
                Catch ex1 As Exception
                    vstrItemToppingAloha = ""
                End Try
            ElseIf vintFromModMaxReq = 1 Then
                Try
                    vstrItemToppingAloha = grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells(23).Value
                Catch ex1 As Exception
                    vstrItemToppingAloha = ""
                End Try
            Else
                Try
                    vstrItemToppingAloha = grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells(6).Value
                Catch ex1 As Exception
                    vstrItemToppingAloha = ""
                End Try
            End If

            ' Up to three passes walk the minimum slots, and each ends at the first slot it
            ' credits, so at most one slot is credited per call. Pass one needs both a row ID
            ' match and ValidateItemModRequirement. Pass two drops the ID match. Pass three
            ' refuses the item when validation fails.
            If vlngModifiersCountMinArray > 0 Then

                'GET LANNERO CONTROL and add the modifier
                Try
                    For vlngModCountRow1Min = 0 To vlngModifiersCountMinArray
                        ' Slots with a minimum of 0 or less carry no requirement and are passed
                        ' over; these loops start at index 0, unlike the maximum loops.
                        If (vlngModifiersMinumumItem(vlngModCountRow1Min) > 0) Then
                            Try
                                vstrItemID1MinOptID = vlngModifiersRequiredItemIdMin(vlngModCountRow1Min)
                            Catch ex1 As Exception
                                vstrItemID1MinOptID = ""
                            End Try
                            Try
                                vstrItemName1MinOptName = vlngModifiersRequiredModNameMin(vlngModCountRow1Min)
                            Catch

                            End Try
                            Try
                                vboolModifierAddedMin = vboolModifierRequiredAddedMin(vlngModCountRow1Min)
                            Catch ex1 As Exception
                                vboolModifierAddedMin = False
                            End Try
                            Try
                                vlngModifierCompletedMin = vlngModifierRequiredCompletedMin(vlngModCountRow1Min)
                            Catch ex1 As Exception
                                vlngModifierCompletedMin = 0
                            End Try
                            Try
                                vboolModifierDisplayedMin = vboolModifierRequiredDisplayedMin(vlngModCountRow1Min)
                            Catch ex1 As Exception
                                vboolModifierDisplayedMin = False
                            End Try
                            Try
                                vboolModifierDeletedMin = vboolModifierRequiredDeletedMin(vlngModCountRow1Min)
                            Catch ex1 As Exception
                                vboolModifierDeletedMin = False
                            End Try
                            Try
                                vlngModifiersGroupIdMin = vlngModifiersRequiredGroupIdMin(vlngModCountRow1Min)
                            Catch ex1 As Exception
                                vlngModifiersGroupIdMin = ""
                            End Try
                            Try
                                vstrModifiersRndDocMin = vstrModifiersRequiredRndDocMin(vlngModCountRow1Min)
                            Catch ex1 As Exception
                                vstrModifiersRndDocMin = ""
                            End Try

                            ' A deleted slot is not credited, whatever its counts.
                            If Not (vboolModifierDeletedMin) Then

                                Try
                                    ' A slot stays open while its completed count is below its
                                    ' minimum. Example: minimum 2 and completed 1, so this
                                    ' addition raises the count to 2. On the next call 2 < 2 is
                                    ' false and the slot is passed over.
                                    If vlngModifierCompletedMin < vlngModifiersMinumumItem(vlngModCountRow1Min) Then

                                        If vstrItemToppingAloha.Trim = vstrItemID1MinOptID.Trim AndAlso ValidateItemModRequirement(vlngModifiersGroupIdMin.Trim, vstrItemCodeBevAloha.Trim) Then

                                            vblnGroupCodeProcessed = True
                                            ' Later passes and later calls read the added flag and
                                            ' the raised count, so the credit is recorded here,
                                            ' before the group-array search.
                                            vboolModifierRequiredAddedMin(vlngModCountRow1Min) = True
                                            vlngModifierRequiredCompletedMin(vlngModCountRow1Min) = _
                                            vlngModifierRequiredCompletedMin(vlngModCountRow1Min) + 1

                                            If vboolRestaurantToppingOption Then
                                                vblnModMaxProhibited = False

                                                'FIRST SEARCH IF THE SIDE IS PROHIBITED ITEM IN MODIFIER MAXIMUM
                                                Try
                                                    ' Searches the group arrays for a still-unfound cell
                                                    ' whose parent equals the slot's required item and
                                                    ' stores the new item code as that cell's child. The
                                                    ' cell is claimed later, when this same code reaches
                                                    ' the parent-lookup branch further down.
                                                    vlngModMaxCountRow1Min = UBound(vstrGroupCodeIdParentArray, 1)
                                                    vlngModMaxCountCol1Min = UBound(vstrGroupCodeIdParentArray, 2)
                                                Catch
                                                    If Err.Number = 9 Then
                                                        vlngModMaxCountRow1Min = 0
                                                        vlngModMaxCountCol1Min = 0
                                                    End If
                                                End Try

                                                ' The search runs only when both upper bounds are
                                                ' above 0. With either bound at 0, or with the
                                                ' arrays not dimensioned, no child is recorded.
                                                If vlngModMaxCountRow1Min > 0 And vlngModMaxCountCol1Min > 0 Then

                                                    vblnGroupCodeFound1Min = False
                                                    For vlngITMModCountRowMax = 0 To vlngModMaxCountRow1Min

                                                        For vlngITMModCountColMax = 0 To vlngModMaxCountCol1Min

                                                            If vstrItemID1MinOptID.Trim = vstrGroupCodeIdParentArray(vlngITMModCountRowMax, vlngITMModCountColMax) _
                                                            AndAlso vboolGroupCodeIdFoundArray(vlngITMModCountRowMax, vlngITMModCountColMax) = False Then

                                                                vstrGroupCodeIdChaildArray(vlngITMModCountRowMax, vlngITMModCountColMax) = vstrItemCodeBevAloha.Trim
                                                                vblnGroupCodeFound1Max = True
                                                                vblnGroupCodeFound1Min = True

                                                                'WE HAVE THAT VALUE NOW AT
                                                                'vstrGroupCodeIdChaildArray(vlngITMModCountRowMax, vlngITMModCountColMax)
                                                                Exit For
                                                            End If

                                                        Next
                                                        ' The inner Exit For leaves only the column loop.
                                                        ' This check carries the hit out of the row loop and
                                                        ' resets the flag, so at most one cell receives the
                                                        ' child.
                                                        If vblnGroupCodeFound1Min = True Then
                                                            vblnGroupCodeFound1Min = False
                                                            Exit For
                                                        End If
                                                    Next

                                                End If
                                            End If
                                            ' Stops after crediting one slot, so within one call
                                            ' an added item counts toward a single minimum
                                            ' requirement.
                                            Exit For
                                        End If
                                    End If
                                Catch

                                End Try
                            End If
                        End If
                    Next
                Catch

                End Try

                ' Second pass for items that did not match the row's ID. Any open slot whose group
                ' the item satisfies, according to ValidateItemModRequirement, is credited.
                If vblnGroupCodeProcessed = False Then
                    'GET SAME GROUP CODE IF IS NOT BETTER
                    For vlngModCountRow1Min = 0 To vlngModifiersCountMinArray
                        Try

                            If (vlngModifiersMinumumItem(vlngModCountRow1Min) > 0) Then
                                Try
                                    vstrItemID1MinOptID = vlngModifiersRequiredItemIdMin(vlngModCountRow1Min)
                                Catch ex1 As Exception
                                    vstrItemID1MinOptID = ""
                                End Try
                                Try
                                    vstrItemName1MinOptName = vlngModifiersRequiredModNameMin(vlngModCountRow1Min)
                                Catch
                                End Try
                                Try
                                    vboolModifierAddedMin = vboolModifierRequiredAddedMin(vlngModCountRow1Min)
                                Catch ex1 As Exception
                                    vboolModifierAddedMin = False
                                End Try
                                Try
                                    vlngModifierCompletedMin = vlngModifierRequiredCompletedMin(vlngModCountRow1Min)
                                Catch ex1 As Exception
                                    vlngModifierCompletedMin = 0
                                End Try
                                Try
                                    vboolModifierDisplayedMin = vboolModifierRequiredDisplayedMin(vlngModCountRow1Min)
                                Catch ex1 As Exception
                                    vboolModifierDisplayedMin = False
                                End Try
                                Try
                                    vboolModifierDeletedMin = vboolModifierRequiredDeletedMin(vlngModCountRow1Min)
                                Catch ex1 As Exception
                                    vboolModifierDeletedMin = False
                                End Try
                                Try
                                    vlngModifiersGroupIdMin = vlngModifiersRequiredGroupIdMin(vlngModCountRow1Min)
                                Catch ex1 As Exception
                                    vlngModifiersGroupIdMin = ""
                                End Try
                                Try
                                    vstrModifiersRndDocMin = vstrModifiersRequiredRndDocMin(vlngModCountRow1Min)
                                Catch ex1 As Exception
                                    vstrModifiersRndDocMin = ""
                                End Try

                                If Not (vboolModifierDeletedMin) Then
                                    Try
                                        ' Same open-slot rule as the first pass, but the row's
                                        ' item ID is not compared.
                                        If vlngModifierCompletedMin < vlngModifiersMinumumItem(vlngModCountRow1Min) _
                                        AndAlso ValidateItemModRequirement(vlngModifiersGroupIdMin.Trim, vstrItemCodeBevAloha.Trim) Then

                                            vblnGroupCodeProcessed = True
                                            vboolModifierRequiredAddedMin(vlngModCountRow1Min) = True
                                            vlngModifierRequiredCompletedMin(vlngModCountRow1Min) = _
                                            vlngModifierRequiredCompletedMin(vlngModCountRow1Min) + 1

                                            If vboolRestaurantToppingOption Then
                                                vblnModMaxProhibited = False

                                                'FIRST SEARCH IF THE SIDE IS PROHIBITED ITEM IN MODIFIER MAXIMUM
                                                Try
                                                    vlngModMaxCountRow1Min = UBound(vstrGroupCodeIdParentArray, 1)
                                                    vlngModMaxCountCol1Min = UBound(vstrGroupCodeIdParentArray, 2)
                                                Catch
                                                    If Err.Number = 9 Then
                                                        vlngModMaxCountRow1Min = 0
                                                        vlngModMaxCountCol1Min = 0
                                                    End If
                                                End Try

                                                If vlngModMaxCountRow1Min > 0 And vlngModMaxCountCol1Min > 0 Then

                                                    vblnGroupCodeFound1Min = False
                                                    For vlngITMModCountRowMax = 0 To vlngModMaxCountRow1Min

                                                        For vlngITMModCountColMax = 0 To vlngModMaxCountCol1Min

                                                            If vstrItemID1MinOptID.Trim = vstrGroupCodeIdParentArray(vlngITMModCountRowMax, vlngITMModCountColMax) _
                                                            AndAlso vboolGroupCodeIdFoundArray(vlngITMModCountRowMax, vlngITMModCountColMax) = False Then

                                                                vstrGroupCodeIdChaildArray(vlngITMModCountRowMax, vlngITMModCountColMax) = vstrItemCodeBevAloha.Trim
                                                                vblnGroupCodeFound1Max = True
                                                                vblnGroupCodeFound1Min = True

                                                                'WE HAVE THAT VALUE NOW AT
                                                                'vstrGroupCodeIdChaildArray(vlngITMModCountRowMax, vlngITMModCountColMax)
                                                                Exit For
                                                            End If

                                                        Next
                                                        If vblnGroupCodeFound1Min = True Then
                                                            vblnGroupCodeFound1Min = False
                                                            Exit For
                                                        End If
                                                    Next

                                                End If
                                            End If
                                            Exit For
                                        End If
                                    Catch

                                    End Try
                                End If

                            End If
                        Catch

                        End Try
                    Next
                End If

                'GET LANNERO CONTROL and add the modifier
                If vblnGroupCodeProcessed = False Then

                    ' Last pass, reached when neither earlier pass credited a slot. It takes the
                    ' first open, non-deleted slot and either credits it or refuses the item with
                    ' a message naming both the required item and the selected one.
                    For vlngModCountRow1Min = 0 To vlngModifiersCountMinArray
                        Try
                            'Modifier Required Low Limit Items
                            If (vlngModifiersMinumumItem(vlngModCountRow1Min) > 0) Then
                                Try
                                    vstrItemID1MinOptID = vlngModifiersRequiredItemIdMin(vlngModCountRow1Min)
                                Catch ex1 As Exception
                                    vstrItemID1MinOptID = ""
                                End Try
                                Try
                                    vstrItemName1MinOptName = vlngModifiersRequiredModNameMin(vlngModCountRow1Min)
                                Catch

                                End Try
                                Try
                                    vboolModifierAddedMin = vboolModifierRequiredAddedMin(vlngModCountRow1Min)
                                Catch ex1 As Exception
                                    vboolModifierAddedMin = False
                                End Try
                                Try
                                    vlngModifierCompletedMin = vlngModifierRequiredCompletedMin(vlngModCountRow1Min)
                                Catch ex1 As Exception
                                    vlngModifierCompletedMin = 0
                                End Try
                                Try
                                    vboolModifierDisplayedMin = vboolModifierRequiredDisplayedMin(vlngModCountRow1Min)
                                Catch ex1 As Exception
                                    vboolModifierDisplayedMin = False
                                End Try
                                Try
                                    vboolModifierDeletedMin = vboolModifierRequiredDeletedMin(vlngModCountRow1Min)
                                Catch ex1 As Exception
                                    vboolModifierDeletedMin = False
                                End Try
                                Try
                                    vlngModifiersGroupIdMin = vlngModifiersRequiredGroupIdMin(vlngModCountRow1Min)
                                Catch ex1 As Exception
                                    vlngModifiersGroupIdMin = ""
                                End Try
                                Try
                                    vstrModifiersRndDocMin = vstrModifiersRequiredRndDocMin(vlngModCountRow1Min)
                                Catch ex1 As Exception
                                    vstrModifiersRndDocMin = ""
                                End Try
                                If Not (vboolModifierDeletedMin) Then
                                    Try
                                        If vlngModifierCompletedMin < vlngModifiersMinumumItem(vlngModCountRow1Min) Then

                                            'Get the Modifier Name
                                            vstrItemName1MinOption = FindItemNameInfo(vstrItemID1MinOptID.Trim)
                                            vstrItemNameSel1MinOption = FindItemNameInfo(vstrItemCodeBevAloha.Trim)

                                            ' A failed validation sets vblnModMaxProhibited and
                                            ' leaves the loop. The check after the loop then ends
                                            ' the method, so the item is not added to the grid.
                                            If Not ValidateItemModRequirement(vlngModifiersGroupIdMin.Trim, vstrItemCodeBevAloha.Trim) Then
                                                MsgBox("Modifier requirements not met ITEM: " & vstrItemID1MinOptID _
                                                        & " [" & vstrItemName1MinOption & "]." & "  " & _
                                                        "Modifier Selected [ " & vstrItemCodeBevAloha.Trim & " " & vstrItemNameSel1MinOption & "] ", MsgBoxStyle.Critical)
                                                vblnModMaxProhibited = True
                                                Exit For
                                            End If

                                            vboolModifierRequiredAddedMin(vlngModCountRow1Min) = True
                                            vlngModifierRequiredCompletedMin(vlngModCountRow1Min) = vlngModifierRequiredCompletedMin(vlngModCountRow1Min) + 1
                                            If vboolRestaurantToppingOption Then
                                                vblnModMaxProhibited = False

                                                'FIRST SEARCH IF THE SIDE IS PROHIBITED ITEM IN MODIFIER MAXIMUM
                                                Try
                                                    vlngModMaxCountRow1Min = UBound(vstrGroupCodeIdParentArray, 1)
                                                    vlngModMaxCountCol1Min = UBound(vstrGroupCodeIdParentArray, 2)
                                                Catch
                                                    If Err.Number = 9 Then
                                                        vlngModMaxCountRow1Min = 0
                                                        vlngModMaxCountCol1Min = 0
                                                    End If
                                                End Try

                                                If vlngModMaxCountRow1Min > 0 And vlngModMaxCountCol1Min > 0 Then

                                                    vblnGroupCodeFound1Min = False
                                                    For vlngITMModCountRowMax = 0 To vlngModMaxCountRow1Min

                                                        For vlngITMModCountColMax = 0 To vlngModMaxCountCol1Min

                                                            If vstrItemID1MinOptID.Trim = vstrGroupCodeIdParentArray(vlngITMModCountRowMax, vlngITMModCountColMax) _
                                                            AndAlso vboolGroupCodeIdFoundArray(vlngITMModCountRowMax, vlngITMModCountColMax) = False Then

                                                                vstrGroupCodeIdChaildArray(vlngITMModCountRowMax, vlngITMModCountColMax) = vstrItemCodeBevAloha.Trim
                                                                vblnGroupCodeFound1Max = True
                                                                vblnGroupCodeFound1Min = True

                                                                'WE HAVE THAT VALUE NOW AT
                                                                'vstrGroupCodeIdChaildArray(vlngITMModCountRowMax, vlngITMModCountColMax)
                                                                Exit For
                                                            End If
                                                        Next
                                                        If vblnGroupCodeFound1Min = True Then
                                                            vblnGroupCodeFound1Min = False
                                                            Exit For
                                                        End If
                                                    Next

                                                End If
                                            End If
                                            Exit For
                                        End If
                                    Catch
                                    End Try
                                End If
                            End If
                        Catch

                        End Try
                    Next
                    ' vblnModMaxProhibited is set True only by the refusal in the last pass, so
                    ' only that refusal stops the method here.
                    If vblnModMaxProhibited Then
                        Exit Sub
                    End If
                End If
            End If

            vblnModifiersItemDeletedMin = False

            ' Template-parent path. It runs when no pass linked the item as a child, the row did
            ' not come from a maximum requirement (column 24 is 0) but did come from a minimum one
            ' (column 26 is 1), and the item's modifier group under the active option equals
            ' column 19. AndAlso short-circuits the combined And result, so
            ' fFindModifierGroupCodeID runs only when the earlier terms are all True.
            If (Not vblnModMaxProhibited) And (Not vblnGroupCodeFound1Max) And vboolRestaurantToppingOption _
                And (vintFromModMaxReq = 0) And (vintFromModMinReq = 1) _
                AndAlso fFindModifierGroupCodeID(vstrItemCodeBevAloha.Trim, vstrActiveModifierOpt.Trim).Trim = vstrActiveTemplateOptID.Trim Then

                Try
                    ' Column 23 of the selected row serves as the parent ID for the link made
                    ' below.
                    vstrTemplateParentID = grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells(23).Value
                Catch ex1 As Exception
                    vstrTemplateParentID = ""
                End Try
                ' Set before the search, so that if no child cell is claimed later the doc ID is
                ' taken from column 28 of the selected row.
                vblnModifiersItemDeletedMin = True

                Try
                    vlngModifiersCountMinArray = UBound(vlngModifiersMaximumItem)
                Catch
                    If Err.Number = 9 Then
                        vlngModifiersCountMinArray = 0
                    End If
                End Try

                If vlngModifiersCountMinArray > 0 Then
                    ' Finds the first live, incomplete maximum slot whose item ID equals the
                    ' template parent ID. It then writes the new item into the first unfound group
                    ' cell with that parent. Unlike the minimum passes, this path does not set
                    ' vblnGroupCodeFound1Max.
                    For iCtMods = 1 To vlngModifiersCountMinArray
                        Try
                            If (vlngModifiersMaximumItem(iCtMods) > 0) Then
                                Try
                                    vlngModifiersItemIdMax = vlngModifiersRequiredItemIdMax(iCtMods)
                                Catch ex1 As Exception
                                    vlngModifiersItemIdMax = ""
                                End Try
                                Try
                                    vlngModifiersModNameMax = vlngModifiersRequiredModNameMax(iCtMods)
                                Catch ex1 As Exception
                                    vlngModifiersModNameMax = ""
                                End Try
                                vstrItemName1MinOption = FindItemNameInfo(vlngModifiersItemIdMax.Trim)
                                Try
                                    vboolModifierDeletedMax = vboolModifierRequiredDeletedMax(iCtMods)
                                Catch ex1 As Exception
                                    vboolModifierDeletedMax = False
                                End Try
                                Try
                                    vlngModifiersGroupIdMax = vlngModifiersRequiredGroupIdMax(iCtMods)
                                Catch ex1 As Exception
                                    vlngModifiersGroupIdMax = ""
                                End Try
                                Try
                                    vlngModifiersMaximumAdded = vlngModifiersMaximumItemAdded(iCtMods)
                                Catch ex1 As Exception
                                    vlngModifiersMaximumAdded = 0
                                End Try
                                Try
                                    vstrModifiersRndDocMax = vstrModifiersRequiredRndDocMax(iCtMods)
                                Catch ex1 As Exception
                                    vstrModifiersRndDocMax = ""
                                End Try
                                Try
                                    vlngModifiersMaximumCompleted = vlngModifiersMaximumItemCompleted(iCtMods)
                                Catch ex1 As Exception
                                    vlngModifiersMaximumCompleted = False
                                End Try
                                Try
                                    vlngModifiersRowCountSelMax = vlngModifiersRowCountItemSelMax(iCtMods)
                                Catch ex1 As Exception
                                    vlngModifiersRowCountSelMax = 0
                                End Try

                                If Not (vboolModifierDeletedMax) Then
                                    Try
                                        If Not (vlngModifiersMaximumItemCompleted(iCtMods)) _
                                        AndAlso vstrTemplateParentID.Trim = vlngModifiersItemIdMax.Trim Then

                                            Try
                                                vlngModMaxCountRow1Min = UBound(vstrGroupCodeIdParentArray, 1)
                                                vlngModMaxCountCol1Min = UBound(vstrGroupCodeIdParentArray, 2)
                                            Catch
                                                If Err.Number = 9 Then
                                                    vlngModMaxCountRow1Min = 0
                                                    vlngModMaxCountCol1Min = 0
                                                End If
                                            End Try

                                            If vlngModMaxCountRow1Min > 0 And vlngModMaxCountCol1Min > 0 Then

                                                vblnGroupCodeFound1Min = False
                                                For vlngITMModCountRowMax = 0 To vlngModMaxCountRow1Min

                                                    For vlngITMModCountColMax = 0 To vlngModMaxCountCol1Min

                                                        If vstrTemplateParentID.Trim = vstrGroupCodeIdParentArray(vlngITMModCountRowMax, vlngITMModCountColMax) _
                                                        AndAlso vboolGroupCodeIdFoundArray(vlngITMModCountRowMax, vlngITMModCountColMax) = False Then

                                                            vstrGroupCodeIdChaildArray(vlngITMModCountRowMax, vlngITMModCountColMax) = vstrItemCodeBevAloha.Trim
                                                            vblnGroupCodeFound1Min = True
                                                            Exit For
                                                        End If

                                                    Next
                                                    If vblnGroupCodeFound1Min = True Then
                                                        vblnGroupCodeFound1Min = False
                                                        Exit For
                                                    End If
                                                Next

                                            End If
                                            ' Leaves the slot loop after the first matching slot,
                                            ' whether or not a group cell was found.
                                            Exit For
                                        End If
                                    Catch

                                    End Try
                                End If
                            End If
                        Catch

                        End Try
                    Next
                End If
            End If

            ' CDbl throws if the text is not numeric. The exception reaches the outer handler and
            ' the method ends without adding anything.
            vdblItemQty = CDbl(txtQtyPizza.Text)
            ' The active modifier option text drives the keyword checks below and is passed to
            ' both add calls.
            vstrActiveModifierCodeIDMax = vstrActiveModifierOpt

            'QUANTITY OF TOPPINGS
            If (vboolRestaurantToppingOption) Then
                ' The checks run in this order and the first hit wins: "no" gives 2, "extra" or
                ' "top" gives 3, and "side", "mitad" or "mtd" gives 4. The text is lowercased
                ' first, so "No Extra Cheese" gives 2. "no" must stand as a whole word; the other
                ' keywords match as substrings. When no keyword matches, vintValueItemModifier is
                ' set to 1.
                If (System.Text.RegularExpressions.Regex.IsMatch(vstrActiveModifierCodeIDMax.Trim.ToLower, "\bno\b")) Then
                    ' vintValueItemModifier is a class-level field. Outside topping mode it is not
                    ' set here and keeps its previous value; it is passed on only in the modifier
                    ' add call.
                    vintValueItemModifier = 2
                ElseIf (InStr(1, vstrActiveModifierCodeIDMax.Trim.ToLower, "extra", vbBinaryCompare) > 0) Then
                    vintValueItemModifier = 3
                ElseIf (InStr(1, vstrActiveModifierCodeIDMax.Trim.ToLower, "top", vbBinaryCompare) > 0) Then
                    vintValueItemModifier = 3
                ElseIf (InStr(1, vstrActiveModifierCodeIDMax.Trim.ToLower, "side", vbBinaryCompare) > 0 _
                    Or InStr(1, vstrActiveModifierCodeIDMax.Trim.ToLower, "mitad", vbBinaryCompare) > 0 _
                     Or InStr(1, vstrActiveModifierCodeIDMax.Trim.ToLower, "mtd", vbBinaryCompare) > 0) Then
                    vintValueItemModifier = 4
                ElseIf (InStr(1, vstrActiveModifierCodeIDMax.Trim.ToLower, "extra", vbBinaryCompare) < 0) And (InStr(1, vstrActiveModifierCodeIDMax.Trim.ToLower, "top", vbBinaryCompare) > 0) Then
                    vintValueItemModifier = 1
                ElseIf (InStr(1, vstrActiveModifierCodeIDMax.Trim.ToLower, "extra", vbBinaryCompare) = 0) And (InStr(1, vstrActiveModifierCodeIDMax.Trim.ToLower, "top", vbBinaryCompare) = 0) _
                    And (Not System.Text.RegularExpressions.Regex.IsMatch(vstrActiveModifierCodeIDMax.Trim.ToLower, "\bno\b")) And (InStr(1, vstrActiveModifierCodeIDMax.Trim.ToLower, "side", vbBinaryCompare) = 0) Then
                    vintValueItemModifier = 1
                End If
            End If

            'FOR NOT TOPPINGS VIEW GET BLANK PARENT
            If vboolRestaurantToppingOption = False Then
                ' Standalone item: a new random doc ID from fSearchRandom(6) identifies the row.
                ' The same ID is handed to the modifier menu so that its modifiers attach to this
                ' row.
                vstrRndDOCIDItem = fSearchRandom(6)
                vstrRndDOCIDModFrmGrd = vstrRndDOCIDItem 'Modifier random same as item in the event obj is deleted

                vlngFindItemOrderDetailID = AddPizzaItemsAloha(vstrItemCodeBevAloha.Trim, vdblItemQty, vstrSizeID, vstrSizeName, vstrActiveMenuOpt, vstrActiveModifierCodeIDMax, vstrRndDOCIDItem)
            Else

                ' Each topping addition starts as neither a parent nor a sub-item, with no parent
                ' code; the branches below set these values.
                vintItemParentInOrder = 0
                vintSubItemInOrder = 0
                vstrItemParentCodeBevAloha = ""

                'Find Modifier parent Item
                vstrSelModifierCodeID = m_vstrOptionModifierGroupIdSelected

                'THIS CAN NOT BE EMPTY
                If vstrSelModifierCodeID.Trim = "" Then
                    'THE EMPTY FLAG M_vstrOptionModifierGroupIdSelected IS FOR THE ITEM GROUPS MODIFIERS BASED
                    'SO WHENEVER THE OPTION WAS WHATEVER OR EXTRA
                    'THEY WON'T FILL THAT... HERE I'LL DO EXTRA VALIDATION
                    vstrSelModifierCodeID = fFindModifierGroupCodeID(vstrItemCodeBevAloha.Trim, vstrActiveModifierCodeIDMax.Trim)
                End If

                'SUBITEMS
                vstrRndDOCIDMod = ""
                ' vlngFindItemMaximumCount is read right after this call. It decides whether the
                ' new item is a parent with maximum requirements or a child looking for one.
                ValidateItemModifierHasRequirement(vstrItemCodeBevAloha.Trim)

                If vlngFindItemMaximumCount > 0 Then
                    ' A parent rebuilds the four group arrays from scratch. ReDim without Preserve
                    ' discards any cells left by an earlier parent. Example: a count of 2 with
                    ' vlngFindItemTotalMaximumCount(2) = 3 gives 3 by 4 arrays, 12 cells that each
                    ' list this item as parent.
                    ReDim vstrGroupCodeIdParentArray(vlngFindItemMaximumCount, vlngFindItemTotalMaximumCount(vlngFindItemMaximumCount))
                    ReDim vstrGroupCodeIdChaildArray(vlngFindItemMaximumCount, vlngFindItemTotalMaximumCount(vlngFindItemMaximumCount))
                    ReDim vboolGroupCodeIdFoundArray(vlngFindItemMaximumCount, vlngFindItemTotalMaximumCount(vlngFindItemMaximumCount))

                    ReDim vstrGroupRndDOCIDParentArray(vlngFindItemMaximumCount, vlngFindItemTotalMaximumCount(vlngFindItemMaximumCount))
                    ' One doc ID is shared by the parent row and every cell, so each child later
                    ' claimed from these cells carries the parent's doc ID into the grid.
                    vstrRndDOCIDParent = fSearchRandom(6)
                    For vlngITMModCountRowMax = 0 To vlngFindItemMaximumCount
                        For vlngITMModCountColMax = 0 To vlngFindItemTotalMaximumCount(vlngFindItemMaximumCount)
                            vstrGroupCodeIdParentArray(vlngITMModCountRowMax, vlngITMModCountColMax) = vstrItemCodeBevAloha.Trim
                            vstrGroupCodeIdChaildArray(vlngITMModCountRowMax, vlngITMModCountColMax) = ""
                            vboolGroupCodeIdFoundArray(vlngITMModCountRowMax, vlngITMModCountColMax) = False

                            vstrGroupRndDOCIDParentArray(vlngITMModCountRowMax, vlngITMModCountColMax) = vstrRndDOCIDParent
                        Next
                    Next

                    'ADDED FOR ACCOUNT PARENT ITEMS
                    vstrItemParentCodeBevAloha = vstrItemCodeBevAloha.Trim
                    ' Marks the row as a parent (1) and not a sub-item (0), with itself as parent
                    ' code and its shared doc ID used for both the row and the menu refresh.
                    vintItemParentInOrder = 1
                    vintSubItemInOrder = 0
                    vstrRndDOCIDMod = vstrRndDOCIDParent
                    vstrRndDOCIDModFrmGrd = vstrRndDOCIDMod
                Else

                    vblnModMaxProhibited = False
                    'RETURN THE PARENT MODIFIER GROUP ID
                    Try
                        vlngModMaxCountRow1Min = UBound(vstrGroupCodeIdParentArray, 1)
                        vlngModMaxCountCol1Min = UBound(vstrGroupCodeIdParentArray, 2)
                    Catch
                        If Err.Number = 9 Then
                            vlngModMaxCountRow1Min = 0
                            vlngModMaxCountCol1Min = 0
                        End If
                    End Try

                    ' Child lookup: the first unfound cell whose child equals the new item code
                    ' supplies the parent code and doc ID. The cell is then marked found, so a
                    ' second copy of the same item must match another cell. Example: an earlier
                    ' pass wrote X into cell (0,1); adding X now takes that cell's parent and doc
                    ' ID and sets its found flag.
                    If vlngModMaxCountRow1Min > 0 AndAlso vlngModMaxCountCol1Min > 0 Then

                        vblnGroupCodeFound1Min = False
                        For vlngITMModCountRowMax = 0 To vlngModMaxCountRow1Min

                            For vlngITMModCountColMax = 0 To vlngModMaxCountCol1Min

                                If vstrGroupCodeIdChaildArray(vlngITMModCountRowMax, vlngITMModCountColMax) = vstrItemCodeBevAloha.Trim _
                                AndAlso vboolGroupCodeIdFoundArray(vlngITMModCountRowMax, vlngITMModCountColMax) = False Then
                                    'Found the PARENT ID
                                    vblnModifiersItemDeletedMin = False

                                    vstrItemParentCodeBevAloha = vstrGroupCodeIdParentArray(vlngITMModCountRowMax, vlngITMModCountColMax)
                                    vstrRndDOCIDMod = vstrGroupRndDOCIDParentArray(vlngITMModCountRowMax, vlngITMModCountColMax)
                                    vboolGroupCodeIdFoundArray(vlngITMModCountRowMax, vlngITMModCountColMax) = True
                                    'TRUE WHEN SUB MODIFIERS
                                    vintSubItemInOrder = 1
                                    vblnGroupCodeFound1Min = True
                                    Exit For
                                End If
                            Next
                            If vblnGroupCodeFound1Min = True Then
                                vblnGroupCodeFound1Min = False
                                Exit For
                            End If
                        Next
                    End If

                    ' Still True only when the template-parent path ran and no cell was claimed.
                    ' Column 28 of the selected row then supplies the doc ID, and the item is
                    ' treated as a sub-item.
                    If vblnModifiersItemDeletedMin Then
                        Try
                            vstrRndDOCIDMod = grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells(28).Value
                        Catch ex1 As Exception
                            vstrRndDOCIDMod = ""
                        End Try
                        vintSubItemInOrder = 1
                    End If

                    ' When there is still no doc ID, a new one is created, with one exception. For
                    ' no, extra or top modifiers (values 2 and 3) on a row whose column 6 item
                    ' name contains mitad, the row's column 28 doc ID and column 23 parent are
                    ' reused.
                    If vstrRndDOCIDMod.Trim = "" Then

                        If vintValueItemModifier = 2 Or vintValueItemModifier = 3 Then

                            'PIZZA VALIDATION AN NO PARENT CASES FOR TOPPINS
                            vstrParentItemName = FindItemNameInfo(CStr(grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells(6).Value))

                            If InStr(1, vstrParentItemName.Trim.ToLower, "mitad", vbBinaryCompare) > 0 Then
                                Try
                                    vstrRndDOCIDMod = grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells(28).Value
                                Catch ex1 As Exception
                                    vstrRndDOCIDMod = ""
                                End Try

                                Try
                                    vstrItemParentCodeBevAloha = grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells(23).Value
                                Catch ex1 As Exception
                                    vstrItemParentCodeBevAloha = ""
                                End Try

                                ' A reused non-empty doc ID marks the row as a sub-item. An empty
                                ' one gets a fresh ID and no parent, so the row stands on its own.
                                If vstrRndDOCIDMod.Trim <> "" Then
                                    vintSubItemInOrder = 1
                                Else
                                    vstrRndDOCIDMod = fSearchRandom(6)
                                    vstrItemParentCodeBevAloha = ""
                                End If
                            Else
                                vstrRndDOCIDMod = fSearchRandom(6)
                            End If
                        Else
                            vstrRndDOCIDMod = fSearchRandom(6)
                        End If
                    End If

                    ' The chosen doc ID is kept for the modifier menu refresh after the add call.
                    vstrRndDOCIDModFrmGrd = vstrRndDOCIDMod

                    ' Without a found parent, the item is recorded as its own parent.
                    If vstrItemParentCodeBevAloha.Trim = "" Then
                        vstrItemParentCodeBevAloha = vstrItemCodeBevAloha.Trim
                    End If
                End If

                ' Writes the modifier row from the group code, modifier value, parent code, parent
                ' and sub-item flags and doc ID gathered above, and returns its order detail ID.
                vlngFindItemOrderDetailID = AddPizzaItemsModifierAloha(vstrItemCodeBevAloha.Trim, vdblItemQty, vstrSizeID, vstrSizeName, vstrActiveMenuOpt, vstrSelModifierCodeID.Trim, vintValueItemModifier, vstrItemParentCodeBevAloha.Trim, vintItemParentInOrder, vstrActiveModifierCodeIDMax, vintSubItemInOrder, vstrRndDOCIDMod)
            End If

            ' The flag is cleared before the menu refresh and read right after it; only a True
            ' value adds a go-back history entry.
            vboolModifiersItemDisplayed = False
            DisplayMenuModifiersItems(vstrItemCodeBevAloha.Trim, True, vlngFindItemOrderDetailID, vstrRndDOCIDModFrmGrd, vintForceGroupFilter, vintFromIdAlly)

            If vboolModifiersItemDisplayed Then

                'Stacked foward Modifier Code ID selected
                vboolModifiersItemDisplayed = False
                ' Go-back history for the modifier menu. Example: on first use UBound throws with
                ' error 9, the count becomes 1, the arrays are sized 0 to 1 and slot 0 is written.
                ' Next time UBound returns 1, the count becomes 2 and slot 1 is written. With any
                ' other error number, the count grows from its previous value.
                Dim vblnGoBackNotDimensioned As Boolean = False
                Try
                    vlngModMenuKeyOptCountGoBack = UBound(vstrLastModMenuGrpIDSelectedGoBack)
                Catch
                    If Err.Number = 9 Then
                        vblnGoBackNotDimensioned = True
                    End If
                End Try

                If vblnGoBackNotDimensioned Then
                    vlngModMenuKeyOptCountGoBack = 1
                Else
                    vlngModMenuKeyOptCountGoBack += 1
                End If

                ReDim Preserve vstrLastModMenuGrpIDSelectedGoBack( _
                vlngModMenuKeyOptCountGoBack)
                ReDim Preserve vstrLastModMenuIDTypeSelectedGoBack( _
                vlngModMenuKeyOptCountGoBack)

                Try
                    vstrLastModMenuGrpIDSelectedGoBack(vlngModMenuKeyOptCountGoBack - 1) = vstrItemCodeBevAloha
                    ' Type marker 2 is stored beside the item code. Both arrays are resized
                    ' together, so their indexes stay aligned.
                    vstrLastModMenuIDTypeSelectedGoBack(vlngModMenuKeyOptCountGoBack - 1) = 2
                Catch ex As Exception

                End Try
                ' A new go-back entry restarts forward navigation: the forward arrays are resized
                ' to indexes 0 and 1, keeping what those two held, and the start flag is set.
                vboolModMenuKeyOptCountGoForwardStart = True
                ReDim Preserve vstrLastModMenuGrpIDSelectedGoForward(1)
                ReDim Preserve vstrLastModMenuIDTypeSelectedGoForward(1)

            End If

            ' After the add, the next unmet minimum requirement is shown on the modifier toolbar.
            vblnModifierMinimumisDisplayed = False

            ' FOR SELECTED ITEM
            Try
                vlngModifiersCountMinArray = UBound(vlngModifiersMinumumItem)
            Catch
                If Err.Number = 9 Then
                    ' Here a failed UBound with error 9 gives -1 instead of 0. Either value fails
                    ' the > 0 test, so no requirement is shown.
                    vlngModifiersCountMinArray = -1
                End If
            End Try

            If (vlngModifiersCountMinArray > 0) Then
                For vlngModCountRow1Min = 0 To vlngModifiersCountMinArray
                    If (vlngModifiersMinumumItem(vlngModCountRow1Min) > 0) Then

                        Try
                            vboolModifierDeletedMin = vboolModifierRequiredDeletedMin(vlngModCountRow1Min)
                        Catch ex1 As Exception
                            vboolModifierDeletedMin = False
                        End Try

                        Try
                            vboolModifierDisplayedMin = vboolModifierRequiredDisplayedMin(vlngModCountRow1Min)
                        Catch ex1 As Exception
                            vboolModifierDisplayedMin = False
                        End Try
                        Try
                            vstrItemID1MinOptID = vlngModifiersRequiredItemIdMin(vlngModCountRow1Min)
                        Catch ex1 As Exception
                            vstrItemID1MinOptID = ""
                        End Try
                        Try
                            vstrModifiersRndDocMin = vstrModifiersRequiredRndDocMin(vlngModCountRow1Min)
                        Catch ex1 As Exception
                            vstrModifiersRndDocMin = ""
                        End Try

                        If Not (vboolModifierDeletedMin) Then
                            If Not (vboolModifierDisplayedMin) Then

                                'GET LANNERO CONTROL and add the modifier
                                If vstrItemCodeBevAloha.Trim = vstrItemID1MinOptID.Trim Then
                                    ' This loop looks first for an undisplayed slot whose required
                                    ' item is the one just added. Marking it displayed keeps the
                                    ' same slot from being pushed again on a later call.
                                    vboolModifierRequiredDisplayedMin(vlngModCountRow1Min) = True
                                    Try
                                        vstrItemName1MinOptName = vlngModifiersRequiredModNameMin(vlngModCountRow1Min)
                                    Catch ex1 As Exception
                                        vstrItemName1MinOptName = ""
                                    End Try
                                    Try
                                        vlngModifiersGroupIdMin = vlngModifiersRequiredGroupIdMin(vlngModCountRow1Min)
                                    Catch ex1 As Exception
                                        vlngModifiersGroupIdMin = ""
                                    End Try

                                    vblnModifierMinimumisDisplayed = True

                                    ' Shows the slot's group on the modifier toolbar under the
                                    ' active menu option, labelled with the slot's modifier name.
                                    PushToolBarModifiers(vstrActiveMenuOpt.Trim, _
                                    vlngModifiersGroupIdMin.Trim, vstrItemName1MinOptName.Trim)

                                    Exit For
                                End If
                            End If
                        End If
                    End If

                Next

                'IF EXIST CHANGE THE MODIFIER GROUP ID
                If vblnModifierMinimumisDisplayed = False Then

                    'IF THE FIRST LOOP DIDN'T FOUND NOTHING
                    For vlngModCountRow1Min = 0 To vlngModifiersCountMinArray
                        ' Fallback when no slot matched the added item: the first non-deleted,
                        ' undisplayed slot with a positive minimum is marked displayed and shown
                        ' instead.
                        If (vlngModifiersMinumumItem(vlngModCountRow1Min) > 0) Then

                            vboolModifierDeletedMin = vboolModifierRequiredDeletedMin(vlngModCountRow1Min)
                            vboolModifierDisplayedMin = vboolModifierRequiredDisplayedMin(vlngModCountRow1Min)
                            vstrItemID1MinOptID = vlngModifiersRequiredItemIdMin(vlngModCountRow1Min)
                            vstrModifiersRndDocMin = vstrModifiersRequiredRndDocMin(vlngModCountRow1Min)

                            If Not (vboolModifierDeletedMin) Then
                                If Not (vboolModifierDisplayedMin) Then

                                    'GET LANNERO CONTROL and add the modifier
                                    'ITEM
                                    vboolModifierRequiredDisplayedMin(vlngModCountRow1Min) = True
                                    Try
                                        vstrItemName1MinOptName = vlngModifiersRequiredModNameMin(vlngModCountRow1Min)
                                    Catch ex1 As Exception
                                        vstrItemName1MinOptName = ""
                                    End Try
                                    Try
                                        vlngModifiersGroupIdMin = vlngModifiersRequiredGroupIdMin(vlngModCountRow1Min)
                                    Catch ex1 As Exception
                                        vlngModifiersGroupIdMin = ""
                                    End Try

                                    PushToolBarModifiers(vstrActiveMenuOpt.Trim, _
                                    vlngModifiersGroupIdMin.Trim, vstrItemName1MinOptName.Trim)

                                    Exit For

                                End If
                            End If
                        End If
                    Next
                End If
            End If

        Catch ex1 As Exception

        End Try

    End Sub

End Class
