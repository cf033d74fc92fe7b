' Brings the softphone object vsuao online and offline and drives call recording, incoming-call
' handling, wave playback and audio controls for the form. fnInitialize checks the SIP settings
' and tears down any earlier session through fnUnInitilize. It then opens the lines, optionally
' registers with the proxy, sets default codecs, sizes the per-line arrays and fills the audio
' device lists. fmTAPIExRecord and fmTAPIExStopRecord share per-line arrays indexed by line
' number; a line number of -1 means the line picked in cboLineSel. Accepting or rejecting a call
' relies on ListIncomingCall and ListIncomingCallIds holding matching items at the same index.
Imports System.IO

Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Timers
Imports lannero.StatusCode
Imports System.Net.NetworkInformation.IPInterfaceInformation
Imports Assistant
Imports System.Web.Script.Serialization
Imports System.Console
Imports WIA
Imports System.ComponentModel
Imports NAudio.Wave
Imports System.Security.Cryptography
Imports System.Threading.Thread
Imports System.Security.Cryptography.X509Certificates
Imports System.Net.Security
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Security.AccessControl
Imports Microsoft.DirectX.AudioVideoPlayback
Imports lannero.DotNetBarTreeView
Imports System.Web.Script.Serialization.JavaScriptSerializer
Imports Microsoft.VisualBasic.ApplicationServices
Imports MySql.Data.MySqlClient

Partial Public Class frmLanneRo
    Inherits System.Windows.Forms.Form

