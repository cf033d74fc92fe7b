' Gives the SIP server settings form keyboard navigation and input checks. Every KeyDown handler
' here turns Up, Down and Enter into a focus move along the form's tab order, so the user can step
' from field to field without the Tab key. The two proxy address boxes are checked on Validating:
' a blank entry is accepted, anything else goes to fnEvaluateIpAddr, and a failure cancels the
' focus change. A refresh timer polls two shared flags and, once both are set, clears them, starts
' a fresh SIP user details query and stops itself.
Partial Public Class frmSipServerSettings
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Down and Enter move focus to the next control in tab order, and Up moves it to the previous
    ''' one. The same body is repeated in every KeyDown handler in this class, so a change to the
    ''' navigation rules has to be made in each copy.
    ''' </summary>
    Private Sub txtEditLoginPwdAcd_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtEditLoginPwdAcd.KeyDown
        ' With no child controls there is nothing to step to, so the handler does nothing and the
        ' search loop below never starts.
        If Me.Controls.Count = 0 Then
        Else
            ' Only these three keys navigate. Other keys, such as characters typed into the
            ' password box, skip the block and are left to the control's normal handling.
            If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down Or e.KeyCode = Keys.Enter Then
                ' The search starts from the form's ActiveControl, the control holding focus at
                ' the moment of the key press, rather than from sender.
                Dim control As Control = Me.ActiveControl

                ' forward starts as True only for Down. For example, Up gives False, so
                ' GetNextControl walks the tab order backwards.
                Dim forward As Boolean = e.KeyCode = Keys.Down

                ' Enter is treated like Down, so pressing Enter after typing the password advances
                ' to the following field.
                If e.KeyCode = Keys.Enter Then

                    forward = True

                End If

                ' Keep stepping until a control turns up that can take focus and has TabStop set.
                ' Labels and disabled or hidden controls are passed over this way.
                Do
                    ' GetNextControl returns Nothing when there is no further control in that
                    ' direction. In that case the loop runs again, and Nothing becomes the
                    ' starting point of the next call.
                    control = Me.GetNextControl(control, forward)

                Loop While control Is Nothing OrElse (control.CanFocus = False OrElse control.TabStop = False)

                ' Focus is called only after the loop has settled on a focusable control with
                ' TabStop set, so a skipped control never receives it.
                control.Focus()
            End If
        End If
    End Sub
    Private Sub txtEditLoginPwdAcd_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtEditLoginPwdAcd.TextChanged
    End Sub
    ''' <summary>
    ''' Gives the total lines box the same navigation. For example, Down gives forward True and
    ''' lands on the next TabStop control after txtTotalLinesAcd, skipping any label in between.
    ''' </summary>
    Private Sub txtTotalLinesAcd_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtTotalLinesAcd.KeyDown

        If Me.Controls.Count = 0 Then
        Else
            ' Digits and editing keys pass through untouched, since only the three navigation keys
            ' enter this block.
            If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down Or e.KeyCode = Keys.Enter Then
                Dim control As Control = Me.ActiveControl

                Dim forward As Boolean = e.KeyCode = Keys.Down

                If e.KeyCode = Keys.Enter Then

                    forward = True

                End If

                Do
                    control = Me.GetNextControl(control, forward)

                Loop While control Is Nothing OrElse (control.CanFocus = False OrElse control.TabStop = False)

                control.Focus()
            End If
        End If
    End Sub
    Private Sub txtTotalLinesAcd_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTotalLinesAcd.TextChanged
    End Sub
    ''' <summary>
    ''' Gives the pickup messages box the same navigation. Up sets forward False, so focus goes to
    ''' whichever focusable TabStop control comes before this box in tab order.
    ''' </summary>
    Private Sub txtPickupMessages_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtPickupMessages.KeyDown

        If Me.Controls.Count = 0 Then
        Else
            If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down Or e.KeyCode = Keys.Enter Then
                Dim control As Control = Me.ActiveControl

                Dim forward As Boolean = e.KeyCode = Keys.Down

                If e.KeyCode = Keys.Enter Then

                    forward = True

                End If

                Do
                    control = Me.GetNextControl(control, forward)

                Loop While control Is Nothing OrElse (control.CanFocus = False OrElse control.TabStop = False)

                control.Focus()
            End If
        End If
    End Sub
    Private Sub txtPickupMessages_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPickupMessages.TextChanged
    End Sub
    ''' <summary>
    ''' Repeats the tab-order stepping for txtPlaymsg. Because ActiveControl is read at key time,
    ''' the starting point is whatever control holds focus then.
    ''' </summary>
    Private Sub txtPlaymsg_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtPlaymsg.KeyDown

        If Me.Controls.Count = 0 Then
        Else
            If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down Or e.KeyCode = Keys.Enter Then
                Dim control As Control = Me.ActiveControl

                Dim forward As Boolean = e.KeyCode = Keys.Down

                If e.KeyCode = Keys.Enter Then

                    forward = True

                End If

                Do
                    control = Me.GetNextControl(control, forward)

                Loop While control Is Nothing OrElse (control.CanFocus = False OrElse control.TabStop = False)

                control.Focus()
            End If
        End If


    End Sub
    Private Sub txtPlaymsg_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPlaymsg.TextChanged
    End Sub
    ''' <summary>
    ''' Applies the same stepping to txtNextmsg. If the next control in tab order is disabled, its
    ''' CanFocus is False and the loop tries the one after it, repeating until a usable control
    ''' turns up.
    ''' </summary>
    Private Sub txtNextmsg_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtNextmsg.KeyDown

        If Me.Controls.Count = 0 Then
        Else
            If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down Or e.KeyCode = Keys.Enter Then
                Dim control As Control = Me.ActiveControl

                Dim forward As Boolean = e.KeyCode = Keys.Down

                If e.KeyCode = Keys.Enter Then

                    forward = True

                End If

                Do
                    control = Me.GetNextControl(control, forward)

                Loop While control Is Nothing OrElse (control.CanFocus = False OrElse control.TabStop = False)

                control.Focus()
            End If
        End If
    End Sub
    Private Sub txtNextmsg_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNextmsg.TextChanged
    End Sub
    ''' <summary>
    ''' Applies the same navigation to txtDeletemsg. A control with TabStop False is skipped even
    ''' when it could take focus, so clearing TabStop in the designer also removes that control from
    ''' this arrow-key path.
    ''' </summary>
    Private Sub txtDeletemsg_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtDeletemsg.KeyDown

        If Me.Controls.Count = 0 Then
        Else
            If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down Or e.KeyCode = Keys.Enter Then
                Dim control As Control = Me.ActiveControl

                Dim forward As Boolean = e.KeyCode = Keys.Down

                If e.KeyCode = Keys.Enter Then

                    forward = True

                End If

                Do
                    control = Me.GetNextControl(control, forward)

                Loop While control Is Nothing OrElse (control.CanFocus = False OrElse control.TabStop = False)

                control.Focus()
            End If
        End If
    End Sub
    Private Sub txtDeletemsg_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDeletemsg.TextChanged

    End Sub
    ''' <summary>
    ''' Applies the same navigation to txtRepeatmsg. For Enter, forward starts as False because only
    ''' Down sets it, and the Enter check then flips it to True.
    ''' </summary>
    Private Sub txtRepeatmsg_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtRepeatmsg.KeyDown

        If Me.Controls.Count = 0 Then
        Else
            If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down Or e.KeyCode = Keys.Enter Then
                Dim control As Control = Me.ActiveControl

                Dim forward As Boolean = e.KeyCode = Keys.Down

                If e.KeyCode = Keys.Enter Then

                    forward = True

                End If

                Do
                    control = Me.GetNextControl(control, forward)

                Loop While control Is Nothing OrElse (control.CanFocus = False OrElse control.TabStop = False)

                control.Focus()
            End If
        End If
    End Sub
    Private Sub txtRepeatmsg_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtRepeatmsg.TextChanged
    End Sub
    Private Sub chkAnswerModeOn_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAnswerModeOn.CheckedChanged

    End Sub
    ''' <summary>
    ''' The answer mode check box gets the same handling. The handler only moves focus and never
    ''' changes Checked, so the answer mode setting stays as it was.
    ''' </summary>
    Private Sub chkAnswerModeOn_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles chkAnswerModeOn.KeyDown

        If Me.Controls.Count = 0 Then
        Else
            If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down Or e.KeyCode = Keys.Enter Then
                Dim control As Control = Me.ActiveControl

                Dim forward As Boolean = e.KeyCode = Keys.Down

                If e.KeyCode = Keys.Enter Then

                    forward = True

                End If

                Do
                    control = Me.GetNextControl(control, forward)

                Loop While control Is Nothing OrElse (control.CanFocus = False OrElse control.TabStop = False)

                control.Focus()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Applies the same navigation to txtEdPlayBackFile. If this box were first in tab order, Up
    ''' would get Nothing back from GetNextControl, and the loop would ask again starting from
    ''' Nothing.
    ''' </summary>
    Private Sub txtEdPlayBackFile_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtEdPlayBackFile.KeyDown

        If Me.Controls.Count = 0 Then
        Else
            If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down Or e.KeyCode = Keys.Enter Then
                Dim control As Control = Me.ActiveControl

                Dim forward As Boolean = e.KeyCode = Keys.Down

                If e.KeyCode = Keys.Enter Then

                    forward = True

                End If

                Do
                    control = Me.GetNextControl(control, forward)

                Loop While control Is Nothing OrElse (control.CanFocus = False OrElse control.TabStop = False)

                control.Focus()
            End If
        End If
    End Sub
    Private Sub txtEdPlayBackFile_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtEdPlayBackFile.TextChanged
    End Sub
    ''' <summary>
    ''' Applies the same navigation to txtCallMessagePath. KeyCode is compared rather than KeyData,
    ''' so Shift+Down or Ctrl+Enter still has KeyCode Down or Enter and also navigates.
    ''' </summary>
    Private Sub txtCallMessagePath_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCallMessagePath.KeyDown

        If Me.Controls.Count = 0 Then
        Else
            If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down Or e.KeyCode = Keys.Enter Then
                Dim control As Control = Me.ActiveControl

                Dim forward As Boolean = e.KeyCode = Keys.Down

                If e.KeyCode = Keys.Enter Then

                    forward = True

                End If

                Do
                    control = Me.GetNextControl(control, forward)

                Loop While control Is Nothing OrElse (control.CanFocus = False OrElse control.TabStop = False)

                control.Focus()
            End If
        End If
    End Sub
    Private Sub txtCallMessagePath_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCallMessagePath.TextChanged
    End Sub
    Private Sub chkCheckGSM610_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkCheckGSM610.CheckedChanged
    End Sub
    ''' <summary>
    ''' The codec check boxes share this key handling. Navigation only moves focus and leaves the
    ''' GSM 6.10 selection as it is.
    ''' </summary>
    Private Sub chkCheckGSM610_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles chkCheckGSM610.KeyDown

        If Me.Controls.Count = 0 Then
        Else
            If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down Or e.KeyCode = Keys.Enter Then
                Dim control As Control = Me.ActiveControl

                Dim forward As Boolean = e.KeyCode = Keys.Down

                If e.KeyCode = Keys.Enter Then

                    forward = True

                End If

                Do
                    control = Me.GetNextControl(control, forward)

                Loop While control Is Nothing OrElse (control.CanFocus = False OrElse control.TabStop = False)

                control.Focus()
            End If
        End If
    End Sub
    Private Sub chkCheckiLBC_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkCheckiLBC.CheckedChanged
    End Sub
    ''' <summary>
    ''' Down on chkCheckiLBC goes to the next TabStop control even if it sits in another container,
    ''' since GetNextControl is called on the form and searches its whole tab order rather than just
    ''' this check box's parent.
    ''' </summary>
    Private Sub chkCheckiLBC_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles chkCheckiLBC.KeyDown

        If Me.Controls.Count = 0 Then
        Else
            If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down Or e.KeyCode = Keys.Enter Then
                Dim control As Control = Me.ActiveControl

                Dim forward As Boolean = e.KeyCode = Keys.Down

                If e.KeyCode = Keys.Enter Then

                    forward = True

                End If

                Do
                    control = Me.GetNextControl(control, forward)

                Loop While control Is Nothing OrElse (control.CanFocus = False OrElse control.TabStop = False)

                control.Focus()
            End If
        End If

    End Sub
    Private Sub chkCheckG711A_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkCheckG711A.CheckedChanged
    End Sub
    ''' <summary>
    ''' Only Keys.Up, Keys.Down and Keys.Enter are matched, so Left and Right keep whatever default
    ''' behaviour the G.711 A-law check box has.
    ''' </summary>
    Private Sub chkCheckG711A_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles chkCheckG711A.KeyDown

        If Me.Controls.Count = 0 Then
        Else
            If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down Or e.KeyCode = Keys.Enter Then
                Dim control As Control = Me.ActiveControl

                Dim forward As Boolean = e.KeyCode = Keys.Down

                If e.KeyCode = Keys.Enter Then

                    forward = True

                End If

                Do
                    control = Me.GetNextControl(control, forward)

                Loop While control Is Nothing OrElse (control.CanFocus = False OrElse control.TabStop = False)

                control.Focus()
            End If
        End If
    End Sub
    Private Sub chkCheckG711U_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkCheckG711U.CheckedChanged
    End Sub
    ''' <summary>
    ''' Tracing Enter on chkCheckG711U: forward becomes True, GetNextControl(ActiveControl, True)
    ''' returns the following control, and the loop stops at the first control where CanFocus and
    ''' TabStop are both True.
    ''' </summary>
    Private Sub chkCheckG711U_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles chkCheckG711U.KeyDown

        If Me.Controls.Count = 0 Then
        Else
            If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down Or e.KeyCode = Keys.Enter Then
                Dim control As Control = Me.ActiveControl

                Dim forward As Boolean = e.KeyCode = Keys.Down

                If e.KeyCode = Keys.Enter Then

                    forward = True

                End If

                Do
                    control = Me.GetNextControl(control, forward)

                Loop While control Is Nothing OrElse (control.CanFocus = False OrElse control.TabStop = False)

                control.Focus()
            End If
        End If
    End Sub
    Private Sub chkCheckEchoCancel_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkCheckEchoCancel.CheckedChanged
    End Sub
    ''' <summary>
    ''' Applies the same navigation to the echo cancel box. The loop test uses OrElse, so CanFocus
    ''' and TabStop are read only when the control found is not Nothing.
    ''' </summary>
    Private Sub chkCheckEchoCancel_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles chkCheckEchoCancel.KeyDown

        If Me.Controls.Count = 0 Then
        Else
            If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down Or e.KeyCode = Keys.Enter Then
                Dim control As Control = Me.ActiveControl

                Dim forward As Boolean = e.KeyCode = Keys.Down

                If e.KeyCode = Keys.Enter Then

                    forward = True

                End If

                Do
                    control = Me.GetNextControl(control, forward)

                Loop While control Is Nothing OrElse (control.CanFocus = False OrElse control.TabStop = False)

                control.Focus()
            End If
        End If
    End Sub
    Private Sub chkCheckMicBoost_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkCheckMicBoost.CheckedChanged
    End Sub
    ''' <summary>
    ''' Calling Focus runs a normal focus change, so Validating on the control being left fires just
    ''' as it would with Tab, where CausesValidation allows it.
    ''' </summary>
    Private Sub chkCheckMicBoost_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles chkCheckMicBoost.KeyDown

        If Me.Controls.Count = 0 Then
        Else
            If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down Or e.KeyCode = Keys.Enter Then
                Dim control As Control = Me.ActiveControl

                Dim forward As Boolean = e.KeyCode = Keys.Down

                If e.KeyCode = Keys.Enter Then

                    forward = True

                End If

                Do
                    control = Me.GetNextControl(control, forward)

                Loop While control Is Nothing OrElse (control.CanFocus = False OrElse control.TabStop = False)

                control.Focus()
            End If
        End If
    End Sub
    Private Sub chkCheckAGC_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkCheckAGC.CheckedChanged
    End Sub
    ''' <summary>
    ''' Applies the same navigation to chkCheckAGC. The direction flag is decided fresh on every key
    ''' press, so no state carries over from one press to the next.
    ''' </summary>
    Private Sub chkCheckAGC_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles chkCheckAGC.KeyDown

        If Me.Controls.Count = 0 Then
        Else
            If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down Or e.KeyCode = Keys.Enter Then
                Dim control As Control = Me.ActiveControl

                Dim forward As Boolean = e.KeyCode = Keys.Down

                If e.KeyCode = Keys.Enter Then

                    forward = True

                End If

                Do
                    control = Me.GetNextControl(control, forward)

                Loop While control Is Nothing OrElse (control.CanFocus = False OrElse control.TabStop = False)

                control.Focus()
            End If
        End If
    End Sub
    Private Sub chkCheckDisturb_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkCheckDisturb.CheckedChanged
    End Sub
    ''' <summary>
    ''' Nothing is stored on the form by this handler. Only ActiveControl and the tab order decide
    ''' where focus goes, so changing TabIndex values in the designer changes the path.
    ''' </summary>
    Private Sub chkCheckDisturb_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles chkCheckDisturb.KeyDown

        If Me.Controls.Count = 0 Then
        Else
            If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down Or e.KeyCode = Keys.Enter Then
                Dim control As Control = Me.ActiveControl

                Dim forward As Boolean = e.KeyCode = Keys.Down

                If e.KeyCode = Keys.Enter Then

                    forward = True

                End If

                Do
                    control = Me.GetNextControl(control, forward)

                Loop While control Is Nothing OrElse (control.CanFocus = False OrElse control.TabStop = False)

                control.Focus()
            End If
        End If
    End Sub
    Private Sub chkDisalowMultipleCallsInbound_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDisalowMultipleCallsInbound.CheckedChanged

    End Sub
    ''' <summary>
    ''' Gives the inbound multiple-calls box the same navigation. The option buttons that follow use
    ''' identical code, so Up and Down step through them by tab order like any other control.
    ''' </summary>
    Private Sub chkDisalowMultipleCallsInbound_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles chkDisalowMultipleCallsInbound.KeyDown

        If Me.Controls.Count = 0 Then
        Else
            If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down Or e.KeyCode = Keys.Enter Then
                Dim control As Control = Me.ActiveControl

                Dim forward As Boolean = e.KeyCode = Keys.Down

                If e.KeyCode = Keys.Enter Then

                    forward = True

                End If

                Do
                    control = Me.GetNextControl(control, forward)

                Loop While control Is Nothing OrElse (control.CanFocus = False OrElse control.TabStop = False)

                control.Focus()
            End If
        End If
    End Sub
    Private Sub optDisalowMultipleCallsActions_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optDisalowMultipleCallsActions.CheckedChanged

    End Sub
    ''' <summary>
    ''' Up, Down or Enter on this option button moves focus only. The handler does not set Checked,
    ''' so the selected action stays unchanged.
    ''' </summary>
    Private Sub optDisalowMultipleCallsActions_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles optDisalowMultipleCallsActions.KeyDown

        If Me.Controls.Count = 0 Then
        Else
            If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down Or e.KeyCode = Keys.Enter Then
                Dim control As Control = Me.ActiveControl

                Dim forward As Boolean = e.KeyCode = Keys.Down

                If e.KeyCode = Keys.Enter Then

                    forward = True

                End If

                Do
                    control = Me.GetNextControl(control, forward)

                Loop While control Is Nothing OrElse (control.CanFocus = False OrElse control.TabStop = False)

                control.Focus()
            End If
        End If
    End Sub
    Private Sub optDisalowMultipleCallsActions2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optDisalowMultipleCallsActions2.CheckedChanged

    End Sub
    ''' <summary>
    ''' Applies the same stepping to the second option button. Up goes to the control before it in
    ''' tab order, and Down or Enter go to the one after it.
    ''' </summary>
    Private Sub optDisalowMultipleCallsActions2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles optDisalowMultipleCallsActions2.KeyDown

        If Me.Controls.Count = 0 Then
        Else
            If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down Or e.KeyCode = Keys.Enter Then
                Dim control As Control = Me.ActiveControl

                Dim forward As Boolean = e.KeyCode = Keys.Down

                If e.KeyCode = Keys.Enter Then

                    forward = True

                End If

                Do
                    control = Me.GetNextControl(control, forward)

                Loop While control Is Nothing OrElse (control.CanFocus = False OrElse control.TabStop = False)

                control.Focus()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Enter in the forward-to box advances focus instead of staying put. The typed target stays in
    ''' Text and is not read by this handler.
    ''' </summary>
    Private Sub txtForwardOnBusyAgentsTo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtForwardOnBusyAgentsTo.KeyDown

        If Me.Controls.Count = 0 Then
        Else
            If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down Or e.KeyCode = Keys.Enter Then
                Dim control As Control = Me.ActiveControl

                Dim forward As Boolean = e.KeyCode = Keys.Down

                If e.KeyCode = Keys.Enter Then

                    forward = True

                End If

                Do
                    control = Me.GetNextControl(control, forward)

                Loop While control Is Nothing OrElse (control.CanFocus = False OrElse control.TabStop = False)

                control.Focus()
            End If
        End If
    End Sub
    Private Sub txtForwardOnBusyAgentsTo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtForwardOnBusyAgentsTo.TextChanged
    End Sub
    Private Sub optDisalowMultipleCallsActions3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optDisalowMultipleCallsActions3.CheckedChanged

    End Sub
    ''' <summary>
    ''' Applies the same navigation to the third option button. Down from here carries on past the
    ''' option group to the next TabStop control, whatever container it sits in.
    ''' </summary>
    Private Sub optDisalowMultipleCallsActions3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles optDisalowMultipleCallsActions3.KeyDown

        If Me.Controls.Count = 0 Then
        Else
            If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down Or e.KeyCode = Keys.Enter Then
                Dim control As Control = Me.ActiveControl

                Dim forward As Boolean = e.KeyCode = Keys.Down

                If e.KeyCode = Keys.Enter Then

                    forward = True

                End If

                Do
                    control = Me.GetNextControl(control, forward)

                Loop While control Is Nothing OrElse (control.CanFocus = False OrElse control.TabStop = False)

                control.Focus()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Accepts an empty or all-space entry for the SIP proxy. Any other text must pass
    ''' fnEvaluateIpAddr, or the box keeps focus.
    ''' </summary>
    Private Sub txtEditSIPProxy_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtEditSIPProxy.Validating

        ' If the check throws, the exception is dropped and e.Cancel keeps whatever value it had,
        ' so focus can leave unless Cancel was already set.
        Try
            If txtEditSIPProxy.Text.Trim <> "" Then

                If fnEvaluateIpAddr(txtEditSIPProxy.Text.Trim) = False Then

                    MsgBox("Invalid IP Address")
                    ' Setting Cancel keeps focus in the proxy box until the entry passes or is
                    ' cleared. The message box is shown first so the user sees why focus stays.
                    e.Cancel = True

                End If
            End If
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Applies the same rule to the outbound proxy box. A blank entry passes; otherwise
    ''' fnEvaluateIpAddr decides, and a False result shows the same message and cancels the focus
    ''' change.
    ''' </summary>
    Private Sub txtEditOutBoundProxy_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtEditOutBoundProxy.Validating

        Try
            If txtEditOutBoundProxy.Text.Trim <> "" Then

                If fnEvaluateIpAddr(txtEditOutBoundProxy.Text.Trim) = False Then

                    MsgBox("Invalid IP Address")
                    e.Cancel = True

                End If
            End If
        Catch ex As Exception

        End Try
    End Sub
    Private Sub GroupBox3_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox3.Enter

    End Sub
    ''' <summary>
    ''' Refreshes the SIP user list on a polling basis. It acts only when both shared flags are
    ''' True, then runs a single query and switches the timer off.
    ''' </summary>
    Private Sub TimerRefresh_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerRefresh.Tick

        ' Both flags must be set. With only one of them True, the tick does nothing and the timer
        ' keeps firing until the other is set too.
        If vboolRefreshAfterSipUserEdit AndAlso vboolRetorningRefreshAfterSipUserEdit Then

            ' The flags are cleared before the query starts, so a flag raised again while
            ' StartQuerySipUserDetails runs is not wiped afterwards.
            vboolRefreshAfterSipUserEdit = False
            vboolRetorningRefreshAfterSipUserEdit = False
            ' An empty string is passed as the argument, and what it selects is decided inside
            ' StartQuerySipUserDetails.
            StartQuerySipUserDetails("")
            ' Switching the timer off stops further ticks, so it has to be enabled again before
            ' another pair of flags can be picked up here.
            TimerRefresh.Enabled = False

        End If


    End Sub
    Private Sub MenuStrip1_ItemClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs)

    End Sub
    Private Sub StatusStrip1_ItemClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs)

    End Sub
    Private Sub tstGeneral_ItemClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs)

    End Sub

End Class
