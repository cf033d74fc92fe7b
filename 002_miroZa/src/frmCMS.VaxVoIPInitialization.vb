' Brings the form's SIP user agent object online and offline, and wraps a few per-line call and
' recording actions around it. fnInitialize checks the settings, then calls InitVaxVoIPObject to
' bind a SIP port and OpenLines to open each line on its own RTP port. It may then register with
' the proxy, reset the per-line arrays, and refill the line and audio device lists. fnUnInitilize
' stops the timers, uninitializes the object and disables the call buttons. After a failed object
' call, ErrorMessages shows the object's last error code as text in lblDisplayInfo.
' vboolVoIpSipBtnOnline is True after fnUnInitilize and False after a full fnInitialize; while it
' is True, fnInitialize runs fnUnInitilize first.
Imports Microsoft.DirectX.AudioVideoPlayback 'used for play wav file.
Imports System.Media.SoundPlayer 'used for play wav file
Imports System.IO 'used for call record and play
Imports System.Runtime.InteropServices

Partial Public Class frmCMS
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' fucntion for get Error message
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ErrorMessages()
        Dim iError As Object
        Dim strError As String

        ' Reads the object's last error code. Each If below tests one code, so at most one
        ' matches. Any code not listed leaves strError empty, and that clears lblDisplayInfo.
        iError = vsuao.GetVaxObjectError

        strError = ""

        If iError = 10 Then
            strError = "You are not Online, please click the 'Online' button first."
        End If
        ' Code 11 means the local port is busy. InitVaxVoIPObject and OpenLines retry on the next
        ' port for this code and do not call this routine for it.
        If iError = 11 Then
            strError = "Cann't open local communication port. Another softphone (x-Ten, x-lite or skype etc) is already running. Please close it first."
        End If
        If iError = 12 Then
            ' Code 12 sets no message; it marks auto-registration as active and no longer trying,
            ' and the label is still cleared.
            m_gboolAutoRegisterIsTrying = False
            m_gboolAutoRegisterIsActive = True
        End If
        If iError = 13 Then
            strError = "Fail to initialize VaxVoIP task window."
        End If
        If iError = 14 Then
            strError = "Cann't access Input/Mic device or device is already in use."
        End If
        If iError = 15 Then
            strError = "Cann't access Output/Speaker device or device is already in use."
        End If
        If iError = 16 Then
            strError = "Input/Mic device is not open."
        End If
        If iError = 17 Then
            strError = "Output/Speaker device is not open."
        End If
        If iError = 18 Then
            strError = "Your sound device does not support mic volume."
        End If
        If iError = 19 Then
            strError = "Your sound device does not support speaker volume."
        End If
        If iError = 20 Then
            strError = "Recording media initialization fail."
        End If
        If iError = 21 Then
            strError = "Cann't open the wave file."
        End If
        If iError = 22 Then
            strError = "Provided SIP URI is not valid."
        End If
        If iError = 23 Then
            strError = "Codec is not supported."
        End If
        If iError = 24 Then
            strError = "Error to create SDP (Session Description Protocol) request."
        End If
        If iError = 25 Then
            strError = "Error to create CONNECTION request. Please check the provided SIP URI is valid."
        End If
        If iError = 26 Then
            strError = "Error to create REGISTER request. Please check the provided SIP URI is valid."
        End If
        If iError = 27 Then
            strError = "Error to create UN-REGISTER request. Please check the provided SIP URI is valid."
        End If
        If iError = 28 Then
            strError = "Error to create DISCONNECT request."
        End If
        If iError = 29 Then
            strError = "Line No is not valid."
        End If
        If iError = 30 Then
            strError = "Line is already busy."
        End If
        If iError = 31 Then
            strError = "Line is not open."
        End If
        If iError = 32 Then
            strError = "Invalid Call-Id."
        End If
        If iError = 33 Then
            strError = "Provided value is not valid."
        End If
        If iError = 34 Then
            strError = "Selected line is not in voice session."
        End If
        If iError = 35 Then
            strError = "Fail to read wave file."
        End If
        If iError = 36 Then
            strError = "Fail to write wave file."
        End If
        If iError = 37 Then
            strError = "Unsupported wave file format."
        End If
        If iError = 38 Then
            strError = "Error to create CANCEL request."
        End If
        If iError = 39 Then
            strError = "License limit exceeded."
        End If
        If iError = 40 Then
            strError = "Unable to find contact or contact is not added."
        End If
        If iError = 41 Then
            strError = "Remote user is not online or remote user is failed to subscribe to the SIP SERVER"
        End If
        If iError = 42 Then
            strError = "Error to create chat status message."
        End If
        If iError = 43 Then
            strError = "Error to create add contact message."
        End If
        lblDisplayInfo.Text = strError
    End Sub

    ''' <summary>
    ''' fucntion for selecting line
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub FillComboBox()
        Dim iCombo As Integer

        iCombo = 0

        ' Clearing first stops a second initialization from adding the lines twice. Str() puts a
        ' leading space before a positive number, so the first item reads "Line- 1".
        cboLineSel.Items.Clear()
        For iCombo = 0 To m_nTotalLine - 1
            cboLineSel.Items.Add("Line-" & Str(iCombo + 1))
        Next iCombo

        ' Item index i stands for line number i, which fBtnUnHold passes to the object.
        ' fnInitialize rejects a line count of zero or less before calling this, so item 0 exists.
        cboLineSel.SelectedIndex = 0
    End Sub

    Private Sub UpdateStatusCombo()

    End Sub


    ''' <summary>
    ''' This fucntion require for initialize the UserAgentOCX object
    ''' </summary>
    ''' <param name="MyIP"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function InitVaxVoIPObject(ByVal MyIP As String) As Boolean

        Dim iPort As Short
        Dim boolInit As Boolean
        Dim strSipUri As String

        boolInit = False

        Try
            ' An exception while reading or converting the setting falls back to 5060. That
            ' includes a value too large for Short, such as 40000.
            If vintAppSIPPortVoIP.ToString.Trim <> "" Then
                iPort = vintAppSIPPortVoIP
            Else
                iPort = 5060
            End If
        Catch ex As Exception
            iPort = 5060
        End Try

        If vstrVoIpSipAuthorizedUserId.Trim = "" Then
            ' When the authorized id is blank, the login id is used in its place.
            vstrVoIpSipAuthorizedUserId = vstrVoIpSipLoginUserId
        End If

        ' Check if custom set
        If EvviTixVariables.m_gboolEnabledUseLocalSIPCustomAccount Then
            vstrVoIpSipLoginUserId = EvviTixVariables.m_gstrLocalCustomVoIpSipLoginUserId.Trim
            vstrVoIpSipAuthorizedUserId = EvviTixVariables.m_gstrLocalCustomVoIpSipAuthorizedUserId.Trim
            vstrVoIpSipPassword = EvviTixVariables.m_gstrLocalCustomVoIpSipPassword.Trim
            vstrVoIpSipDisplayName = EvviTixVariables.m_gstrLocalCustomVoIpSipDisplayName.Trim
        End If

        ' Always set yes
        vboolVoIpSipCaptureSoundDevice = True

        strSipUri = vstrVoIpSipLoginUserId & " <sip:" & vstrVoIpSipLoginUserId & "@" & vstrVoIpSIPProxyServer & ">"

        If vstrVoIpSIPDomainServer.Trim = "" Then
            ' A blank domain takes the trimmed proxy address.
            vstrVoIpSIPDomainServer = vstrVoIpSIPProxyServer.Trim
        End If

        ' Tries one port after another until initialization succeeds. Only error 11 (port busy)
        ' moves on to the next port; any other failure shows its message and stops. Example:
        ' starting at 5060 with 5060 and 5061 busy, the object binds on 5062.
        While iPort < 7000
            boolInit = vsuao.InitializeEx(False, MyIP, iPort, vstrVoIpSipLoginUserId, vstrVoIpSipAuthorizedUserId, vstrVoIpSipPassword, vstrVoIpSipDisplayName, vstrVoIpSIPDomainServer, vstrVoIpSIPProxyServer, vstrVoIpSipOutBoundProxyServer, vboolVoIpSipCaptureSoundDevice, m_nTotalLine)
            If boolInit Then Exit While
            If vsuao.GetVaxObjectError <> 11 Then
                ErrorMessages()
                Exit While
            End If
            iPort = iPort + 1
        End While

        ' Reached when every port up to 6999 was busy. A start port of 7000 or more skips the loop
        ' entirely, so it also ends here and returns False.
        If iPort >= 7000 Then
            MsgBox("Cann't open SIP communication port.")
            boolInit = False
        End If

        Return boolInit
    End Function

    ''' <summary>
    ''' This function require for abling all line for operating
    ''' </summary>
    ''' <param name="MyIP"></param>
    ''' <param name="TotalNoOfLine"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function OpenLines(ByVal MyIP As String, ByVal TotalNoOfLine As Short) As Boolean
        Dim iCounter As Integer
        Dim iTempCount As Integer
        Dim iRptPort As Integer
        Dim boolOpenLine As Boolean

        iCounter = 0
        iTempCount = 0
        boolOpenLine = False
        ' With no port selected, RTP starts at 7000, the port where the SIP port search above
        ' stops.
        If vintAppSIPRptPortVoipSelected = 0 Then
            iRptPort = 7000
        Else
            iRptPort = vintAppSIPRptPortVoipSelected
        End If
        iTempCount = 0

        For iCounter = 0 To TotalNoOfLine - 1
            ' The line index goes to the object as its line number, and the RTP port goes to that
            ' line.
            boolOpenLine = vsuao.OpenLine(iCounter, False, MyIP, iRptPort)

            If boolOpenLine = False Then
                If vsuao.GetVaxObjectError <> 11 Then
                    ErrorMessages()
                    Exit For
                End If
                iTempCount = iTempCount + 1
                ' On error 11 the counter steps back, so Next retries the same line on the next
                ' port. iTempCount counts these retries.
                iCounter = iCounter - 1
            End If
            iRptPort = iRptPort + 2
            ' Gives up after TotalNoOfLine + 1000 busy-port retries in total across all lines.
            If iTempCount >= TotalNoOfLine + 1000 Then
                MsgBox("Unable to open RTP communication port.")
                boolOpenLine = False
                Exit For
            End If
        Next iCounter

        ' After a normal finish this holds the last line's success. A failure other than error 11
        ' returns False.
        Return boolOpenLine
    End Function


    ''' <summary>
    ''' Uninitialize the VAXVOIP object
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub fnUnInitilize()
        ' Any exception ends the teardown at that step and is swallowed, so the steps after it do
        ' not run.
        Try

            ' Disallow status
            ModuloVariables.m_gvboolHostAgentRegisteredOnline = False

            ' Display
            UpdateStatusCallStationMon2("Uninitialize")

            ' Disallow Port Timer.
            TimerTick.Enabled = False
            ' Both timers stop before the object is uninitialized, and the meters are zeroed
            ' because nothing will update them now.
            ProgressTimer.Enabled = False

            SpkProgBar.Value = 0
            MicProgBar.Value = 0

            ' Disallow Voice.
            vsuao.UnInitialize()
            ' Sets the shared flag that fnInitialize tests before it starts.
            vboolVoIpSipBtnOnline = True

             
            ListViewLineStatus.Items.Clear()
            DialDirect.Enabled = False
            cmdHangupCall.Enabled = False
            cmdHold.Enabled = False
            BnTransferDial.Enabled = False
            BnThreeWay.Enabled = False
            cmbNumberToDial.Enabled = False
            vboolExtensionHostOnLine = False
            EvviTixVariables.vgboolDialerRegisterOnline = False

            ' Display
            cmdOnOffLine.Text = "Go On"
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' This sub use for Initialize the VAXVOIP object
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub fnInitialize()
        Dim iCount As Integer
        Dim MyIP As String

        MyIP = ""

        If vboolVoIpSipBtnOnline Then
            ' When the flag is True, the object is torn down again before a new initialization
            ' begins.
            fnUnInitilize()
        End If

        If vstrVoIpSipLoginUserId = "" Then
            MsgBox("Please enter the SIP proxy Login Id.")
            Exit Sub
        End If

        ' Stops only when both values are empty; the domain is not trimmed here, but the proxy is.
        If vstrVoIpSIPDomainServer = "" AndAlso vstrVoIpSIPProxyServer.Trim = "" Then
            MsgBox("Please enter the SIP proxy address or URI.")
            Exit Sub
        End If

        m_nTotalLine = vintVoIpSipTotalLine
        ' For a numeric line count, comparing with Nothing is comparing with zero. So a setting of
        ' 0 becomes 10 lines, and the check below catches only negative counts.
        If m_nTotalLine = Nothing Then
            m_nTotalLine = 10
        End If


        If m_nTotalLine <= 0 Then
            MsgBox("Number of lines must be greater than 0.")
            Exit Sub
        End If

        vsuao.SetLicenceKey("YOUR-VAXVOIP-LICENCE-KEY")

        ' The local IP found here is passed to both the object setup and the line opening.
        MyIP = vsuao.GetMyIP()

        If InitVaxVoIPObject(MyIP) = False Then Exit Sub

        If OpenLines(MyIP, m_nTotalLine) = False Then Exit Sub

        If vboolVoIpSipRegisterToSipProxy = True Then
            ' Registers with an expiry of 3600. If it fails, the error is shown and the rest of
            ' the setup is skipped, although the object and its lines stay open.
            If vsuao.RegisterToProxy(3600) = False Then
                ErrorMessages()
                Exit Sub
            End If
            AddToStatusLog("Registering to SIP Proxy.")
            lblDisplayInfo.Text = "Registering to SIP Proxy."
        End If

        vsuao.EnableKeepAlive(10)

        ' Echo cancellation is turned on and G711U is the only codec left checked.
        CheckEchoCancel.Checked = True

        CheckG711U.Checked = True
        CheckG729.Checked = False
        CheckG711A.Checked = False
        CheckGSM610.Checked = False
        CheckiLBC.Checked = False

        ' Only a full successful pass reaches this point, clears the flag and starts the timers.
        vboolVoIpSipBtnOnline = False
        TimerTick.Enabled = True
        ProgressTimer.Enabled = True

        m_bPlayDialTone = vboolVoIpSipCheckPlayDialTone


        ' Sizes the six per-line arrays to the line count. The loop below overwrites every entry,
        ' so values kept by Preserve do not survive.
        ReDim Preserve m_arrayMuteLineSPK(m_nTotalLine - 1)
        ReDim Preserve m_arrayMuteLineMIC(m_nTotalLine - 1)
        ReDim Preserve m_arrayListenLeftSpk(m_nTotalLine - 1)
        ReDim Preserve m_arrayListenRightSpk(m_nTotalLine - 1)
        ReDim Preserve m_arrayAllowListenConf(m_nTotalLine - 1)
        ReDim Preserve m_arrayAllowSpeakConf(m_nTotalLine - 1)

        For iCount = 0 To m_nTotalLine - 1
            m_arrayMuteLineSPK(iCount) = False
            m_arrayMuteLineMIC(iCount) = False
            m_arrayListenLeftSpk(iCount) = True
            m_arrayListenRightSpk(iCount) = True
            m_arrayAllowListenConf(iCount) = True
            m_arrayAllowSpeakConf(iCount) = True
        Next iCount

        ' The single checkbox-state flags are reset to match the new array defaults.
        vboolVoIpSipCheckLeftSpkListen = True
        vboolVoIpCheckRightSpkListen = True
        vboolVoIpSipCheckAllowListenConf = True
        vboolVoIpSipCheckAllowSpeakConf = True
        vboolVoIpSipCheckMuteLineSPK = False
        vboolVoIpSipCheckMuteLineMIC = False

        ' The combo and device lists are filled last, because the device queries go through the
        ' now-initialized object.
        FillComboBox()
        UpdateStatusCombo()
        UpdateAudioIn()
        UpdateAudioOut()
    End Sub


    ''' <summary>
    ''' update audio in
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub UpdateAudioIn()
        Dim iCount As Integer

        Try
            ListAudioIn.Items.Clear()
            ' Index 0 is the default device, so object input device i appears at list index i + 1.
            ListAudioIn.Items.Add("Default Device")
            For iCount = 0 To vsuao.GetAudioInDevTotal - 1
                ListAudioIn.Items.Add(vsuao.GetAudioInDevName(iCount))
            Next iCount
            ListAudioIn.SelectedIndex = 0
        Catch ex As Exception
            ' An error while listing devices is shown in a message box rather than passed back to
            ' fnInitialize.
            MsgBox(Err.Description)
        End Try
    End Sub


    ''' <summary>
    ''' update audio out
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub UpdateAudioOut()
        Dim iCount As Integer

        ' Unlike UpdateAudioIn there is no Try here, so an exception goes back to fnInitialize.
        ' Device i appears at list index i + 1, after the default entry.
        ListAudioOut.Items.Clear()
        ListAudioOut.Items.Add("Default Device")
        For iCount = 0 To vsuao.GetAudioOutDevTotal - 1
            ListAudioOut.Items.Add(vsuao.GetAudioOutDevName(iCount))
        Next iCount
        ListAudioOut.SelectedIndex = 0
    End Sub


    Private Sub fSetBtnClearLog()
    End Sub
     


    ''' <summary>
    ''' This sub use for unhold
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub fBtnUnHold()
        Dim iLineNo As Integer
        Dim boolHold As Boolean

        ' The selected combo index is used directly as the line number, matching the order
        ' FillComboBox built.
        iLineNo = cboLineSel.SelectedIndex
        boolHold = vsuao.UnHoldLine(iLineNo)

        If boolHold = False Then ErrorMessages()
    End Sub



    ''' <summary>
    ''' This sub use for Recording
    ''' </summary>
    ''' <param name="scsrLineNo"></param>
    ''' <remarks></remarks>
    Private Sub fSetCheckkStartRecording(ByVal scsrLineNo As Integer)
        Dim iLineNo As Integer
        Dim boolRec As Boolean

        iLineNo = scsrLineNo

        ' The shared flag chooses between starting and stopping. Only a failed start is reported;
        ' the result of StopRecording is not checked.
        If vboolVoIpSipCheckkStartRecording = True Then
            boolRec = vsuao.StartRecording(iLineNo, tapi.RECORD.Voice, True)
            If boolRec = False Then ErrorMessages()
        Else
            boolRec = vsuao.StopRecording(iLineNo)
        End If
    End Sub

    ''' <summary>
    ''' used for record stop
    ''' </summary>
    ''' <param name="rrbLineNo"></param>
    ''' <remarks></remarks>
    Private Sub fBtnResetRecordingBuffer(ByVal rrbLineNo As Integer)
        Dim iLineNo As Integer

        iLineNo = rrbLineNo
        ' Clears the line's recording buffer; the result is not checked.
        vsuao.ResetRecording(iLineNo)
    End Sub


    ''' <summary>
    ''' used for save record to path
    ''' </summary>
    ''' <param name="stwfLineNo"></param>
    ''' <param name="stwfSaveFileName"></param>
    ''' <remarks></remarks>
    Private Sub fBtnSaveToWaveFile(ByVal stwfLineNo As Integer, ByVal stwfSaveFileName As String)
        Dim iLineNo As Integer
        Dim boolWav As Boolean

        iLineNo = stwfLineNo
        ' Writes the line's recording to the given file name. Success is shown in a message box,
        ' and failure is shown through ErrorMessages in the label.
        boolWav = vsuao.SaveRecordingToWaveFile(iLineNo, stwfSaveFileName)

        If boolWav = False Then
            ErrorMessages()
        Else
            MsgBox("Saved Successfully")
        End If
    End Sub

End Class
