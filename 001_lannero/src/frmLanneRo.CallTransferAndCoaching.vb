' Controls a softphone form's speaker volume, microphone mute and number box, and runs the
' transfer and three-way conference flows and the agent status modes. Transfer and conference each
' take two steps. The first button press arms a mode in vboolTransferConferenceCallActivate (1
' transfer, 2 conference) and sets vboolEnabledDialTo. Enter in the number box, or
' RemoteTransferFromWeb, sets the matching done flag, and the next press acts on it. The call
' paths count busy and held lines through vsuao over vintVoIpSipTotalLine, pick LineNo from
' cboLineSel or FindLine, and keep m_gvlngTotalLinesOpenNow and the per-line recording arrays in
' step. The status methods set vboolPDAgentPausedQueueWebBrowserLoadDialogBox and report through
' UpdateStatusCallStationMon2, returning to "Wrap-up" or "Restarting" when a mode ends.
Imports System.Threading
Imports System.Media
Imports Microsoft.Win32
Imports VB = Microsoft.VisualBasic
Imports NAudio.Wave
Imports NAudio.Wave.SampleProviders
Imports NAudio
Imports NAudio.Utils
Imports NAudio.Dsp
Partial Public Class frmLanneRo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shows "x" while the microphone is muted and is empty otherwise; chkMuteSpk_CheckedChanged
    ''' keeps it in step with m_vboolMuteLineMIC.
    ''' </summary>
    Friend WithEvents lblimgspk As System.Windows.Forms.Label


    ''' <summary>
    ''' Stamped with Now when the offline queue, coaching, priority or break state is entered; no
    ''' shown code reads it.
    ''' </summary>
    Private m_vdteAgentOffLineQueueTimeStart As DateTime



    'Find the Avalaible line to work with have here the line check value to call a client 
    Private vstrVoIpSipFileNameBeingRecorded() As String
    ''' <summary>
    ''' Indexed by line number, like the file-name array above it. When a transferred line's flag is
    ''' True, its recording is stopped with the file name stored at the same index.
    ''' </summary>
    Private vBoolOnRecordingCall() As Boolean






    ''' <summary>
    ''' Converts the trackbar position to a percentage of its range and writes it as the master
    ''' volume of the active "speakers" or "headphones" device. It keeps separate percent and level
    ''' values for each device kind.
    ''' </summary>
    Private Sub tbSpeaker_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbSpeaker.ValueChanged

        ' vboolSettingInitSoundT is a skip-once guard: a change made while it is set only clears
        ' it at the Else branch, and no device volume is touched.
        If Not vboolSettingInitSoundT Then
            vboolSettingInitSoundA = True
            vboolSettingInitSoundH = True

            ' Only devices whose trimmed, lower-cased friendly name is exactly "speakers" or
            ' "headphones" and whose state reads "active" are changed; every other device is
            ' passed over.
            For Each dev In DevCol
                ' An exception on one device is swallowed, so the loop still goes on to the
                ' remaining devices.
                Try
                    If dev.FriendlyName.ToString.ToLower.Trim = "speakers" Then
                        If dev.State.ToString.Trim.ToLower = "active" Then
                            vTbSoundLevel = tbSpeaker.Value  'Speaker.Value
                            ' Worked example: a trackbar value of 25 with vTbSoundTotal of 100
                            ' gives 25 percent. The same value with a total of 50 gives 50
                            ' percent.
                            vTbSoundPercent = (vTbSoundLevel * 100) / vTbSoundTotal ' =  % of the sound card, I want to select
                            vSnSoundPercent = vTbSoundPercent
                            ' The level is scaled back into the device's own range, so 25 percent
                            ' of a vSnSoundTotal of 200 gives 50. The shown code only stores it.
                            vSnSoundLevel = (vSnSoundPercent * vSnSoundTotal) / 100  ' = Calculated Sound card Level If I would Take 
                            ' NAudio's scalar volume runs from 0.0 to 1.0, so the percentage is
                            ' divided by 100; 25 percent becomes 0.25.
                            dev.AudioEndpointVolume.MasterVolumeLevelScalar = vSnSoundPercent / 100 ' Sets the Speaker volume after calculation
                        End If

                    ElseIf dev.FriendlyName.ToString.ToLower.Trim = "headphones" Then
                        If dev.State.ToString.Trim.ToLower = "active" Then
                            vTbSoundLevel = tbSpeaker.Value 'Speaker.Value
                            vTbSoundPercent = (vTbSoundLevel * 100) / vTbSoundTotal ' =  % of the sound card, I want to select
                            vHPSoundPercent = vTbSoundPercent
                            ' Same calculation as the speaker branch, kept in the headphone
                            ' variables so each device kind remembers its own percent and level.
                            vHPSoundLevel = (vHPSoundPercent * vHPSoundTotal) / 100  ' = Calculated Sound card Level If I would Take 
                            dev.AudioEndpointVolume.MasterVolumeLevelScalar = vHPSoundPercent / 100 ' Sets the Speaker volume after calculation
                        End If
                    End If
                Catch ex As Exception
                End Try
            Next

        Else
            vboolSettingInitSoundT = False
        End If
    End Sub

    ''' <summary>
    ''' Toggles microphone mute and mirrors the check state onto chkMutePlayBack, whose own handler
    ''' does nothing.
    ''' </summary>
    Private Sub chkMuteSpk_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkMuteSpk.CheckedChanged
        chkMutePlayBack.Checked = chkMuteSpk.Checked

        ' The flag is flipped rather than read from Checked, so it matches the box only while each
        ' check change reaches this handler exactly once.
        m_vboolMuteLineMIC = Not m_vboolMuteLineMIC
        Try
            If m_vboolMuteLineMIC Then
                ' The label text follows the flag; it is only changed when it holds the opposite
                ' value.
                If lblimgspk.Text = "" Then
                    lblimgspk.Text = "x"
                End If
            Else
                If lblimgspk.Text = "x" Then
                    lblimgspk.Text = ""
                End If
            End If
            ' Passes the new mute state to vsuao; a failure there is swallowed and the label keeps
            ' its new text.
            vsuao.MuteMic(m_vboolMuteLineMIC)
        Catch ex As Exception
        End Try

        Exit Sub
    End Sub

    ''' <summary>
    ''' Enter routes on the armed mode. Mode 1 completes a transfer at once, mode 2 only marks the
    ''' conference number as ready, and any other value dials directly.
    ''' </summary>
    Private Sub cmbNumberToDial_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbNumberToDial.KeyDown
        'If the user Press Return
        If e.KeyCode = Keys.Enter Then
            'Prepare everything to dial the number
            If vboolTransferConferenceCallActivate = 1 Then
                ' The done flag must be set before the call so BnTransferDial_Click takes its
                ' transfer branch instead of re-arming and clearing the box.
                vboolTransferCallDone = True
                BnTransferDial_Click(sender, e)
            ElseIf vboolTransferConferenceCallActivate = 2 Then
                ' Mode 2 (conference) only sets the flag that lets the next BnThreeWay_Click dial;
                ' nothing is dialled from here.
                vboolCallConferenceDone = True
            Else

                ' With no transfer or conference armed, Enter dials the typed number as a normal
                ' call.
                DialDirect_Click(sender, e)

            End If
            Exit Sub
        End If

        Exit Sub
    End Sub


    ''' <summary>
    ''' Lets only digits, ".", "*", "#" and control keys such as Backspace reach the box. Any other
    ''' character is dropped by marking the key handled.
    ''' </summary>
    Private Sub cmbNumberToDial_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cmbNumberToDial.KeyPress
        Dim vtxtKeyLTR As Boolean
        vtxtKeyLTR = (Char.IsLetter(e.KeyChar) Or Char.IsSymbol(e.KeyChar)) And Not Char.IsControl(e.KeyChar)
        If Not Char.IsDigit(e.KeyChar) And e.KeyChar <> "." And e.KeyChar <> "*" And e.KeyChar <> "#" And Char.IsControl(e.KeyChar) = False Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Moving the pointer over the number box hides the speaker panel.
    ''' </summary>
    Private Sub cmbNumberToDial_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmbNumberToDial.MouseMove
        PanelSpk.Visible = False

        Exit Sub
    End Sub

    Private Sub cmbNumberToDial_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbNumberToDial.SelectedIndexChanged

    End Sub

    Private Sub tbBalancePlayB_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbBalancePlayB.ValueChanged

    End Sub

    Private Sub TrackBarPlayback_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TrackBarPlayback.Scroll

    End Sub

    Private Sub TrackBarPlayback_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TrackBarPlayback.ValueChanged

    End Sub

    Private Sub chkMutePlayBack_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkMutePlayBack.CheckedChanged


    End Sub

    Private Sub tbBalanceRec_Scroll_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbBalanceRec.Scroll

    End Sub

    Private Sub tbBalanceRec_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbBalanceRec.ValueChanged
    End Sub

    Private Sub TrackBarRecording_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TrackBarRecording.Scroll

    End Sub

    Private Sub TrackBarRecording_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TrackBarRecording.ValueChanged

    End Sub

    Private Sub chkMuteRecording_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkMuteRecording.CheckedChanged


    End Sub
    ''' <summary>
    ''' Arms transfer mode with the done flag already True and puts the number in the box. The
    ''' direct call to BnTransferDial_Click therefore acts on the number at once, without a first
    ''' arming press.
    ''' </summary>
    Public Sub RemoteTransferFromWeb(ByVal prtNumber As String, ByVal prtType As Integer)
        Try
            vboolTransferConferenceCallActivate = 1
            vboolTransferCallDone = True
            cmbNumberToDial.Text = prtNumber.Trim
            vboolEnabledDialTo = True
            m_gboolDialerDialToActivated = True
            cmbNumberToDial.Focus()
            ' prtType only chooses the label text: 1 shows "Transfer to", and any other value
            ' shows "Dial to". The transfer path is the same either way.
            If prtType = 1 Then
                lblScrDisplay.Text = "Transfer to"
            Else
                lblScrDisplay.Text = "Dial to"
            End If

            ' e is Nothing here; BnTransferDial_Click does not read it.
            BnTransferDial_Click(Me, Nothing)

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Works in three stages. An unarmed press arms transfer mode. An armed press with the done
    ''' flag still False does nothing. An armed, done press chooses a path from the count of busy
    ''' lines and whether one of them is on hold.
    ''' </summary>
    Private Sub BnTransferDial_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BnTransferDial.Click
        Dim vfullDestToTransfer As String
        vfullDestToTransfer = ""
        Dim fullDialString
        Dim boolVerifyTransferCalltoBegin As Boolean
        Dim intNumbOfCallsAvailToConsider As Long
        Dim intIndexCounter As Long
        Dim vintLineOrigNoWithNumer As Long
        Dim boolLineHoldCallExist As Boolean

        boolVerifyTransferCalltoBegin = False

        Try
            intNumbOfCallsAvailToConsider = 0
            m_gboolDialerDialToActivated = False
            ' Arming clears the box and sets the done flag False, so a number must be confirmed
            ' with Enter (or supplied remotely) before a second press acts.
            If Not vboolEnabledDialTo Then
                lblScrDisplay.Text = "Transfer to"
                vboolTransferConferenceCallActivate = 1
                vboolTransferCallDone = False
                cmbNumberToDial.Text = ""
                vboolEnabledDialTo = True
                m_gboolDialerDialToActivated = True
                cmbNumberToDial.Focus()
            ElseIf vboolTransferCallDone Then

                'Verify if I am in a Call
                For intIndexCounter = 0 To VB.Int(vintVoIpSipTotalLine) - 1
                    ' The count stops at 2, so it only tells apart zero, one and two or more busy
                    ' lines.
                    If vsuao.IsLineBusy(intIndexCounter) Then
                        intNumbOfCallsAvailToConsider = intNumbOfCallsAvailToConsider + 1
                        If intNumbOfCallsAvailToConsider >= 2 Then
                            boolVerifyTransferCalltoBegin = True
                            Exit For
                        End If
                    End If
                Next

                'Get Line number in numer call 2
                'On Hold
                boolLineHoldCallExist = False
                ' Records the first line that is both busy and on hold. vintLineOrigNoWithNumer
                ' keeps that index for the join.
                For intIndexCounter = 0 To VB.Int(vintVoIpSipTotalLine) - 1
                    If vsuao.IsLineBusy(intIndexCounter) And vsuao.IsLineHold(intIndexCounter) Then
                        vintLineOrigNoWithNumer = intIndexCounter
                        boolLineHoldCallExist = True
                        Exit For
                    End If
                Next

                ' Two busy lines with one held: the held line is resumed and joined to the line
                ' selected in cboLineSel. Without a held line the method returns, and transfer
                ' mode stays armed.
                If intNumbOfCallsAvailToConsider > 1 Then
                    If boolLineHoldCallExist Then
                        'UntransferredLine
                        LineNo = cboLineSel.SelectedIndex 'Find the Avalaible line to work with

                        For intIndexCounter = 0 To VB.Int(vintVoIpSipTotalLine) - 1
                            If vsuao.IsLineBusy(intIndexCounter) And vsuao.IsLineHold(intIndexCounter) Then
                                If vintLineOrigNoWithNumer <> intIndexCounter Then Exit For
                                vsuao.UnHoldLine(intIndexCounter)
                                Exit For
                            End If
                        Next

                        ' A failed join is reported through ErrorMessages, but the steps below
                        ' still run: the open-line count is lowered and the mode is reset either
                        ' way.
                        If vsuao.JoinTwoLine(vintLineOrigNoWithNumer, LineNo) = False Then
                            'Error
                            ErrorMessages()
                        End If
                        ' Blocks the form's thread for 225 ms before the bookkeeping.
                        Thread.Sleep(225)
                        ' The count is lowered by one and clamped so it never goes below 0; 1
                        ' becomes 0, and 0 stays 0.
                        m_gvlngTotalLinesOpenNow = m_gvlngTotalLinesOpenNow - 1
                        If m_gvlngTotalLinesOpenNow < 1 Then m_gvlngTotalLinesOpenNow = 0
                        fnSetOffPictLastLine(m_gvlngTotalLinesOpenNow)
                        varStrStatusUserAccionFromDialerAuto = "TRANSFERED"

                        ' Only the selected line's recording is checked, using the file name
                        ' stored at that line's index.
                        If vBoolOnRecordingCall(LineNo) Then
                            fmTAPIExStopRecord(vstrVoIpSipFileNameBeingRecorded(LineNo), LineNo)
                        End If

                        ' Resets to plain dialing: mode 0, empty box, "Dial to" label, transfer
                        ' source -1 and dial-to disabled.
                        vboolTransferConferenceCallActivate = 0
                        cmbNumberToDial.Text = ""
                        lblScrDisplay.Text = "Dial to"
                        vintLineNo2ToTrnasferFrom = -1
                        vboolEnabledDialTo = False

                    Else
                        Exit Sub

                    End If
                ElseIf intNumbOfCallsAvailToConsider = 1 Then
                    'Need to Transfer Tocallnumb
                    If Not boolLineHoldCallExist Then

                        ' One busy line with nothing held means a blind transfer. With an empty
                        ' box nothing happens, and the mode stays armed.
                        If cmbNumberToDial.Text.Trim <> "" Then
                            ' The typed text is converted by vfullDialString. The result is then
                            ' wrapped as "sip:" + result + "@" + vstrVoIpSIPProxyServer.
                            vfullDestToTransfer = vfullDialString(cmbNumberToDial.Text.Trim)

                            Thread.Sleep(50)

                            ' The box is checked again after the 50 ms pause; if it has been
                            ' emptied, the transfer is abandoned.
                            If cmbNumberToDial.Text.Trim = "" Then Exit Sub
                            fullDialString = "sip:" & vfullDestToTransfer & "@" & vstrVoIpSIPProxyServer
                            LineNo = cboLineSel.SelectedIndex

                            ' Blind transfer of the selected line to "sip:" plus the converted
                            ' number, "@" and the proxy. When it fails the call stays on its line
                            ' and transfer mode stays armed.
                            If vsuao.TransferCall(LineNo, fullDialString) = False Then
                                'Error
                                ErrorMessages()
                                Exit Sub
                            End If
                            Thread.Sleep(225)

                            ' The selected index is read again after the pause, and that line is
                            ' the one disconnected and counted as closed.
                            LineNo = cboLineSel.SelectedIndex 'Find the Avalaible line to work with
                            ' The transferred line is disconnected and counted as closed.
                            If vsuao.Disconnect(LineNo) = False Then
                                'Error
                                ErrorMessages()
                            End If
                            m_gvlngTotalLinesOpenNow = m_gvlngTotalLinesOpenNow - 1
                            If m_gvlngTotalLinesOpenNow < 1 Then m_gvlngTotalLinesOpenNow = 0
                            fnSetOffPictLastLine(m_gvlngTotalLinesOpenNow)
                            varStrStatusUserAccionFromDialerAuto = "TRANSFERED"

                            ' Recording is stopped for the same line index that was just
                            ' disconnected.
                            If vBoolOnRecordingCall(LineNo) Then
                                fmTAPIExStopRecord(vstrVoIpSipFileNameBeingRecorded(LineNo), LineNo)
                            End If

                            vboolTransferConferenceCallActivate = 0
                            cmbNumberToDial.Text = ""
                            lblScrDisplay.Text = "Dial to"
                            vintLineNo2ToTrnasferFrom = -1
                            vboolEnabledDialTo = False
                        Else

                        End If
                    Else
                        ' One busy line that is on hold: instead of transferring, the number is
                        ' dialled on a free line. A later armed press then sees two busy lines,
                        ' one held, and joins them through the first branch.
                        If cmbNumberToDial.Text.Trim <> "" Then
                            If cmbNumberToDial.Text.Trim = "" Then Exit Sub
                            vfullDestToTransfer = vfullDialString(cmbNumberToDial.Text.Trim)

                            Thread.Sleep(50)

                            fullDialString = "sip:" & vfullDestToTransfer & "@" & vstrVoIpSIPProxyServer   'set Dialstring correctly
                            LineNo = FindLine()

                            ' FindLine returning -1 means no free line; the user is told, and the
                            ' mode stays armed.
                            If LineNo = -1 Then MsgBox("No line is free") : Exit Sub
                            ' Stores the typed number, not the converted dial string, against the
                            ' new line.
                            varPDPhoneClientCallingNow(LineNo) = cmbNumberToDial.Text.Trim
                            ' Each audio list's selected index is passed less one, so the first
                            ' entry in a list is passed as -1. A failed connect is reported and
                            ' the mode stays armed.
                            If vsuao.Connect(LineNo, fullDialString, ListAudioIn.SelectedIndex - 1, ListAudioOut.SelectedIndex - 1) = False Then
                                'Error
                                ErrorMessages()
                            End If

                            Thread.Sleep(50)
                        Else
                            Exit Sub
                        End If

                    End If
                End If

            End If
        Catch ex As Exception
            ' Any exception ends the method and is written with code 310107 to Logfile.txt in the
            ' current directory.
            UpdateLog("Error 310107 " & ex.Message, CurDir.Trim & "\Logfile.txt")
        End Try
    End Sub

    ''' <summary>
    ''' Toggles the offline-queue state and copies it into
    ''' vboolPDAgentPausedQueueWebBrowserLoadDialogBox.
    ''' </summary>
    Private Sub BnForwardTo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BnForwardTo.Click
        Try


            m_vboolAgentOffLineQueueTimeOn = Not m_vboolAgentOffLineQueueTimeOn
            vboolPDAgentPausedQueueWebBrowserLoadDialogBox = m_vboolAgentOffLineQueueTimeOn
            ' Entering the state stamps the start time and reports "Offline Queue". Leaving it
            ' hides the queue panel and reports "Wrap-up" if wrap-up is on, otherwise
            ' "Restarting".
            If m_vboolAgentOffLineQueueTimeOn Then
                m_vdteAgentOffLineQueueTimeStart = Now
                UpdateStatusCallStationMon2("Offline Queue")
            Else
                tlpQueueOffLine.Visible = False
                If (m_vboolAgentOffLineWrapupTimeOn) Then
                    UpdateStatusCallStationMon2("Wrap-up")
                Else
                    UpdateStatusCallStationMon2("Restarting")
                End If
            End If
        Catch ex As Exception
            UpdateLog("Error 310107 " & ex.Message, CurDir.Trim & "\Logfile.txt")
        End Try
    End Sub
    ''' <summary>
    ''' Does not toggle anything: it acts on m_vboolAgentOffLineQueueCoachingOn as already set,
    ''' either entering "Coaching" or leaving it the same way as the offline queue.
    ''' </summary>
    Public Sub btnGoCoaching()

        Try


            vboolPDAgentPausedQueueWebBrowserLoadDialogBox = m_vboolAgentOffLineQueueCoachingOn
            If m_vboolAgentOffLineQueueCoachingOn Then
                m_vdteAgentOffLineQueueTimeStart = Now
                UpdateStatusCallStationMon2("Coaching")
            Else
                tlpQueueOffLine.Visible = False
                If (m_vboolAgentOffLineWrapupTimeOn) Then
                    UpdateStatusCallStationMon2("Wrap-up")
                Else
                    UpdateStatusCallStationMon2("Restarting")
                End If
            End If
        Catch ex As Exception
            UpdateLog("Error 310107 " & ex.Message, CurDir.Trim & "\Logfile.txt")
        End Try
    End Sub


    ''' <summary>
    ''' Same flow as btnGoCoaching, also decided by m_vboolAgentOffLineQueueCoachingOn, but it
    ''' reports "Priority" when the flag is on.
    ''' </summary>
    Public Sub btnGoCoachingPriority()

        Try


            vboolPDAgentPausedQueueWebBrowserLoadDialogBox = m_vboolAgentOffLineQueueCoachingOn
            If m_vboolAgentOffLineQueueCoachingOn Then
                m_vdteAgentOffLineQueueTimeStart = Now
                UpdateStatusCallStationMon2("Priority")
            Else
                tlpQueueOffLine.Visible = False
                If (m_vboolAgentOffLineWrapupTimeOn) Then
                    UpdateStatusCallStationMon2("Wrap-up")
                Else
                    UpdateStatusCallStationMon2("Restarting")
                End If
            End If
        Catch ex As Exception
            UpdateLog("Error 310107 " & ex.Message, CurDir.Trim & "\Logfile.txt")
        End Try
    End Sub

    ''' <summary>
    ''' Same flow as btnGoCoaching, decided by the same coaching flag, but it reports "Break Time"
    ''' when the flag is on.
    ''' </summary>
    Public Sub btnGoCoachingBreak()

        Try


            vboolPDAgentPausedQueueWebBrowserLoadDialogBox = m_vboolAgentOffLineQueueCoachingOn
            If m_vboolAgentOffLineQueueCoachingOn Then
                m_vdteAgentOffLineQueueTimeStart = Now
                UpdateStatusCallStationMon2("Break Time")
            Else
                tlpQueueOffLine.Visible = False
                If (m_vboolAgentOffLineWrapupTimeOn) Then
                    UpdateStatusCallStationMon2("Wrap-up")
                Else
                    UpdateStatusCallStationMon2("Restarting")
                End If
            End If
        Catch ex As Exception
            UpdateLog("Error 310107 " & ex.Message, CurDir.Trim & "\Logfile.txt")
        End Try
    End Sub

    ''' <summary>
    ''' Two busy lines or more: every busy line on hold is resumed, and nothing is dialled.
    ''' Otherwise it behaves like the transfer button: the first press arms conference mode, and a
    ''' press after Enter dials the number on a free line.
    ''' </summary>
    Private Sub BnThreeWay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BnThreeWay.Click
        Dim vboolVerifyTransferCalltoBegin As Boolean
        Dim intNumbOfCallsAvailToConsider As Long
        Dim intIndexCounter As Long

        vboolVerifyTransferCalltoBegin = False

        Try

            m_gboolDialerDialToActivated = False

            'Verify if I am in a Call
            For intIndexCounter = 0 To VB.Int(vintVoIpSipTotalLine) - 1
                If vsuao.IsLineBusy(intIndexCounter) Then
                    intNumbOfCallsAvailToConsider = intNumbOfCallsAvailToConsider + 1
                    ' The count stops at 2, which is the number that switches to resuming held
                    ' lines.
                    If intNumbOfCallsAvailToConsider = 2 Then
                        vboolVerifyTransferCalltoBegin = True
                        Exit For
                    End If
                End If
            Next

            If vboolVerifyTransferCalltoBegin Then
                vboolVerifyTransferCalltoBegin = False

                For intIndexCounter = 0 To VB.Int(vintVoIpSipTotalLine) - 1
                    If vsuao.IsLineBusy(intIndexCounter) And vsuao.IsLineHold(intIndexCounter) Then
                        vsuao.UnHoldLine(intIndexCounter)
                    End If

                Next

            Else

                ' Arming sets mode 2 and clears the conference done flag, so Enter in the box is
                ' needed before the dialling press.
                If Not vboolEnabledDialTo Then
                    lblScrDisplay.Text = "Conference to"
                    vboolTransferConferenceCallActivate = 2
                    vboolCallConferenceDone = False
                    cmbNumberToDial.Text = ""
                    vboolEnabledDialTo = True
                    m_gboolDialerDialToActivated = True
                    cmbNumberToDial.Focus()
                ElseIf vboolCallConferenceDone Then
                    ' Dial-to is turned off before dialling. If no line is free, the next press
                    ' therefore re-arms instead of retrying the same number.
                    vboolEnabledDialTo = False
                    Dim fullDialString
                    Dim vfullDestToConference As String
                    vfullDestToConference = vfullDialString(cmbNumberToDial.Text.Trim)
                    Thread.Sleep(50)

                    'Start to Call
                    fullDialString = "sip:" & vfullDestToConference & "@" & vstrVoIpSIPProxyServer   'set Dialstring correctly
                    LineNo = FindLine()

                    If LineNo = -1 Then MsgBox("No line is free. Please try again.") : Exit Sub
                    varPDPhoneClientCallingNow(LineNo) = cmbNumberToDial.Text.Trim
                    ' Must be set before UpdateListLine so that call resumes every held line
                    ' instead of holding the others. It is not cleared in this method.
                    vboolCheckStartConference = True
                    UpdateListLine(LineNo)
                    ' The audio devices are passed as in the transfer path, each list's selected
                    ' index less one. A failure is only reported, and the label still returns to
                    ' "Dial to".
                    Result = vsuao.Connect(LineNo, fullDialString, ListAudioIn.SelectedIndex - 1, ListAudioOut.SelectedIndex - 1)
                    If Result = False Then
                        'Error
                        ErrorMessages()
                    End If

                    lblScrDisplay.Text = "Dial to"
                End If
            End If
        Catch ex As Exception
            UpdateLog("Error 310107 " & ex.Message, CurDir.Trim & "\Logfile.txt")
        End Try
    End Sub
    ''' <summary>
    ''' With vboolCheckStartConference set, every held line is resumed. Otherwise every busy, unheld
    ''' line other than vLineNo is put on hold and vLineNo is resumed, which leaves vLineNo as the
    ''' only active line.
    ''' </summary>
    Private Sub UpdateListLine(ByVal vLineNo As Long)

        Try
            Dim intLoopIndex2 As Integer

            intLoopIndex2 = 0


            If vboolCheckStartConference Then
                For intLoopIndex2 = 0 To VB.Int(vintVoIpSipTotalLine) - 1
                    If vsuao.IsLineHold(intLoopIndex2) Then
                        vsuao.UnHoldLine(intLoopIndex2)
                    End If
                Next
            Else

                For intLoopIndex2 = 0 To VB.Int(vintVoIpSipTotalLine) - 1
                    If intLoopIndex2 <> vLineNo Then
                        If (vsuao.IsLineBusy(intLoopIndex2)) And (Not (vsuao.IsLineHold(intLoopIndex2))) Then
                            vsuao.HoldLine(intLoopIndex2)
                        End If
                    End If
                Next
                If (vsuao.IsLineHold(vLineNo)) Then
                    vsuao.UnHoldLine(vLineNo)
                End If
            End If
        Catch ex As Exception
            UpdateLog("Error 310107 " & ex.Message, CurDir.Trim & "\Logfile.txt")
        End Try
    End Sub

    ''' <summary>
    ''' Forces the offline queue off whatever its current state, hides the panel and reports
    ''' "Wrap-up" or "Restarting". Errors are logged with code 320105.
    ''' </summary>
    Private Sub btnRestartQOff_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRestartQOff.Click
        Try

            m_vboolAgentOffLineQueueTimeOn = False
            vboolPDAgentPausedQueueWebBrowserLoadDialogBox = m_vboolAgentOffLineQueueTimeOn
            tlpQueueOffLine.Visible = False
            If (m_vboolAgentOffLineWrapupTimeOn) Then
                UpdateStatusCallStationMon2("Wrap-up")
            Else
                UpdateStatusCallStationMon2("Restarting")
            End If
        Catch ex As Exception
            UpdateLog("Error 320105 " & ex.Message, CurDir.Trim & "\Logfile.txt")
        End Try
    End Sub

    ''' <summary>
    ''' Clears the coaching, priority and break flags together and reports "Wrap-up" or
    ''' "Restarting". It leaves vboolPDAgentPausedQueueWebBrowserLoadDialogBox as it is.
    ''' </summary>
    Private Sub btnRestartCoaching()
        Try
            m_vboolAgentOffLineQueueCoachingOn = False
            m_vboolAgentOffLineQueueCoachingOnPriority = False
            m_vboolAgentOffLineQueueCoachingOnBreak = False
            tlpQueueOffLine.Visible = False
            If (m_vboolAgentOffLineWrapupTimeOn) Then
                UpdateStatusCallStationMon2("Wrap-up")
            Else
                UpdateStatusCallStationMon2("Restarting")
            End If
        Catch ex As Exception
            UpdateLog("Error 320105 " & ex.Message, CurDir.Trim & "\Logfile.txt")
        End Try
    End Sub

End Class
