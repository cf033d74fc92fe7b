''' <summary>
''' Incoming-call popup opened by frmCMS.TimerIncomingCall_Tick. It shows the caller and hands the
''' agent's choice back through the shared flags that the same timer reads on its next tick:
''' Answer sets vgboolPDIncomingcallDetectedTimerAnswerCall, Reject sets
''' vgboolPDIncomingcallDetectedTimerRejectCall, and closing without a choice leaves both False, so
''' the call is booked as abandoned. Each way sets vgboolPDIncomingcallProcessingTimerStarted.
''' </summary>
Public Class dlgIncomingCall

    Private vboolChoiceMade As Boolean = False

    Private Sub dlgIncomingCall_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        lblCallerPhone.Text = vstrLastphonenumberOnIncomingCall.Trim
        lblCallerName.Text = varClientNameIncomingCall.Trim
    End Sub

    Private Sub btnAnswer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAnswer.Click
        vboolChoiceMade = True
        vgboolPDIncomingcallDetectedTimerRejectCall = False
        vgboolPDIncomingcallDetectedTimerAnswerCall = True
        vgboolPDIncomingcallProcessingTimerStarted = True
        Me.Close()
    End Sub

    Private Sub btnReject_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReject.Click
        vboolChoiceMade = True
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
            vgboolPDIncomingcallDetectedTimerAnswerCall = False
            vgboolPDIncomingcallDetectedTimerRejectCall = False
            vgboolPDIncomingcallProcessingTimerStarted = True
        End If
        vboolPDIncomingcallDetectedDialogBoxLoaded = False
    End Sub

End Class