#Region " METHOD "

    ''' <summary>
    ''' Tears the session down: timers stop first so TimerTick and ProgressTimer cannot act on the
    ''' object while it uninitializes. Every error is swallowed, so a failure part way leaves the
    ''' remaining controls as they were.
    ''' </summary>
    Public Sub fnUnInitilize()
        Try
            m_gvboolHostAgentRegisteredOnline = False
            UpdateStatusCallStationMon2("Uninitialize")

            TimerTick.Enabled = False
            ProgressTimer.Enabled = False

            SpkProgBar.Value = 0
            MicProgBar.Value = 0

            ' vboolVoIpSipBtnOnline is set to True only after UnInitialize; fnInitialize reads
            ' True as the cue to call this method first and sets it back to False once setup
            ' succeeds.
            vsuao.UnInitialize()
            vboolVoIpSipBtnOnline = True
            ListViewLineStatus.Items.Clear()

            DialDirect.Enabled = False 'manual dialing
            cmdHangupCall.Enabled = False
            cmdHold.Enabled = False

            BnTransferDial.Enabled = False
            BnThreeWay.Enabled = False
            cmbNumberToDial.Enabled = False
            vboolExtensionHostOnLine = False
            vgboolDialerRegisterOnline = False
            cmdOnOffLine.Text = "Go On"

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Setup runs in a fixed order: validate settings, get the local IP, init the object, open
    ''' lines, register, then codecs, timers and per-line arrays. A failed step exits early and
    ''' skips everything after it.
    ''' </summary>
    Private Sub fnInitialize()
        Dim strOutLocalIP As String = ""

        If vboolVoIpSipBtnOnline = True Then
            fnUnInitilize()

        End If

        ' Only the domain field is tested as is; the proxy field is trimmed, so a domain of spaces
        ' alone still passes this check.
        If vstrVoIpSipLoginUserId = "" Then
            MsgBox("Please enter the SIP proxy Login Id.")
            Exit Sub

        End If

        If vstrVoIpSIPDomainServer = "" AndAlso vstrVoIpSIPProxyServer.Trim = "" Then
            MsgBox("Please enter the SIP proxy address or URI.")
            Exit Sub
        End If


        m_nTotalLine = vintVoIpSipTotalLine
        ' A count of 0 becomes 10 lines, so the check below only rejects negative counts, for
        ' example -3.
        If m_nTotalLine = 0 Then m_nTotalLine = 10
        If m_nTotalLine <= 0 Then
            MsgBox("Number of lines must be greater than 0.")
            Exit Sub

        End If

        'SET KEY TO REMOVE TRIAL VERSION LIMITATION
        vsuao.SetLicenceKey("YOUR_LICENCE_KEY")

        ' The same local IP string is passed to both InitVaxVoIPObject and OpenLines.
        strOutLocalIP = vsuao.GetMyIP

        If InitVaxVoIPObject(strOutLocalIP) = True Then

            ' If either InitVaxVoIPObject or OpenLines returns False, no message is shown here and
            ' no later step runs.
            If OpenLines(strOutLocalIP, m_nTotalLine) = True Then

                'Register to SIP Proxy

                If vboolVoIpSipRegisterToSipProxy = True Then
                    ' A failed registration leaves the lines open but skips keep-alive, codec
                    ' defaults, timers and array sizing, and vboolVoIpSipBtnOnline is not cleared.
                    If vsuao.RegisterToProxy(3600) = False Then ' expires = 3600 secs = 60 minutes
                        ErrorMessages()
                        Exit Sub
                    End If
                    'Info
                    AddToStatusLog("Registering to SIP Proxy.")
                    lblDisplayInfo.Text = "Registering to SIP Proxy."
                End If

                vsuao.EnableKeepAlive(500)

                'Default Audio Codec
                CheckEchoCancel.Checked = True
                ' G.711 u-law is the only codec box left checked; the other four are cleared,
                ' whatever they held before.
                CheckG711U.Checked = True
                CheckG729.Checked = False
                CheckG711A.Checked = False
                CheckGSM610.Checked = False
                CheckiLBC.Checked = False

                vboolVoIpSipBtnOnline = False

                TimerTick.Enabled = True
                ProgressTimer.Enabled = True ' Microphone/Speaker

                m_bPlayDialTone = vboolVoIpSipCheckPlayDialTone

                ' Each per-line array gets one slot per line, indices 0 to m_nTotalLine - 1 (0 to
                ' 9 for 10 lines). Preserve keeps old values, but the loop below overwrites every
                ' slot anyway.
                ReDim Preserve m_arrayMuteLineSPK(0 To m_nTotalLine - 1)
                ReDim Preserve m_arrayMuteLineMIC(0 To m_nTotalLine - 1)
                ReDim Preserve m_arrayListenLeftSpk(0 To m_nTotalLine - 1)
                ReDim Preserve m_arrayListenRightSpk(0 To m_nTotalLine - 1)

                ReDim Preserve m_arrayAllowListenConf(0 To m_nTotalLine - 1)
                ReDim Preserve m_arrayAllowSpeakConf(0 To m_nTotalLine - 1)

                Dim i As Integer = 0
                i = 0
                ' Each line starts unmuted, listening on both speakers and allowed to listen and
                ' speak in a conference (1 means allowed, 0 means not muted).
                For i = 0 To m_nTotalLine - 1
                    m_arrayMuteLineSPK(i) = 0
                    m_arrayMuteLineMIC(i) = 0

                    m_arrayListenLeftSpk(i) = 1
                    m_arrayListenRightSpk(i) = 1

                    m_arrayAllowListenConf(i) = 1
                    m_arrayAllowSpeakConf(i) = 1
                Next

                ' These form-level settings take the same defaults as the per-line arrays, even
                ' though they hold 0 and 1.
                vboolVoIpSipCheckLeftSpkListen = 1
                vboolVoIpCheckRightSpkListen = 1
                vboolVoIpSipCheckAllowListenConf = 1
                vboolVoIpSipCheckAllowSpeakConf = 1
                vboolVoIpSipCheckMuteLineSPK = 0
                vboolVoIpSipCheckMuteLineMIC = 0
                ' The device lists are filled last, after the object is initialized, because their
                ' entries come from vsuao.
                FillComboBox()
                UpdateStatusCombo()
                UpdateAudioIn()
                UpdateAudioOut()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Item 0 is always "Default Device", so list item n stands for device n - 1. fSetBtnAccept
    ''' passes SelectedIndex - 1, which gives -1 for the default and 1 for item 2.
    ''' </summary>
    Private Sub UpdateAudioIn()
        Dim i As Integer = 0

        Try
            ListAudioIn.Items.Clear()
            ListAudioIn.Items.Add("Default Device")
            For i = 0 To vsuao.GetAudioInDevTotal() - 1

                ListAudioIn.Items.Add(vsuao.GetAudioInDevName(i))
            Next
            ListAudioIn.SelectedIndex = 0

        Catch ex As Exception

            ' An error while listing devices is shown in a message box, and the list keeps
            ' whatever items were added before it.
            MsgBox(Err.Description)

        End Try

    End Sub

    ''' <summary>
    ''' Built the same way as the input list. It has no Try block, so an error here reaches
    ''' fnInitialize, which has none either.
    ''' </summary>
    Private Sub UpdateAudioOut()
        Dim i As Integer = 0

        ListAudioOut.Items.Clear()
        ListAudioOut.Items.Add("Default Device")
        For i = 0 To vsuao.GetAudioOutDevTotal() - 1
            ListAudioOut.Items.Add(vsuao.GetAudioOutDevName(i))
        Next i
        ListAudioOut.SelectedIndex = 0

    End Sub

    Private Sub fSetBtnClearLog()

    End Sub

    ''' <summary>
    ''' The line comes from cboLineSel; with nothing selected the index is -1 and is passed on
    ''' unchanged.
    ''' </summary>
    Private Sub fBtnUnHold()
        Dim nLineNo As Integer = 0
        nLineNo = cboLineSel.SelectedIndex
        If vsuao.UnHoldLine(nLineNo) = False Then
            ErrorMessages()
        End If
    End Sub

    ''' <summary>
    ''' Acts on vboolVoIpSipCheckkStartRecording, which SetComboRecord loads from vsuao.IsRecording.
    ''' The stop branch ignores the result of StopRecording.
    ''' </summary>
    Private Sub fSetCheckkStartRecording(ByVal scsrLineNo As Integer)
        Dim lineNo As Integer = 0
        lineNo = scsrLineNo
        If vboolVoIpSipCheckkStartRecording = True Then
            If vsuao.StartRecording(lineNo, 2, True) = False Then
                ErrorMessages()
                Exit Sub
            End If

        Else
            vsuao.StopRecording(lineNo)
        End If
    End Sub

    ''' <summary>
    ''' Clears the recorded audio held for the line; fmTAPIExStopRecord calls the same method after
    ''' saving.
    ''' </summary>
    Private Sub fBtnResetRecordingBuffer(ByVal rrbLineNo As Integer)
        Dim lineNo As Integer = 0
        lineNo = rrbLineNo
        vsuao.ResetRecording(lineNo)
    End Sub

    ''' <summary>
    ''' The success message appears only when SaveRecordingToWaveFile returns True; on failure
    ''' ErrorMessages reports instead.
    ''' </summary>
    Private Sub fBtnSaveToWaveFile(ByVal stwfLineNo As Integer, ByVal stwfSaveFileName As String)
        Dim lineNo As Integer = 0
        lineNo = stwfLineNo
        If vsuao.SaveRecordingToWaveFile(lineNo, stwfSaveFileName) = False Then
            ErrorMessages()
            Exit Sub
        End If
        MsgBox("Saved Successfully")
    End Sub

