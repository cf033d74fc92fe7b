' Adds one menu item, chosen by its code, to the order in the shopping-cart grid of this
' point-of-sale form. In normal mode the item becomes a new top-level line; in topping mode
' (vboolRestaurantToppingOption) it becomes a modifier line attached to the selected cart row. The
' single method first validates the form and reads several cells of the selected row. It then
' matches the new item against shared arrays of minimum and maximum modifier requirements and
' parent-child slots, updating their counts and slots as it goes. Finally it calls the form's add
' routines and refreshes the modifier toolbar, product-dimension and forced-choice displays.
' Because the arrays, pixel id counters and random doc ids live outside the method, each call
' changes what the next call finds.
Imports System.Data.SqlClient
Imports System.Text.Encoding
Imports System.Media
Imports NAudio
Imports NAudio.CoreAudioApi
Imports NAudio.Wave
Imports NAudio.Mixer
Imports System.Runtime.InteropServices
Imports System.Web
Imports System.Security.Cryptography.X509Certificates
Imports System.Math
Imports MySql.Data.MySqlClient
Imports System.ComponentModel
Imports System.Drawing.Color
Imports System.IO.File
Imports System.Threading.Thread
Imports System.Web.Script.Serialization
Imports System.Web.Script.Services
Imports System.Net.Mail
Imports lannero.cPOS_printing


