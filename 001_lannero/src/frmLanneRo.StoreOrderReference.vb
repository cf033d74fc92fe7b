' Copies the current order into a set of reference fields and a second grid, and moves pending
' rows from another grid into the shopping cart. fnAddLastOrderReference clears grdItemsMod4 and
' calls RecalculateGranTotal. It then copies customer, address, payment, sales-type and order-mode
' values into the reference controls, copies every grdShoppingCar row cell by cell into
' grdItemsMod4, and copies the totals last. AddDuplicaPizza works the other way: it turns each
' grdItemsMod3 row into a new grdShoppingCar row with a running id in column 29, then clears
' grdItemsMod3, resets the counter and flag, and calls RecalculateGranTotal. Both methods write
' the shared field nCount, and both end in an empty Catch, so an error partway through silently
' leaves the copy incomplete.
Imports System.Data.SqlClient
Imports System.Environment
Imports System.IO.Ports
Imports System.ComponentModel
Imports System.Web.Script.Serialization


Partial Public Class frmLanneRo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds the reference copy of the order. The outer Catch is empty, so any unguarded error
    ''' ends the method without notice and leaves the reference fields set only up to that point.
    ''' </summary>
    Public Sub fnAddLastOrderReference()
        Try
            Dim intPaymentID As Integer = 0

            ' Clears the target grid first, so a second call replaces the earlier reference rows
            ' instead of adding to them.
            grdItemsMod4.Rows.Clear()

            ' RecalculateGranTotal runs before the totals are copied at the end of the method, so
            ' anything it changes in those text boxes is already in place when they are read.
            RecalculateGranTotal()

            txtCPInf75OrdRefCustomerPhone.Text = txtPhoneClient.Text.Trim()
            txtCPInf74OrdRefCustomerName.Text = txtClientName.Text
            txtCPInf73OrdRefDeliveryZone.Text = ctCmbDeliveryZone.Text

            '---------------
            'Getting Peyment ID
            Try
                ' There is no Exit For here, so if more than one button is checked, the last
                ' checked one wins. A Tag of Nothing converts to 0. A Tag that is not numeric
                ' throws, and the empty Catch keeps the previous value.
                For Each vSaleType As System.Windows.Forms.ToolStripItem In tstoptPeymentType.Items
                    If TypeOf (vSaleType) Is ToolStripButton Then
                        Dim vTool As ToolStripButton = DirectCast(vSaleType, ToolStripButton)
                        If vTool.Checked = True Then
                            intPaymentID = vTool.Tag
                        End If
                    End If
                Next
            Catch ex As Exception

            End Try

            ' Maps the order mode to a code: sales is "1", draft is "2", future is "3". The
            ' branches are tested in that order, so the first checked one wins, and when none is
            ' checked the code falls back to "1".
            If rdbOrderModeSales.Checked Then
                txtFutureTypeRef.Text = "1"
            ElseIf rdbOrderModeDraft.Checked Then
                txtFutureTypeRef.Text = "2"
            ElseIf rdbOrderModeFuture.Checked Then
                txtFutureTypeRef.Text = "3"
            Else
                txtFutureTypeRef.Text = "1"
            End If

            ' The future date is copied whatever the mode, even when the order is not a future
            ' order.
            dtpFutureDateRef.Value = dtpFutureOrderDate.Value


            ' The integer is converted to text implicitly, so no checked button gives "0".
            txtCPInf68OrdRefPayment.Text = intPaymentID

            txtCPInf66OrdRefPaymentMethod.Text = m_gvintPixelPointPOSSelectedPaymentMethod
            txtCPInf70OrdRefPaymentType.Text = m_gvstrPixelPaymentMethodCreditCardSelectedPOSOnline

            txtCPInf71OrdRefSalesType.Text = intVarFindSalesType
            ' This line sets a variable rather than a control, so the reference group is kept in
            ' memory only.
            vintSelectedSalesTypeGroupRef = strVarSalesTypeGroup

            lblCPInfLabel111.Text = lblSalesNcfTypePixel.Text

            txtCPInf67OrdRefBranch.Text = cmbStores.Text

            txtCPInf65OrdRefOrderType.Text = cmbOrderType.Text

            txtCPInf77OrdRefAddr1.Text = cmbAddressClient.Text
            txtCPInf78OrdRefAddr2.Text = txtAddressClient2.Text
            txtCPInf76OrdRefAddrRef.Text = txtCustomerProfileInf64Addr3.Text
            txtCPInf79OrdRefCty.Text = cmbCityClient0.Text
            txtCPInf80OrdRefTaxID.Text = txtCustomerProfileInf57CmpnyRnc.Text

            txtAddressNoRef.Text = txtAddressNo.Text
            txtStateRef.Text = txtCustomerProfileInf59State.Text
            txtZipCodeRef.Text = txtCustomerProfileInf58ZpCd.Text
            txtCustomerTypeRef.Text = cmbCustomerType.Text
            txtDepartRef.Text = txtDepartmentClient.Text
            txtExtensionRef.Text = txtClientExtension.Text
            txtEmailRef.Text = txtSelectedEmail.Text
            txtLoyaltyMemberIDRef.Text = vTextBoxASMemberID.Text
            txtTokenRef.Text = vTextBoxMemberLastTokenNo.Text
            chkTaxIDRef.Checked = chkUseTaxID.Checked

            Dim vstrPaymentSelected As String = ""

            ' This second pass over the same buttons stops at the first checked one, unlike the
            ' loop above, which keeps the last. The text is trimmed and upper-cased, so " Cash "
            ' becomes "CASH".
            Try
                For Each vPayment As System.Windows.Forms.ToolStripItem In tstoptPeymentType.Items
                    If TypeOf (vPayment) Is ToolStripButton Then
                        Dim vTool As ToolStripButton = DirectCast(vPayment, ToolStripButton)
                        If vTool.Checked Then
                            vstrPaymentSelected = vTool.Text.Trim().ToUpper()
                            Exit For
                        End If
                    End If
                Next
            Catch ex As Exception
                ' Inside the Catch, Err.Description holds the message of the caught exception.
                ' Unlike the first loop, a failure here is reported to the user.
                MsgBox("Error 763302," & Err.Description & ". Please contact your system manager.")
            End Try


            ' Replaces the value assigned to this field earlier from
            ' m_gvstrPixelPaymentMethodCreditCardSelectedPOSOnline. The reference therefore holds
            ' the checked button's upper-case text, or an empty string when no button is checked.
            txtCPInf70OrdRefPaymentType.Text = vstrPaymentSelected.Trim()

            txtCPInf69OrdRefAgentName.Text = varSalesmanName.Trim()

            txtTipRef.Text = txtPropinaVoluntaria.Text

            Dim vRow As System.Windows.Forms.DataGridViewRow

            ' Each cart row has its own Try, so a row that throws is left out of the reference and
            ' the loop goes on. A cell in columns 0 to 39 whose Value is Nothing is read as an
            ' empty string, so it does not drop the row.
            For Each vRow In grdShoppingCar.Rows()
                Try
                    ' A fresh row takes its cells from grdItemsMod4's column layout. That layout
                    ' needs at least 40 columns for indexes 0 to 39, or every row fails.
                    Dim vRowClone As DataGridViewRow = New DataGridViewRow()
                    vRowClone.CreateCells(grdItemsMod4)

                    ' Columns 0, 7 to 10 and 12 to 21 are stored as trimmed strings, so " ABC "
                    ' becomes "ABC". Columns 2 to 6 and 22 to 39 keep the source object and its
                    ' type, so a Decimal 12.5 stays a Decimal.
                    If Not String.IsNullOrEmpty(Convert.ToString(vRow.Cells(0).Value)) Then
                        vRowClone.Cells(0).Value = vRow.Cells(0).Value.ToString().Trim()
                    Else
                        vRowClone.Cells(0).Value = ""
                    End If

                    ' Column 1 is always blank in the reference, whatever the cart holds.
                    vRowClone.Cells(1).Value = ""

                    ' Columns 2 to 6 copy the value untrimmed and keep its original type.
                    If Not String.IsNullOrEmpty(Convert.ToString(vRow.Cells(2).Value)) Then
                        vRowClone.Cells(2).Value = vRow.Cells(2).Value
                    Else
                        vRowClone.Cells(2).Value = ""
                    End If

                    If Not String.IsNullOrEmpty(Convert.ToString(vRow.Cells(3).Value)) Then
                        vRowClone.Cells(3).Value = vRow.Cells(3).Value
                    Else
                        vRowClone.Cells(3).Value = ""
                    End If

                    If Not String.IsNullOrEmpty(Convert.ToString(vRow.Cells(4).Value)) Then
                        vRowClone.Cells(4).Value = vRow.Cells(4).Value
                    Else
                        vRowClone.Cells(4).Value = ""
                    End If

                    If Not String.IsNullOrEmpty(Convert.ToString(vRow.Cells(5).Value)) Then
                        vRowClone.Cells(5).Value = vRow.Cells(5).Value
                    Else
                        vRowClone.Cells(5).Value = ""
                    End If

                    If Not String.IsNullOrEmpty(Convert.ToString(vRow.Cells(6).Value)) Then
                        vRowClone.Cells(6).Value = vRow.Cells(6).Value
                    Else
                        vRowClone.Cells(6).Value = ""
                    End If

                    If Not String.IsNullOrEmpty(Convert.ToString(vRow.Cells(7).Value)) Then
                        vRowClone.Cells(7).Value = vRow.Cells(7).Value.ToString().Trim()
                    Else
                        vRowClone.Cells(7).Value = ""
                    End If

                    If Not String.IsNullOrEmpty(Convert.ToString(vRow.Cells(8).Value)) Then
                        vRowClone.Cells(8).Value = vRow.Cells(8).Value.ToString().Trim()
                    Else
                        vRowClone.Cells(8).Value = ""
                    End If

                    If Not String.IsNullOrEmpty(Convert.ToString(vRow.Cells(9).Value)) Then
                        vRowClone.Cells(9).Value = vRow.Cells(9).Value.ToString().Trim()
                    Else
                        vRowClone.Cells(9).Value = ""
                    End If

                    If Not String.IsNullOrEmpty(Convert.ToString(vRow.Cells(10).Value)) Then
                        vRowClone.Cells(10).Value = vRow.Cells(10).Value.ToString().Trim()
                    Else
                        vRowClone.Cells(10).Value = ""
                    End If

                    ' Column 11 is always blank in the reference, like column 1.
                    vRowClone.Cells(11).Value = ""

                    If Not String.IsNullOrEmpty(Convert.ToString(vRow.Cells(12).Value)) Then
                        vRowClone.Cells(12).Value = vRow.Cells(12).Value.ToString().Trim()

                    Else
                        vRowClone.Cells(12).Value = ""
                    End If

                    If Not String.IsNullOrEmpty(Convert.ToString(vRow.Cells(13).Value)) Then
                        vRowClone.Cells(13).Value = vRow.Cells(13).Value.ToString().Trim()
                    Else
                        vRowClone.Cells(13).Value = ""
                    End If

                    If Not String.IsNullOrEmpty(Convert.ToString(vRow.Cells(14).Value)) Then
                        vRowClone.Cells(14).Value = vRow.Cells(14).Value.ToString().Trim()

                    Else
                        vRowClone.Cells(14).Value = ""
                    End If
                    If Not String.IsNullOrEmpty(Convert.ToString(vRow.Cells(15).Value)) Then
                        vRowClone.Cells(15).Value = vRow.Cells(15).Value.ToString().Trim()
                    Else
                        vRowClone.Cells(15).Value = ""
                    End If
                    If Not String.IsNullOrEmpty(Convert.ToString(vRow.Cells(16).Value)) Then
                        vRowClone.Cells(16).Value = vRow.Cells(16).Value.ToString().Trim()
                    Else
                        vRowClone.Cells(16).Value = ""
                    End If
                    If Not String.IsNullOrEmpty(Convert.ToString(vRow.Cells(17).Value)) Then
                        vRowClone.Cells(17).Value = vRow.Cells(17).Value.ToString().Trim()
                    Else
                        vRowClone.Cells(17).Value = ""
                    End If
                    If Not String.IsNullOrEmpty(Convert.ToString(vRow.Cells(18).Value)) Then
                        vRowClone.Cells(18).Value = vRow.Cells(18).Value.ToString().Trim()
                    Else
                        vRowClone.Cells(18).Value = ""
                    End If

                    If Not String.IsNullOrEmpty(Convert.ToString(vRow.Cells(19).Value)) Then
                        vRowClone.Cells(19).Value = vRow.Cells(19).Value.ToString().Trim()
                    Else
                        vRowClone.Cells(19).Value = ""
                    End If

                    If Not String.IsNullOrEmpty(Convert.ToString(vRow.Cells(20).Value)) Then
                        vRowClone.Cells(20).Value = vRow.Cells(20).Value.ToString().Trim()
                    Else
                        vRowClone.Cells(20).Value = ""
                    End If

                    If Not String.IsNullOrEmpty(Convert.ToString(vRow.Cells(21).Value)) Then
                        vRowClone.Cells(21).Value = vRow.Cells(21).Value.ToString().Trim()
                    Else
                        vRowClone.Cells(21).Value = ""
                    End If




                    ' Columns 22 to 39 are copied as they are, with no trimming and no change of
                    ' type.
                    If Not String.IsNullOrEmpty(Convert.ToString(vRow.Cells(22).Value)) Then
                        vRowClone.Cells(22).Value = vRow.Cells(22).Value
                    Else
                        vRowClone.Cells(22).Value = ""
                    End If
                    If Not String.IsNullOrEmpty(Convert.ToString(vRow.Cells(23).Value)) Then
                        vRowClone.Cells(23).Value = vRow.Cells(23).Value
                    Else
                        vRowClone.Cells(23).Value = ""
                    End If
                    If Not String.IsNullOrEmpty(Convert.ToString(vRow.Cells(24).Value)) Then
                        vRowClone.Cells(24).Value = vRow.Cells(24).Value
                    Else
                        vRowClone.Cells(24).Value = ""
                    End If
                    If Not String.IsNullOrEmpty(Convert.ToString(vRow.Cells(25).Value)) Then
                        vRowClone.Cells(25).Value = vRow.Cells(25).Value
                    Else
                        vRowClone.Cells(25).Value = ""
                    End If

                    If Not String.IsNullOrEmpty(Convert.ToString(vRow.Cells(26).Value)) Then
                        vRowClone.Cells(26).Value = vRow.Cells(26).Value
                    Else
                        vRowClone.Cells(26).Value = ""
                    End If

                    If Not String.IsNullOrEmpty(Convert.ToString(vRow.Cells(27).Value)) Then
                        vRowClone.Cells(27).Value = vRow.Cells(27).Value
                    Else
                        vRowClone.Cells(27).Value = ""
                    End If

                    If Not String.IsNullOrEmpty(Convert.ToString(vRow.Cells(28).Value)) Then
                        vRowClone.Cells(28).Value = vRow.Cells(28).Value
                    Else
                        vRowClone.Cells(28).Value = ""
                    End If

                    If Not String.IsNullOrEmpty(Convert.ToString(vRow.Cells(29).Value)) Then
                        vRowClone.Cells(29).Value = vRow.Cells(29).Value
                    Else
                        vRowClone.Cells(29).Value = ""
                    End If

                    If Not String.IsNullOrEmpty(Convert.ToString(vRow.Cells(30).Value)) Then
                        vRowClone.Cells(30).Value = vRow.Cells(30).Value
                    Else
                        vRowClone.Cells(30).Value = ""
                    End If

                    If Not String.IsNullOrEmpty(Convert.ToString(vRow.Cells(31).Value)) Then
                        vRowClone.Cells(31).Value = vRow.Cells(31).Value
                    Else
                        vRowClone.Cells(31).Value = ""
                    End If

                    If Not String.IsNullOrEmpty(Convert.ToString(vRow.Cells(32).Value)) Then
                        vRowClone.Cells(32).Value = vRow.Cells(32).Value
                    Else
                        vRowClone.Cells(32).Value = ""
                    End If

                    If Not String.IsNullOrEmpty(Convert.ToString(vRow.Cells(33).Value)) Then
                        vRowClone.Cells(33).Value = vRow.Cells(33).Value
                    Else
                        vRowClone.Cells(33).Value = ""
                    End If

                    If Not String.IsNullOrEmpty(Convert.ToString(vRow.Cells(34).Value)) Then
                        vRowClone.Cells(34).Value = vRow.Cells(34).Value
                    Else
                        vRowClone.Cells(34).Value = ""
                    End If
                    If Not String.IsNullOrEmpty(Convert.ToString(vRow.Cells(35).Value)) Then
                        vRowClone.Cells(35).Value = vRow.Cells(35).Value
                    Else
                        vRowClone.Cells(35).Value = ""
                    End If

                    If Not String.IsNullOrEmpty(Convert.ToString(vRow.Cells(36).Value)) Then
                        vRowClone.Cells(36).Value = vRow.Cells(36).Value
                    Else
                        vRowClone.Cells(36).Value = ""
                    End If

                    If Not String.IsNullOrEmpty(Convert.ToString(vRow.Cells(37).Value)) Then
                        vRowClone.Cells(37).Value = vRow.Cells(37).Value
                    Else
                        vRowClone.Cells(37).Value = ""
                    End If

                    If Not String.IsNullOrEmpty(Convert.ToString(vRow.Cells(38).Value)) Then
                        vRowClone.Cells(38).Value = vRow.Cells(38).Value
                    Else
                        vRowClone.Cells(38).Value = ""
                    End If

                    If Not String.IsNullOrEmpty(Convert.ToString(vRow.Cells(39).Value)) Then
                        vRowClone.Cells(39).Value = vRow.Cells(39).Value
                    Else
                        vRowClone.Cells(39).Value = ""
                    End If

                    ' Column 40 is never written and keeps the new row's default value. Columns 41
                    ' and 42 call ToString directly, so a Value of Nothing throws. The inner Try
                    ' catches that, so the cell keeps its default instead of "" and the row is
                    ' still added.
                    Try
                        If Not String.IsNullOrEmpty(vRow.Cells(41).Value.ToString()) Then
                            vRowClone.Cells(41).Value = vRow.Cells(41).Value
                        Else
                            vRowClone.Cells(41).Value = ""
                        End If
                    Catch ex As Exception

                    End Try

                    Try
                        If Not String.IsNullOrEmpty(vRow.Cells(42).Value.ToString()) Then
                            vRowClone.Cells(42).Value = vRow.Cells(42).Value
                        Else
                            vRowClone.Cells(42).Value = ""
                        End If
                    Catch ex As Exception

                    End Try

                    ' Rows.Add returns the index of the new row. nCount is a shared field that
                    ' AddDuplicaPizza also writes.
                    nCount = grdItemsMod4.Rows.Add(vRowClone)
                    grdItemsMod4.Rows(nCount).Selected = True
                    vRowClone.Dispose()

                Catch ex As Exception

                End Try
            Next

            ' The totals are copied after the rows, from the same text boxes that were current
            ' when RecalculateGranTotal ran at the start. The discount field takes
            ' txtOtherCharges1.
            txtCPInf81OrdRefSubTotal.Text = txtOrderGranSubTotal.Text
            txtCPInf82OrdRefTax.Text = txtOrderGranTotalTax.Text
            txtCPInf83OrdRefDiscount.Text = txtOtherCharges1.Text
            txtCPInf84OrdRefTotal.Text = txtOrderGranTotal.Text

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Moves every row of grdItemsMod3 into grdShoppingCar. If any cell that is read through
    ''' ToString holds Nothing, the outer Catch ends the method silently. Rows already added then
    ''' stay in the cart, grdItemsMod3 is not cleared, the counter and flag are not reset, and
    ''' RecalculateGranTotal is not called.
    ''' </summary>
    Public Sub AddDuplicaPizza()
        Try
            Dim vint As Integer = 0
            Dim varIdPromoControl As Long = 0
            ' The ids continue from the counter. With a counter of 5 and three rows, column 29
            ' gets 6, 7 and 8. The counter is set to 0 at the end, so the next call starts at 1
            ' unless the counter is set again.
            varIdPromoControl = mvlngItemIdDuplicaCounterPixel + 1

            For vint = 0 To grdItemsMod3.Rows.Count() - 1 Step 1

                Dim vRow As DataGridViewRow = New DataGridViewRow()
                ' The row follows grdShoppingCar's layout. Columns 13 and 40 are never written
                ' here and keep their defaults.
                vRow.CreateCells(grdShoppingCar)

                vRow.Cells(0).Value = grdItemsMod3.Rows(vint).Cells(0).Value.ToString().Trim()
                vRow.Cells(1).Value = grdItemsMod3.Rows(vint).Cells(1).Value
                vRow.Cells(2).Value = grdItemsMod3.Rows(vint).Cells(2).Value

                ' Columns 3 to 5 are copied only when the flag is "1" and column 2's text starts
                ' with "+". In every other case they are set to 0. With flag "1" and column 2
                ' "+X", column 3 "1.50" is copied as the string "1.50". The test is an exact match
                ' on "0", so "0.00" is also copied as a string, while "0" becomes the integer 0.
                If m_gvstrPixelItemDuplicaPixelFree = "1" Then
                    If Strings.Left(grdItemsMod3.Rows(vint).Cells(2).Value.ToString().Trim(), 1) = "+" Then
                        If Not grdItemsMod3.Rows(vint).Cells(3).Value.ToString().Trim() = "0" Then
                            vRow.Cells(3).Value = grdItemsMod3.Rows(vint).Cells(3).Value.ToString().Trim()
                        Else
                            vRow.Cells(3).Value = 0
                        End If
                        If Not grdItemsMod3.Rows(vint).Cells(4).Value.ToString().Trim() = "0" Then
                            vRow.Cells(4).Value = grdItemsMod3.Rows(vint).Cells(4).Value.ToString().Trim()
                        Else
                            vRow.Cells(4).Value = 0
                        End If
                        If Not grdItemsMod3.Rows(vint).Cells(5).Value.ToString().Trim() = "0" Then
                            vRow.Cells(5).Value = grdItemsMod3.Rows(vint).Cells(5).Value.ToString().Trim()
                        Else
                            vRow.Cells(5).Value = 0
                        End If

                    Else
                        vRow.Cells(3).Value = 0
                        vRow.Cells(4).Value = 0
                        vRow.Cells(5).Value = 0

                    End If
                Else
                    vRow.Cells(3).Value = 0
                    vRow.Cells(4).Value = 0
                    vRow.Cells(5).Value = 0

                End If
                ' Columns 6 to 21 go through ToString and Trim, so a Nothing in any of them stops
                ' the whole method through the outer Catch.
                vRow.Cells(6).Value = grdItemsMod3.Rows(vint).Cells(6).Value.ToString().Trim()
                vRow.Cells(7).Value = grdItemsMod3.Rows(vint).Cells(7).Value.ToString().Trim()
                vRow.Cells(8).Value = grdItemsMod3.Rows(vint).Cells(8).Value.ToString().Trim()
                vRow.Cells(9).Value = grdItemsMod3.Rows(vint).Cells(9).Value.ToString().Trim()
                vRow.Cells(10).Value = grdItemsMod3.Rows(vint).Cells(10).Value.ToString().Trim()
                vRow.Cells(11).Value = grdItemsMod3.Rows(vint).Cells(11).Value.ToString().Trim()
                vRow.Cells(12).Value = grdItemsMod3.Rows(vint).Cells(12).Value.ToString().Trim()
                vRow.Cells(14).Value = grdItemsMod3.Rows(vint).Cells(14).Value.ToString().Trim()
                vRow.Cells(15).Value = grdItemsMod3.Rows(vint).Cells(15).Value.ToString().Trim()
                vRow.Cells(16).Value = grdItemsMod3.Rows(vint).Cells(16).Value.ToString().Trim()
                vRow.Cells(17).Value = grdItemsMod3.Rows(vint).Cells(17).Value.ToString().Trim()
                vRow.Cells(18).Value = grdItemsMod3.Rows(vint).Cells(18).Value.ToString().Trim()
                vRow.Cells(19).Value = grdItemsMod3.Rows(vint).Cells(19).Value.ToString().Trim()
                vRow.Cells(20).Value = grdItemsMod3.Rows(vint).Cells(20).Value.ToString().Trim()
                vRow.Cells(21).Value = grdItemsMod3.Rows(vint).Cells(21).Value.ToString().Trim()
                ' These columns, like 30 to 39 and 41 to 42 below, are copied without ToString, so
                ' a Nothing here is carried over instead of throwing.
                vRow.Cells(22).Value = grdItemsMod3.Rows(vint).Cells(22).Value
                vRow.Cells(23).Value = grdItemsMod3.Rows(vint).Cells(23).Value
                vRow.Cells(24).Value = grdItemsMod3.Rows(vint).Cells(24).Value
                vRow.Cells(25).Value = grdItemsMod3.Rows(vint).Cells(25).Value
                vRow.Cells(26).Value = grdItemsMod3.Rows(vint).Cells(26).Value
                vRow.Cells(27).Value = grdItemsMod3.Rows(vint).Cells(27).Value
                vRow.Cells(28).Value = grdItemsMod3.Rows(vint).Cells(28).Value
                ' Column 29 takes the running id instead of the source value.
                vRow.Cells(29).Value = varIdPromoControl
                vRow.Cells(30).Value = grdItemsMod3.Rows(vint).Cells(30).Value
                vRow.Cells(31).Value = grdItemsMod3.Rows(vint).Cells(31).Value
                vRow.Cells(32).Value = grdItemsMod3.Rows(vint).Cells(32).Value
                vRow.Cells(33).Value = grdItemsMod3.Rows(vint).Cells(33).Value
                vRow.Cells(34).Value = grdItemsMod3.Rows(vint).Cells(34).Value
                vRow.Cells(35).Value = grdItemsMod3.Rows(vint).Cells(35).Value
                vRow.Cells(36).Value = grdItemsMod3.Rows(vint).Cells(36).Value
                vRow.Cells(37).Value = grdItemsMod3.Rows(vint).Cells(37).Value
                vRow.Cells(38).Value = grdItemsMod3.Rows(vint).Cells(38).Value
                vRow.Cells(39).Value = grdItemsMod3.Rows(vint).Cells(39).Value

                vRow.Cells(41).Value = grdItemsMod3.Rows(vint).Cells(41).Value
                vRow.Cells(42).Value = grdItemsMod3.Rows(vint).Cells(42).Value

                nCount = grdShoppingCar.Rows.Add(vRow)
                ' Moving CurrentCell to each new row means the last row added is the current one
                ' when the loop ends.
                grdShoppingCar.CurrentCell = grdShoppingCar.Rows(nCount).Cells(0)
                grdShoppingCar.Rows(nCount).Selected = True

                ' The id rises by one per row, so ids within one call never repeat.
                varIdPromoControl = varIdPromoControl + 1
                vRow.Dispose()

            Next

            ' The source grid is cleared only after every row has been copied, so a failed copy
            ' leaves the pending rows in place.
            grdItemsMod3.Rows.Clear()

            ' Resets the flag and the id counter together, so the next call starts a fresh
            ' numbering from 1.
            vBoolPixelQtyDuplicaItemPizzaPromo = False
            mvlngItemIdDuplicaCounterPixel = 0


            ' Called after the new rows are in the cart, so they are present when
            ' RecalculateGranTotal runs.
            RecalculateGranTotal()

        Catch ex As Exception

        End Try
    End Sub
End Class
