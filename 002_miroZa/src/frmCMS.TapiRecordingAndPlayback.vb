' Drives the vsuao object for each numbered phone line: starting and stopping call recordings,
' accepting or rejecting queued incoming calls, playing wave files, transferring calls, muting and
' volume, plus a timer that refreshes the line-status list and works out the agent's idle, busy or
' wrap-time state. Per-line state lives in arrays indexed by line number, such as client name,
' phone, station, agent, path and recording flags. fmTAPIExRecord fills these arrays before
' fmTAPIExStopRecord reads them. Start stores the recording's base name without ".wav", and stop
' appends ".wav" itself, so that base name is what a caller should pass to stop. The incoming-call
' display list and its call-id list are kept parallel by index.
Imports System
Imports System.IO
Imports System.IO.Directory
Imports VB = Microsoft.VisualBasic
Imports NAudio
Imports NAudio.Wave

Imports NAudio.Dsp
Imports NAudio.CoreAudioApi

Imports System.Threading
Imports System.Runtime.InteropServices
Imports Microsoft.Win32
Partial Public Class frmCMS
    Inherits System.Windows.Forms.Form

#Region " TAPI functions "

    ''' <summary>
    ''' Starts recording on a line. Passing -1, or leaving the line out, uses the line selected in
    ''' cboLineSel. Missing name and phone values are filled from the form or from placeholders. If
    ''' no file name is given, one is built under a dated folder for the station, agent and call
    ''' direction. Only a non-empty final name starts the vsuao recording.
    ''' </summary>
    Public Sub fmTAPIExRecord(ByVal trFileNameToRecord As String, Optional ByVal vsuaoLineNo As Long = -1)
        Call WriteLogFilesCallCenter("------------[Recording Call. Started. ]----------------")
        Dim vboolDirFound As Boolean = False

        ' Every array below is indexed by this value, so a combo with nothing selected leaves -1
        ' here and the array access throws.
        If vsuaoLineNo = -1 Then
            vsuaoLineNo = cboLineSel.SelectedIndex
        End If

        ' An unset recording root falls back to the process working directory. A later
        ' Directory.Exists check can still redirect the path.
        If vStrPathToRecordCall = "" Then
            vStrPathToRecordCall = System.IO.Directory.GetCurrentDirectory()
        End If

        ' The direction is compared case-insensitively after trimming, so " Inbound " counts as
        ' inbound. Inbound calls use their own name and phone arrays, separate from outbound ones.
        If LCase(Trim(varCallTypeRecordingCallNow(vsuaoLineNo))) = "inbound" Then
            If varPDNameClientCallingInboundNow(vsuaoLineNo).Trim = "" Then
                If txtClientName.Text.Trim <> "" Then
                    varPDNameClientCallingInboundNow(vsuaoLineNo) = txtClientName.Text.Trim
                Else
                    varPDNameClientCallingInboundNow(vsuaoLineNo) = "NONAME"
                End If
            End If
            ' A phone that is blank or already "NOPHONE" is replaced by the form's phone text when
            ' that text is non-empty. Otherwise only a blank phone becomes "NOPHONE", so a real
            ' stored number is never overwritten.
            If (varPDPhoneClientCallingInboundNow(vsuaoLineNo).Trim = "" Or varPDPhoneClientCallingInboundNow(vsuaoLineNo).Trim = "NOPHONE") _
              And txtPhoneClient.Text.Trim <> "" Then
                varPDPhoneClientCallingInboundNow(vsuaoLineNo) = txtPhoneClient.Text.Trim
            ElseIf varPDPhoneClientCallingInboundNow(vsuaoLineNo).Trim = "" Then
                varPDPhoneClientCallingInboundNow(vsuaoLineNo) = "NOPHONE"
            End If
        Else
            ' The outbound name is checked without trimming, so a name of spaces stays as it is
            ' here and is trimmed later when the path is built.
            If varPDNameClientCallingNow(vsuaoLineNo) = "" Then
                varPDNameClientCallingNow(vsuaoLineNo) = "NONAME"
            End If
            If (varPDPhoneClientCallingNow(vsuaoLineNo).Trim = "" Or varPDPhoneClientCallingNow(vsuaoLineNo).Trim = "NOPHONE") _
              And cmbNumberToDial.Text.Trim <> "" Then
                varPDPhoneClientCallingNow(vsuaoLineNo) = cmbNumberToDial.Text.Trim
            ElseIf varPDPhoneClientCallingNow(vsuaoLineNo).Trim = "" Then
                varPDPhoneClientCallingNow(vsuaoLineNo) = "NOPHONE"
            End If
        End If


        ' An explicit file name from the caller skips all folder and name building.
        If trFileNameToRecord.Trim = "" Then

            vboolDirFound = System.IO.Directory.Exists(vStrPathToRecordCall.Trim)

            ' When the configured root is missing, the working directory is used instead, and
            ' station and agent are reread from the labels. When the root exists, the values
            ' already stored in varStation and varAgentName are used unchanged.
            If vboolDirFound = False Then
                If lblStationInf.Text <> "" Then
                    varStation(vsuaoLineNo) = lblStationInf.Text.Trim
                Else
                    varStation(vsuaoLineNo) = "NOSTATION"
                End If

                If lblUserInf.Text <> "" Then
                    varAgentName(vsuaoLineNo) = lblUserInf.Text.Trim
                Else
                    varAgentName(vsuaoLineNo) = "NOAGENT"
                End If


                Dim VstrPathDirDefault As String = System.IO.Directory.GetCurrentDirectory

                If varCallTypeRecordingCallNow(vsuaoLineNo).Trim.ToLower = "inbound" Then
                    ' Example: root "C:\Rec", station "ST1", agent "AG", inbound call gives
                    ' "C:\Rec\ST1\AG\InBoundCall\" followed by the eight-digit day, month and
                    ' year.
                    varPathDir(vsuaoLineNo) = VstrPathDirDefault & "\" & varStation(vsuaoLineNo).Trim & "\" & varAgentName(vsuaoLineNo).Trim & "\" & "InBoundCall\" & Now.ToString("ddMMyyyy")
                Else
                    varPathDir(vsuaoLineNo) = VstrPathDirDefault & "\" & varStation(vsuaoLineNo).Trim & "\" & varAgentName(vsuaoLineNo).Trim & "\" & "OutBoundCall\" & Now.ToString("ddMMyyyy")
                End If

            Else

                If varCallTypeRecordingCallNow(vsuaoLineNo).Trim.ToLower = "inbound" Then
                    varPathDir(vsuaoLineNo) = vStrPathToRecordCall & "\" & varStation(vsuaoLineNo).Trim & "\" & varAgentName(vsuaoLineNo).Trim & "\" & "InBoundCall\" & Now.ToString("ddMMyyyy")
                Else
                    varPathDir(vsuaoLineNo) = vStrPathToRecordCall & "\" & varStation(vsuaoLineNo).Trim & "\" & varAgentName(vsuaoLineNo).Trim & "\" & "OutBoundCall\" & Now.ToString("ddMMyyyy")
                End If

            End If

            ' CreateDirectory builds every missing level of the path. If it fails, the error is
            ' logged and trFileNameToRecord stays empty, so no recording is started below.
            Try
                If System.IO.Directory.Exists(varPathDir(vsuaoLineNo)) = False Then
                    System.IO.Directory.CreateDirectory(varPathDir(vsuaoLineNo))
                End If

                If varCallTypeRecordingCallNow(vsuaoLineNo).Trim.ToLower = "inbound" Then
                    ' The file name is name + phone + ddMMyyyy + HHmmss, with no separators. For
                    ' example, "NONAME" and "NOPHONE" give "NONAMENOPHONE" followed by 8 date
                    ' digits and 6 time digits. "HH" is the 24-hour hour.
                    trFileNameToRecord = varPathDir(vsuaoLineNo) & "\" _
                        & varPDNameClientCallingInboundNow(vsuaoLineNo).Trim _
                        & varPDPhoneClientCallingInboundNow(vsuaoLineNo).Trim & Now.ToString("ddMMyyyy") & Now.ToString("HHmmss")
                Else
                    ' The outbound name follows the same name + phone + date + time pattern, using
                    ' the outbound arrays.
                    trFileNameToRecord = varPathDir(vsuaoLineNo) & "\" & varPDNameClientCallingNow(vsuaoLineNo).Trim _
                        & varPDPhoneClientCallingNow(vsuaoLineNo).Trim & Now.ToString("ddMMyyyy") & Now.ToString("HHmmss")
                End If

            Catch eDirectory As Exception
                Call WriteLogFilesCallCenter("Recording folder error: " & eDirectory.Message)
            End Try
        End If
        ' The .wav extension is added only to varPathFileNameRecordingCallNow.
        ' vstrVoIpSipFileNameBeingRecorded keeps the base name that fmTAPIExStopRecord later
        ' extends with ".wav".
        If trFileNameToRecord.Trim <> "" Then
            Try
                vstrVoIpSipFileNameBeingRecorded(vsuaoLineNo) = trFileNameToRecord

                varPathFileNameRecordingCallNow(vsuaoLineNo) = trFileNameToRecord.Trim & ".wav"

                ' The flag and start time are set before StartRecording is called. Both failure
                ' paths below clear the flag and the stored name again, so a failed start does not
                ' leave the line marked as recording. The start time is not rolled back.
                vBoolOnRecordingCall(vsuaoLineNo) = True
                varRecordingCallStartTime(vsuaoLineNo) = Now

                ' Result has no local declaration in this method, so the class member of that name
                ' receives the outcome.
                Result = vsuao.StartRecording(vsuaoLineNo, tapi.RECORD.Voice, True)
                If Result = False Then
                    vBoolOnRecordingCall(vsuaoLineNo) = False
                    vstrVoIpSipFileNameBeingRecorded(vsuaoLineNo) = ""
                    ErrorMessages()

                    Exit Sub
                End If
            Catch eSuaoRecord As Exception
                vBoolOnRecordingCall(vsuaoLineNo) = False
                vstrVoIpSipFileNameBeingRecorded(vsuaoLineNo) = ""
                Call WriteLogFilesCallCenter("Recording start error: " & eSuaoRecord.Message)
            End Try
        End If


        Call WriteLogFilesCallCenter("------------[Recording Call. End. ]----------------")

    End Sub
    ''' <summary>
    ''' Stops the line's recording, saves it as trFileNameToRecord plus ".wav" when that name is
    ''' non-empty, resets the vsuao recording buffer and stores the call duration. Any exception
    ''' ends up in a message box.
    ''' </summary>
    Private Sub fmTAPIExStopRecord(ByVal trFileNameToRecord As String, ByVal vsuaoLineNo As Integer)
        Dim vintSelectionStation As Integer = 0
        Dim Result As Boolean
        Dim vBoolir As Boolean = False
        Dim vboolDirFound As Boolean = False
        Try
            vBoolir = False
            If vsuaoLineNo = -1 Then
                vsuaoLineNo = cboLineSel.SelectedIndex
            End If

            ' The flag is cleared and the stop time taken before the name and path bookkeeping.
            ' Both steps are repeated after it, so varRecordingCallEndTime ends up holding the
            ' later timestamp.
            vBoolOnRecordingCall(vsuaoLineNo) = False
            Result = vsuao.StopRecording(vsuaoLineNo)
            varRecordingCallEndTime(vsuaoLineNo) = Now
            If vStrPathToRecordCall = "" Then
                vStrPathToRecordCall = System.IO.Directory.GetCurrentDirectory()
            End If

            vintSelectionStation = vsuaoLineNo
            If varCallTypeRecordingCallNow(vsuaoLineNo).Trim.ToLower = "inbound" Then
                If varPDNameClientCallingInboundNow(vsuaoLineNo).Trim = "" Then
                    If txtClientName.Text.Trim <> "" Then
                        varPDNameClientCallingInboundNow(vsuaoLineNo) = txtClientName.Text.Trim
                    Else
                        varPDNameClientCallingInboundNow(vsuaoLineNo) = "NONAME"
                    End If
                End If

                ' The same fallback rules as fmTAPIExRecord are applied, so the per-line name and
                ' phone are filled even if recording began elsewhere. The inbound phone comparison
                ' here is not trimmed.
                If (varPDPhoneClientCallingInboundNow(vsuaoLineNo) = "" Or varPDPhoneClientCallingInboundNow(vsuaoLineNo) = "NOPHONE") _
               And txtPhoneClient.Text.Trim <> "" Then
                    varPDPhoneClientCallingInboundNow(vsuaoLineNo) = txtPhoneClient.Text.Trim
                ElseIf varPDPhoneClientCallingInboundNow(vsuaoLineNo).Trim = "" Then
                    varPDPhoneClientCallingInboundNow(vsuaoLineNo) = "NOPHONE"
                End If
            Else
                If varPDNameClientCallingNow(vsuaoLineNo) = "" Then
                    varPDNameClientCallingNow(vsuaoLineNo) = "NONAME"
                End If
                ' For outbound calls, only an empty phone is replaced from cmbNumberToDial. A
                ' stored "NOPHONE" is kept here, unlike in fmTAPIExRecord.
                If varPDPhoneClientCallingNow(vsuaoLineNo) = "" And cmbNumberToDial.Text.Trim <> "" Then
                    varPDPhoneClientCallingNow(vsuaoLineNo) = cmbNumberToDial.Text.Trim
                ElseIf varPDPhoneClientCallingNow(vsuaoLineNo).Trim = "" Then
                    varPDPhoneClientCallingNow(vsuaoLineNo) = "NOPHONE"
                End If
            End If


            ' With no file name, varPathDir is recomputed by the same rules as at start, but no
            ' folder is created and no file is saved.
            If trFileNameToRecord.Trim = "" Then
                vboolDirFound = System.IO.Directory.Exists(vStrPathToRecordCall.Trim)

                If vboolDirFound = False Then
                    If lblStationInf.Text <> "" Then
                        varStation(vsuaoLineNo) = lblStationInf.Text
                    Else
                        varStation(vsuaoLineNo) = "NOSTATION"
                    End If

                    If lblUserInf.Text.Trim <> "" Then
                        varAgentName(vsuaoLineNo) = lblUserInf.Text.Trim
                    Else
                        varAgentName(vsuaoLineNo) = "NOAGENT"
                    End If


                    Dim VstrPathDirDefault As String = System.IO.Directory.GetCurrentDirectory
                    If varCallTypeRecordingCallNow(vsuaoLineNo).Trim.ToLower = "inbound" Then
                        varPathDir(vsuaoLineNo) = VstrPathDirDefault & "\" & varStation(vsuaoLineNo).Trim & "\" & varAgentName(vsuaoLineNo).Trim & "\" & "InBoundCall\" & Now.ToString("ddMMyyyy")
                    Else
                        varPathDir(vsuaoLineNo) = VstrPathDirDefault & "\" & varStation(vsuaoLineNo).Trim & "\" & varAgentName(vsuaoLineNo).Trim & "\" & "OutBoundCall\" & Now.ToString("ddMMyyyy")
                    End If

                Else
                    If varCallTypeRecordingCallNow(vsuaoLineNo).Trim.ToLower = "inbound" Then
                        varPathDir(vsuaoLineNo) = vStrPathToRecordCall & "\" & varStation(vsuaoLineNo).Trim & "\" & varAgentName(vsuaoLineNo).Trim & "\" & "InBoundCall\" & Now.ToString("ddMMyyyy")
                    Else
                        varPathDir(vsuaoLineNo) = vStrPathToRecordCall & "\" & varStation(vsuaoLineNo).Trim & "\" & varAgentName(vsuaoLineNo).Trim & "\" & "OutBoundCall\" & Now.ToString("ddMMyyyy")
                    End If
                End If
            End If

            vBoolOnRecordingCall(vsuaoLineNo) = False


            Result = vsuao.StopRecording(vsuaoLineNo)
            varRecordingCallEndTime(vsuaoLineNo) = Now

            ' SaveRecordingToWaveFile runs after StopRecording, so the audio written is what was
            ' captured up to the stop.
            If trFileNameToRecord.Trim <> "" Then
                Result = vsuao.SaveRecordingToWaveFile(vsuaoLineNo, trFileNameToRecord.Trim & ".wav")
                ' A failed save exits early. The being-recorded name, the vsuao reset and the
                ' duration record are then all skipped, and the recorded audio is not reset.
                If Result = False Then
                    ErrorMessages()

                    Exit Sub
                End If
            End If
            vstrVoIpSipFileNameBeingRecorded(vsuaoLineNo) = ""

            lblDisplayInfo.Text = "Stop Recording"
            ' ResetRecording comes only after a successful save, or when no name was given, so the
            ' audio is discarded only once it is no longer needed.
            vsuao.ResetRecording(vsuaoLineNo)

            ' The duration is stored from the start and end times kept for this line, together
            ' with the company settings passed in.
            Call SaveRecordedCallDuration(vsuaoLineNo, m_vboolEnabledCompanyID, vintSelectedDefaultCpnyID)
            If vBoolCallAllreadyLiveMonitored Then
                vBoolCallAllreadyLiveMonitored = False
            End If

        Catch e As Exception
            ' VB.Err.Description reflects the caught exception, so the user sees its message.
            MsgBox(VB.Err.Description)
        End Try

    End Sub

    Private Sub SetComboRecord(ByVal scrLineNo As Integer)

        ' Copies whether vsuao reports this line as recording into the shared flag other code
        ' reads.
        vboolVoIpSipCheckkStartRecording = vsuao.IsRecording(scrLineNo)

    End Sub
    ''' <summary>
    ''' Removes a call id from the incoming-calls grid, then from the parallel list pair, and always
    ''' calls RemoveCallIdFromListFailed last.
    ''' </summary>
    Private Sub RemoveCallIdFromList(ByVal CallId As String)
        Dim i As Integer
        Dim callIdListViewFound As Boolean
        callIdListViewFound = False
        Try
            ' Each row is selected as it is visited. Column 2 holds the call id, compared
            ' case-insensitively after trimming. Exit For after RemoveAt is required, because
            ' removing a row shifts the indexes and shrinks RowCount under the loop. Only the
            ' first match is removed.
            For i = 0 To dgrdGrdIncomingCall.RowCount - 1

                dgrdGrdIncomingCall.Rows(i).Selected = True
                If dgrdGrdIncomingCall.Rows(i).Cells(2).Value.ToString.ToUpper.Trim = CallId.ToUpper.Trim Then
                    dgrdGrdIncomingCall.Rows(i).Selected = True

                    dgrdGrdIncomingCall.Rows.RemoveAt(i)
                    callIdListViewFound = True
                    Exit For
                End If

            Next
        Catch ERR As Exception
            ' A grid error, such as a row with an empty column 2, is logged with code 90019 to
            ' Logfile.txt in the current directory. The list cleanup below still runs.
            Call UpdateLog("Error 90019 " + ERR.Message, CurDir.Trim & "\" & "Logfile.txt")
        End Try

        Try
            ' FindString does a case-insensitive prefix match and returns -1 when nothing matches.
            ' The same index is removed from both lists because ListIncomingCall and
            ' ListIncomingCallIds hold one call per index.
            i = ListIncomingCallIds.FindString(CallId)

            If i <> -1 Then
                ListIncomingCall.Items.RemoveAt(i)
                ListIncomingCallIds.Items.RemoveAt(i)
            End If

            ' This runs whether or not the id was found. Errors in this block are swallowed.
            RemoveCallIdFromListFailed(CallId)
        Catch e As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Answers the incoming call selected in ListIncomingCall on line sbaLineNo. With nothing
    ''' selected, it does nothing.
    ''' </summary>
    Private Sub fSetBtnAccept(ByVal sbaLineNo As Integer)
        Dim vintSelection As Integer = 0
        Dim Result As Boolean
        Dim sbaLine As Integer = 0
        Dim pCallId As String = ""
        sbaLine = sbaLineNo
        vintSelection = ListIncomingCall.SelectedIndex
        If vintSelection = -1 Then
            Exit Sub
        End If
        ' The display list's selected index picks the id from the parallel ListIncomingCallIds at
        ' the same position.
        pCallId = ListIncomingCallIds.Items.Item(vintSelection)
        ' Audio devices are passed as selected index minus one, so the first entry of each device
        ' list goes in as -1.
        Result = vsuao.AcceptCall(sbaLine, pCallId, ListAudioIn.SelectedIndex - 1, ListAudioOut.SelectedIndex - 1)

        If Result = False Then
            ErrorMessages()
            Exit Sub
        End If

        ' The ring tone is stopped and the call removed from the lists only after vsuao accepts
        ' it. A failed accept keeps the call queued.
        StopTone()
        Call RemoveCallIdFromList(pCallId)
        ' After a removal, the first remaining call is selected, so the next accept or reject has
        ' a target.
        If ListIncomingCall.SelectedIndex = -1 And ListIncomingCall.Items.Count > 0 Then
            ListIncomingCall.SelectedIndex = 0
        End If
    End Sub


    ''' <summary>
    ''' Rejects the selected incoming call by its id, with the same selection, tone and list cleanup
    ''' steps as fSetBtnAccept.
    ''' </summary>
    Private Sub fSetBtnReject(ByVal sbrLineNo As Integer)
        Dim pCallId As String = ""
        Dim Result As Boolean
        Dim vintSelection As Integer = 0
        vintSelection = ListIncomingCall.SelectedIndex

        If vintSelection = -1 Then
            Exit Sub
        End If
        pCallId = ListIncomingCallIds.Items.Item(vintSelection)
        Result = vsuao.RejectCall(pCallId)
        If Result = False Then
            ErrorMessages()
            Exit Sub
        End If
        StopTone()
        Call RemoveCallIdFromList(pCallId)
        If ListIncomingCall.SelectedIndex = -1 And ListIncomingCall.Items.Count > 0 Then
            ListIncomingCall.SelectedIndex = 0
        End If

    End Sub

    Private Sub fBtnSetPlayFile(ByVal spfLineNo As Integer, ByVal spfFileName As String)
        Dim Result As Boolean
        Dim vLineNo As Integer = 0
        vLineNo = spfLineNo

        ' Opens spfFileName for playback on the line. Start, pause, skip and stop below act on the
        ' line number, not on a file.
        Result = vsuao.PlayWaveOpen(vLineNo, spfFileName)

        If Result = False Then
            ErrorMessages()
            Exit Sub
        End If
    End Sub

    Private Sub fBtnStartPlay(ByVal spLineNo As Integer, ByVal spPlayListen As Boolean)
        Dim Result As Boolean

        ' spPlayListen is passed straight to PlayWaveStart.
        Result = vsuao.PlayWaveStart(spLineNo, spPlayListen)

        If Result = False Then
            ErrorMessages()
            Exit Sub
        End If

    End Sub

    Private Sub fBtnPlayRewind(ByVal sprLineNo As Integer)

        Dim Result As Boolean

        ' Seeks two units back from the position PlayWavePosition reports. For example, from 10 it
        ' goes to 8. The result is not clamped, so from 1 it asks for -1.
        Result = vsuao.PlayWaveSkipTo(sprLineNo, vsuao.PlayWavePosition(sprLineNo) - 2)
        If Result = False Then
            ErrorMessages()
            Exit Sub
        End If

    End Sub

    Private Sub fBtnPlayForward(ByVal sprfLineNo As Integer)
        Dim Result As Boolean

        ' Seeks two units forward in the same units. For example, from 10 it goes to 12. No upper
        ' bound is checked here.
        Result = vsuao.PlayWaveSkipTo(sprfLineNo, vsuao.PlayWavePosition(sprfLineNo) + 2)
        If Result = False Then
            ErrorMessages()
            Exit Sub
        End If

    End Sub



    Private Sub fBtnPlayPause(ByVal sppLineNo As Integer)
        Dim Result As Boolean

        ' Failures of pause and stop go through ErrorMessages like the other playback calls.
        Result = vsuao.PlayWavePause(sppLineNo)
        If Result = False Then
            ErrorMessages()
            Exit Sub
        End If
    End Sub

    Private Sub fBtnPlayStop(ByVal spsLineNo As Integer)
        Dim Result As Boolean

        Result = vsuao.PlayWaveStop(spsLineNo)
        If Result = False Then
            ErrorMessages()
            Exit Sub
        End If
    End Sub

    Private Sub BtnTransferCallCall(ByVal tfLineNo As Integer, ByVal rfTransferNo As String)
        Dim Result As Boolean
        Dim vLineNo As Integer = 0
        vLineNo = tfLineNo
        ' Hands the active call on the line to rfTransferNo. A failure is reported through
        ' ErrorMessages.
        Result = vsuao.TransferCallEx(vLineNo, rfTransferNo)
        If Result = False Then
            ErrorMessages()
            Exit Sub
        End If
        Exit Sub


    End Sub
    Private Sub CheckSpkMute_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckSpkMute.CheckedChanged
        ' The checkbox state is the mute flag: checked mutes, unchecked unmutes.
        vsuao.MuteSpk(CheckSpkMute.Checked)
    End Sub

    Private Sub CheckMuteMic_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckMuteMic.CheckedChanged
        vsuao.MuteMic(CheckMuteMic.Checked)
    End Sub


    Private Sub SliderSpkVol_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SliderSpkVol.Scroll
        ' The slider position is scaled by 25 before reaching vsuao. For example, position 4 sends
        ' 100.
        vsuao.SetSpkVolume(SliderSpkVol.Value * 25)
    End Sub


    Private Sub SliderMicVol_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SliderMicVol.Scroll
        ' The microphone uses the same ×25 scaling as the speaker slider.
        vsuao.SetMicVolume(SliderMicVol.Value * 25)
    End Sub

#End Region


    ''' <summary>
    ''' Maps codec numbers 0 to 4 to names. Any other number, including a negative one, returns an
    ''' empty string.
    ''' </summary>
    Private Function GetCodecName(ByVal CodecNo As Integer) As String
        Dim CodecName = ""
        If CodecNo = 0 Then
            CodecName = "gsm6.10"
        ElseIf CodecNo = 1 Then
            CodecName = "iLBC"
        ElseIf CodecNo = 2 Then
            CodecName = "gsm711a"
        ElseIf CodecNo = 3 Then
            CodecName = "gsm711u"
        ElseIf CodecNo = 4 Then
            CodecName = "g729"
        End If
        Return CodecName
    End Function

#Region " Timer "


    ''' <summary>
    ''' On each tick, builds the status rows once, refreshes every line's status text, then derives
    ''' one overall agent state that drives idle timing and the periodic monitoring update.
    ''' </summary>
    Private Sub TimerTick_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerTick.Tick
        Dim sline As String = ""
        Dim i As Integer = 0
        Dim Lita As ListViewItem.ListViewSubItem
        Dim j As Integer
        Dim status As String = ""
        Dim flFirtsTimeBusy As Boolean = False
        Dim vstrLowerStatusSilent As String = ""
        ' Static, so it keeps its value between ticks. It latches after the first idle tick, so
        ' idle start time and idle count change once per idle period. It is cleared again whenever
        ' a busy line is seen.
        Static vboolStatusBusy As Boolean = False
        Dim FirstTimeBoolRunningCountStopFalse As Boolean = False
        If ListViewLineStatus.Items.Count = 0 Then
            For i = 0 To m_nTotalLine - 1
                ' One row per line, labelled by line number plus one. Str adds a leading space for
                ' positive numbers. Three sub-items start as "free", and sub-item 1 holds the
                ' status.
                ListViewLineStatus.Items.Add(Str(i + 1))
                For j = 0 To 2
                    Lita = New ListViewItem.ListViewSubItem
                    Lita.Text = "free"
                    ListViewLineStatus.Items(i).SubItems.Add(Lita)
                Next
            Next
        End If
        ' Priority for each line is closed, then playing, then hold, then busy, then free. Text is
        ' written only when the current text lacks the new word, so an unchanged status causes no
        ' update.
        For i = 0 To m_nTotalLine - 1
            sline = ListViewLineStatus.Items(i).SubItems(1).Text
            If Not vsuao.IsLineOpen(i) Then
                If sline.IndexOf("close") = -1 Then
                    ListViewLineStatus.Items(i).SubItems(1).Text = "close"
                End If
            Else
                If (vsuao.IsLineBusy(i)) Then
                    If (vsuao.IsWaveFilePlaying(i)) Then
                        If (sline.IndexOf("playing") = -1) Then
                            ListViewLineStatus.Items(i).SubItems(1).Text = "playing"
                        End If
                    ElseIf (vsuao.IsLineHold(i)) Then
                        If (sline.IndexOf("hold") = -1) Then
                            ListViewLineStatus.Items(i).SubItems(1).Text = "hold"
                        End If
                    Else
                        If (sline.IndexOf("busy") = -1) Then
                            ListViewLineStatus.Items(i).SubItems(1).Text = "busy"
                        End If
                    End If
                Else
                    If (sline.IndexOf("free") = -1) Then
                        ListViewLineStatus.Items(i).SubItems(1).Text = "free"
                    End If
                End If
            End If

        Next

        Try
            For i = 0 To m_nTotalLine - 1
                sline = ListViewLineStatus.Items(i).SubItems(1).Text
                ' Any status without "free" counts as busy, and that includes "close", "playing"
                ' and "hold". The first such line ends the scan, so i keeps that line's index.
                If InStr(sline, "free") = 0 Then
                    flFirtsTimeBusy = True
                    status = "busy"
                    vstrLowerStatusSilent = "busy"
                    vboolStatusBusy = False
                    Exit For
                End If
                ' When every line is free, the state becomes "Wrap time" only while the preview
                ' campaign, wrap-up setting and progressive wrap timer are all on. Otherwise it is
                ' "Idle". With zero lines, the state stays empty and none of the transitions below
                ' fire.
                status = "free"
                If vgBoolPreviewDialerCampaignStarted = True And m_vboolAgentWrapupTimeEnabledCampaign = True _
                    And vgBoolProgressiveWrapTimeStarted Then
                    vstrLowerStatusSilent = "Wrap time"
                    status = "Wrap time"
                    flFirtsTimeBusy = False
                    FirstTimeBoolRunningCountStopFalse = False
                Else
                    vstrLowerStatusSilent = "Idle"
                    status = "free"
                    flFirtsTimeBusy = False
                    FirstTimeBoolRunningCountStopFalse = False
                End If

            Next
            If vstrLowerStatusSilent = "Idle" Then
                ' Example: three free ticks in a row record the idle start and add one to the idle
                ' count only on the first tick.
                If vboolStatusBusy = False Then
                    vboolStatusBusy = True
                    m_varLoginDialerStartIdleTime = Now
                    m_vcntMonDialerTotalTimesIdle = m_vcntMonDialerTotalTimesIdle + 1
                    If m_vboolVoipStationRegisteredSuscessfull Then
                        vintPDStatuscallActivatedWebBrowserLoadDialogBox = e_callActivatedWebBrowserLoadDialogBox.IdleLoadDialogBox
                    End If

                End If
            End If
            If vstrLowerStatusSilent = "busy" Then
                If FirstTimeBoolRunningCountStopFalse = False Then
                    ' The "Yes" setting is compared as text. The idle end time is stamped only
                    ' while no status update is running. Setting the running flag then blocks the
                    ' periodic update below until other code clears it.
                    If m_gvboolEnabledUpdatedAgentIdleStatusLiveMonitoring = "Yes" Then
                        If vboolUpdateStatusCallStationRunning = False Then
                            FirstTimeBoolRunningCountStopFalse = True
                            m_varLoginDialerEndIdleTime = Now
                            vboolUpdateStatusCallStationRunning = True
                            If m_vboolVoipStationRegisteredSuscessfull Then
                                vintPDStatuscallActivatedWebBrowserLoadDialogBox = e_callActivatedWebBrowserLoadDialogBox.EndLoadDialogBox
                            End If
                        End If
                    End If
                End If
            End If

            If vboolUpdateStatusCallStationRunning = False Then
                If m_gvboolEnabledUpdatedAgentStatusLiveMonitoring = True Then
                    m_vlongCounterForStatusUpdate = m_vlongCounterForStatusUpdate + 1
                    ' The counter wraps to 0 once it passes 900, so a threshold of 900 or more is
                    ' never exceeded. For example, a threshold of 30 fires on the 31st counted
                    ' tick and restarts the count.
                    If m_vlongCounterForStatusUpdate > 900 Then
                        m_vlongCounterForStatusUpdate = 0
                    End If

                    If m_vlongCounterForStatusUpdate > m_vlongTimeInSecondsForStatusUpdate Then
                        m_vlongCounterForStatusUpdate = 0
                        vboolUpdateStatusCallStationRunning = True
                        ' Uses i as the loop left it, so on a busy tick it reads the call type of
                        ' the first non-free line. Any exception in this block is swallowed.
                        vstrStatusCallTypeTalkingNow = varCallTypeRecordingCallNow(i)
                        UpdateStatusCallStationMon(vstrLowerStatusSilent)

                    End If
                End If
            End If
        Catch ERR As Exception
        End Try

    End Sub
    Private Sub fSetCheckPlayRingTone()
        ' Stops the ring tone only when the play-ring-tone flag is off.
        If vboolVoIpSipCheckPlayRingTone = False Then
            StopTone()
        End If
    End Sub

#End Region


    Private Sub MainForm_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Stops any ring tone still playing once the form has closed.
        StopTone()
    End Sub

    Private Sub frmCMS_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
    End Sub

    Private Sub frmCMS_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Leave
    End Sub

End Class
