''' <summary>
''' Incoming-call popup opened by frmCMS.TimerIncomingCall_Tick. It shows the caller and hands the
''' agent's choice back through the shared flags that the same timer reads on its next tick:
''' Answer sets vgboolPDIncomingcallDetectedTimerAnswerCall, Reject sets
''' vgboolPDIncomingcallDetectedTimerRejectCall, and closing without a choice leaves both False, so
''' the call is booked as abandoned. Each way sets vgboolPDIncomingcallProcessingTimerStarted, and
''' the call shown becomes the selected incoming call with its ringing period and result.
''' </summary>
Public Class dlgIncomingCall

    Private vboolChoiceMade As Boolean = False

    Private Sub dlgIncomingCall_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        lblCallerPhone.Text = vstrLastphonenumberOnIncomingCall.Trim
        lblCallerName.Text = varClientNameIncomingCall.Trim
    End Sub

    Private Sub btnAnswer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAnswer.Click
        vboolChoiceMade = True
        SetSelectedIncomingCall("ACCEPTED")
        vgboolPDIncomingcallDetectedTimerRejectCall = False
        vgboolPDIncomingcallDetectedTimerAnswerCall = True
        vgboolPDIncomingcallProcessingTimerStarted = True
        Me.Close()
    End Sub

    Private Sub btnReject_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReject.Click
        vboolChoiceMade = True
        SetSelectedIncomingCall("REJECTED")
        vgboolPDIncomingcallDetectedTimerAnswerCall = False
        vgboolPDIncomingcallDetectedTimerRejectCall = True
        vgboolPDIncomingcallProcessingTimerStarted = True
        Me.Close()
    End Sub

    ''' <summary>
    ''' Lets the next incoming call open a popup again.
    ''' </summary>
    Private Sub dlgIncomingCall_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        If vboolChoiceMade = False Then
            SetSelectedIncomingCall("")
            vgboolPDIncomingcallDetectedTimerAnswerCall = False
            vgboolPDIncomingcallDetectedTimerRejectCall = False
            vgboolPDIncomingcallProcessingTimerStarted = True
        End If
        vboolPDIncomingcallDetectedDialogBoxLoaded = False
    End Sub

    ''' <summary>
    ''' The call shown is the last one offered (the last slot of the incoming-call lists and the
    ''' last row of the console's grid); it becomes the selected incoming call, as OnIncomingCall
    ''' makes an auto-answered call: it rang from its offer until now, with result pResult ("" when
    ''' the popup is closed without a choice, which the timer books as ABANDONED).
    ''' </summary>
    Private Sub SetSelectedIncomingCall(ByVal pResult As String)
        Dim vintIdx As Integer = gIdxCallerIdICall - 1
        If vintIdx < 0 Then Exit Sub
        gIncomingCallSelectedItemIndex = vintIdx
        gIncomingCallSelectedItemIndexArray = vintIdx
        If UBound(gArrayResultIncomingCallListSelected) < vintIdx Then
            ReDim Preserve gArrayRingingStartIncomingCallListSelected(vintIdx)
            ReDim Preserve gArrayRingingEndIncomingCallListSelected(vintIdx)
            ReDim Preserve gArrayResultIncomingCallListSelected(vintIdx)
        End If
        gArrayRingingStartIncomingCallListSelected(vintIdx) = gArrayRingingStartIncomingCallList(vintIdx)
        gArrayRingingEndIncomingCallListSelected(vintIdx) = Now
        gArrayResultIncomingCallListSelected(vintIdx) = pResult
    End Sub

End Class