#Region "Call Recording (VxSuaoText.ocx)"
    ''' <summary>
    ''' Prepares per-line caller details and a target file name, then starts recording on the line.
    ''' StartRecording is not given the name; it is kept in vstrVoIpSipFileNameBeingRecorded and
    ''' varPathFileNameRecordingCallNow for later steps. An empty trFileNameToRecord makes the
    ''' method build one.
    ''' </summary>
    Public Sub fmTAPIExRecord(ByVal trFileNameToRecord As String, ByVal vsuaoLineNo As Long)
        WriteLogFilesCallCenter("------------[Recording Call. Started. ]----------------")

        Dim CurDirPath As String = ""

        ' -1 picks the line chosen in cboLineSel, and that value then indexes every per-line array
        ' below.
        If vsuaoLineNo = -1 Then vsuaoLineNo = cboLineSel.SelectedIndex

        ' The global itself is filled in with the current directory, so later calls see that
        ' folder as the configured root.
        If vStrPathToRecordCall = "" Then
            vStrPathToRecordCall = System.IO.Directory.GetCurrentDirectory()
        End If

        ' Inbound and outbound calls keep caller details in separate arrays. Any call type other
        ' than "inbound" (case and spaces ignored) is treated as outbound.
        If (LCase(Trim(varCallTypeRecordingCallNow(vsuaoLineNo)))) = "inbound" Then


            ' Name order: keep a non-blank stored name, else the client name box, else "NONAME".
            If varPDNameClientCallingInboundNow(vsuaoLineNo).Trim <> "" Then
            ElseIf Not txtClientName.Text.Trim = "" Then
                varPDNameClientCallingInboundNow(vsuaoLineNo) = txtClientName.Text.Trim
            Else
                varPDNameClientCallingInboundNow(vsuaoLineNo) = "NONAME"
            End If


            ' A stored phone that is blank or "NOPHONE" is replaced from the phone box when the
            ' box has text. It becomes "NOPHONE" only when both are blank.
            If (varPDPhoneClientCallingInboundNow(vsuaoLineNo).Trim = "" Or varPDPhoneClientCallingInboundNow(vsuaoLineNo).Trim = "NOPHONE") And txtPhoneClient.Text.Trim <> "" Then
                varPDPhoneClientCallingInboundNow(vsuaoLineNo) = txtPhoneClient.Text.Trim
            ElseIf varPDPhoneClientCallingInboundNow(vsuaoLineNo).Trim = "" Then
                varPDPhoneClientCallingInboundNow(vsuaoLineNo) = "NOPHONE"
            End If


        Else

            ' The outbound name is compared without Trim, so a name of spaces alone is kept rather
            ' than replaced.
            If varPDNameClientCallingNow(vsuaoLineNo) = "" Then
                varPDNameClientCallingNow(vsuaoLineNo) = "NONAME"
            End If

            ' Same phone rule as inbound, with the number-to-dial box as the source.
            If (varPDPhoneClientCallingNow(vsuaoLineNo).Trim = "" Or varPDPhoneClientCallingNow(vsuaoLineNo).Trim = "NOPHONE") And cmbNumberToDial.Text.Trim <> "" Then
                varPDPhoneClientCallingNow(vsuaoLineNo) = cmbNumberToDial.Text.Trim
            ElseIf varPDPhoneClientCallingNow(vsuaoLineNo).Trim = "" Then
                varPDPhoneClientCallingNow(vsuaoLineNo) = "NOPHONE"
            End If

        End If

        '29/08-2012
        If trFileNameToRecord.Trim = "" Then

            ' When the configured root does not exist, station and agent are refreshed from the
            ' labels and the current directory becomes the root. The folder is
            ' root\station\agent\InBoundCall or OutBoundCall\ddMMyyyy.
            If Not System.IO.Directory.Exists(vStrPathToRecordCall.Trim()) Then
                '-----------------------------------------------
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


                CurDirPath = System.IO.Directory.GetCurrentDirectory()

                If (varCallTypeRecordingCallNow(vsuaoLineNo).Trim.ToLower) = "inbound" Then
                    varPathDir(vsuaoLineNo) = CurDirPath & "\" & varStation(vsuaoLineNo).Trim & "\" & varAgentName(vsuaoLineNo).Trim & "\" & "InBoundCall\" & Now.ToString("ddMMyyyy")
                Else
                    varPathDir(vsuaoLineNo) = CurDirPath & "\" & varStation(vsuaoLineNo).Trim & "\" & varAgentName(vsuaoLineNo).Trim & "\" & "OutBoundCall\" & Now.ToString("ddMMyyyy")
                End If
                '----------------------------------------


            Else

                ' In this branch varStation and varAgentName are used as they already stand for
                ' the line; they are not refreshed from the labels.
                If (varCallTypeRecordingCallNow(vsuaoLineNo).Trim.ToLower) = "inbound" Then
                    varPathDir(vsuaoLineNo) = vStrPathToRecordCall & "\" & varStation(vsuaoLineNo).Trim & "\" & varAgentName(vsuaoLineNo).Trim & "\" & "InBoundCall\" & Now.ToString("ddMMyyyy")
                Else
                    varPathDir(vsuaoLineNo) = vStrPathToRecordCall & "\" & varStation(vsuaoLineNo).Trim & "\" & varAgentName(vsuaoLineNo).Trim & "\" & "OutBoundCall\" & Now.ToString("ddMMyyyy")

                End If

            End If

            Try
                ' CreateDirectory creates every missing level of the path. If it throws,
                ' trFileNameToRecord stays empty, recording is not started and the error is shown.
                If Not System.IO.Directory.Exists(varPathDir(vsuaoLineNo)) Then
                    System.IO.Directory.CreateDirectory(varPathDir(vsuaoLineNo))
                End If

                If (varCallTypeRecordingCallNow(vsuaoLineNo).Trim.ToLower) = "inbound" Then
                    ' The file name is name, phone, ddMMyyyy and HHmmss joined without separators.
                    ' "HH" is the 24-hour hour, so 01:00:00 and 13:00:00 on the same day differ.
                    trFileNameToRecord = varPathDir(vsuaoLineNo) & "\" & varPDNameClientCallingInboundNow(vsuaoLineNo).Trim & varPDPhoneClientCallingInboundNow(vsuaoLineNo).Trim & Now.ToString("ddMMyyyy") & Now.ToString("HHmmss")
                Else
                    trFileNameToRecord = varPathDir(vsuaoLineNo) & "\" & varPDNameClientCallingNow(vsuaoLineNo).Trim & varPDPhoneClientCallingNow(vsuaoLineNo).Trim & Now.ToString("ddMMyyyy") & Now.ToString("HHmmss")
                End If

            Catch ex As Exception
                WriteLogFilesCallCenter("Recording folder error: " & ex.Message)
                MsgBox(Err.Description)
            End Try

        End If

        ' Recording starts only when a name was passed in or built above. A folder error leaves
        ' the name empty, so nothing is recorded.
        If trFileNameToRecord.Trim <> "" Then
            Try
                ' The flags and the start time are set before StartRecording so the line already
                ' reads as recording when the call is made.
                vstrVoIpSipFileNameBeingRecorded(vsuaoLineNo) = trFileNameToRecord
                varPathFileNameRecordingCallNow(vsuaoLineNo) = trFileNameToRecord.Trim & ".wav"
                vBoolOnRecordingCall(vsuaoLineNo) = True
                varRecordingCallStartTime(vsuaoLineNo) = Now ' account call duration 'if call status done

                ' The arguments 2 and True are the same ones fSetCheckkStartRecording passes.
                Result = vsuao.StartRecording(vsuaoLineNo, 2, True)

                ' On failure the recording flag and stored name are rolled back, but
                ' varRecordingCallStartTime keeps the time just set.
                If Result = False Then
                    vBoolOnRecordingCall(vsuaoLineNo) = False
                    vstrVoIpSipFileNameBeingRecorded(vsuaoLineNo) = ""
                    ErrorMessages()
                    Exit Sub

                End If

            Catch ex As Exception
                vBoolOnRecordingCall(vsuaoLineNo) = False
                vstrVoIpSipFileNameBeingRecorded(vsuaoLineNo) = ""
                WriteLogFilesCallCenter("Recording start error: " & ex.Message)
            End Try

        End If


        WriteLogFilesCallCenter("------------[Recording Call. End. ]----------------")
    End Sub


    ''' <summary>
    ''' Stops recording on the line, saves the audio to trFileNameToRecord plus ".wav" when a name
    ''' is given, clears the buffer and stores the call duration. The caller must pass the file name
    ''' without extension; "X" is saved as "X.wav".
    ''' </summary>
    Private Sub fmTAPIExStopRecord(ByVal trFileNameToRecord As String, ByVal vsuaoLineNo As Integer)
        Dim CurDirPath As String

        Dim iCpnyID As Integer = 0
        Dim iEnabledCompanyID As Integer = 0

        ' With company IDs enabled, the selected company ID and flag 1 go to
        ' SaveRecordedCallDuration; otherwise both are 0.
        If m_vboolEnabledCompanyID = True Then
            iCpnyID = vintSelectedCallCpnyID
            iEnabledCompanyID = 1
        End If

        Try
            ' As in fmTAPIExRecord, -1 means the line selected in cboLineSel.
            If vsuaoLineNo = -1 Then vsuaoLineNo = cboLineSel.SelectedIndex
            vBoolOnRecordingCall(vsuaoLineNo) = False
            vsuao.StopRecording(vsuaoLineNo)
            varRecordingCallEndTime(vsuaoLineNo) = Now ' account call duration 'if call status done

            If vStrPathToRecordCall = "" Then
                vStrPathToRecordCall = System.IO.Directory.GetCurrentDirectory()
            End If

            If (varCallTypeRecordingCallNow(vsuaoLineNo).Trim.ToLower) = "inbound" Then

                If varPDNameClientCallingInboundNow(vsuaoLineNo).Trim = "" Then
                    If txtClientName.Text.Trim <> "" Then
                        varPDNameClientCallingInboundNow(vsuaoLineNo) = txtClientName.Text.Trim
                    Else
                        varPDNameClientCallingInboundNow(vsuaoLineNo) = "NONAME"
                    End If
                End If

                ' Unlike fmTAPIExRecord, these tests do not trim the stored phone, so a value of
                ' spaces alone is neither replaced nor set to "NOPHONE".
                If (varPDPhoneClientCallingInboundNow(vsuaoLineNo) = "" Or varPDPhoneClientCallingInboundNow(vsuaoLineNo) = "NOPHONE") And txtPhoneClient.Text.Trim <> "" Then
                    varPDPhoneClientCallingInboundNow(vsuaoLineNo) = txtPhoneClient.Text.Trim
                ElseIf varPDPhoneClientCallingInboundNow(vsuaoLineNo) = "" Then
                    varPDPhoneClientCallingInboundNow(vsuaoLineNo) = "NOPHONE"
                End If

            Else

                If varPDNameClientCallingNow(vsuaoLineNo) = "" Then
                    varPDNameClientCallingNow(vsuaoLineNo) = "NONAME"
                End If

                ' Here the outbound phone is taken from the dial box only when it is empty, not
                ' when it is "NOPHONE".
                If varPDPhoneClientCallingNow(vsuaoLineNo) = "" And cmbNumberToDial.Text.Trim <> "" Then
                    varPDPhoneClientCallingNow(vsuaoLineNo) = cmbNumberToDial.Text.Trim
                ElseIf varPDPhoneClientCallingNow(vsuaoLineNo).Trim = "" Then
                    varPDPhoneClientCallingNow(vsuaoLineNo) = "NOPHONE"
                End If

            End If

            ' The folder is worked out only when no file name was passed, by the same rules as
            ' fmTAPIExRecord.
            If trFileNameToRecord.Trim = "" Then
                '29/08-2012
                If Not System.IO.Directory.Exists(vStrPathToRecordCall.Trim()) Then
                    '-----------------------------------------------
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


                    CurDirPath = System.IO.Directory.GetCurrentDirectory()

                    If (varCallTypeRecordingCallNow(vsuaoLineNo).Trim.ToLower) = "inbound" Then
                        varPathDir(vsuaoLineNo) = CurDirPath & "\" & varStation(vsuaoLineNo).Trim & "\" & varAgentName(vsuaoLineNo).Trim & "\" & "InBoundCall\" & Now.ToString("ddMMyyyy")
                    Else
                        varPathDir(vsuaoLineNo) = CurDirPath & "\" & varStation(vsuaoLineNo).Trim & "\" & varAgentName(vsuaoLineNo).Trim & "\" & "OutBoundCall\" & Now.ToString("ddMMyyyy")
                    End If
                    '----------------------------------------

                Else

                    If (varCallTypeRecordingCallNow(vsuaoLineNo).Trim.ToLower) = "inbound" Then
                        varPathDir(vsuaoLineNo) = vStrPathToRecordCall & "\" & varStation(vsuaoLineNo).Trim & "\" & varAgentName(vsuaoLineNo).Trim & "\" & "InBoundCall\" & Now.ToString("ddMMyyyy")
                    Else
                        varPathDir(vsuaoLineNo) = vStrPathToRecordCall & "\" & varStation(vsuaoLineNo).Trim & "\" & varAgentName(vsuaoLineNo).Trim & "\" & "OutBoundCall\" & Now.ToString("ddMMyyyy")
                    End If

                End If

            End If


            ' The end time stored for the line is the one taken here, since it overwrites the
            ' earlier assignment.
            vBoolOnRecordingCall(vsuaoLineNo) = False
            vsuao.StopRecording(vsuaoLineNo)
            varRecordingCallEndTime(vsuaoLineNo) = Now ' account call duration 'if call status done

            ' Without a file name nothing is written. A failed save exits before the name is
            ' cleared, the buffer reset or the duration saved.
            If trFileNameToRecord.Trim <> "" Then
                If vsuao.SaveRecordingToWaveFile(vsuaoLineNo, trFileNameToRecord.Trim & ".wav") = False Then
                    ErrorMessages()
                    Exit Sub
                End If

            End If

            ' Clearing the stored name marks the line as no longer having a recording in progress.
            vstrVoIpSipFileNameBeingRecorded(vsuaoLineNo) = ""
            lblDisplayInfo.Text = "Stop Recording"

            ' The buffer is reset after the save so the next recording on this line starts empty.
            vsuao.ResetRecording(vsuaoLineNo)

            ' SaveRecordedCallDuration receives the line, so it can use that line's stored start
            ' and end times.
            SaveRecordedCallDuration(vsuaoLineNo, iEnabledCompanyID, iCpnyID)

            If vBoolCallAllreadyLiveMonitored = True Then
                vBoolCallAllreadyLiveMonitored = False
            End If

        Catch ex As Exception
            MsgBox(Err.Description)
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Copies the line's real recording state into the flag that fSetCheckkStartRecording acts on.
    ''' </summary>
    Private Sub SetComboRecord(ByVal scrLineNo As Integer)
        vboolVoIpSipCheckkStartRecording = vsuao.IsRecording(scrLineNo)
    End Sub

    ''' <summary>
    ''' Removes a call ID from the incoming-call grid, where column 2 holds the ID and matching
    ''' ignores case and outer spaces. It also removes it from the two parallel list boxes and then
    ''' calls RemoveCallIdFromListFailed.
    ''' </summary>
    Private Sub RemoveCallIdFromList(ByVal CallId As String)
        Dim nIndex As Integer = 0

        Try
            'COL 2
            For nIndex = 0 To dgrdGrdIncomingCall.RowCount - 1
                dgrdGrdIncomingCall.Rows(nIndex).Selected = True
                If dgrdGrdIncomingCall.Rows(nIndex).Cells(2).Value.ToString.ToUpper.Trim = CallId.ToUpper.Trim Then
                    dgrdGrdIncomingCall.Rows(nIndex).Selected = True
                    dgrdGrdIncomingCall.Rows.RemoveAt(nIndex)
                    Exit For
                End If
            Next

        Catch ex As Exception
            ' Grid errors are logged to Logfile.txt in the current directory, and removal from the
            ' list boxes is still tried.
            UpdateLog("Error 90019 " & ex.Message, CurDir().Trim & "\Logfile.txt")
        End Try

        Try
            ' FindString returns the first item that starts with CallId, ignoring case. The same
            ' index is then removed from both lists to keep them aligned.
            nIndex = ListIncomingCallIds.FindString(CallId)
            If nIndex <> -1 Then
                ListIncomingCall.Items.RemoveAt(nIndex)
                ListIncomingCallIds.Items.RemoveAt(nIndex)
            End If
            ' Called only when the list box removal above does not throw; any error in this block
            ' is swallowed.
            RemoveCallIdFromListFailed(CallId)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Accepts the call selected in ListIncomingCall on the given line, using its ID from the same
    ''' index of ListIncomingCallIds.
    ''' </summary>
    Private Sub fSetBtnAccept(ByVal sbaLineNo As Integer)
        Dim lineNo As Integer = 0
        Dim vCallid As String = ""
        Dim nIndex As Integer = 0

        nIndex = ListIncomingCall.SelectedIndex
        If nIndex = -1 Then
            Exit Sub
        End If

        vCallid = ListIncomingCallIds.Items(nIndex)
        lineNo = sbaLineNo

        ' SelectedIndex - 1 turns "Default Device" into -1 and list item n into device n - 1.
        If vsuao.AcceptCall(lineNo, vCallid, ListAudioIn.SelectedIndex - 1, ListAudioOut.SelectedIndex - 1) = False Then
            ErrorMessages()
            Exit Sub
        End If
        ' The tone is stopped and the call removed only after a successful accept; on failure the
        ' call stays listed.
        StopTone()

        RemoveCallIdFromList(vCallid)
        ' After removal the first remaining call is selected so the next accept or reject has a
        ' target.
        If ListIncomingCall.SelectedIndex = -1 And ListIncomingCall.Items.Count > 0 Then
            ListIncomingCall.SelectedIndex = 0
        End If

    End Sub

    ''' <summary>
    ''' Rejects the selected call by its ID; sbrLineNo is not used.
    ''' </summary>
    Private Sub fSetBtnReject(ByVal sbrLineNo As Integer)
        Dim vCallid As String = ""
        Dim nIndex As Integer = 0

        nIndex = ListIncomingCall.SelectedIndex
        If nIndex = -1 Then
            Exit Sub
        End If

        ' The ID is read by position, so both list boxes must hold their items in the same order.
        vCallid = ListIncomingCallIds.Items(nIndex)
        If vsuao.RejectCall(vCallid) = False Then
            ErrorMessages()
            Exit Sub
        End If
        StopTone()
        RemoveCallIdFromList(vCallid)
        If ListIncomingCall.SelectedIndex = -1 And ListIncomingCall.Items.Count > 0 Then
            ListIncomingCall.SelectedIndex = 0
        End If
    End Sub

    ''' <summary>
    ''' Opens a wave file on the line; fBtnStartPlay and the seek, pause and stop methods below act
    ''' on the file opened here.
    ''' </summary>
    Private Sub fBtnSetPlayFile(ByVal spfLineNo As Integer, ByVal spfFileName As String)
        Dim lineNo As Integer = 0
        lineNo = spfLineNo
        If vsuao.PlayWaveOpen(lineNo, spfFileName) = False Then ErrorMessages()
    End Sub

    Private Sub fBtnStartPlay(ByVal spLineNo As Integer, ByVal spPlayListen As Boolean)
        Dim lineNo As Integer = spLineNo
        If vsuao.PlayWaveStart(lineNo, spPlayListen) = False Then ErrorMessages()
    End Sub

    Private Sub fBtnPlayRewind(ByVal sprLineNo As Integer)
        Dim lineNo As Integer = sprLineNo
        ' Moves the position back by 2 from PlayWavePosition; the result is passed on even if it
        ' drops below zero.
        If vsuao.PlayWaveSkipTo(lineNo, vsuao.PlayWavePosition(lineNo) - 2) = False Then ErrorMessages()
    End Sub

    Private Sub fBtnPlayForward(ByVal sprfLineNo As Integer)
        Dim lineNo As Integer = sprfLineNo
        ' Moves the position forward by 2 from PlayWavePosition, with no check against the file
        ' length.
        If vsuao.PlayWaveSkipTo(lineNo, vsuao.PlayWavePosition(lineNo) + 2) = False Then ErrorMessages()
    End Sub

    Private Sub fBtnPlayPause(ByVal sppLineNo As Integer)
        Dim lineNo As Integer = sppLineNo
        If vsuao.PlayWavePause(lineNo) = False Then ErrorMessages()
    End Sub

    Private Sub fBtnPlayStop(ByVal spsLineNo As Integer)
        Dim lineNo As Integer = spsLineNo
        If vsuao.PlayWaveStop(lineNo) = False Then ErrorMessages()
    End Sub

    Private Sub BtnTransferCallCall(ByVal tfLineNo As Integer, ByVal rfTransferNo As String)
        Dim lineNo As Integer = tfLineNo
        ' Transfers the call on the given line to rfTransferNo; a False result is reported through
        ' ErrorMessages.
        If vsuao.TransferCallEx(lineNo, rfTransferNo) = False Then ErrorMessages()
    End Sub

    Private Sub CheckSpkMute_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckSpkMute.CheckedChanged
        ' Speaker and microphone mute apply to vsuao as a whole, not to one line.
        vsuao.MuteSpk(CheckSpkMute.Checked)
    End Sub

    Private Sub CheckMuteMic_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckMuteMic.CheckedChanged
        vsuao.MuteMic(CheckMuteMic.Checked)
    End Sub

    Private Sub SliderSpkVol_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SliderSpkVol.Scroll
        ' The slider value is multiplied by 25; a slider value of 4 gives a volume of 100. The
        ' microphone slider uses the same scale.
        vsuao.SetSpkVolume(SliderSpkVol.Value * 25)
    End Sub

    Private Sub SliderMicVol_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SliderMicVol.Scroll
        vsuao.SetMicVolume(SliderMicVol.Value * 25)
    End Sub

    ''' <summary>
    ''' Maps codec numbers 0 to 4 to names; any other number gives an empty string.
    ''' </summary>
    Private Function GetCodecName(ByVal CodecNo As Integer) As String
        Dim CodecName = ""
        If CodecNo = 0 Then CodecName = "gsm6.10"
        If CodecNo = 1 Then CodecName = "iLBC"
        If CodecNo = 2 Then CodecName = "gsm711a"
        If CodecNo = 3 Then CodecName = "gsm711u"
        If CodecNo = 4 Then CodecName = "g729"
        Return CodecName
    End Function


#End Region

End Class
