' Handles the events raised by the SIP user agent control vsuao on this form: failed and connected
' calls, the registration lifecycle, keypad digits and failed transfers. The two failure handlers
' stamp the line's end time and result, stop any recording on that line, clear the dialer and
' talking flags and hide the call dispositions. They then either move the dialer on to its next
' attempt or hang up, depending on whether the number was dialed directly. The connect handler
' splits on the outbound flag in EvviTixVariables, updates dialer counters and starts recording.
' The registration handlers switch the call buttons and the shared online flags together. The
' keypad handler drives a three-stage card entry prompt (number, expiry, security code), whose
' stage flags and prompts are set by fnPlayFileCreditCard and checked with IsValid and
' ClearCreditCardNumber.
Imports System.Data.SqlTypes
Imports System.ComponentModel
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Data.SqlClient
Imports System.Threading

Partial Public Class frmCMS
    Inherits System.Windows.Forms.Form

#Region "Vax Phone Event"
    Private Sub vsuao_OnRequestFailureResponse(ByVal sender As System.Object, ByVal e As AxVAXSIPUSERAGENTOCXLib._DVaxSIPUserAgentOCXEvents_OnRequestFailureResponseEvent) Handles vsuao.OnRequestFailureResponse
        ' A busy signal occured or a called party respond denegating the connection
        Try

            UpdateStatusCallStationMon2("Failure Response")
            StopDialTone()
            AddToStatusLog("Line-" & Str(e.lineNo + 1) & ": Response: " & e.reasonPhrase)
            ' Clearing the talking flag first means any later code that reads it sees the line as
            ' idle, even if a step further down throws into the Catch.
            EvviTixVariables.m_vboolExcecutePropietaryAsteriskCommand = False
            EvviTixVariables.varStrStatusUserAccionFromDialerAuto = "Busy Detected"
            EvviTixVariables.varStrStatusCampaingFromDialerAuto = "Busy Detected"
            lblDisplayInfo.Text = e.reasonPhrase & " " & e.statusCode
            ' Both branches record the same end time and "BUSY DETECTED" result for this line,
            ' whatever the outbound flag says.
            If EvviTixVariables.gmboolvarDialerOnOutBoundCall Then
                m_vdteIncomingCallAgentEndTime(e.lineNo) = Now()
                Me.m_vStrIncomingCallAgentResult(e.lineNo) = "BUSY DETECTED"

            Else
                m_vdteIncomingCallAgentEndTime(e.lineNo) = Now
                m_vStrIncomingCallAgentResult(e.lineNo) = "BUSY DETECTED"

            End If
            ' Recording is stopped only when the line is marked as recording, using the file name
            ' that was stored for that line when recording began.
            If vBoolOnRecordingCall(e.lineNo) Then
                fmTAPIExStopRecord(vstrVoIpSipFileNameBeingRecorded(e.lineNo), e.lineNo)
            End If
            vboolDialerDialingOutboundCallConecting = False
            vboolDialerDialingOutboundCallConecting = False
            Me.vBoolchkStatusDialer = False
            varCallConnectedTalking = False
            vboolErrResponse3Activated = True
            If Me.tlpCallDispositions.Visible Then
                Me.tlpCallDispositions.Visible = False
            End If
            State = 2
            ' Calls not dialed directly belong to the dialer. A manual predictive dial hangs up,
            ' drops the call and returns at once. Otherwise the next attempt is handed to Timer2
            ' with vIntchkRunCaller set to 1, unless the stop button was pressed. In that case the
            ' stop flag is consumed, so the following run starts without it.
            If CallingPhoneDialedDirect = False Then

                If vboolPDDialerDialingManual = True Then
                    fmTAPIExHangup()
                    DropCallDirect(5)
                    Exit Sub
                End If
                If vboolStopDialerButtonPressed = False Then
                    vIntchkRunCaller = 1

                    ' Blocks the UI thread for 20 milliseconds before Timer2 is enabled.
                    Thread.Sleep(20)
                    Me.Timer2.Enabled = True
                Else
                    vboolStopDialerButtonPressed = False
                End If

            Else
                ' Directly dialed calls record 16 as the hang-up origin before running the shared
                ' hang-up routine.
                vintTempVarWhoHangupClick = 16
                cmdHangupCallClick()
            End If
        Catch ex As Exception
            ' Each handler writes to logacderr.log with its own bracketed tag, so the tag
            ' identifies which event failed. Inside a Catch, Err.Description carries the same
            ' message as ex.
            WriteLogFilesACD("logacderr.log", "Message: " & Err.Description & ". Please notify your system manager. [RqstFalurRspnsd]")
        End Try
    End Sub

    ''' <summary>
    ''' Works like the request-failure handler, with three differences on the dialer path. That path
    ''' always hangs up and drops the call with code 1. It stamps the client's last-call date. It
    ''' then calls cmdStartDialer directly instead of enabling Timer2.
    ''' </summary>
    Private Sub vsuao_OnServerFailureResponse(ByVal sender As System.Object, ByVal e As AxVAXSIPUSERAGENTOCXLib._DVaxSIPUserAgentOCXEvents_OnServerFailureResponseEvent) Handles vsuao.OnServerFailureResponse
        ' A server failure occured attempting to connect to the call
        Try
            StopDialTone()
            AddToStatusLog("Line-" & Str(e.lineNo + 1) & ": Response: " & e.reasonPhrase & " " & e.statusCode)
            EvviTixVariables.varStrStatusUserAccionFromDialerAuto = "Server Failure"
            EvviTixVariables.varStrStatusCampaingFromDialerAuto = "Server Failure"
            ' As with busy responses, both branches store the same end time and "SERVER FAILURE"
            ' result.
            If EvviTixVariables.gmboolvarDialerOnOutBoundCall Then
                m_vdteIncomingCallAgentEndTime(e.lineNo) = Now()
                Me.m_vStrIncomingCallAgentResult(e.lineNo) = "SERVER FAILURE"

            Else
                m_vdteIncomingCallAgentEndTime(e.lineNo) = Now
                m_vStrIncomingCallAgentResult(e.lineNo) = "SERVER FAILURE"

            End If
            If vBoolOnRecordingCall(e.lineNo) Then
                fmTAPIExStopRecord(vstrVoIpSipFileNameBeingRecorded(e.lineNo), e.lineNo)
            End If
            vboolDialerDialingOutboundCallConecting = False
            lblDisplayInfo.Text = e.reasonPhrase & " " & e.statusCode
            Me.vBoolchkStatusDialer = False
            varCallConnectedTalking = False
            State = 2
            If Me.tlpCallDispositions.Visible Then
                Me.tlpCallDispositions.Visible = False
            End If
            If CallingPhoneDialedDirect = False Then

                fmTAPIExHangup()
                DropCallDirect(1)
                ' The client's "lstdtcll" field, keyed by the trimmed dialed number, gets today's
                ' date as an eight-character year, month, day string from the yyyyMMdd format.
                Me.SetClientDataField("ph", xvcallingNumber.Trim, "lstdtcll", Now.ToString("yyyyMMdd"))
                ' The dialer status is cleared before the next number is dialed, so the new
                ' attempt does not start out showing the old failure text.
                EvviTixVariables.varStrStatusUserAccionFromDialerAuto = ""
                ' Sleep blocks the UI thread for 50 milliseconds before the next number is dialed.
                System.Threading.Thread.Sleep(50)
                If vboolStopDialerButtonPressed = False Then

                    cmdStartDialer()


                Else
                    vboolStopDialerButtonPressed = False
                End If
                ' This runs after the dialer restart, whether or not stop was pressed, so the
                ' hang-up routine sees the state the restart left behind.
                cmdHangupCallClick()

            Else
                ' Directly dialed calls record 17 as the hang-up origin, which tells them apart
                ' from the busy path's 16.
                vintTempVarWhoHangupClick = 17
                cmdHangupCallClick()
            End If
        Catch ex As Exception
            WriteLogFilesACD("logacderr.log", "Message: " & Err.Description & ". Please notify your system manager. [SvrFalurRspnsd]")
        End Try
    End Sub

    Private Sub vsuao_OnSuccessToConnect(ByVal sender As System.Object, ByVal e As AxVAXSIPUSERAGENTOCXLib._DVaxSIPUserAgentOCXEvents_OnSuccessToConnectEvent) Handles vsuao.OnSuccessToConnect
        ' A connection was stablished
        Dim lngVarControlSuccessOnConnectError As Integer = 0
        ' The tone is started outside the Try and stopped after End Try, so it also stops when a
        ' step inside throws and the error is only logged.
        StartTone()
        Try


            UpdateStatusCallStationMon2("Call connected")
            lngVarControlSuccessOnConnectError = 5
            cmdHangupCall.Enabled = True
            cmdHold.Enabled = True
            vboolShowCallDurationEnabled = True
            m_vboolShowCallDurationEnabledArray(e.lineNo) = True
            lblDisplayInfo.Text = "Connected " & e.toRTPIP
            vintCallProgressStep = 5
            EvviTixVariables.m_vboolExcecutePropietaryAsteriskCommand = False
            lngVarControlSuccessOnConnectError = 11
            varCallConnectedTalking = True
            StopDialTone()
            AddToStatusLog("Line-" & Str(e.lineNo + 1) & ": Success to connect.")
            EvviTixVariables.vboolPDIncomingcallAcceptedWebBrowserLoadDialogBox = True

            Dim lngVoluemeLevel As Integer
            ' The control's speaker and microphone levels are divided by 25 before they go to the
            ' sliders. A level of 100 sets 4, and 60 gives 2.4, which becomes 2 when it is
            ' assigned to the integer Value.
            lngVoluemeLevel = vsuao.GetSpkVolume
            SliderSpkVol.Value = lngVoluemeLevel / 25
            lngVoluemeLevel = vsuao.GetMicVolume
            SliderMicVol.Value = lngVoluemeLevel / 25
            CheckMicBoost.Checked = vsuao.IsMicBoostEnable
            lngVarControlSuccessOnConnectError = 17
            EvviTixVariables.gmboolvarDialerAnsweringCall = False
            ' The recording type defaults to "InBound" here. The outbound branch changes it to
            ' "OutBound" only when it starts a new recording.
            varCallTypeRecordingCallNow(e.lineNo) = "InBound"

            varPDGroupClientCallingNow(e.lineNo) = EvviTixVariables.varGroupClientCallingNow.Trim
            varPDStatusClientCallingNow(e.lineNo) = EvviTixVariables.varStatusClientCallingNow.Trim
            m_vdteOutboundCallAgentStartTime(e.lineNo) = Now
            lngVarControlSuccessOnConnectError = 18
            EvviTixVariables.vgboolPDIncomingcallDetectedTimerRemoteAttendedCall = False
            lngVarControlSuccessOnConnectError = 19
            lngVarControlSuccessOnConnectError = 20
            vCONNratioTotalDialedTransferedPred = vCONNratioTotalDialedTransferedPred + 1
            lngVarControlSuccessOnConnectError = 21
            ' Setup time is the elapsed seconds between this line's dial-attempt start and end
            ' stamps. It is added to a running sum, alongside the answered and connected counts,
            ' and the in-progress count drops by one.
            vAuxPromedioTiempoperCallConnected = getElapsedTimeInSeconds(vArrayStartDialAttempt(e.lineNo), vArrayEndDialAttempt(e.lineNo))
            lngVarControlSuccessOnConnectError = 22
            vAuxTsetupPromedioTiempoperCallConnectedSum = vAuxTsetupPromedioTiempoperCallConnectedSum + vAuxPromedioTiempoperCallConnected
            vAnswersTotalDialedPred = vAnswersTotalDialedPred + 1
            vNinprogressTotalNumberBeingDialedPred = vNinprogressTotalNumberBeingDialedPred - 1
            lngVarControlSuccessOnConnectError = 25
            ' The count of open lines goes up on every connect. It is passed with the line number
            ' to fnSetOnPictLastLine once the branches finish.
            m_gvlngTotalLinesOpenNow = m_gvlngTotalLinesOpenNow + 1
            ' On outbound calls this handler sets the connect time, enables the transfer, hold and
            ' three-way buttons and starts recording. Inbound calls go to the Else branch.
            If EvviTixVariables.gmboolvarDialerOnOutBoundCall Then
                State = 3
                m_vintAgentWrapupTimeCallTypeInbound(e.lineNo) = 0

                lngVarControlSuccessOnConnectError = 18
                gdtConnected = Now
                lngVarControlSuccessOnConnectError = 19
                m_vdteIncomingCallAgentEndTime(e.lineNo) = Now()
                Me.m_vStrIncomingCallAgentResult(e.lineNo) = "CONNECTED"
                Me.BnTransferDial.Enabled = True
                Me.cmdHold.Enabled = True
                Me.BnThreeWay.Enabled = True
                lngVarControlSuccessOnConnectError = 20
                ' Recording starts only if the line is not already recording. The outbound file
                ' name is built by SetRecordingParamsOnOutBound only when none is stored yet for
                ' the line, so a name set earlier is reused.
                If Me.vBoolOnRecordingCall(e.lineNo) = False Then
                    varCallTypeRecordingCallNow(e.lineNo) = "OutBound"
                    If vStrEdFileNameRecordwaveOnOutBoundCall(e.lineNo) Is Nothing Then SetRecordingParamsOnOutBound(e.lineNo)
                    fmTAPIExRecord(vStrEdFileNameRecordwaveOnOutBoundCall(e.lineNo), e.lineNo)
                End If
                ' Appends the dialed number, taken from the number combo box, to ocaller.dat.
                WriteLogFilesCallerId("ocaller.dat", Me.cmbNumberToDial.Text.Trim)

                lngVarControlSuccessOnConnectError = 21
            Else
                ' Inbound branch: counts the connection, marks the customer as still on the line
                ' and asks the wrap-up logic for its inbound timing.
                m_vcntMonDialerTotalCallConnectedInbound = m_vcntMonDialerTotalCallConnectedInbound + 1
                EvviTixVariables.vgboolPDIncomingcallDetectedTimerRemoteAttendedCall = False
                vArrayboolCustomerDisconnectedCall(e.lineNo) = False
                m_vintAgentWrapupTimeCallTypeInbound(e.lineNo) = 1        'let indicate to the wrapup time command to set in fours secs the wrapup time timer

                vBoolchkStatusDialer = True

                vboolTimerStatusDialerEnabled = True
                ' When the answer machine and auto-answering flags are both on, a file is played
                ' to the caller. The connected counters and recording in the Else branch are
                ' skipped.
                If EvviTixVariables.gmboolvarAnswerMachineOn = True And EvviTixVariables.vBoolOnAutoAnsweringCall = True Then
                    lngVarControlSuccessOnConnectError = 23
                    fnSetStartPlayFile(e.lineNo)

                Else
                    lngVarControlSuccessOnConnectError = 24
                    vcntMonDialerTotalCallConnected = vcntMonDialerTotalCallConnected + 1
                    EvviTixVariables.gmboolvarDialerAnsweringCall = False
                    varCallTypeRecordingCallNow(e.lineNo) = "InBound"
                    ' mvboolRejectingCallDonotRecord works once: when it is set, this call is not
                    ' recorded and the flag is cleared, so the next inbound call records again.
                    If Me.mvboolRejectingCallDonotRecord = False Then
                        If vStrEdFileNameRecordwaveOnInBoundCall(e.lineNo) Is Nothing Then SetRecordingParamsOnInBound(e.lineNo)
                        fmTAPIExRecord(vStrEdFileNameRecordwaveOnInBoundCall(e.lineNo), e.lineNo)
                    Else
                        Me.mvboolRejectingCallDonotRecord = False
                    End If

                    lngVarControlSuccessOnConnectError = 26
                    ' The predictive-dialer connect count rises only while a campaign is flagged
                    ' as started.
                    If EvviTixVariables.vgBoolPredictiveDialerCampaignStarted = True Then
                        vcntPredictiveDialerTotalCallConnected = vcntPredictiveDialerTotalCallConnected + 1
                    End If
                    lngVarControlSuccessOnConnectError = 29

                End If
                ' The customer lookup runs only when OBLAVOExtde.ini is in the current working
                ' directory, which may not be the program folder.
                If System.IO.File.Exists(System.IO.Directory.GetCurrentDirectory & "\OBLAVOExtde.ini") = True Then
                    ' The customer number is looked up from the trimmed client phone text box,
                    ' then checked against the database through sqlConnEvviTixTDE2.
                    vlngCustomerNoTDE = FindIncomingCallerCustNo(txtPhoneClient.Text.Trim)
                    CheckIfCustomerExistTDE(vlngCustomerNoTDE, sqlConnEvviTixTDE2)
                End If

            End If
            fnSetOnPictLastLine(m_gvlngTotalLinesOpenNow, e.lineNo)

        Catch ex As Exception
            WriteLogFilesACD("logacderr.log", "Message: " & Err.Description & ". Please notify your system manager. [OnSuccToCnnt]")
        End Try
        StopTone()
    End Sub

    Private Sub vsuao_OnTryingToRegister(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles vsuao.OnTryingToRegister
        ' The app is trying to register
        AddToStatusLog("Trying to register.")
    End Sub

    ''' <summary>
    ''' Registration failed. The online flags are cleared and every call control is disabled, so
    ''' nothing can be dialed until a later success handler turns them back on.
    ''' </summary>
    Private Sub vsuao_OnFailToRegisterEx(ByVal sender As System.Object, ByVal e As AxVAXSIPUSERAGENTOCXLib._DVaxSIPUserAgentOCXEvents_OnFailToRegisterExEvent) Handles vsuao.OnFailToRegisterEx
        ' We cannot register with our registrar
        ' If we have a retry time different than zero, it will try to reconnect after that time has elapsed
        EvviTixVariables.m_vboolVoipStationRegisteredSuscessfull = False
        m_gvboolHostAgentRegisteredOnline = False
        UpdateStatusCallStationMon2("Fail to Register")
        AddToStatusLog("Failed: " & e.reasonPhrase)
        lblDisplayInfo.Text = "Fail to register"
        pictOffLine.Visible = True
        Me.DialDirect.Enabled = False
        cmdHangupCall.Enabled = False
        cmdHold.Enabled = False
        BnTransferDial.Enabled = False
        BnThreeWay.Enabled = False
        cmbNumberToDial.Enabled = False
        vboolExtensionHostOnLine = False
        EvviTixVariables.vgboolDialerRegisterOnline = False
        m_gboolAutoRegisterIsTrying = False
        ' Leaves the auto-register state as active but not trying, the same as after a failed
        ' re-register. Both success handlers set these two flags to False.
        m_gboolAutoRegisterIsActive = True
        ' The on/off button reads "Go On" whenever the station is offline. The success handler
        ' sets it back to "Go Off".
        Me.cmdOnOffLine.Text = "Go On"
    End Sub

    ''' <summary>
    ''' Registration succeeded. This reverses the failure handler: the flags are set, the call
    ''' controls are re-enabled and the button is labelled for going offline.
    ''' </summary>
    Private Sub vsuao_OnSuccessToRegister(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles vsuao.OnSuccessToRegister
        ' The account has been registered
        EvviTixVariables.m_vboolVoipStationRegisteredSuscessfull = True
        m_gvboolHostAgentRegisteredOnline = True
        m_gboolAutoRegisterIsTrying = False
        m_gboolAutoRegisterIsActive = False
        UpdateStatusCallStationMon2("Registered")
        AddToStatusLog("Registered successfully.")
        lblDisplayInfo.Text = "On line"
        pictOffLine.Visible = False
        ' The break-time flag works once. When it is not set, "Registered successfully." is logged
        ' a second time. When it is set, the flag is only cleared.
        If m_vboolInitilizingForBreakTime = False Then
            AddToStatusLog("Registered successfully.")
        Else
            m_vboolInitilizingForBreakTime = False
        End If
        ' A hold left from before the registration change would otherwise leave the button reading
        ' "UnHold".
        If cmdHold.Text = "UnHold" Then
            cmdHold.Text = "Hold"
        End If
        Me.DialDirect.Enabled = True
        Me.cmbNumberToDial.Enabled = True
        Me.cmdHangupCall.Enabled = True
        Me.cmdHold.Enabled = True
        Me.BnTransferDial.Enabled = True
        Me.BnThreeWay.Enabled = True
        EvviTixVariables.vgboolDialerRegisterOnline = True
        vboolExtensionHostOnLine = True
        ' Joining the queue happens only when the queue flag in EvviTixVariables is on.
        If EvviTixVariables.m_gvboolAsteriskQueueEnabled = True Then
            fLogginQueueOn()
        End If

        Me.cmdOnOffLine.Text = "Go Off"
    End Sub

    Private Sub vsuao_OnTryingToReRegister(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles vsuao.OnTryingToReRegister
        ' Trying to re connect
        AddToStatusLog("Trying to Re-Register.")
    End Sub

    ''' <summary>
    ''' Re-registration failed. The call station monitor is updated twice and then marked off line
    ''' in both its views, but the form's buttons and display label are left as they are.
    ''' </summary>
    Private Sub vsuao_OnFailToReRegisterEx(ByVal sender As System.Object, ByVal e As AxVAXSIPUSERAGENTOCXLib._DVaxSIPUserAgentOCXEvents_OnFailToReRegisterExEvent) Handles vsuao.OnFailToReRegisterEx
        ' The re connection failed
        AddToStatusLog("Fail to Re-Register: " & e.reasonPhrase)
        m_gvboolHostAgentRegisteredOnline = False
        UpdateStatusCallStationMon2("Fail to Re-register")
        UpdateStatusCallStationMon2("Off line")
        SetOffOnLineCallStationMon(False, "Off line", "", "")
        SetOffOnLineCallStationMonStatistic(True, "Off line", "", "")


        m_gboolAutoRegisterIsTrying = False
        m_gboolAutoRegisterIsActive = True
    End Sub

    ''' <summary>
    ''' Only the registered flag and the two auto-register flags are restored. The buttons, labels
    ''' and station monitor are not touched here.
    ''' </summary>
    Private Sub vsuao_OnSuccessToReRegister(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles vsuao.OnSuccessToReRegister
        ' The re connection was successfull
        AddToStatusLog("Success to Re-Register.")
        EvviTixVariables.m_vboolVoipStationRegisteredSuscessfull = True
        m_gboolAutoRegisterIsTrying = False
        m_gboolAutoRegisterIsActive = False

    End Sub

    Private Sub vsuao_OnTryingToUnRegister(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles vsuao.OnTryingToUnRegister
        ' The application is trying to Unregister from the server
        AddToStatusLog("Trying to Unregister.")
    End Sub

    ''' <summary>
    ''' Unregistering leaves the form in the same disabled, "Go On" state that a failed registration
    ''' produces.
    ''' </summary>
    Private Sub vsuao_OnSuccessToUnRegister(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles vsuao.OnSuccessToUnRegister
        ' The unregister process occured successfully
        m_gvboolHostAgentRegisteredOnline = False
        AddToStatusLog("Unregistered successfully.")
        lblDisplayInfo.Text = "Off line"
        pictOffLine.Visible = True
        UpdateStatusCallStationMon2("UnRegistered")

        EvviTixVariables.m_vboolVoipStationRegisteredSuscessfull = False
        ' As on registration, the message is logged again unless the break-time uninitializing
        ' flag is set, and that flag is cleared after one use.
        If m_vboolUnInitilizingForBreakTime = False Then
            AddToStatusLog("Unregistered successfully.")
        Else
            m_vboolUnInitilizingForBreakTime = False
        End If
        If cmdHold.Text = "UnHold" Then
            cmdHold.Text = "Hold"
        End If

        Me.DialDirect.Enabled = False
        Me.cmbNumberToDial.Enabled = False
        Me.cmdHangupCall.Enabled = False
        Me.cmdHold.Enabled = False
        Me.BnTransferDial.Enabled = False
        Me.BnThreeWay.Enabled = False
        EvviTixVariables.vgboolDialerRegisterOnline = False
        vboolExtensionHostOnLine = False

        Me.cmdOnOffLine.Text = "Go On"

    End Sub

    Private Sub vsuao_OnFailToUnRegister(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles vsuao.OnFailToUnRegister
        ' The Unregister process failed
        AddToStatusLog("Fail to unregister.")
    End Sub

    ''' <summary>
    ''' Digits are always logged, but the digit is masked as "(hidden)" while the card prompt runs.
    ''' Outside the prompt nothing else happens. Inside it, one stage flag at a time decides where
    ''' the digit goes. Digits are appended to that stage's buffer until "#" arrives, and then the
    ''' buffer is validated.
    ''' </summary>
    Private Sub vsuao_OnDTMFDigit(ByVal sender As System.Object, ByVal e As AxVAXSIPUSERAGENTOCXLib._DVaxSIPUserAgentOCXEvents_OnDTMFDigitEvent) Handles vsuao.OnDTMFDigit
        ' The user press a key after the connection has been established
        Try
            AddToStatusLog("Line-" & Str(e.lineNo + 1) & ": Key-pressed: " & If(EvviTixVariables.vgboolStartVisaIvr, "(hidden)", e.digit))
            ' Verify if the ivr is activated
            If EvviTixVariables.vgboolStartVisaIvr = True Then
                ' Any key press restarts the prompt's timeout counter, and a prompt that is still
                ' playing is stopped so the caller does not talk over it.
                EvviTixVariables.vintCounterTimeOutVisaIvr = 0
                ' verify that the ivr welconme wave file are playing if is playing then stop the wave
                If EvviTixVariables.vgboolPlayingWaveVisaIvr = True Then
                    EvviTixVariables.vgboolPlayingWaveVisaIvr = False
                    Call fnStopPlayWaveFile(e.lineNo)
                End If
                ' Verify if the digit press are equal to * if is the case then is a annulation from the ivr wave so 
                '   we need to play the good by wav file and disconnect the call
                If e.digit.Trim = "*" Then
                    ' Pressing "*" in any stage goes straight to the goodbye prompt, index 9, and
                    ' ends the entry.
                    Call fnPlayFileCreditCard(CInt(e.lineNo), 9)
                    Exit Sub
                End If
                ' Verify if is waiting the credit card Number
                If EvviTixVariables.vgboolStartCreditCardNumberVisaIvr = True Then
                    ' Verify that we have receive the end of the credit card Number with the #
                    If e.digit.Trim = "#" Then
                        'Verifying if the credit Card Number is correct
                        vboolCheckIfIsvalidCreditCardNumber = Me.IsValid(EvviTixVariables.vgstrCreditCardNumberVisaIvr.Trim)
                        ' The number must have exactly 16 characters and pass the Luhn check. For
                        ' example, 15 digits fail on length alone, even if the checksum is right.
                        If EvviTixVariables.vgstrCreditCardNumberVisaIvr.Trim.Length <> 16 Or vboolCheckIfIsvalidCreditCardNumber = False Then
                            ' Message boxes appear only when isvalid.dat exists in the current
                            ' working directory.
                            If Dir(System.IO.Directory.GetCurrentDirectory & "\isvalid.dat", FileAttribute.Normal) <> "" Then
                                If vboolCheckIfIsvalidCreditCardNumber = False Then
                                    MsgBox("The number dialed is invalid . " & EvviTixVariables.vgstrCreditCardNumberVisaIvr.Trim)
                                End If
                                If Len(Trim(EvviTixVariables.vgstrCreditCardNumberVisaIvr)) <> 16 Then
                                    MsgBox("the number lenght is invalid " & EvviTixVariables.vgstrCreditCardNumberVisaIvr.Trim)

                                End If
                            End If
                            ' Bad entries are counted against vintTimeOutInvalidDataVisaIvr. With
                            ' a limit of 3, the first two bad numbers clear the buffer and replay
                            ' the bad-number prompt, and the third plays goodbye. The counter is
                            ' reset to 0 whenever a stage prompt (2, 3 or 4) starts.
                            EvviTixVariables.vintCounterTimeOutInvalidDataVisaIvr = EvviTixVariables.vintCounterTimeOutInvalidDataVisaIvr + 1
                            If EvviTixVariables.vintCounterTimeOutInvalidDataVisaIvr >= EvviTixVariables.vintTimeOutInvalidDataVisaIvr Then
                                Call fnPlayFileCreditCard(CInt(e.lineNo), 9)
                                Exit Sub
                            End If
                            ' This invalid flag is cleared again right away by prompt index 5, so
                            ' it stays set only for the length of that call.
                            EvviTixVariables.vgboolCreditCardNumberVisaIvrInvalid = True
                            EvviTixVariables.vgstrCreditCardNumberVisaIvr = ""
                            Call fnPlayFileCreditCard(CInt(e.lineNo), 5)
                            Exit Sub

                        End If
                        ' Prompt index 3 sets the expiry flag, so the next digit goes to the
                        ' expiry stage instead of this one.
                        EvviTixVariables.vgboolCreditCardNumberVisaIvrValidated = True
                        ' The stage is complete: the expiry date is asked next.
                        EvviTixVariables.vgboolStartCreditCardNumberVisaIvr = False
                        Call fnPlayFileCreditCard(CInt(e.lineNo), 3)
                        Exit Sub
                    Else
                        ' Concatening the digit dialed to get the full credit card number
                        EvviTixVariables.vgstrCreditCardNumberVisaIvr = EvviTixVariables.vgstrCreditCardNumberVisaIvr.Trim & e.digit.Trim
                        ' Returning after each digit keeps it out of the later stage checks
                        ' further down.
                        Exit Sub
                    End If
                End If
                ' Verifing if is waiting for Expiration Date Number
                If EvviTixVariables.vgboolStartExpirationDateVisaIvr = True Then
                    ' Verify that we have receive the end of the expiration date Number with the #
                    If e.digit.Trim = "#" Then
                        ' Verifying if the expiration date is correct
                        If EvviTixVariables.vgstrExpirationDateVisaIvr.Trim.Length <> 4 Then
                            ' Only the length is checked: exactly four digits are accepted, and
                            ' three or five go to the retry path, which uses the same counter as
                            ' the card number.
                            EvviTixVariables.vintCounterTimeOutInvalidDataVisaIvr = EvviTixVariables.vintCounterTimeOutInvalidDataVisaIvr + 1
                            If EvviTixVariables.vintCounterTimeOutInvalidDataVisaIvr >= EvviTixVariables.vintTimeOutInvalidDataVisaIvr Then
                                Call fnPlayFileCreditCard(CInt(e.lineNo), 9)
                                Exit Sub
                            End If
                            EvviTixVariables.vgboolExpirationDateVisaIvrInvalid = True
                            EvviTixVariables.vgstrExpirationDateVisaIvr = ""
                            Call fnPlayFileCreditCard(CInt(e.lineNo), 6)
                            Exit Sub
                        End If
                        EvviTixVariables.vgboolExpirationDateVisaIvrValidated = True
                        ' The stage is complete: the security code is asked next.
                        EvviTixVariables.vgboolStartExpirationDateVisaIvr = False
                        ' Prompt index 4 sets the security-code flag, so the following digits fill
                        ' that buffer.
                        Call fnPlayFileCreditCard(CInt(e.lineNo), 4)
                        Exit Sub

                    Else
                        'Concatenate the expiration date digit dialed to get the full exp date number
                        EvviTixVariables.vgstrExpirationDateVisaIvr = EvviTixVariables.vgstrExpirationDateVisaIvr.Trim & e.digit.Trim
                        Exit Sub
                    End If
                End If
                ' Verifyin if is waiting for Security code to enter
                If EvviTixVariables.vgboolStartCvvVisaIvr = True Then
                    ' Verify if we have the end security code # end of the number
                    If e.digit.Trim = "#" Then
                        'Verifying if the security number exp is correct
                        If EvviTixVariables.vgstrCvvVisaIvr.Trim.Length < 3 Or EvviTixVariables.vgstrCvvVisaIvr.Trim.Length > 4 Then
                            ' A security code of three or four digits is accepted. Two or five
                            ' digits count as a bad try and replay prompt 7, or play goodbye once
                            ' the limit is reached.
                            EvviTixVariables.vintCounterTimeOutInvalidDataVisaIvr = EvviTixVariables.vintCounterTimeOutInvalidDataVisaIvr + 1
                            If EvviTixVariables.vintCounterTimeOutInvalidDataVisaIvr >= EvviTixVariables.vintTimeOutInvalidDataVisaIvr Then
                                Call fnPlayFileCreditCard(CInt(e.lineNo), 9)
                                Exit Sub
                            End If
                            EvviTixVariables.vgstrCvvVisaIvr = ""
                            EvviTixVariables.vgboolCvvVisaIvrInvalid = True
                            Call fnPlayFileCreditCard(CInt(e.lineNo), 7)
                            Exit Sub
                        End If
                        EvviTixVariables.vgboolCvvVisaIvrValidated = True
                        ' The stage is complete: the caller is thanked.
                        EvviTixVariables.vgboolStartCvvVisaIvr = False
                        ' When all three stages pass, each one's validated flag is set and the
                        ' caller hears the goodbye prompt.
                        Call fnPlayFileCreditCard(CInt(e.lineNo), 9)
                        Exit Sub
                    Else
                        ' Concatening the digit pressed to get the total number of the security code
                        EvviTixVariables.vgstrCvvVisaIvr = EvviTixVariables.vgstrCvvVisaIvr.Trim & e.digit.Trim
                        Exit Sub
                    End If
                End If
            End If
        Catch ex As Exception
            WriteLogFilesACD("logacderr.log", "Message: " & Err.Description & ". Please notify your system manager. [ondtmfdgt]")
        End Try

    End Sub

    ''' <summary>
    ''' Result is a form-level field shared with the other playback helpers. When the stop call
    ''' fails, ErrorMessages reports it.
    ''' </summary>
    Private Sub fnStopPlayWaveFile(ByVal LineNo As Long)
        Try

            Result = vsuao.PlayWaveStop(CInt(LineNo))

            If Result = False Then
                ErrorMessages()
                Exit Sub
            End If
        Catch ex As Exception
            WriteLogFilesACD("logacderr.log", "Message: " & Err.Description & ". Please notify your system manager. [stopplywav]")
        End Try
    End Sub

    ''' <summary>
    ''' Luhn check: the digits are walked from the right, every second one is doubled, and the
    ''' digits of any two-digit product are added up. "18" gives 8 + 2 = 10 and is valid, while "19"
    ''' gives 9 + 2 = 11 and is not. An empty string skips the loop and returns True because the sum
    ''' is 0; the DTMF handler's 16-character check is what rejects that case.
    ''' </summary>
    Public Function IsValid(ByVal strNumber As String) As Boolean
        'This code validates using the standard Mod10 or Luhn Formula

        strNumber = Me.ClearCreditCardNumber(strNumber)

        Dim j, count As Integer
        Dim tmp, sum As Long
        Dim valid As Boolean = False

        tmp = -1
        sum = 0
        j = -1
        count = -1
        Dim mul As Integer = -1
        '=================================================================
        'from right to left, multiply every other digit by 2.
        '=================================================================
        mul = 1
        ' Mid is one-based, so the walk starts at position Length and stops at 1.
        count = strNumber.Length

        While (count >= 1)     ' Start from the right

            ' CInt fails on a character that is not a digit. Since ClearCreditCardNumber returns
            ' the input unchanged when it holds no digits, such input throws here, and IsValid has
            ' no Try of its own.
            tmp = CInt(Mid(strNumber, count, 1)) * mul
            If (tmp >= 10) Then
                ' Only doubled digits of 5 or more reach two digits (at most 18), so the two
                ' character positions cover every case. For example, 16 adds 1 + 6 = 7.
                sum += (CInt(Mid(tmp.ToString.Trim, 1, 1)) + CInt(Mid(tmp.ToString.Trim, 2, 1)))    'Adds the 2 digits together
            Else
                sum += tmp
            End If
            ' The multiplier starts at 1 for the rightmost digit and then switches between 2 and 1
            ' on each step.
            If (mul = 2) Then      'multiply every other digit by 2 -- in this case the other digit
                mul = 1
            Else
                mul = 2
            End If
            count = count - 1
        End While
        '=================================================================
        ' If sum is multiple of 10 then the number is valid
        '=================================================================
        If (sum Mod 10 = 0) Then
            valid = True
        Else
            valid = False
        End If
        Return valid
    End Function

    ''' <summary>
    ''' Keeps only the characters whose codes fall between 48 and 57, the digits 0 to 9, so
    ''' "4111-11" becomes "411111". If no digits are found, the trimmed input comes back unchanged.
    ''' If an exception is caught, for example on a null argument, the result is an empty string.
    ''' </summary>
    Public Function ClearCreditCardNumber(ByVal cccNumber As String) As String
        'Keeps only the digits of the number

        Dim varStrIvrIputShortAlpha As String = ""
        Try
            Dim i As Integer
            Dim cc_tmp As String

            Dim ch_tmp, strCallingNoDigit As String
            strCallingNoDigit = ""
            i = -1

            cc_tmp = cccNumber.Trim   ' The string

            For i = 1 To cc_tmp.Length
                ch_tmp = Mid(cc_tmp, i, 1)
                If Asc(ch_tmp) > 47 And Asc(ch_tmp) < 58 Then
                    ' It's a number ...
                    strCallingNoDigit = strCallingNoDigit & ch_tmp

                End If

            Next
            If strCallingNoDigit <> "" Then
                varStrIvrIputShortAlpha = strCallingNoDigit.Trim
            Else
                varStrIvrIputShortAlpha = cccNumber.Trim
            End If

        Catch ex As Exception
            WriteLogFilesACD("logacderr.log", "Message: " & Err.Description & ". [clearcallerphonenumber]")
        End Try

        Return varStrIvrIputShortAlpha
    End Function

    ''' <summary>
    ''' Stops any playback on the line, then opens the prompt file for the given index. Indexes 1 to
    ''' 4 also set their stage flag, and 2 to 4 reset the bad-entry counter. Indexes 5 to 7 clear
    ''' their invalid flag, and 9 sets the goodbye flag. The playing flag is set before playback
    ''' starts, so the keypad handler can stop the prompt when a key is pressed.
    ''' </summary>
    Private Sub fnPlayFileCreditCard(ByVal pfcLineno As Long, ByVal pfcIndexWave As Integer)

        Try
            ' This stop call's return value is not stored in Result. An index outside 1 to 9
            ' matches no case, so the check below reads whatever Result held from an earlier call.
            vsuao.PlayWaveStop(CInt(pfcLineno))
            Select Case pfcIndexWave

                Case 1
                    ' Selecting that wcelcome wave file to be play
                    EvviTixVariables.vgboolStartVisaIvr = True
                    EvviTixVariables.vgboolStartWelcomeVisaIvr = True
                    Result = vsuao.PlayWaveOpen(CInt(pfcLineno), EvviTixVariables.vStrWelcomePlayWaveFile)

                Case 2
                    ' Selecting that credit card Number wave file to be play
                    EvviTixVariables.vgboolStartCreditCardNumberVisaIvr = True
                    EvviTixVariables.vintCounterTimeOutInvalidDataVisaIvr = 0
                    Result = vsuao.PlayWaveOpen(CInt(pfcLineno), EvviTixVariables.vStrCreditCardPlayWaveFile)
                Case 3
                    ' Selecting that expiration Number wave file to be play
                    EvviTixVariables.vgboolStartExpirationDateVisaIvr = True
                    EvviTixVariables.vintCounterTimeOutInvalidDataVisaIvr = 0
                    Result = vsuao.PlayWaveOpen(CInt(pfcLineno), EvviTixVariables.vStrExpDatePlayWaveFile)
                Case 4
                    ' Selecting that cvv Number wave file to be play
                    EvviTixVariables.vgboolStartCvvVisaIvr = True
                    EvviTixVariables.vintCounterTimeOutInvalidDataVisaIvr = 0
                    Result = vsuao.PlayWaveOpen(CInt(pfcLineno), EvviTixVariables.vStrCvvPlayWaveFile)
                Case 5
                    ' Selecting that Wrong credit card Number wave file to be play
                    EvviTixVariables.vgboolCreditCardNumberVisaIvrInvalid = False
                    Result = vsuao.PlayWaveOpen(CInt(pfcLineno), EvviTixVariables.vStrBadCreditCardPlayWaveFile)
                Case 6
                    ' Selecting that wrong expiration Number wave file to be play
                    EvviTixVariables.vgboolExpirationDateVisaIvrInvalid = False
                    Result = vsuao.PlayWaveOpen(CInt(pfcLineno), EvviTixVariables.vStrBadExpDatePlayWaveFile)
                Case 7
                    ' Selecting that Wrong cvv Number wave file to be play
                    EvviTixVariables.vgboolCvvVisaIvrInvalid = False
                    Result = vsuao.PlayWaveOpen(CInt(pfcLineno), EvviTixVariables.vStrBadCvvPlayWaveFile)
                Case 8
                    ' Selecting that sorry time out wave file to be play
                    Result = vsuao.PlayWaveOpen(CInt(pfcLineno), EvviTixVariables.vStrTimeOutPlayWaveFile)
                Case 9
                    ' Selecting that thanks message anfter validate der expiration taged wave file to be play
                    EvviTixVariables.vgboolGoodByeVisaIvr = True
                    Result = vsuao.PlayWaveOpen(CInt(pfcLineno), EvviTixVariables.vStrGoodByePlayWaveFile)
            End Select
            If Result = False Then
                ErrorMessages()
                Exit Sub
            End If
            EvviTixVariables.vgboolPlayingWaveVisaIvr = True
            ' Playback starts only after the open has succeeded. A failure at either step is
            ' reported through ErrorMessages.
            Result = vsuao.PlayWaveStart(CInt(pfcLineno), False)
            If Result = False Then
                ErrorMessages()
                Exit Sub
            End If
        Catch ex As Exception
            WriteLogFilesACD("logacderr.log", "Message: " & Err.Description & ". Please notify your system manager. [plyflecrdcrd]")
        End Try
    End Sub

    ''' <summary>
    ''' A failed transfer is only logged with its reason phrase. The call state and buttons are left
    ''' unchanged.
    ''' </summary>
    Private Sub vsuao_OnFailToTransfer(ByVal sender As System.Object, ByVal e As AxVAXSIPUSERAGENTOCXLib._DVaxSIPUserAgentOCXEvents_OnFailToTransferEvent) Handles vsuao.OnFailToTransfer
        ' The transfer operation failed
        AddToStatusLog("Fail to Transfer: " & e.reasonPhrase)
    End Sub

#End Region


End Class
