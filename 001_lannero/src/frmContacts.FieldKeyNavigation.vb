' Drives keyboard movement between the contact form's fields and filters what can be typed into
' its numeric boxes. Every KeyDown handler starts from the form's ActiveControl and calls
' GetNextControl in a loop until it reaches a control that can take focus and is a tab stop. Where
' a key sends focus therefore depends only on the controls' tab order and their Enabled, Visible
' and TabStop settings. Handlers named after text fields act on Up (backward) and on Down and
' Enter (forward). Those named after combo boxes act on Enter alone, and one of them also serves
' the two date pickers. The KeyPress handlers drop any character that is not a digit, '.' or a
' control character, and the change handlers have empty bodies.
Partial Class frmContacts
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Enter and Down move focus to the next control that can take focus and is a tab stop.
    ''' Other keys are not touched here. The search starts from the form's ActiveControl rather than
    ''' from sender; the two are the same while this field has focus.
    ''' </summary>
    Private Sub txtSupervisorClient_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtSupervisorClient.KeyDown, chkChildrensPs.KeyDown, chkMarriedPs.KeyDown, txtAddressClient.KeyDown, _
        txtBeeperPs.KeyDown, txtCelularPs.KeyDown, txtClientCity.KeyDown, txtClientState.KeyDown, _
        txtClientZipCode.KeyDown, txtCompanyClient.KeyDown, txtCustomerName.KeyDown, txtEmail.KeyDown, _
        txtEmail2.KeyDown, txtFax1.KeyDown, txtFax2.KeyDown, txtFemeninePs.KeyDown, _
        txtHeight.KeyDown, txtIdentificationPs.KeyDown, txtNotaVoz.KeyDown, txtOfficePhPs.KeyDown, _
        txtOtherPhone1.KeyDown, txtOtherPhone2.KeyDown, txtPositionClient.KeyDown, txtResidencialPhPs.KeyDown, _
        txtSecurityIdPs.KeyDown, txtWeight.KeyDown, txtWifeHusbandPs.KeyDown
        ' With no child controls GetNextControl can only return Nothing, so the Do loop below
        ' would have nothing to stop on; the handler leaves at once instead.
        If (Me.Controls.Count = 0) Then
            Exit Sub
        Else
            ' Only these three keys are acted on. Left, Right, letters and every other key leave
            ' the handler with no code run. e.Handled is never set in this handler.
            If (e.KeyCode = Keys.Up) Or (e.KeyCode = Keys.Down) Or (e.KeyCode = Keys.Enter) Then
                ' ActiveControl is read once. After that c is only advanced by GetNextControl and
                ' never reset, so each pass of the loop moves one control further from where focus
                ' was.
                Dim c As Control = Me.ActiveControl
                ' b is the forward flag for GetNextControl. Down sets it here, and Enter sets it
                ' just below, so Up searches back in tab order.
                Dim b As Boolean = e.KeyCode = Keys.Down
                If (e.KeyCode = Keys.Enter) Then
                    b = True
                End If
                ' Worked case: suppose the next two controls in tab order are a disabled text box
                ' and then an enabled tab-stop box. The first pass returns the disabled box, whose
                ' CanFocus is False, so the loop goes on. The second pass starts from that box,
                ' returns the enabled one, focuses it and exits.
                Do
                    ' Past the end of the tab order GetNextControl returns Nothing. The next pass
                    ' calls it with Nothing, which restarts from the first control going forward
                    ' (or from the last going backward), and that is how focus wraps around.
                    c = Me.GetNextControl(c, b)
                    If (Not c Is Nothing) Then
                        ' CanFocus turns away controls that are hidden or disabled, and TabStop
                        ' turns away controls taken out of the Tab key order. A control must pass
                        ' both before it gets focus.
                        If (c.CanFocus AndAlso c.TabStop) Then
                            c.Focus()
                            Exit Do
                        End If
                    End If
                Loop
            End If
        End If
    End Sub

    ''' <summary>
    ''' The contact fields act on nothing when they change: their values are read only when the
    ''' record is saved.
    ''' </summary>
    Private Sub txtSupervisorClient_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSupervisorClient.TextChanged, txtAddressClient.TextChanged, txtBeeperPs.TextChanged, txtCelularPs.TextChanged, _
        txtClientCity.TextChanged, txtClientState.TextChanged, txtClientZipCode.TextChanged, txtCompanyClient.TextChanged, _
        txtCustomerName.TextChanged, txtCustomerPhone.TextChanged, txtEmail.TextChanged, txtEmail2.TextChanged, _
        txtFax1.TextChanged, txtFax2.TextChanged, txtFemeninePs.TextChanged, txtHeight.TextChanged, _
        txtIdentificationPs.TextChanged, txtNotaVoz.TextChanged, txtOfficePhPs.TextChanged, txtOtherPhone1.TextChanged, _
        txtOtherPhone2.TextChanged, txtPositionClient.TextChanged, txtResidencialPhPs.TextChanged, txtSecurityIdPs.TextChanged, _
        txtWeight.TextChanged, txtWifeHusbandPs.TextChanged, chkChildrensPs.CheckedChanged, chkMarriedPs.CheckedChanged, _
        dtpDateCustomer.ValueChanged, dtpDobPs.ValueChanged

    End Sub

    ''' <summary>
    ''' Enter or Down move forward to the next tab stop, wrapping past the last, the same way as
    ''' txtSupervisorClient_KeyDown.
    ''' </summary>
    Private Sub txtAssistantClient_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If (Me.Controls.Count = 0) Then
            Exit Sub
        Else
            ' For Up, b ends up False and the search goes back in tab order. For example, Up in
            ' this field focuses the tab stop before it, or the last one on the form if there is
            ' none before it.
            If (e.KeyCode = Keys.Up) Or (e.KeyCode = Keys.Down) Or (e.KeyCode = Keys.Enter) Then
                Dim c As Control = Me.ActiveControl
                ' In VB the second '=' is a comparison, so b is True only when the key is Down.
                ' Enter is switched to True just below, and Up keeps False.
                Dim b As Boolean = e.KeyCode = Keys.Down
                If (e.KeyCode = Keys.Enter) Then
                    b = True
                End If
                ' Exit Do after a successful Focus call is the loop's only way out.
                Do
                    c = Me.GetNextControl(c, b)
                    If (Not c Is Nothing) Then
                        If (c.CanFocus AndAlso c.TabStop) Then
                            c.Focus()
                            Exit Do
                        End If
                    End If
                Loop
            End If
        End If
    End Sub

    Private Sub txtAssistantClient_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Same forward navigation for Enter and Down as the other text fields. The loop runs until
    ''' a focusable tab stop is found.
    ''' </summary>
    Private Sub txtSalesPerson_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If (Me.Controls.Count = 0) Then
            Exit Sub
        Else
            ' Any key other than Up, Down or Enter skips the whole block, so normal typing in the
            ' field is untouched.
            If (e.KeyCode = Keys.Up) Or (e.KeyCode = Keys.Down) Or (e.KeyCode = Keys.Enter) Then
                Dim c As Control = Me.ActiveControl
                Dim b As Boolean = e.KeyCode = Keys.Down
                If (e.KeyCode = Keys.Enter) Then
                    b = True
                End If
                Do
                    ' With b = True (Down or Enter), the next control in tab order comes back. The
                    ' search also descends into containers, so a field inside a panel or group box
                    ' can be reached directly.
                    c = Me.GetNextControl(c, b)
                    If (Not c Is Nothing) Then
                        If (c.CanFocus AndAlso c.TabStop) Then
                            c.Focus()
                            Exit Do
                        End If
                    End If
                Loop
            End If
        End If
    End Sub

    Private Sub txtSalesPerson_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' One handler serves the five combo boxes and both date pickers named in Handles. Only Enter
    ''' moves focus. Up and Down are left to the control itself, where they change the selected item
    ''' or the date value.
    ''' </summary>
    Private Sub cmbSalesRegion_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbSalesRegion.KeyDown, cmbCountry.KeyDown, cmbRegion.KeyDown, cmbSalutation.KeyDown, _
        cmbSexPs.KeyDown, dtpDateCustomer.KeyDown, dtpDobPs.KeyDown
        If (Me.Controls.Count = 0) Then
            Exit Sub
        Else
            ' Only Enter is tested here, unlike the text-field handlers, which also take Up and
            ' Down.
            If (e.KeyCode = Keys.Enter) Then
                Dim c As Control = Me.ActiveControl
                ' Inside this branch KeyCode is always Enter, so this comparison gives False. The
                ' next If then sets b to True, so the search always runs forward.
                Dim b As Boolean = e.KeyCode = Keys.Down
                If (e.KeyCode = Keys.Enter) Then
                    b = True
                End If
                Do
                    ' From the last control in tab order, Nothing comes back and the next pass
                    ' restarts from the first one. Enter on the last list or date field therefore
                    ' wraps to the top of the form.
                    c = Me.GetNextControl(c, b)
                    If (Not c Is Nothing) Then
                        If (c.CanFocus AndAlso c.TabStop) Then
                            c.Focus()
                            Exit Do
                        End If
                    End If
                Loop
            End If
        End If
    End Sub

    ''' <summary>
    ''' One change handler serves all five combo boxes. Its body is empty, so picking an item runs
    ''' no code here.
    ''' </summary>
    Private Sub cmbSalesRegion_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbSalesRegion.SelectedIndexChanged, cmbCountry.SelectedIndexChanged, cmbRegion.SelectedIndexChanged, cmbSalutation.SelectedIndexChanged, cmbSexPs.SelectedIndexChanged

    End Sub

    Private Sub cmbGroupClient_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If (Me.Controls.Count = 0) Then
            Exit Sub
        Else
            ' Enter only; Up and Down keep their usual effect on the combo box's selection.
            If (e.KeyCode = Keys.Enter) Then
                Dim c As Control = Me.ActiveControl
                Dim b As Boolean = e.KeyCode = Keys.Down
                If (e.KeyCode = Keys.Enter) Then
                    b = True
                End If
                ' Example: Enter with focus here gives b = True. If the control after this one is
                ' hidden, CanFocus is False, and the next pass searches on from that hidden
                ' control.
                Do
                    c = Me.GetNextControl(c, b)
                    If (Not c Is Nothing) Then
                        If (c.CanFocus AndAlso c.TabStop) Then
                            c.Focus()
                            Exit Do
                        End If
                    End If
                Loop
            End If
        End If
    End Sub

    Private Sub cmbGroupClient_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Enter and Down move focus forward from the customer ID to the next tab stop.
    ''' </summary>
    Private Sub txtCustomerID_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        ' Me.Controls counts only the form's direct children. A form whose fields all sit inside
        ' one panel still passes this test.
        If (Me.Controls.Count = 0) Then
            Exit Sub
        Else
            If (e.KeyCode = Keys.Up) Or (e.KeyCode = Keys.Down) Or (e.KeyCode = Keys.Enter) Then
                Dim c As Control = Me.ActiveControl
                Dim b As Boolean = e.KeyCode = Keys.Down
                If (e.KeyCode = Keys.Enter) Then
                    b = True
                End If
                Do
                    ' For Up, b is False and GetNextControl walks back in tab order. Before the
                    ' first control it returns Nothing, and the next pass starts from the last
                    ' control.
                    c = Me.GetNextControl(c, b)
                    If (Not c Is Nothing) Then
                        If (c.CanFocus AndAlso c.TabStop) Then
                            c.Focus()
                            Exit Do
                        End If
                    End If
                Loop
            End If
        End If
    End Sub

    Private Sub txtCustomerID_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub txtAccountNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If (Me.Controls.Count = 0) Then
            Exit Sub
        Else
            ' Enter and Down both give b = True and Up gives b = False. A letter or digit typed
            ' into the account number skips the block entirely.
            If (e.KeyCode = Keys.Up) Or (e.KeyCode = Keys.Down) Or (e.KeyCode = Keys.Enter) Then
                Dim c As Control = Me.ActiveControl
                Dim b As Boolean = e.KeyCode = Keys.Down
                If (e.KeyCode = Keys.Enter) Then
                    b = True
                End If
                ' The loop runs until some control passes both tests below.
                Do
                    c = Me.GetNextControl(c, b)
                    If (Not c Is Nothing) Then
                        If (c.CanFocus AndAlso c.TabStop) Then
                            c.Focus()
                            Exit Do
                        End If
                    End If
                Loop
            End If
        End If
    End Sub

    Private Sub txtAccountNo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Enter or Down move forward to the next tab stop, wrapping after the last control.
    ''' </summary>
    Private Sub txtContractNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If (Me.Controls.Count = 0) Then
            Exit Sub
        Else
            ' Same three keys as the other text fields; Up is the only one that searches backward.
            If (e.KeyCode = Keys.Up) Or (e.KeyCode = Keys.Down) Or (e.KeyCode = Keys.Enter) Then
                Dim c As Control = Me.ActiveControl
                Dim b As Boolean = e.KeyCode = Keys.Down
                If (e.KeyCode = Keys.Enter) Then
                    b = True
                End If
                Do
                    ' c is fed back into each call, so a run of several skipped controls is
                    ' crossed one per pass until one can take focus.
                    c = Me.GetNextControl(c, b)
                    If (Not c Is Nothing) Then
                        If (c.CanFocus AndAlso c.TabStop) Then
                            c.Focus()
                            Exit Do
                        End If
                    End If
                Loop
            End If
        End If
    End Sub

    Private Sub txtContractNo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub cmbTerritory_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If (Me.Controls.Count = 0) Then
            Exit Sub
        Else
            ' Only Enter is caught, so the arrow keys stay with the combo box.
            If (e.KeyCode = Keys.Enter) Then
                Dim c As Control = Me.ActiveControl
                Dim b As Boolean = e.KeyCode = Keys.Down
                If (e.KeyCode = Keys.Enter) Then
                    b = True
                End If
                Do
                    ' b is True here for the reason traced in cmbSalesRegion_KeyDown, so the
                    ' search always goes forward.
                    c = Me.GetNextControl(c, b)
                    If (Not c Is Nothing) Then
                        If (c.CanFocus AndAlso c.TabStop) Then
                            c.Focus()
                            Exit Do
                        End If
                    End If
                Loop
            End If
        End If
    End Sub

    Private Sub cmbTerritory_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub cmbCustomerType_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If (Me.Controls.Count = 0) Then
            Exit Sub
        Else
            ' Enter alone triggers the move; other keys fall through to the combo box.
            If (e.KeyCode = Keys.Enter) Then
                Dim c As Control = Me.ActiveControl
                Dim b As Boolean = e.KeyCode = Keys.Down
                If (e.KeyCode = Keys.Enter) Then
                    b = True
                End If
                Do
                    ' A control with TabStop False is passed over even if it is enabled and
                    ' visible.
                    c = Me.GetNextControl(c, b)
                    If (Not c Is Nothing) Then
                        If (c.CanFocus AndAlso c.TabStop) Then
                            c.Focus()
                            Exit Do
                        End If
                    End If
                Loop
            End If
        End If
    End Sub

    Private Sub cmbCustomerType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub cmbCategory_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If (Me.Controls.Count = 0) Then
            Exit Sub
        Else
            ' As in the other combo boxes, only Enter is acted on.
            If (e.KeyCode = Keys.Enter) Then
                Dim c As Control = Me.ActiveControl
                Dim b As Boolean = e.KeyCode = Keys.Down
                If (e.KeyCode = Keys.Enter) Then
                    b = True
                End If
                Do
                    ' The first control in tab order after this one that is enabled, visible and a
                    ' tab stop receives focus.
                    c = Me.GetNextControl(c, b)
                    If (Not c Is Nothing) Then
                        If (c.CanFocus AndAlso c.TabStop) Then
                            c.Focus()
                            Exit Do
                        End If
                    End If
                Loop
            End If
        End If
    End Sub

    Private Sub cmbCategory_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Enter and Down move forward to the next tab stop from this amount field.
    ''' </summary>
    Private Sub txtCurrentAmt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If (Me.Controls.Count = 0) Then
            Exit Sub
        Else
            ' Up moves back to the previous tab stop, and Down and Enter move forward, as in the
            ' other text fields.
            If (e.KeyCode = Keys.Up) Or (e.KeyCode = Keys.Down) Or (e.KeyCode = Keys.Enter) Then
                Dim c As Control = Me.ActiveControl
                Dim b As Boolean = e.KeyCode = Keys.Down
                If (e.KeyCode = Keys.Enter) Then
                    b = True
                End If
                Do
                    c = Me.GetNextControl(c, b)
                    If (Not c Is Nothing) Then
                        If (c.CanFocus AndAlso c.TabStop) Then
                            c.Focus()
                            Exit Do
                        End If
                    End If
                Loop
            End If
        End If
    End Sub

    ''' <summary>
    ''' Keeps typed input to digits, '.' and control characters such as Backspace and the Ctrl+C,
    ''' Ctrl+V and Ctrl+X codes. Setting Handled drops any other character before it reaches the
    ''' box. Char.IsDigit also accepts non-ASCII decimal digits. There is no '-', so a negative
    ''' amount cannot be typed. The rule is checked one keystroke at a time: '.' can be typed more
    ''' than once ("1.2.3" passes), and pasted text never goes through KeyPress. Code that parses
    ''' this field has to cope with such text. The phone boxes of the personal tab take the same
    ''' rule.
    ''' </summary>
    Private Sub txtCurrentAmt_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCurrentAmt.KeyPress, txtBeeperPs.KeyPress, txtCelularPs.KeyPress, txtFax2.KeyPress, txtOtherPhone2.KeyPress
        ' Trace: '7' makes IsDigit True, so the first test is False and the key stays. 'a' fails
        ' all three tests and Handled drops it. '-' and ',' are dropped the same way. Backspace is
        ' a control character and stays.
        If Not Char.IsDigit(e.KeyChar) And Not e.KeyChar = "." And Not Char.IsControl(e.KeyChar) Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtCurrentAmt_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Enter or Down move forward to the next tab stop, the same as in the other amount fields.
    ''' </summary>
    Private Sub txt30daysAmt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If (Me.Controls.Count = 0) Then
            Exit Sub
        Else
            ' Up gives b = False below and a backward search; Down and Enter go forward.
            If (e.KeyCode = Keys.Up) Or (e.KeyCode = Keys.Down) Or (e.KeyCode = Keys.Enter) Then
                Dim c As Control = Me.ActiveControl
                Dim b As Boolean = e.KeyCode = Keys.Down
                If (e.KeyCode = Keys.Enter) Then
                    b = True
                End If
                Do
                    c = Me.GetNextControl(c, b)
                    If (Not c Is Nothing) Then
                        If (c.CanFocus AndAlso c.TabStop) Then
                            c.Focus()
                            Exit Do
                        End If
                    End If
                Loop
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same rule as txtCurrentAmt_KeyPress.
    ''' </summary>
    Private Sub txt30daysAmt_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' Example: typing '1,250.00' leaves '1250.00' in the box, since the comma is dropped while
        ' the digits and the point stay.
        If Not Char.IsDigit(e.KeyChar) And Not e.KeyChar = "." And Not Char.IsControl(e.KeyChar) Then
            e.Handled = True
        End If
    End Sub

    Private Sub txt30daysAmt_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Same forward navigation on Enter and Down as the other amount fields.
    ''' </summary>
    Private Sub txt60daysAmt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If (Me.Controls.Count = 0) Then
            Exit Sub
        Else
            ' Only Up, Down and Enter enter this block; any other key leaves the field's text
            ' handling alone.
            If (e.KeyCode = Keys.Up) Or (e.KeyCode = Keys.Down) Or (e.KeyCode = Keys.Enter) Then
                Dim c As Control = Me.ActiveControl
                Dim b As Boolean = e.KeyCode = Keys.Down
                If (e.KeyCode = Keys.Enter) Then
                    b = True
                End If
                Do
                    ' If this is the last tab stop, the call returns Nothing and the next pass
                    ' wraps to the first control.
                    c = Me.GetNextControl(c, b)
                    If (Not c Is Nothing) Then
                        If (c.CanFocus AndAlso c.TabStop) Then
                            c.Focus()
                            Exit Do
                        End If
                    End If
                Loop
            End If
        End If
    End Sub

    Private Sub txt60daysAmt_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' A space is not a digit, '.' or a control character, so '10 000' typed here comes out as
        ' '10000'.
        If Not Char.IsDigit(e.KeyChar) And Not e.KeyChar = "." And Not Char.IsControl(e.KeyChar) Then
            e.Handled = True
        End If
    End Sub

    Private Sub txt60daysAmt_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Enter and Down move focus forward, wrapping past the last tab stop.
    ''' </summary>
    Private Sub txt90daysAmt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If (Me.Controls.Count = 0) Then
            Exit Sub
        Else
            ' Up searches backward; Down and Enter search forward from ActiveControl.
            If (e.KeyCode = Keys.Up) Or (e.KeyCode = Keys.Down) Or (e.KeyCode = Keys.Enter) Then
                Dim c As Control = Me.ActiveControl
                Dim b As Boolean = e.KeyCode = Keys.Down
                If (e.KeyCode = Keys.Enter) Then
                    b = True
                End If
                Do
                    ' Each pass moves c one control on in tab order until one can take focus.
                    c = Me.GetNextControl(c, b)
                    If (Not c Is Nothing) Then
                        If (c.CanFocus AndAlso c.TabStop) Then
                            c.Focus()
                            Exit Do
                        End If
                    End If
                Loop
            End If
        End If
    End Sub

    Private Sub txt90daysAmt_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' Example: '$' is dropped, so typing '$45.5' leaves '45.5'.
        If Not Char.IsDigit(e.KeyChar) And Not e.KeyChar = "." And Not Char.IsControl(e.KeyChar) Then
            e.Handled = True
        End If
    End Sub

    Private Sub txt90daysAmt_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Enter or Down move forward to the next focusable tab stop.
    ''' </summary>
    Private Sub txt120daysamt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If (Me.Controls.Count = 0) Then
            Exit Sub
        Else
            ' Any key other than Up, Down or Enter leaves the handler without moving focus.
            If (e.KeyCode = Keys.Up) Or (e.KeyCode = Keys.Down) Or (e.KeyCode = Keys.Enter) Then
                Dim c As Control = Me.ActiveControl
                Dim b As Boolean = e.KeyCode = Keys.Down
                If (e.KeyCode = Keys.Enter) Then
                    b = True
                End If
                Do
                    ' With b = True this returns the control after c in tab order, or Nothing past
                    ' the last one.
                    c = Me.GetNextControl(c, b)
                    If (Not c Is Nothing) Then
                        If (c.CanFocus AndAlso c.TabStop) Then
                            c.Focus()
                            Exit Do
                        End If
                    End If
                Loop
            End If
        End If
    End Sub

    Private Sub txt120daysamt_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' Enter reaches KeyPress as a control character, so this filter lets it through.
        If Not Char.IsDigit(e.KeyChar) And Not e.KeyChar = "." And Not Char.IsControl(e.KeyChar) Then
            e.Handled = True
        End If
    End Sub

    Private Sub txt120daysamt_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Same forward navigation on Enter and Down as the other amount fields.
    ''' </summary>
    Private Sub txtplus120daysamt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If (Me.Controls.Count = 0) Then
            Exit Sub
        Else
            ' Up moves focus back; Down and Enter move it forward.
            If (e.KeyCode = Keys.Up) Or (e.KeyCode = Keys.Down) Or (e.KeyCode = Keys.Enter) Then
                Dim c As Control = Me.ActiveControl
                Dim b As Boolean = e.KeyCode = Keys.Down
                If (e.KeyCode = Keys.Enter) Then
                    b = True
                End If
                Do
                    ' Controls that are disabled, hidden or not tab stops are skipped one by one
                    ' here.
                    c = Me.GetNextControl(c, b)
                    If (Not c Is Nothing) Then
                        If (c.CanFocus AndAlso c.TabStop) Then
                            c.Focus()
                            Exit Do
                        End If
                    End If
                Loop
            End If
        End If
    End Sub

    Private Sub txtplus120daysamt_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' 'e' and 'E' are dropped, so an exponent form such as '1e3' cannot be typed; only digits
        ' and points remain.
        If Not Char.IsDigit(e.KeyChar) And Not e.KeyChar = "." And Not Char.IsControl(e.KeyChar) Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtplus120daysamt_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Enter and Down move focus forward from the total amount to the next tab stop.
    ''' </summary>
    Private Sub txtTotalAmt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If (Me.Controls.Count = 0) Then
            Exit Sub
        Else
            ' Up, Down and Enter each move focus; no other key does anything here.
            If (e.KeyCode = Keys.Up) Or (e.KeyCode = Keys.Down) Or (e.KeyCode = Keys.Enter) Then
                Dim c As Control = Me.ActiveControl
                Dim b As Boolean = e.KeyCode = Keys.Down
                If (e.KeyCode = Keys.Enter) Then
                    b = True
                End If
                Do
                    ' Going forward from the last tab stop gives Nothing, and the next pass
                    ' restarts from the first control.
                    c = Me.GetNextControl(c, b)
                    If (Not c Is Nothing) Then
                        If (c.CanFocus AndAlso c.TabStop) Then
                            c.Focus()
                            Exit Do
                        End If
                    End If
                Loop
            End If
        End If
    End Sub

    Private Sub txtTotalAmt_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' '%' is dropped, so typing '15%' leaves '15'.
        If Not Char.IsDigit(e.KeyChar) And Not e.KeyChar = "." And Not Char.IsControl(e.KeyChar) Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtTotalAmt_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Enter or Down move forward to the next tab stop. This field has no character filter.
    ''' </summary>
    Private Sub txtUserDefined1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If (Me.Controls.Count = 0) Then
            Exit Sub
        Else
            ' Up searches backward; Down and Enter search forward. Keys typed as text are not
            ' filtered for this field.
            If (e.KeyCode = Keys.Up) Or (e.KeyCode = Keys.Down) Or (e.KeyCode = Keys.Enter) Then
                Dim c As Control = Me.ActiveControl
                Dim b As Boolean = e.KeyCode = Keys.Down
                If (e.KeyCode = Keys.Enter) Then
                    b = True
                End If
                Do
                    ' c starts at ActiveControl and moves one control per pass in the direction
                    ' given by b.
                    c = Me.GetNextControl(c, b)
                    If (Not c Is Nothing) Then
                        If (c.CanFocus AndAlso c.TabStop) Then
                            c.Focus()
                            Exit Do
                        End If
                    End If
                Loop
            End If
        End If
    End Sub

    Private Sub txtUserDefined1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub txtUserDefined2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If (Me.Controls.Count = 0) Then
            Exit Sub
        Else
            ' Example: Down here gives b = True and focuses the next enabled, visible tab stop.
            If (e.KeyCode = Keys.Up) Or (e.KeyCode = Keys.Down) Or (e.KeyCode = Keys.Enter) Then
                Dim c As Control = Me.ActiveControl
                Dim b As Boolean = e.KeyCode = Keys.Down
                If (e.KeyCode = Keys.Enter) Then
                    b = True
                End If
                Do
                    ' Nothing past the end of the tab order makes the following pass restart from
                    ' the first or last control.
                    c = Me.GetNextControl(c, b)
                    If (Not c Is Nothing) Then
                        If (c.CanFocus AndAlso c.TabStop) Then
                            c.Focus()
                            Exit Do
                        End If
                    End If
                Loop
            End If
        End If
    End Sub

    Private Sub txtUserDefined2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Enter and Down move forward to the next control that can take focus and is a tab stop.
    ''' </summary>
    Private Sub txtUserDefined3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If (Me.Controls.Count = 0) Then
            Exit Sub
        Else
            ' Up moves to the previous tab stop, and Down or Enter to the next.
            If (e.KeyCode = Keys.Up) Or (e.KeyCode = Keys.Down) Or (e.KeyCode = Keys.Enter) Then
                Dim c As Control = Me.ActiveControl
                Dim b As Boolean = e.KeyCode = Keys.Down
                If (e.KeyCode = Keys.Enter) Then
                    b = True
                End If
                Do
                    ' The loop keeps asking for the next control until one passes CanFocus and
                    ' TabStop.
                    c = Me.GetNextControl(c, b)
                    If (Not c Is Nothing) Then
                        If (c.CanFocus AndAlso c.TabStop) Then
                            c.Focus()
                            Exit Do
                        End If
                    End If
                Loop
            End If
        End If
    End Sub

    Private Sub txtUserDefined3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Enter or Down move forward to the next tab stop, wrapping after the last control.
    ''' </summary>
    Private Sub txtUserDefined7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If (Me.Controls.Count = 0) Then
            Exit Sub
        Else
            ' Up is handled too: b stays False for it and the search runs backward.
            If (e.KeyCode = Keys.Up) Or (e.KeyCode = Keys.Down) Or (e.KeyCode = Keys.Enter) Then
                Dim c As Control = Me.ActiveControl
                Dim b As Boolean = e.KeyCode = Keys.Down
                If (e.KeyCode = Keys.Enter) Then
                    b = True
                End If
                Do
                    ' Each call is made from the control the last pass rejected, so skipped
                    ' controls are never revisited within one key press.
                    c = Me.GetNextControl(c, b)
                    If (Not c Is Nothing) Then
                        If (c.CanFocus AndAlso c.TabStop) Then
                            c.Focus()
                            Exit Do
                        End If
                    End If
                Loop
            End If
        End If
    End Sub

    Private Sub txtUserDefined7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' Same digits, '.' and control-character rule as the amount fields; '-' cannot be typed
        ' here.
        If Not Char.IsDigit(e.KeyChar) And Not e.KeyChar = "." And Not Char.IsControl(e.KeyChar) Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtUserDefined7_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Same forward navigation on Enter and Down as the other fields.
    ''' </summary>
    Private Sub txtUserDefined8_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If (Me.Controls.Count = 0) Then
            Exit Sub
        Else
            ' Enter and Down give b = True; Up gives b = False.
            If (e.KeyCode = Keys.Up) Or (e.KeyCode = Keys.Down) Or (e.KeyCode = Keys.Enter) Then
                Dim c As Control = Me.ActiveControl
                Dim b As Boolean = e.KeyCode = Keys.Down
                If (e.KeyCode = Keys.Enter) Then
                    b = True
                End If
                Do
                    ' At the start or end of the tab order Nothing comes back and the search
                    ' wraps.
                    c = Me.GetNextControl(c, b)
                    If (Not c Is Nothing) Then
                        If (c.CanFocus AndAlso c.TabStop) Then
                            c.Focus()
                            Exit Do
                        End If
                    End If
                Loop
            End If
        End If
    End Sub

    Private Sub txtUserDefined8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' Example: typing '3/4' leaves '34', because '/' is dropped.
        If Not Char.IsDigit(e.KeyChar) And Not e.KeyChar = "." And Not Char.IsControl(e.KeyChar) Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtUserDefined8_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Enter and Down move focus forward to the next tab stop.
    ''' </summary>
    Private Sub txtUserDefined9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If (Me.Controls.Count = 0) Then
            Exit Sub
        Else
            ' Any key other than Up, Down or Enter is left alone.
            If (e.KeyCode = Keys.Up) Or (e.KeyCode = Keys.Down) Or (e.KeyCode = Keys.Enter) Then
                Dim c As Control = Me.ActiveControl
                Dim b As Boolean = e.KeyCode = Keys.Down
                If (e.KeyCode = Keys.Enter) Then
                    b = True
                End If
                Do
                    ' The first control found that can take focus and is a tab stop ends the
                    ' search.
                    c = Me.GetNextControl(c, b)
                    If (Not c Is Nothing) Then
                        If (c.CanFocus AndAlso c.TabStop) Then
                            c.Focus()
                            Exit Do
                        End If
                    End If
                Loop
            End If
        End If
    End Sub

    Private Sub txtUserDefined9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' Letters are dropped, so an entry such as '12A' leaves '12'.
        If Not Char.IsDigit(e.KeyChar) And Not e.KeyChar = "." And Not Char.IsControl(e.KeyChar) Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtUserDefined9_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Enter or Down move forward to the next tab stop. Free-text field with no key filter.
    ''' </summary>
    Private Sub txtUserDefined4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If (Me.Controls.Count = 0) Then
            Exit Sub
        Else
            ' Up goes backward, while Down and Enter go forward.
            If (e.KeyCode = Keys.Up) Or (e.KeyCode = Keys.Down) Or (e.KeyCode = Keys.Enter) Then
                Dim c As Control = Me.ActiveControl
                Dim b As Boolean = e.KeyCode = Keys.Down
                If (e.KeyCode = Keys.Enter) Then
                    b = True
                End If
                Do
                    ' Disabled or hidden controls fail CanFocus below and are passed over.
                    c = Me.GetNextControl(c, b)
                    If (Not c Is Nothing) Then
                        If (c.CanFocus AndAlso c.TabStop) Then
                            c.Focus()
                            Exit Do
                        End If
                    End If
                Loop
            End If
        End If
    End Sub

    Private Sub txtUserDefined4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub txtUserDefined5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If (Me.Controls.Count = 0) Then
            Exit Sub
        Else
            ' Example: Enter here sets b to True and focus goes to the next tab stop in order.
            If (e.KeyCode = Keys.Up) Or (e.KeyCode = Keys.Down) Or (e.KeyCode = Keys.Enter) Then
                Dim c As Control = Me.ActiveControl
                Dim b As Boolean = e.KeyCode = Keys.Down
                If (e.KeyCode = Keys.Enter) Then
                    b = True
                End If
                Do
                    ' c is advanced from the last rejected control on each pass.
                    c = Me.GetNextControl(c, b)
                    If (Not c Is Nothing) Then
                        If (c.CanFocus AndAlso c.TabStop) Then
                            c.Focus()
                            Exit Do
                        End If
                    End If
                Loop
            End If
        End If
    End Sub

    Private Sub txtUserDefined5_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Enter and Down move forward, skipping controls that cannot take focus or are not tab
    ''' stops.
    ''' </summary>
    Private Sub txtUserDefined6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If (Me.Controls.Count = 0) Then
            Exit Sub
        Else
            ' Up runs the same search backward; Down and Enter run it forward.
            If (e.KeyCode = Keys.Up) Or (e.KeyCode = Keys.Down) Or (e.KeyCode = Keys.Enter) Then
                Dim c As Control = Me.ActiveControl
                Dim b As Boolean = e.KeyCode = Keys.Down
                If (e.KeyCode = Keys.Enter) Then
                    b = True
                End If
                Do
                    ' Past the last tab stop, Nothing is returned and the next pass restarts from
                    ' the first control.
                    c = Me.GetNextControl(c, b)
                    If (Not c Is Nothing) Then
                        If (c.CanFocus AndAlso c.TabStop) Then
                            c.Focus()
                            Exit Do
                        End If
                    End If
                Loop
            End If
        End If
    End Sub

    Private Sub txtUserDefined6_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Enter or Down move forward to the next tab stop, wrapping past the last control.
    ''' </summary>
    Private Sub txtUserDefined10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If (Me.Controls.Count = 0) Then
            Exit Sub
        Else
            ' Up is acted on as well, stepping back in tab order.
            If (e.KeyCode = Keys.Up) Or (e.KeyCode = Keys.Down) Or (e.KeyCode = Keys.Enter) Then
                Dim c As Control = Me.ActiveControl
                Dim b As Boolean = e.KeyCode = Keys.Down
                If (e.KeyCode = Keys.Enter) Then
                    b = True
                End If
                Do
                    ' Each pass tests one control, so the loop's length depends on how many
                    ' controls are skipped.
                    c = Me.GetNextControl(c, b)
                    If (Not c Is Nothing) Then
                        If (c.CanFocus AndAlso c.TabStop) Then
                            c.Focus()
                            Exit Do
                        End If
                    End If
                Loop
            End If
        End If
    End Sub

    Private Sub txtUserDefined10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' Same filter as the amount fields: digits, '.' and control characters only, checked one
        ' character at a time.
        If Not Char.IsDigit(e.KeyChar) And Not e.KeyChar = "." And Not Char.IsControl(e.KeyChar) Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtUserDefined10_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Enter and Down move focus forward to the next tab stop, the same as the other
    ''' user-defined fields.
    ''' </summary>
    Private Sub txtUserDefined11_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If (Me.Controls.Count = 0) Then
            Exit Sub
        Else
            ' Up moves back, and Down and Enter move forward, as in the other user-defined fields.
            If (e.KeyCode = Keys.Up) Or (e.KeyCode = Keys.Down) Or (e.KeyCode = Keys.Enter) Then
                Dim c As Control = Me.ActiveControl
                Dim b As Boolean = e.KeyCode = Keys.Down
                If (e.KeyCode = Keys.Enter) Then
                    b = True
                End If
                Do
                    ' As in every handler here, a Nothing result restarts the search from the
                    ' first or last control, so focus wraps.
                    c = Me.GetNextControl(c, b)
                    If (Not c Is Nothing) Then
                        If (c.CanFocus AndAlso c.TabStop) Then
                            c.Focus()
                            Exit Do
                        End If
                    End If
                Loop
            End If
        End If
    End Sub

End Class