Partial Public Class frmLanneRo
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Runs in three stages. First it validates the form and reads the selected cart row. Next it
    ''' matches the new item against the minimum and maximum modifier requirement arrays. Last it
    ''' adds the line through AddPizzaItemsDiscountNewPOS in normal mode or
    ''' AddPizzaItemsModifierOrderNewPOS in topping mode, then refreshes the displays. An empty
    ''' aioItemCode returns early, but only after the quantity box and the customer info may already
    ''' have been updated. Requirement counts raised during matching stay raised if a later step
    ''' returns or fails.
    ''' </summary>
    Private Sub AddNewItemOrderDiscountDRD(ByVal aioItemCode As String)
        Dim vlngNumRowsAffected As Integer
        ' vintPos is a checkpoint number reported by both error messages at the end. Its values
        ' repeat: 5, 8, 22 and 23 are each set at two places. A reported number therefore narrows
        ' a failure to a couple of places rather than exactly one.
        Dim vintPos As Integer = 0
        Try
            Dim vstrMifierItemSearchID As String = ""
            Dim vstrItemNameSelected As String = ""
            Dim vintModifiersPosMin As Integer = 0
            Dim vlngModifiersCountMin As Long = 0
            Dim vlngModifiersCountGroupMin As Long = 0
            Dim vlngModifiersTotalCountMin As Long = 0
            Dim vboolModifiersRequiredMin As Boolean = False
            Dim vintModifiersPosMax As Integer = 0
            Dim vintModifiersPosGroup As Integer = 0
            Dim vlngModifiersCountMax As Long = 0
            Dim vboolModifiererItemAdded As Boolean = False
            Dim vboolModifiersMinimunNotSatisfaId As Boolean = False
            Dim vlngModifiersMaximumNotSatisfaId As Boolean = False
            Dim vboolModifierTotalMax As Boolean = False
            Dim vstrItemNameChoose As String = ""
            Dim vintLineNumber As Integer = 0
            Dim vstrItemNameOrderSelected As String = ""
            Dim vstrOrderNotes As String = ""
            Dim vboolModifiersPosMaxFound As Boolean = False
            Dim vstrItemLevelOneSearchID As String = ""
            Dim vstrItemLevelTwoSearchID As String = ""
            Dim vboolItemLevelOneAdded As Boolean = False
            Dim vintModifiersPosMin2 As Integer = 0
            Dim vstrMifierItemSearchID2 As String = ""
            Dim vboolModifiersRequiredLevel1 As Boolean = False
            Dim vboolModifiersRequiredLevel2 As Boolean = False
            Dim vboolModifierGroupRequired As Boolean = False
            Dim vstrParentItemCode As String = ""
            Dim vintParentItemPos As Integer = 0
            Dim vstrParentItemSelected As String = ""
            Dim vboolchoiceItemSelected As Boolean = False
            Dim vstrItemChildOptionAdded As String = ""
            Dim vstrItemChildGrpOptionAdded As String = ""
            Dim vstrItemParentGrpOptionAdded As String = ""
            Dim vboolserviceForcedChoiceYesAdded As Boolean = False
            Dim vintSelectedForcedChoiceQuestion As Integer = 0
            Dim vstrSelectedMenuOption As String = ""
            Dim vboolModifiersPianoPieMode As Boolean = False
            Dim vstrCurrentModifiersGroupCodeIDSelected As String = ""
            Dim vintModifiersGroupCodePos As Integer = 0
            Dim vintLastRowGrid As Integer = 0
            Dim vintActiveForcedChoiceCode As Integer = 0
            Dim vstrItemCodeForceChoiceParent As String = ""
            Dim vstrForcedChoiceOption As String = ""
            Dim vboolForceChoiceOptionAdded As Boolean = False
            Dim vstrItemCodeForceChoiceChild As String = ""
            Dim vlngNumRowsAffectedPixel As Integer
            Dim vstrForcedChoiceAbbreviationParent As String = ""
            Dim vstrForcedChoiceIDParent As String = ""
            Dim vstrForcedChoiceAbbreviationChild As String = ""
            Dim vstrForcedChoiceIDChild As String = ""
            Dim vboolPopUpModNameShow As Boolean = False
            Dim vstrModifiersMenuOptSelecte As String = ""
            Dim vintLinkOptionSelected As Integer = 0
            Dim vstrLastRandomItemModDocID As String = ""
            Dim vboolModifierItemAddedParent As Boolean = False
            Dim vstrModDispMenuOptSearch As String = ""
            Dim vstrModDispGrpIdSearch As String = ""
            Dim vstrModDispItmIdSearch As String = ""
            Dim vintValueItemModifierPar As Integer = 0
            Dim vstrModifierRndDDSearch As String = ""
            Dim vstrModifiersParentItem As String = ""
            Dim vintModifierParentPos As Integer = 0
            Dim vboolModifierHasChildFound As Boolean = False
            Dim vstrModifierChildSearchID As String = ""
            Dim vintAutomaticAddSelection As Integer = 0
            Dim vstrModDispOptSearchAuto As String = ""
            Dim vstrLastRandomItemModHasBeenTaken As String = ""
            Dim vboolItemLevelOneModifierAddedParent As Boolean = False
            Dim vboolModifierOptTotalMaxParent As Boolean = False
            Dim vboolItemLevelOneModifierItemAdded As Boolean
            Dim vboolModifierOptTotalMax As Boolean
            Dim vstrRndDocIDModifierParent As String = ""
            Dim vstrModifierChildOptSelectGrp As String = ""
            Dim vstrRndDocIDModifierChild As String = ""
            Dim vboolPriceZeroForced As Boolean = False
            Dim vstrItemCodeSearchParent As String = ""
            Dim vboolShowOnlyModifierDefaultPrice As Boolean = False
            Dim vstrModifiersItemIDSelected As String = ""
            Dim vboolDefaultModifierAddedMinimunParent As Boolean = False
            Dim vstrItemModifiersCodeIDSelected As String = ""
            Dim vstrModifierDefaultSelectedCode As String = ""
            Dim vintModifierDefaultPrice As Integer = 0
            Dim vboolAddingDefaultMinimun As Boolean = False
            Dim vboolAddingDefaultMaximun As Boolean = False
            Dim vlngNumRowsAffectedLocal As Integer
            Dim vstrRndDocIDParent As String = ""
            Dim vboolItemAddedParent As Boolean = False
            Dim vdbolModifierOptTotalMax1 As Boolean
            Dim vintApplyCharChange As Integer
            Dim vstrStyleApplyChanged As String = ""
            Dim vboolIfItemHasForceChoiceLink As Boolean
            Dim vstrRandomNumber As String
            Dim vintSelectedLinkOptQuestion As Integer
            Dim vboolIsFromPartner As Boolean
            Dim vlngCompanyIDSelected As Integer
            Dim vboolItemFoundModifierOptionOnShoppingCar As Boolean
            Dim vintModifierPosOptMin2 As Integer
            Dim vstrItemCodeSelectedMin As String = ""
            Dim vstrModifierSelectedMin As String = ""
            Dim vintRowCount1 As Integer = 0
            Dim vlngModifiersCount As Long = 0
            Dim vlngModifiersMaxCountGroup As Long = 0
            Dim vlngModifiersMaxCountOpt As Long = 0
            Dim vintRowCountGroup As Integer = 0
            Dim vintRowCount2 As Integer = 0
            Dim vlngRowCount1 As Long = 0
            Dim vlngItemOrderLineIdSelected As Long = 0
            Dim vintIsFromPartner As Integer = 0
            Dim vstrModifierItemIdFound As String = ""
            ' An exception not caught by a nested Try ends the whole add and shows message #449008
            ' with the last checkpoint. Counts, slots and grid rows changed before the failure are
            ' left as they are, since nothing here rolls them back.
            Try
                vintPos = 1
                ' The three checks run in this order and each returns at once, so at most one
                ' message is shown. Only vintPos has changed when one of them fails, so the form
                ' and the shared arrays are untouched.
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
                ' Checkpoint 5 is set here and again inside the second maximum scan, so error
                ' reports with 5 can come from either place.
                vintPos = 5
                ' In topping mode the new item becomes a modifier of the selected cart row, so a
                ' selected row is required before anything else runs. This check is what lets the
                ' later direct reads of grdShoppingCar.CurrentRow.Index in this mode run without
                ' their own null test.
                If vboolRestaurantToppingOption Then
                    If grdShoppingCar.CurrentRow Is Nothing OrElse grdShoppingCar.CurrentRow.Index = -1 Then
                        MsgBox("You must select the Item before add Ingredient.", MsgBoxStyle.Critical)
                        Exit Sub
                    End If
                End If


                Dim vstrCurrentMenuID As String = ""
                Dim vstrCurrentMenuSearchID As String
                Dim vstrCurrentMenuDescipSearch As String = ""
                Dim vdbolItemPricePizza As Double = 0
                Dim vintPickUp As Integer
                vintPos = 8
                vstrCurrentMenuSearchID = ""
                'Get the company used for vaxip to display the prod. dim.
                vintPickUp = 0
                Dim vintInternalVaxiPhone As Integer
                Dim vlngCompanyIDUsedSelected As Integer
                vlngCompanyIDUsedSelected = 0
                vintInternalVaxiPhone = 0
                ' The company id and the internal flag are set only when m_vboolEnabledCompanyID
                ' is on. Otherwise both stay 0 and are passed that way to the related-items,
                ' modifier, dimension and forced-choice lookups further down.
                If m_vboolEnabledCompanyID Then
                    vlngCompanyIDUsedSelected = vintSelectedCallCpnyID
                    vintInternalVaxiPhone = 1
                End If

                ' An empty quantity box is filled with 1, so the Val reads that follow give 1
                ' instead of 0. Text such as "2x" is left in the box as typed.
                If txtQtyPizza.Text = "" Then
                    txtQtyPizza.Text = 1
                End If
                ' Val reads only the leading number, so "2x" gives 2 and text with no leading
                ' digits gives 0.
                vdbolQtySelectedForcedChoice = Val(txtQtyPizza.Text)
                ' Customer order info is saved only while the cart has no rows, that is, before
                ' the first line of an order. This runs before the empty item code check below, so
                ' it happens even when no item ends up being added.
                If grdShoppingCar.Rows.Count <= 0 Then
                    SaveCustomerOrderInf()
                End If

                ' The item code from the caller is kept in vstrCurrentMenuSearchID and trimmed at
                ' each later use. It is the key for every requirement match, slot write and add
                ' call below.
                vstrCurrentMenuSearchID = aioItemCode
                vintPos = 9
                ' Every checked category button is visited and the last one wins; its Tag becomes
                ' the menu id passed to the add routines. Its Text is held only briefly, because
                ' the description is overwritten unconditionally after the forced-question check
                ' further down.
                For Each vctToolBarButton As ToolStripButton In ctToolBarGral3MenuCategory.Items.OfType(Of ToolStripButton)()
                    If vctToolBarButton.Checked Then
                        vstrCurrentMenuID = vctToolBarButton.Tag
                        vstrCurrentMenuDescipSearch = vctToolBarButton.Text
                    End If
                Next
                vintPos = 12
                ' With no item code there is nothing to add, so the method returns here. The
                ' quantity and customer info steps above have already run by this point.
                If vstrCurrentMenuSearchID = "" Then
                    Exit Sub
                End If
                vboolchoiceItemSelected = False
                vintPos = 13
                If vboolRestaurantToppingOption Then
                    vintPos = 16
                    ' Index > 0 skips the first grid row as well as the no-row case. So when the
                    ' first row is selected, every parent field read below keeps its initial
                    ' value, an empty string, 0 or Nothing.
                    If grdShoppingCar.CurrentRow.Index > 0 Then
                        Try
                            ' Each cell is read in its own Try. A missing cell, or a Nothing value
                            ' whose ToString throws, falls back to an empty string or 0 for that
                            ' field only, and the other reads still run. Cell 6 feeds the parent
                            ' item code that the first maximum scan compares against.
                            If Not String.IsNullOrEmpty(grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells.Item(6).Value.ToString) Then
                                vstrItemCodeSearchParent = grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells.Item(6).Value
                            Else
                                vstrItemCodeSearchParent = ""
                            End If
                        Catch ex As Exception
                            vstrItemCodeSearchParent = ""
                        End Try
                        vintPos = 17
                        Try
                            ' Cell 19 is kept as vstrStyleApplyChanged. It is later compared with
                            ' the group code found for the new item under the active modifier
                            ' option, in the partner slot update.
                            vstrStyleApplyChanged = grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells.Item(19).Value
                        Catch ex As Exception
                            vstrStyleApplyChanged = ""
                        End Try
                        vintPos = 18
                        Try
                            If Not String.IsNullOrEmpty(grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells.Item(16).Value.ToString) Then
                                vstrForcedChoiceOption = grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells.Item(16).Value
                            Else
                                vstrForcedChoiceOption = ""
                            End If
                        Catch ex As Exception
                            vstrForcedChoiceOption = ""
                        End Try
                        vintPos = 19
                        Try
                            ' Cell 24 sets vintApplyCharChange. The value 1 switches the parent
                            ' lookup from cell 6 to cell 23 in the second maximum scan and in the
                            ' minimum scans.
                            If Not String.IsNullOrEmpty(grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells.Item(24).Value.ToString) Then
                                vintApplyCharChange = grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells.Item(24).Value
                            Else
                                vintApplyCharChange = 0
                            End If
                        Catch ex As Exception
                            vintApplyCharChange = 0
                        End Try
                        vintPos = 20
                        Try
                            ' No fallback is set for cell 25. On a failed read vstrRandomNumber
                            ' keeps its previous value, which is Nothing on the first read.
                            vstrRandomNumber = grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells.Item(25).Value
                        Catch ex As Exception
                        End Try
                        vintPos = 21
                        Try
                            ' Cell 23 becomes vstrModifiersParentItem. The second maximum scan
                            ' matches entries against it when the charge-change flag is 1.
                            vstrModifiersParentItem = grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells.Item(23).Value
                        Catch ex As Exception
                            vstrModifiersParentItem = ""
                        End Try
                        vintPos = 22
                        ' Cell 26 sets vintIsFromPartner. Only the value 1 lets the partner slot
                        ' update, before the quantity parse, run at all.
                        Try
                            If Not String.IsNullOrEmpty(grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells.Item(26).Value.ToString) Then
                                vintIsFromPartner = grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells.Item(26).Value
                            Else
                                vintIsFromPartner = 0
                            End If
                        Catch ex As Exception
                            vintIsFromPartner = 0
                        End Try
                    End If
                    vintPos = 23
                    ' vboolModifierOptTotalMax starts True. It is cleared when an open maximum
                    ' entry matches the selected row, and the second scan runs only while it is
                    ' still True.
                    vboolModifierOptTotalMax = True
                    Try
                        ' UBound throws when the array is not allocated. When that error has
                        ' number 9 the count becomes 0, and for any other number it keeps its
                        ' starting value of 0. Either way the scans below are skipped.
                        vlngModifiersCount = UBound(vlngModifiersMaximumItem, 1)
                    Catch ex As Exception
                        If Err.Number = 9 Then
                            vlngModifiersCount = 0
                        End If
                    End Try
                    vintPos = 2
                    If vlngModifiersCount > 0 Then
                        ' Maximum entries are scanned from index 1, while the minimum scans
                        ' further down start at index 0. Only entries with a positive maximum
                        ' count take part in the scan.
                        For vlngRowCount1 = 1 To vlngModifiersCount
                            If vlngModifiersMaximumItem(vlngRowCount1) > 0 Then
                                vintPos = 3
                                Try
                                    ' These assignments go to variables declared outside this
                                    ' method, so after the loop they hold the fields of the last
                                    ' entry examined. Each read has its own fallback, so a shorter
                                    ' parallel array does not stop the scan.
                                    vlngModifiersItemIdMax = vlngModifiersRequiredItemIdMax(vlngRowCount1)
                                Catch ex As Exception
                                    vlngModifiersItemIdMax = ""
                                End Try
                                Try
                                    vlngModifiersModNameMax = vlngModifiersRequiredModNameMax(vlngRowCount1)
                                Catch ex As Exception
                                    vlngModifiersModNameMax = ""
                                End Try
                                vstrItemNameSelected = Modgrl.FindItemNameInfo(vlngModifiersItemIdMax)
                                Try
                                    vboolModifierDeletedMax = vboolModifierRequiredDeletedMax(vlngRowCount1)
                                Catch ex As Exception
                                    vboolModifierDeletedMax = False
                                End Try
                                Try
                                    vlngModifiersGroupIdMax = vlngModifiersRequiredGroupIdMax(vlngRowCount1)
                                Catch ex As Exception
                                    vlngModifiersGroupIdMax = ""
                                End Try
                                Try
                                    vlngModifiersMaximumAdded = vlngModifiersMaximumItemAdded(vlngRowCount1)
                                Catch ex As Exception
                                    vlngModifiersMaximumAdded = 0
                                End Try
                                Try
                                    vstrModifiersRndDocMax = vstrModifiersRequiredRndDocMax(vlngRowCount1)
                                Catch ex As Exception
                                    vstrModifiersRndDocMax = ""
                                End Try
                                Try
                                    vlngModifiersMaximumCompleted = vlngModifiersMaximumItemCompleted(vlngRowCount1)
                                Catch ex As Exception
                                    vlngModifiersMaximumCompleted = False
                                End Try
                                Try
                                    vlngModifiersRowCountSelMax = vlngModifiersRowCountItemSelMax(vlngRowCount1)
                                Catch ex As Exception
                                    vlngModifiersRowCountSelMax = 0
                                End Try
                                vintPos = 4
                                ' An entry matches when it is not deleted, its maximum is not
                                ' completed, and its item id equals the selected row's item code
                                ' after both are trimmed. Example: a row code "P10" and an entry
                                ' id " P10" match. The first match ends the scan.
                                If vboolModifierDeletedMax = False Then
                                    If vlngModifiersMaximumItemCompleted(vlngRowCount1) = False Then
                                        If vstrItemCodeSearchParent.Trim = vlngModifiersItemIdMax.Trim Then
                                            vboolModifierOptTotalMax = False  'exit the loop for parent adding
                                            Exit For
                                        End If
                                    End If
                                End If
                            End If
                        Next
                        'Adding Required Item forced in the modifiers logic.
                        If vboolModifierOptTotalMax = True And vboolRestaurantToppingOption = True Then
                            ' Second pass, run only in topping mode and only when the first pass
                            ' found no match. With vintApplyCharChange = 1 an entry must match the
                            ' cell 23 value, and the scan stops there. With any other value every
                            ' open entry clears the flag without stopping, so the loop runs to its
                            ' end.
                            For vlngRowCount1 = 1 To vlngModifiersCount
                                If vlngModifiersMaximumItem(vlngRowCount1) > 0 Then
                                    vintPos = 5
                                    Try
                                        vlngModifiersItemIdMax = vlngModifiersRequiredItemIdMax(vlngRowCount1)
                                    Catch ex As Exception
                                        vlngModifiersItemIdMax = ""
                                    End Try
                                    Try
                                        vlngModifiersModNameMax = vlngModifiersRequiredModNameMax(vlngRowCount1)
                                    Catch ex As Exception
                                        vlngModifiersModNameMax = ""
                                    End Try
                                    vstrItemNameSelected = ""
                                    Try
                                        vstrItemNameSelected = Modgrl.FindItemNameInfo(vlngModifiersItemIdMax)
                                    Catch ex As Exception

                                    End Try
                                    Try
                                        vboolModifierDeletedMax = vboolModifierRequiredDeletedMax(vlngRowCount1)
                                    Catch ex As Exception
                                        vboolModifierDeletedMax = False
                                    End Try
                                    Try
                                        vlngModifiersGroupIdMax = vlngModifiersRequiredGroupIdMax(vlngRowCount1)
                                    Catch ex As Exception
                                        vlngModifiersGroupIdMax = ""
                                    End Try
                                    Try
                                        vlngModifiersMaximumAdded = vlngModifiersMaximumItemAdded(vlngRowCount1)
                                    Catch ex As Exception
                                        vlngModifiersMaximumAdded = 0
                                    End Try
                                    Try
                                        vlngModifiersMaximumCompleted = vlngModifiersMaximumItemCompleted(vlngRowCount1)
                                    Catch ex As Exception
                                        vlngModifiersMaximumCompleted = False
                                    End Try
                                    Try
                                        vlngModifiersRowCountSelMax = vlngModifiersRowCountItemSelMax(vlngRowCount1)
                                    Catch ex As Exception
                                        vlngModifiersRowCountSelMax = 0
                                    End Try
                                    Try
                                        vstrModifiersRndDocMax = vstrModifiersRequiredRndDocMax(vlngRowCount1)
                                    Catch ex As Exception
                                        vstrModifiersRndDocMax = ""
                                    End Try
                                    vintPos = 6
                                    'Validate if the parent item is equal to required code item and if is different than the item itself
                                    If vboolModifierDeletedMax = False Then
                                        If vlngModifiersMaximumItemCompleted(vlngRowCount1) = False Then
                                            If vintApplyCharChange = 1 Then
                                                If vstrModifiersParentItem.Trim = vlngModifiersItemIdMax.Trim Then
                                                    vboolModifierOptTotalMax = False  'exit the loop for parent adding
                                                    Exit For
                                                End If
                                            Else
                                                vboolModifierOptTotalMax = False
                                            End If
                                        End If
                                    End If
                                End If
                            Next
                        End If
                    End If
                End If

                'Validate Minimun Required Item to be Prompt.
                vboolAddingDefaultMinimun = False
                ' Minimum requirement processing starts here and runs in both modes.
                ' vboolAddingDefaultMinimun becomes True only when the new item is written into a
                ' child slot. That True value later blocks the partner slot update.
                vboolDefaultModifierAddedMinimunParent = False
                Try
                    ' A UBound failure with a number other than 9 leaves the count from the
                    ' maximum scan above, not 0. In normal mode that count is still the initial 0.
                    vlngModifiersCount = UBound(vlngModifiersMinumumItem, 1)
                Catch ex As Exception
                    If Err.Number = 9 Then
                        vlngModifiersCount = 0
                    End If
                End Try
                vintPos = 7
                ' The selected row is read again here in both modes, replacing the topping-mode
                ' values read above. These conditions use And, not AndAlso, so the cell is still
                ' read for row 0. A throw lands in the Catch, and row 0 itself always yields the
                ' empty or 0 fallback.
                If grdShoppingCar.Rows.Count > 0 Then
                    Try
                        If Not String.IsNullOrEmpty(grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells.Item(16).Value.ToString) And grdShoppingCar.CurrentRow.Index > 0 Then
                            vstrForcedChoiceOption = grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells.Item(16).Value
                        Else
                            vstrForcedChoiceOption = ""
                        End If
                    Catch ex As Exception
                        vstrForcedChoiceOption = ""
                    End Try
                    Try
                        If Not String.IsNullOrEmpty(grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells.Item(24).Value.ToString) And grdShoppingCar.CurrentRow.Index > 0 Then
                            vintApplyCharChange = grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells.Item(24).Value
                        Else
                            vintApplyCharChange = 0
                        End If
                    Catch ex As Exception
                        vintApplyCharChange = 0
                    End Try
                    Try
                        ' vstrRandomNumber is replaced only when cell 25 has text. There is no
                        ' else branch to clear it.
                        If Not String.IsNullOrEmpty(grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells.Item(25).Value.ToString) And grdShoppingCar.CurrentRow.Index > 0 Then
                            vstrRandomNumber = grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells.Item(25).Value
                        End If
                    Catch ex As Exception
                    End Try
                End If
                ' The parent code used by the minimum scans comes from cell 23 only when
                ' vintApplyCharChange is 1. Every other combination, including cell 16 = "2",
                ' reads cell 6. An empty cart leaves the code empty; topping mode cannot reach
                ' here with an empty cart because of the selected-row check.
                If vstrForcedChoiceOption.Trim = "2" And vintApplyCharChange <> 1 Then
                    If grdShoppingCar.Rows.Count > 0 Then
                        Try
                            If Not String.IsNullOrEmpty(grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells.Item(6).Value.ToString) And grdShoppingCar.CurrentRow.Index > 0 Then
                                vstrItemCodeSearchParent = grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells.Item(6).Value
                            Else
                                vstrItemCodeSearchParent = ""
                            End If
                        Catch ex As Exception
                            vstrItemCodeSearchParent = ""
                        End Try
                    End If
                Else
                    If grdShoppingCar.Rows.Count > 0 Then
                        If vintApplyCharChange = 1 Then ' if the user pick the charge change
                            Try
                                If Not String.IsNullOrEmpty(grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells.Item(23).Value.ToString) And grdShoppingCar.CurrentRow.Index > 0 Then
                                    vstrItemCodeSearchParent = grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells.Item(23).Value
                                Else
                                    vstrItemCodeSearchParent = ""
                                End If
                            Catch ex As Exception
                                vstrItemCodeSearchParent = ""
                            End Try
                        Else 'Take the parent item
                            Try
                                If Not String.IsNullOrEmpty(grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells.Item(6).Value.ToString) And grdShoppingCar.CurrentRow.Index > 0 Then
                                    vstrItemCodeSearchParent = grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells.Item(6).Value
                                Else
                                    vstrItemCodeSearchParent = ""
                                End If
                            Catch ex As Exception
                                vstrItemCodeSearchParent = ""
                            End Try
                        End If

                    End If
                End If

                vintPos = 8
                If vlngModifiersCount > 0 Then
                    ' This is the first of up to three passes over the minimum entries, each
                    ' stopping at its first hit. It requires the entry's item id to equal the
                    ' parent code from the selected row. So an open minimum tied to that row's
                    ' item is served before any other open minimum.
                    For vintRowCount1 = 0 To vlngModifiersCount
                        If vlngModifiersMinumumItem(vintRowCount1) > 0 Then
                            vintPos = 22
                            vstrItemCodeSelectedMin = ""
                            Try
                                vstrItemCodeSelectedMin = vlngModifiersRequiredItemIdMin(vintRowCount1)
                            Catch ex As Exception
                                vstrItemCodeSelectedMin = ""
                            End Try
                            vstrModifierSelectedMin = ""
                            ' A failed name read leaves vstrModifierSelectedMin empty, since it
                            ' was cleared just before the read.
                            Try
                                vstrModifierSelectedMin = vlngModifiersRequiredModNameMin(vintRowCount1)
                            Catch ex As Exception
                            End Try
                            Try
                                vboolModifierAddedMin = vboolModifierRequiredAddedMin(vintRowCount1)
                            Catch ex As Exception
                                vboolModifierAddedMin = False
                            End Try
                            Try
                                vlngModifierCompletedMin = vlngModifierRequiredCompletedMin(vintRowCount1)
                            Catch ex As Exception
                                vlngModifierCompletedMin = 0
                            End Try
                            Try
                                vboolModifierDisplayedMin = vboolModifierRequiredDisplayedMin(vintRowCount1)
                            Catch ex As Exception
                                vboolModifierDisplayedMin = False
                            End Try
                            Try
                                vboolModifierDeletedMin = vboolModifierRequiredDeletedMin(vintRowCount1)
                            Catch ex As Exception
                                vboolModifierDeletedMin = False
                            End Try
                            Try
                                vlngModifiersGroupIdMin = vlngModifiersRequiredGroupIdMin(vintRowCount1)
                            Catch ex As Exception
                                vlngModifiersGroupIdMin = ""
                            End Try
                            Try
                                vstrModifiersRndDocMin = vstrModifiersRequiredRndDocMin(vintRowCount1)
                            Catch ex As Exception
                                vstrModifiersRndDocMin = ""
                            End Try
                            vintPos = 23
                            'Validate Modifiers Minimun Required Item
                            If vboolModifierDeletedMin = False Then
                                ' This Try wraps a single entry. A failure skips only that entry,
                                ' and the scan continues with the next index.
                                Try
                                    ' An entry stays open while its completed count is below its
                                    ' minimum. Example: with minimum 2 and completed 1, 1 < 2 so
                                    ' the entry accepts this item; the increment makes it 2, and
                                    ' the next call skips the entry. ValidateItemModRequirement
                                    ' must also return True for the entry's group id and the new
                                    ' item code.
                                    If vlngModifierCompletedMin < vlngModifiersMinumumItem(vintRowCount1) Then
                                        If vstrItemCodeSearchParent.Trim = vstrItemCodeSelectedMin.Trim Then
                                            If Modgrl.ValidateItemModRequirement(vlngModifiersGroupIdMin.Trim, vstrCurrentMenuSearchID.Trim) = True Then
                                                ' The entry is marked added and its completed count
                                                ' raised here, before any line is added. The count
                                                ' therefore stays spent even if the add further down
                                                ' fails or the method returns early.
                                                vboolchoiceItemSelected = True
                                                vboolModifierRequiredAddedMin(vintRowCount1) = True
                                                vlngModifierRequiredCompletedMin(vintRowCount1) += 1
                                                'validate if the modifier parent cut of is chaged or not
                                                If vboolRestaurantToppingOption Then
                                                    vboolDefaultModifierAddedMinimunParent = False
                                                    Try
                                                        ' If UBound throws, the empty Catch leaves both
                                                        ' bounds at their values from an earlier step. Those
                                                        ' are 0 on the first use in a call.
                                                        vlngModifiersMaxCountGroup = UBound(vstrGroupCodeIdParentArray, 1)
                                                        vlngModifiersMaxCountOpt = UBound(vstrGroupCodeIdParentArray, 2)
                                                        If Err.Number = 9 Then
                                                            vlngModifiersMaxCountGroup = 0
                                                            vlngModifiersMaxCountOpt = 0
                                                        End If
                                                    Catch ex As Exception
                                                    End Try
                                                    ' Both bounds must be above 0. An array whose upper
                                                    ' bound is 0 in either dimension is treated as
                                                    ' having no slots.
                                                    If vlngModifiersMaxCountGroup > 0 And vlngModifiersMaxCountOpt > 0 Then
                                                        vboolModifierHasChildFound = False
                                                        For vintRowCountGroup = 0 To vlngModifiersMaxCountGroup
                                                            ' The inner Exit For leaves only the option loop.
                                                            ' The flag carries the hit to the group loop, which
                                                            ' resets the flag and exits too, so at most one slot
                                                            ' is written.
                                                            For vintRowCount2 = 0 To vlngModifiersMaxCountOpt
                                                                If vstrItemCodeSelectedMin.Trim = vstrGroupCodeIdParentArray(vintRowCountGroup, vintRowCount2).Trim Then
                                                                    If vboolGroupCodeIdFoundArray(vintRowCountGroup, vintRowCount2) = False Then
                                                                        vstrGroupCodeIdChaildArray(vintRowCountGroup, vintRowCount2) = vstrCurrentMenuSearchID.Trim
                                                                        vboolAddingDefaultMinimun = True
                                                                        vboolModifierHasChildFound = True
                                                                        Exit For
                                                                    End If
                                                                End If
                                                            Next
                                                            If vboolModifierHasChildFound Then
                                                                vboolModifierHasChildFound = False
                                                                Exit For
                                                            End If
                                                        Next
                                                    End If
                                                End If
                                                ' Exit For ends the pass once one entry has taken
                                                ' the item, even if other entries are also open.
                                                Exit For
                                            End If
                                        End If
                                    End If
                                Catch ex As Exception

                                End Try
                            End If
                        End If
                    Next
                    ' Second pass, run only when the first pass gave no hit. Any open entry whose
                    ' group passes ValidateItemModRequirement takes the item, regardless of the
                    ' parent code. The whole loop shares one Try, so an error ends this pass
                    ' instead of skipping a single entry.
                    If vboolchoiceItemSelected = False Then
                        'Loop to check if others items different than the parent items to add on modifier list
                        Try
                            For vintRowCount1 = 0 To vlngModifiersCount
                                If vlngModifiersMinumumItem(vintRowCount1) > 0 Then
                                    vintPos = 28
                                    vstrItemCodeSelectedMin = ""
                                    Try
                                        vstrItemCodeSelectedMin = vlngModifiersRequiredItemIdMin(vintRowCount1)
                                    Catch ex As Exception
                                        vstrItemCodeSelectedMin = ""
                                    End Try
                                    vstrModifierSelectedMin = ""
                                    Try
                                        vstrModifierSelectedMin = vlngModifiersRequiredModNameMin(vintRowCount1)
                                    Catch ex As Exception
                                    End Try
                                    Try
                                        vboolModifierAddedMin = vboolModifierRequiredAddedMin(vintRowCount1)
                                    Catch ex As Exception
                                        vboolModifierAddedMin = False
                                    End Try
                                    Try
                                        vlngModifierCompletedMin = vlngModifierRequiredCompletedMin(vintRowCount1)
                                    Catch ex As Exception
                                        vlngModifierCompletedMin = 0
                                    End Try
                                    Try
                                        vboolModifierDisplayedMin = vboolModifierRequiredDisplayedMin(vintRowCount1)
                                    Catch ex As Exception
                                        vboolModifierDisplayedMin = False
                                    End Try
                                    Try
                                        vboolModifierDeletedMin = vboolModifierRequiredDeletedMin(vintRowCount1)
                                    Catch ex As Exception
                                        vboolModifierDeletedMin = False
                                    End Try
                                    Try
                                        vlngModifiersGroupIdMin = vlngModifiersRequiredGroupIdMin(vintRowCount1)
                                    Catch ex As Exception
                                        vlngModifiersGroupIdMin = ""
                                    End Try
                                    Try
                                        vstrModifiersRndDocMin = vstrModifiersRequiredRndDocMin(vintRowCount1)
                                    Catch ex As Exception
                                        vstrModifiersRndDocMin = ""
                                    End Try
                                    vintPos = 29
                                    'Validate Modifiers Minimun Required Item
                                    If vboolModifierDeletedMin = False Then
                                        ' The same open test as the first pass applies, without
                                        ' the parent-code match. Example: minimum 1 and completed
                                        ' 0 accept the item once, after which the entry is closed.
                                        If vlngModifierCompletedMin < vlngModifiersMinumumItem(vintRowCount1) Then
                                            If Modgrl.ValidateItemModRequirement(vlngModifiersGroupIdMin.Trim, vstrCurrentMenuSearchID.Trim) = True Then
                                                vboolchoiceItemSelected = True
                                                vboolModifierRequiredAddedMin(vintRowCount1) = True
                                                vlngModifierRequiredCompletedMin(vintRowCount1) += 1
                                                If vboolRestaurantToppingOption Then
                                                    'validate if the modifier parent cut of is changed or not
                                                    vboolDefaultModifierAddedMinimunParent = False
                                                    vlngModifiersMaxCountGroup = UBound(vstrGroupCodeIdParentArray, 1)
                                                    vlngModifiersMaxCountOpt = UBound(vstrGroupCodeIdParentArray, 2)
                                                    If Err.Number = 9 Then
                                                        vlngModifiersMaxCountGroup = 0
                                                        vlngModifiersMaxCountOpt = 0
                                                    End If
                                                    If vlngModifiersMaxCountGroup > 0 And vlngModifiersMaxCountOpt > 0 Then
                                                        vboolModifierHasChildFound = False
                                                        For vintRowCountGroup = 0 To vlngModifiersMaxCountGroup
                                                            For vintRowCount2 = 0 To vlngModifiersMaxCountOpt
                                                                If vstrItemCodeSelectedMin.Trim = vstrGroupCodeIdParentArray(vintRowCountGroup, vintRowCount2).Trim Then
                                                                    If vboolGroupCodeIdFoundArray(vintRowCountGroup, vintRowCount2) = False Then
                                                                        vstrGroupCodeIdChaildArray(vintRowCountGroup, vintRowCount2) = vstrCurrentMenuSearchID.Trim
                                                                        vboolAddingDefaultMinimun = True
                                                                        vboolModifierHasChildFound = True
                                                                        Exit For
                                                                    End If
                                                                End If
                                                            Next
                                                            If vboolModifierHasChildFound Then
                                                                vboolModifierHasChildFound = False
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
                    ' Third pass, reached only when neither earlier pass selected an entry. It
                    ' applies the open-entry and group tests of the second pass and also looks up
                    ' the display names of both items.
                    If vboolchoiceItemSelected = False Then
                        'Loop validation to check again if others items different than the parent items to add on modifier list
                        Try
                            For vintRowCount1 = 0 To vlngModifiersCount
                                If vlngModifiersMinumumItem(vintRowCount1) > 0 Then
                                    vintPos = 30
                                    vstrItemCodeSelectedMin = ""
                                    Try
                                        vstrItemCodeSelectedMin = vlngModifiersRequiredItemIdMin(vintRowCount1)
                                    Catch ex As Exception
                                        vstrItemCodeSelectedMin = ""
                                    End Try
                                    vstrModifierSelectedMin = ""
                                    Try
                                        vstrModifierSelectedMin = vlngModifiersRequiredModNameMin(vintRowCount1)
                                    Catch ex As Exception
                                    End Try
                                    Try
                                        vboolModifierAddedMin = vboolModifierRequiredAddedMin(vintRowCount1)
                                    Catch ex As Exception
                                        vboolModifierAddedMin = False
                                    End Try
                                    Try
                                        vlngModifierCompletedMin = vlngModifierRequiredCompletedMin(vintRowCount1)
                                    Catch ex As Exception
                                        vlngModifierCompletedMin = 0
                                    End Try
                                    Try
                                        vboolModifierDisplayedMin = vboolModifierRequiredDisplayedMin(vintRowCount1)
                                    Catch ex As Exception
                                        vboolModifierDisplayedMin = False
                                    End Try
                                    Try
                                        vboolModifierDeletedMin = vboolModifierRequiredDeletedMin(vintRowCount1)
                                    Catch ex As Exception
                                        vboolModifierDeletedMin = False
                                    End Try
                                    Try
                                        vlngModifiersGroupIdMin = vlngModifiersRequiredGroupIdMin(vintRowCount1)
                                    Catch ex As Exception
                                        vlngModifiersGroupIdMin = ""
                                    End Try
                                    Try
                                        vstrModifiersRndDocMin = vstrModifiersRequiredRndDocMin(vintRowCount1)
                                    Catch ex As Exception
                                        vstrModifiersRndDocMin = ""
                                    End Try
                                    vintPos = 31
                                    'Validate Modifiers Minimun Required Item
                                    If vboolModifierDeletedMin = False Then
                                        If vlngModifierCompletedMin < vlngModifiersMinumumItem(vintRowCount1) Then
                                            vstrItemNameChoose = Modgrl.FindItemNameInfo(vstrItemCodeSelectedMin)
                                            vstrItemNameOrderSelected = Modgrl.FindItemNameInfo(vstrCurrentMenuSearchID.Trim)
                                            If Modgrl.ValidateItemModRequirement(vlngModifiersGroupIdMin.Trim, vstrCurrentMenuSearchID.Trim) = True Then
                                                ' This pass does not set vboolchoiceItemSelected,
                                                ' but it still marks the entry added and raises its
                                                ' completed count.
                                                vboolModifierRequiredAddedMin(vintRowCount1) = True
                                                vlngModifierRequiredCompletedMin(vintRowCount1) += 1
                                                'validate if the modifier parent cut of is chaged or not
                                                If vboolRestaurantToppingOption Then
                                                    vboolDefaultModifierAddedMinimunParent = False
                                                    Try
                                                        vlngModifiersMaxCountGroup = UBound(vstrGroupCodeIdParentArray, 1)
                                                        vlngModifiersMaxCountOpt = UBound(vstrGroupCodeIdParentArray, 2)
                                                    Catch ex As Exception
                                                        If Err.Number = 9 Then
                                                            vlngModifiersMaxCountGroup = 0
                                                            vlngModifiersMaxCountOpt = 0
                                                        End If
                                                    End Try
                                                    If vlngModifiersMaxCountGroup > 0 And vlngModifiersMaxCountOpt > 0 Then
                                                        vboolModifierHasChildFound = False
                                                        For vintRowCountGroup = 0 To vlngModifiersMaxCountGroup
                                                            For vintRowCount2 = 0 To vlngModifiersMaxCountOpt
                                                                If vstrItemCodeSelectedMin.Trim = vstrGroupCodeIdParentArray(vintRowCountGroup, vintRowCount2).Trim Then
                                                                    If vboolGroupCodeIdFoundArray(vintRowCountGroup, vintRowCount2) = False Then
                                                                        vstrGroupCodeIdChaildArray(vintRowCountGroup, vintRowCount2) = vstrCurrentMenuSearchID.Trim
                                                                        vboolAddingDefaultMinimun = True
                                                                        vboolModifierHasChildFound = True
                                                                        ' Writing a child slot in this pass returns from the
                                                                        ' whole method. On this path no line is added and no
                                                                        ' display is refreshed, yet the count raised just
                                                                        ' above stays raised.
                                                                        Exit Sub
                                                                    End If
                                                                End If
                                                            Next
                                                            If vboolModifierHasChildFound Then
                                                                vboolModifierHasChildFound = False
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
                        If vboolDefaultModifierAddedMinimunParent Then
                            Exit Sub
                        End If
                    End If
                End If
                'check from here if the change from no to yes is secuendia or not
                vboolItemFoundModifierOptionOnShoppingCar = False
                ' The partner slot update runs only under all of these conditions: topping mode,
                ' no child slot written above, no charge change on the selected row (cell 24 = 0),
                ' and that row is from a partner (cell 26 = 1).
                If vboolDefaultModifierAddedMinimunParent = False And vboolAddingDefaultMinimun = False And vboolRestaurantToppingOption = True And vintApplyCharChange = 0 And vintIsFromPartner = 1 Then
                    ' fFindModifierGroupCodeID gives the group code of the new item under the
                    ' active modifier option. Only when it equals cell 19 of the selected row is
                    ' the row's cell 23 item looked up among the maximum entries.
                    If Modgrl.fFindModifierGroupCodeID(vstrCurrentMenuSearchID.Trim, vstrActiveModifierOpt.Trim).Trim = vstrStyleApplyChanged.Trim Then
                        Try
                            If Not String.IsNullOrEmpty(grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells.Item(23).Value.ToString) Then
                                vstrModifierItemIdFound = grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells.Item(23).Value
                            Else
                                vstrModifierItemIdFound = ""
                            End If
                        Catch ex As Exception
                            vstrModifierItemIdFound = ""
                        End Try
                        ' Setting this flag makes the modifier branch fall back to the selected
                        ' row's cell 28 doc id. That happens unless the branch's own slot lookup
                        ' finds a matching child slot and clears the flag.
                        vboolItemFoundModifierOptionOnShoppingCar = True
                        Try
                            ' The maximum count is read again because the minimum scans above
                            ' reused vlngModifiersCount for the minimum array.
                            vlngModifiersCount = UBound(vlngModifiersMaximumItem, 1)
                        Catch ex As Exception
                            If Err.Number = 9 Then
                                vlngModifiersCount = 0
                            End If
                        End Try
                        If vlngModifiersCount > 0 Then
                            Try
                                ' The first open maximum entry whose item id equals the cell 23
                                ' value is used. Its fields are copied into the same shared
                                ' variables as in the maximum scans, and the scan ends after it
                                ' whether or not a free slot exists.
                                For vlngRowCount1 = 1 To vlngModifiersCount
                                    If vlngModifiersMaximumItem(vlngRowCount1) > 0 Then
                                        Try
                                            vlngModifiersItemIdMax = vlngModifiersRequiredItemIdMax(vlngRowCount1)
                                        Catch ex As Exception
                                            vlngModifiersItemIdMax = ""
                                        End Try
                                        Try
                                            vlngModifiersModNameMax = vlngModifiersRequiredModNameMax(vlngRowCount1)
                                        Catch ex As Exception
                                            vlngModifiersModNameMax = ""
                                        End Try
                                        vstrItemNameSelected = Modgrl.FindItemNameInfo(vlngModifiersItemIdMax)
                                        Try
                                            vboolModifierDeletedMax = vboolModifierRequiredDeletedMax(vlngRowCount1)
                                        Catch ex As Exception
                                            vboolModifierDeletedMax = False
                                        End Try
                                        Try
                                            vlngModifiersGroupIdMax = vlngModifiersRequiredGroupIdMax(vlngRowCount1)
                                        Catch ex As Exception
                                            vlngModifiersGroupIdMax = ""
                                        End Try
                                        Try
                                            vlngModifiersMaximumAdded = vlngModifiersMaximumItemAdded(vlngRowCount1)
                                        Catch ex As Exception
                                            vlngModifiersMaximumAdded = 0
                                        End Try
                                        Try
                                            vstrModifiersRndDocMax = vstrModifiersRequiredRndDocMax(vlngRowCount1)
                                        Catch ex As Exception
                                            vstrModifiersRndDocMax = ""
                                        End Try
                                        Try
                                            vlngModifiersMaximumCompleted = vlngModifiersMaximumItemCompleted(vlngRowCount1)
                                        Catch ex As Exception
                                            vlngModifiersMaximumCompleted = False
                                        End Try
                                        Try
                                            vlngModifiersRowCountSelMax = vlngModifiersRowCountItemSelMax(vlngRowCount1)
                                        Catch ex As Exception
                                            vlngModifiersRowCountSelMax = 0
                                        End Try
                                        If vboolModifierDeletedMax = False Then
                                            If vlngModifiersMaximumItemCompleted(vlngRowCount1) = False Then
                                                If vstrModifierItemIdFound.Trim = vlngModifiersItemIdMax.Trim Then
                                                    Try
                                                        vlngModifiersMaxCountGroup = UBound(vstrGroupCodeIdParentArray, 1)
                                                        vlngModifiersMaxCountOpt = UBound(vstrGroupCodeIdParentArray, 2)
                                                    Catch ex As Exception
                                                        If Err.Number = 9 Then
                                                            vlngModifiersMaxCountGroup = 0
                                                            vlngModifiersMaxCountOpt = 0
                                                        End If
                                                    End Try
                                                    If vlngModifiersMaxCountGroup > 0 And vlngModifiersMaxCountOpt > 0 Then
                                                        vboolModifierHasChildFound = False
                                                        For vintRowCountGroup = 0 To vlngModifiersMaxCountGroup
                                                            For vintRowCount2 = 0 To vlngModifiersMaxCountOpt
                                                                ' The slot is matched by a parent code equal to the
                                                                ' cell 23 item, and only a slot not yet found gets
                                                                ' the new item as its child. Unlike the minimum
                                                                ' passes, this update does not set
                                                                ' vboolAddingDefaultMinimun.
                                                                If Trim(vstrModifierItemIdFound) = vstrGroupCodeIdParentArray(vintRowCountGroup, vintRowCount2).Trim Then
                                                                    If vboolGroupCodeIdFoundArray(vintRowCountGroup, vintRowCount2) = False Then
                                                                        vstrGroupCodeIdChaildArray(vintRowCountGroup, vintRowCount2) = vstrCurrentMenuSearchID.Trim
                                                                        vboolModifierHasChildFound = True
                                                                        Exit For
                                                                    End If
                                                                End If
                                                            Next
                                                            If vboolModifierHasChildFound = True Then
                                                                vboolModifierHasChildFound = False
                                                                Exit For
                                                            End If
                                                        Next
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
                    End If
                End If
                ' Text that does not parse as a number falls back to Val, as the quantity reads
                ' above do. This value, not a price, is what the non-topping add receives.
                If Not Double.TryParse(txtQtyPizza.Text, vdbolItemPricePizza) Then
                    vdbolItemPricePizza = Val(txtQtyPizza.Text)
                End If
                ' The active modifier option is captured once, so the topping value, group-code
                ' lookups and add calls below all see the same option text.
                vstrModifiersMenuOptSelecte = vstrActiveModifierOpt
                vintPos = 32

                'Validate if the product is parent or Child modifier
                If vboolRestaurantToppingOption Then
                    ' The option name is matched by substring after lowercasing, because
                    ' CompareMethod.Binary is case-sensitive; "no" only as a whole word. The order
                    ' of the tests settles overlapping names: "No Extra" gives 2 because "no" is
                    ' tested before "extra", and "Extra Top" gives 3. Every name lands in one
                    ' branch, so in topping mode the value is always set here; outside topping mode
                    ' the form-level value stays as it was.
                    If System.Text.RegularExpressions.Regex.IsMatch(vstrModifiersMenuOptSelecte.Trim.ToLower, "\bno\b") Then
                        vintValueItemModifier = 2
                    ElseIf InStr(1, vstrModifiersMenuOptSelecte.Trim.ToLower, "extra", CompareMethod.Binary) > 0 Then
                        vintValueItemModifier = 3
                    ElseIf InStr(1, vstrModifiersMenuOptSelecte.Trim.ToLower, "side", CompareMethod.Binary) > 0 Or InStr(1, vstrModifiersMenuOptSelecte.Trim.ToLower, "mitad", CompareMethod.Binary) > 0 Or InStr(1, vstrModifiersMenuOptSelecte.Trim.ToLower, "mtd", CompareMethod.Binary) > 0 Then
                        vintValueItemModifier = 4
                    ElseIf InStr(1, vstrModifiersMenuOptSelecte.Trim.ToLower, "extra", CompareMethod.Binary) = 0 And InStr(1, vstrModifiersMenuOptSelecte.Trim.ToLower, "top", CompareMethod.Binary) > 0 Then
                        vintValueItemModifier = 1
                    ElseIf InStr(1, vstrModifiersMenuOptSelecte.Trim.ToLower, "extra", CompareMethod.Binary) = 0 And InStr(1, vstrModifiersMenuOptSelecte.Trim.ToLower, "top", CompareMethod.Binary) = 0 And Not System.Text.RegularExpressions.Regex.IsMatch(vstrModifiersMenuOptSelecte.Trim.ToLower, "\bno\b") And InStr(1, vstrModifiersMenuOptSelecte.Trim.ToLower, "side", CompareMethod.Binary) = 0 Then
                        vintValueItemModifier = 1
                    End If
                End If
                ' The shared pixel counter goes up by one for every add. Normal adds point the
                ' last, parent and forced-choice ids at the new value, while topping adds take one
                ' more step. Example: counter 10 becomes 11 here. A normal add then sets the three
                ' ids to 11, and a topping add sets the modifier parent id and the counter to 12.
                m_vlngItemIdCounterPixel += 1
                ' When the item has a forced question, its description becomes "F" followed by the
                ' item code and it is remembered as the first forced-choice parent. Otherwise both
                ' are cleared. Either way this replaces the category button text read earlier.
                If CheckIfItemHasForceQuestion(vstrCurrentMenuSearchID.Trim) = True Then
                    vstrCurrentMenuDescipSearch = "F" & vstrCurrentMenuSearchID.Trim
                    mvstrForcedChoiceParentItemSelectedFirst = vstrCurrentMenuSearchID.Trim
                Else
                    mvstrForcedChoiceParentItemSelectedFirst = ""
                    vstrCurrentMenuDescipSearch = ""
                End If
                ' The combo id is reset here for normal adds. The topping branch sets it again, to
                ' the parent id.
                m_vlngComboItemIdSelectedPixel = 0

                ' A normal add starts a new parent line. A fresh random doc id is shared through
                ' mvstrLastRandomItemModDocID, and the modifier toolbar is cleared. The box
                ' quantity is stored in vdbolQtyLastSelectedSelected, which later topping adds
                ' pass as their quantity.
                If vboolRestaurantToppingOption = False Then
                    m_vlngLastItemIdSelectedPixel = m_vlngItemIdCounterPixel
                    m_vlngItemParentIdSelectedPixel = m_vlngItemIdCounterPixel
                    m_vlngLastItemIdSelectedPixelForcedChoice = m_vlngItemIdCounterPixel
                    vstrLastRandomItemModDocID = Modgrl.fSearchRandom(6)
                    vstrLastRandomItemModHasBeenTaken = vstrLastRandomItemModDocID
                    mvstrLastRandomItemModDocID = vstrLastRandomItemModDocID
                    vboolModifierItemAddedParent = False
                    ctToolBarModifiers.Items.Clear()
                    vintItemIdSelectedForceAnswerPrice = 0
                    vdbolQtyLastSelectedSelected = Val(txtQtyPizza.Text)

                    ' The second argument is the quantity parsed from the box. The returned line
                    ' id goes to the modifier display call after the branch.
                    vlngItemOrderLineIdSelected = AddPizzaItemsDiscountNewPOS(vstrCurrentMenuSearchID.Trim, vdbolItemPricePizza, vstrCurrentMenuID, vstrCurrentMenuDescipSearch, vstrActiveMenuOpt, vstrModifiersMenuOptSelecte, vstrLastRandomItemModDocID)
                    'added Related items by Discount POS
                    If vintInternalVaxiPhone = 1 Then
                        vboolIsFromPartner = True
                    Else
                        vboolIsFromPartner = False
                    End If
                    ' Related auto-sale items are added only when
                    ' fnValidateIfExistItemsRelatedAutoSales returns True for this item. They get
                    ' their own random doc id, separate from the parent line's. The item code is
                    ' passed twice, along with the group code found under the captured option.
                    If Modgrl.fnValidateIfExistItemsRelatedAutoSales(vstrCurrentMenuSearchID.Trim, vboolIsFromPartner, vlngCompanyIDUsedSelected) Then
                        Dim vstrRandomDocIdAuto As String = Modgrl.fSearchRandom(6)
                        Dim vstrGroupCodeIdSelected As String = Modgrl.fFindModifierGroupCodeID(vstrCurrentMenuSearchID.Trim, vstrModifiersMenuOptSelecte.Trim)
                        'added for discount POS here
                        fnAddItemsRelatedAutoSales(vstrCurrentMenuSearchID.Trim, vstrActiveMenuOpt, vstrGroupCodeIdSelected.Trim, vintValueItemModifier, vstrCurrentMenuSearchID.Trim, 0, vstrModifiersMenuOptSelecte, 0, vstrRandomDocIdAuto, 1, vboolIsFromPartner, vlngCompanyIDUsedSelected)
                    End If

                Else
                    ' In topping mode the modifier takes the next pixel id, and the counter moves
                    ' to it so the next add continues from there.
                    m_vlngItemParentIdSelectedModifierPixel = m_vlngItemIdCounterPixel + 1
                    m_vlngItemIdCounterPixel = m_vlngItemParentIdSelectedModifierPixel
                    Try
                        ' The modifier's parent pixel id comes from cell 30 when cells 29 and 30
                        ' differ. If cell 30 is empty or not positive, or the two cells match, the
                        ' last normal item's id is used instead. Example: cells "7" and "4" give
                        ' 4, and cells "7" and "" give the last item id. A failed read leaves the
                        ' previous value.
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
                    ' The combo id points at the last normal parent. vstrSelModifierCodeID, a
                    ' shared variable, receives the new item's group code under the option and is
                    ' passed trimmed to the modifier add.
                    m_vlngComboItemIdSelectedPixel = m_vlngItemParentIdSelectedPixel
                    vintModifiersPosGroup = 0
                    vintModifierParentPos = 0
                    vstrParentItemCode = ""
                    vstrSelModifierCodeID = Modgrl.fFindModifierGroupCodeID(vstrCurrentMenuSearchID.Trim, vstrModifiersMenuOptSelecte.Trim)
                    vstrRndDocIDModifierChild = ""
                    vintPos = 36

                    'Validate modifier has a combo item with minimun quantity of items
                    ValidateItemModifierHasRequirement(vstrCurrentMenuSearchID.Trim)
                    If vlngFindItemMaximumCount > 0 Then
                        ' ReDim without Preserve drops every slot left from an earlier parent.
                        ' Upper bounds are inclusive, so with vlngFindItemMaximumCount = 2 and
                        ' vlngFindItemTotalMaximumCount(2) = 3, each array is 3 by 4. Only the
                        ' option count stored at the last group index sizes the second dimension.
                        ReDim vstrGroupCodeIdParentArray(CInt(vlngFindItemMaximumCount), vlngFindItemTotalMaximumCount(CInt(vlngFindItemMaximumCount)))
                        ReDim vstrGroupCodeIdChaildArray(CInt(vlngFindItemMaximumCount), vlngFindItemTotalMaximumCount(CInt(vlngFindItemMaximumCount)))
                        ReDim vboolGroupCodeIdFoundArray(CInt(vlngFindItemMaximumCount), vlngFindItemTotalMaximumCount(CInt(vlngFindItemMaximumCount)))
                        ReDim vstrGroupRndDOCIDParentArray(CInt(vlngFindItemMaximumCount), vlngFindItemTotalMaximumCount(CInt(vlngFindItemMaximumCount)))
                        'this random number is for the modifier items that has quantity minimun will be asign to the parent item that has modifiers
                        vstrRndDocIDModifierParent = Modgrl.fSearchRandom(6)
                        ' Every slot is seeded with this item as parent, no child, not found, and
                        ' one shared random doc id. Modifiers later filled into these slots
                        ' therefore all link to the same doc id.
                        Try
                            For vintRowCountGroup = 0 To vlngFindItemMaximumCount
                                For vintRowCount2 = 0 To vlngFindItemTotalMaximumCount(CInt(vlngFindItemMaximumCount))
                                    vstrGroupCodeIdParentArray(vintRowCountGroup, vintRowCount2) = vstrCurrentMenuSearchID.Trim
                                    vstrGroupCodeIdChaildArray(vintRowCountGroup, vintRowCount2) = ""
                                    vboolGroupCodeIdFoundArray(vintRowCountGroup, vintRowCount2) = False
                                    vstrGroupRndDOCIDParentArray(vintRowCountGroup, vintRowCount2) = vstrRndDocIDModifierParent
                                Next
                            Next
                        Catch ex As Exception
                        End Try

                        ' The parent line links to itself: its own code is the parent, group
                        ' position 1, parent position 0, and its doc id is the one seeded into the
                        ' slots.
                        vstrParentItemCode = vstrCurrentMenuSearchID.Trim
                        vintModifiersPosGroup = 1
                        vintModifierParentPos = 0
                        vstrRndDocIDModifierChild = vstrRndDocIDModifierParent
                        vstrLastRandomItemModHasBeenTaken = vstrRndDocIDModifierChild
                    Else
                        'Validate if the modifier item selected has parent 
                        vboolDefaultModifierAddedMinimunParent = False
                        ' This branch handles a plain modifier. Its parent and doc id come from
                        ' the first child slot that holds this item code and is not yet found.
                        Try
                            vlngModifiersMaxCountGroup = UBound(vstrGroupCodeIdParentArray, 1)
                            vlngModifiersMaxCountOpt = UBound(vstrGroupCodeIdParentArray, 2)
                        Catch ex As Exception
                            If Err.Number = 9 Then
                                vlngModifiersMaxCountGroup = 0
                                vlngModifiersMaxCountOpt = 0
                            End If
                        End Try
                        If vlngModifiersMaxCountGroup > 0 AndAlso vlngModifiersMaxCountOpt > 0 Then
                            vboolModifierHasChildFound = False
                            Try
                                For vintRowCountGroup = 0 To vlngModifiersMaxCountGroup
                                    For vintRowCount2 = 0 To vlngModifiersMaxCountOpt
                                        ' A match sets the parent position to 1 and clears the
                                        ' partner flag, so the cell 28 fallback below is skipped.
                                        If vstrGroupCodeIdChaildArray(vintRowCountGroup, vintRowCount2) = vstrCurrentMenuSearchID.Trim Then
                                            If vboolGroupCodeIdFoundArray(vintRowCountGroup, vintRowCount2) = False Then
                                                vboolItemFoundModifierOptionOnShoppingCar = False
                                                vstrParentItemCode = vstrGroupCodeIdParentArray(vintRowCountGroup, vintRowCount2)
                                                vstrRndDocIDModifierChild = vstrGroupRndDOCIDParentArray(vintRowCountGroup, vintRowCount2)
                                                ' Marking the slot found stops a second add of the
                                                ' same code from reusing this parent and doc id.
                                                ' That second add takes the next matching slot, or
                                                ' none.
                                                vboolGroupCodeIdFoundArray(vintRowCountGroup, vintRowCount2) = True
                                                vintModifierParentPos = 1
                                                vboolModifierHasChildFound = True
                                                Exit For
                                            End If
                                        End If
                                    Next
                                    If vboolModifierHasChildFound Then
                                        vboolModifierHasChildFound = False
                                        Exit For
                                    End If
                                Next
                            Catch ex As Exception
                            End Try
                        End If
                        ' This is reached with the flag still True only when the partner update
                        ' ran and no child slot matched. In that case the selected row's cell 28
                        ' value becomes the doc id, and the parent position is set to 1.
                        If vboolItemFoundModifierOptionOnShoppingCar Then 'if modifier has no parent because the change from no to yes is delete
                            Try
                                vstrRndDocIDModifierChild = grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells.Item(28).Value.ToString.Trim
                            Catch ex As Exception
                                vstrRndDocIDModifierChild = ""
                            End Try
                            vintModifierParentPos = 1
                        End If
                        ' When neither a slot nor cell 28 supplied a doc id, a fresh one is drawn,
                        ' so the modifier line always carries one.
                        If vstrRndDocIDModifierChild.Trim = "" Then
                            vstrRndDocIDModifierChild = Modgrl.fSearchRandom(6)
                        End If
                        vstrLastRandomItemModHasBeenTaken = vstrRndDocIDModifierChild
                        ' Without a parent from a slot, the item is recorded as its own parent.
                        If vstrParentItemCode.Trim = "" Then
                            vstrParentItemCode = vstrCurrentMenuSearchID.Trim
                        End If
                    End If
                    vintItemIdSelectedForceAnswerPrice = 0
                    vboolModifierItemAddedParent = True
                    vintLinkOptionSelected = 1
                    ' The quantity passed is vdbolQtyLastSelectedSelected, kept from the last
                    ' normal add rather than taken from the current box value.
                    ' vintLinkOptionSelected is always 1 on this path.
                    vlngItemOrderLineIdSelected = AddPizzaItemsModifierOrderNewPOS(vstrCurrentMenuSearchID.Trim, vdbolQtyLastSelectedSelected, vstrCurrentMenuID, vstrCurrentMenuDescipSearch, vstrActiveMenuOpt, Trim(vstrSelModifierCodeID), vintValueItemModifier, vstrParentItemCode.Trim, vintModifiersPosGroup, vstrModifiersMenuOptSelecte, vintModifierParentPos, vstrRndDocIDModifierChild, vintLinkOptionSelected)
                End If

                'Add modifier item auto checked related by menu, branch and default modifier.
                vboolModifiersItemDisplayed = False
                vintPos = 40
                ' vboolModifierItemAddedParent is True only after a topping add. The menu's
                ' modifier items are therefore shown only after a normal add, using that line's id
                ' and doc id.
                If vboolModifierItemAddedParent = False Then
                    DisplayMenuModifiersItemsPixel(vstrCurrentMenuSearchID.Trim, True, vlngItemOrderLineIdSelected, vstrLastRandomItemModHasBeenTaken, vintInternalVaxiPhone, vlngCompanyIDUsedSelected)
                End If
                ' Product dimensions and the forced question are looked up for every add, in both
                ' modes, with the company id chosen at the start.
                DisplayProdDimItemsNewPOS(vstrCurrentMenuSearchID.Trim, vintInternalVaxiPhone, vlngCompanyIDUsedSelected)
                vintPos = 45
                'Validate if the item has forced choice
                FindItemHasForceQuestion(vstrCurrentMenuSearchID.Trim, 0, vintInternalVaxiPhone, vlngCompanyIDUsedSelected)

                If vboolModifiersItemDisplayed Then
                    vboolModifiersItemDisplayed = False
                    Dim vboolModMenuKeyOptCountGoBackStart As Boolean = False
                    Try
                        ' Example: if the go-back array's upper bound is 3, the count becomes 4,
                        ' both arrays grow to bound 4 with Preserve, and slot 3 gets the item
                        ' code. On first use UBound throws with number 9, the count is 1, and slot
                        ' 0 gets the code.
                        vlngModMenuKeyOptCountGoBack = UBound(vstrLastModMenuGrpIDSelectedGoBack, 1)
                    Catch ex As Exception
                        If Err.Number = 9 Then
                            vboolModMenuKeyOptCountGoBackStart = True
                        End If
                    End Try
                    If vboolModMenuKeyOptCountGoBackStart Then
                        vlngModMenuKeyOptCountGoBack = 1
                    Else
                        vlngModMenuKeyOptCountGoBack = vlngModMenuKeyOptCountGoBack + 1
                    End If
                    ReDim Preserve vstrLastModMenuGrpIDSelectedGoBack(vlngModMenuKeyOptCountGoBack)
                    ReDim Preserve vstrLastModMenuIDTypeSelectedGoBack(vlngModMenuKeyOptCountGoBack)
                    vstrLastModMenuGrpIDSelectedGoBack(vlngModMenuKeyOptCountGoBack - 1) = vstrCurrentMenuSearchID
                    ' Each go-back entry stores the item code together with the type value 2 at
                    ' the same index.
                    vstrLastModMenuIDTypeSelectedGoBack(vlngModMenuKeyOptCountGoBack - 1) = 2
                    ' The forward arrays are resized to bound 1 and keep at most their first two
                    ' entries, so a new step cuts back the forward history.
                    vboolModMenuKeyOptCountGoForwardStart = True
                    ReDim Preserve vstrLastModMenuGrpIDSelectedGoForward(1)
                    ReDim Preserve vstrLastModMenuIDTypeSelectedGoForward(1)
                End If

                'Selecting the first modifier item menu from the modifiers item itemId added by default.
                'Validate Minimun Required Item from modifiers
                vboolShowOnlyModifierDefaultPrice = False
                ' A failed UBound with number 9 sets -1. The > 0 test also skips an array of bound
                ' 0, so at least two entries are needed before anything is pushed to the toolbar.
                Try
                    vlngModifiersCount = UBound(vlngModifiersMinumumItem, 1)
                Catch ex As Exception
                    If Err.Number = 9 Then
                        vlngModifiersCount = -1
                    End If
                End Try
                vintPos = 47
                ' First pass: an undisplayed, undeleted minimum entry whose item id equals the new
                ' item pushes its group to the modifier toolbar. Marking the entry displayed means
                ' each entry is pushed only once across calls.
                If vlngModifiersCount > 0 Then
                    For vintRowCount1 = 0 To vlngModifiersCount
                        If vlngModifiersMinumumItem(vintRowCount1) > 0 Then
                            vintPos = 48
                            Try
                                vboolModifierDeletedMin = vboolModifierRequiredDeletedMin(vintRowCount1)
                            Catch ex As Exception
                                vboolModifierDeletedMin = False
                            End Try
                            Try
                                vboolModifierDisplayedMin = vboolModifierRequiredDisplayedMin(vintRowCount1)
                            Catch ex As Exception
                                vboolModifierDisplayedMin = False
                            End Try
                            vstrItemCodeSelectedMin = ""
                            Try
                                vstrItemCodeSelectedMin = vlngModifiersRequiredItemIdMin(vintRowCount1)
                            Catch ex As Exception
                                vstrItemCodeSelectedMin = ""
                            End Try
                            Try
                                vstrModifiersRndDocMin = vstrModifiersRequiredRndDocMin(vintRowCount1)
                            Catch ex As Exception
                                vstrModifiersRndDocMin = ""
                            End Try
                            If vboolModifierDeletedMin = False Then
                                If vboolModifierDisplayedMin = False Then
                                    If vstrCurrentMenuSearchID.Trim = vstrItemCodeSelectedMin.Trim Then
                                        vboolModifierRequiredDisplayedMin(vintRowCount1) = True
                                        vstrModifierSelectedMin = vlngModifiersRequiredModNameMin(vintRowCount1)
                                        vlngModifiersGroupIdMin = vlngModifiersRequiredGroupIdMin(vintRowCount1)
                                        vboolShowOnlyModifierDefaultPrice = True
                                        ' The entry's name and group id are written to the shared
                                        ' minimum variables before the push, so they still hold
                                        ' this entry after the call.
                                        Call PushToolBarModifiers(vstrActiveMenuOpt.Trim, vlngModifiersGroupIdMin.Trim, vstrModifierSelectedMin.Trim)
                                        Exit For
                                    End If
                                End If
                            End If
                        End If
                    Next
                    vintPos = 49
                    ' Second pass, run only when the first pushed nothing. The first undisplayed,
                    ' undeleted entry is pushed whatever its item id, so the toolbar moves on to
                    ' the next requirement not yet shown.
                    If vboolShowOnlyModifierDefaultPrice = False Then
                        For vintRowCount1 = 0 To vlngModifiersCount
                            If vlngModifiersMinumumItem(vintRowCount1) > 0 Then
                                vintPos = 54
                                Try
                                    vboolModifierDeletedMin = vboolModifierRequiredDeletedMin(vintRowCount1)
                                Catch ex As Exception
                                    vboolModifierDeletedMin = False
                                End Try
                                Try
                                    vboolModifierDisplayedMin = vboolModifierRequiredDisplayedMin(vintRowCount1)
                                Catch ex As Exception
                                    vboolModifierDisplayedMin = False
                                End Try
                                vstrItemCodeSelectedMin = ""
                                Try
                                    vstrItemCodeSelectedMin = vlngModifiersRequiredItemIdMin(vintRowCount1)
                                Catch ex As Exception
                                    vstrItemCodeSelectedMin = ""
                                End Try
                                Try
                                    vstrModifiersRndDocMin = vstrModifiersRequiredRndDocMin(vintRowCount1)
                                Catch ex As Exception
                                    vstrModifiersRndDocMin = ""
                                End Try
                                If vboolModifierDeletedMin = False Then
                                    If vboolModifierDisplayedMin = False Then
                                        vboolModifierRequiredDisplayedMin(vintRowCount1) = True
                                        vstrModifierSelectedMin = vlngModifiersRequiredModNameMin(vintRowCount1)
                                        vlngModifiersGroupIdMin = vlngModifiersRequiredGroupIdMin(vintRowCount1)
                                        Call PushToolBarModifiers(vstrActiveMenuOpt.Trim, vlngModifiersGroupIdMin.Trim, Trim(vstrModifierSelectedMin))
                                        Exit For
                                    End If
                                End If
                            End If
                        Next
                    End If
                End If
            Catch ex As Exception
                ' Both messages show Err.Description and the checkpoint held in vintPos. Because
                ' checkpoint values repeat, a number can point to more than one place.
                MsgBox("Error #449008, " & Err.Description & ". Please contact your system manager. " & vintPos, MsgBoxStyle.OkOnly)
            End Try
        Catch ex As Exception
            ' This outer handler reports as #449010 and receives only exceptions raised outside
            ' the inner Try, which itself catches everything in the main body.
            MsgBox("Error #449010, " & Err.Description & ". Please contact your system manager. " & vintPos, MsgBoxStyle.OkOnly)
        End Try

    End Sub

End Class
