' Handles the events of the SIP user-agent control vsuao on the call-center form: incoming-call
' offers, ringing start and stop, the end of a played wave, and provisional, failure and
' redirection responses. OnIncomingCall either hands a new offer straight to the busy-queue
' transfer while a line is busy, or resolves the caller ID, adds a grid row and appends the call
' to a set of parallel global arrays. It then auto-answers, answers through the predictive dialer,
' or raises the flags a popup timer reads. The ringing events keep RingCount and
' varRingingIncomingCall, which OnIncomingCall stores per call, and ringing stop logs a missed
' call from the number OnIncomingCall saved. vBoolOnAutoAnsweringCall is set on the auto-answer
' path, cleared whenever ringing starts on a free line, and read by OnPlayWaveDone to decide
' whether to record.
Imports Microsoft.DirectX.AudioVideoPlayback
Imports AxVAXSIPUSERAGENTOCXLib
Imports System.IO.Path
Imports System.Net.Dns
Imports System.Math

Partial Public Class frmCMS
    Inherits System.Windows.Forms.Form



    ''' <summary>
    ''' Runs once per offer. The busy check comes first and exits early. Caller resolution and list
    ''' insertion happen only for a call ID not yet in the list. Answering or popup signalling then
    ''' runs on every offer that was not turned away.
    ''' </summary>
    Private Sub vsuao_OnIncomingCall(ByVal sender As Object, ByVal e As AxVAXSIPUSERAGENTOCXLib._DVaxSIPUserAgentOCXEvents_OnIncomingCallEvent) Handles vsuao.OnIncomingCall
        ' Progress marker set before each step. Its last value is written into the error log in
        ' the Catch block, so a failure can be traced to the step that raised it.
        Dim vinttesting As Integer
        ' True when the caller counts as an internal PBX extension (see the dial-plan check
        ' below).
        Dim vboolChkPBXStickDinput As Boolean

        UpdateStatusCallStationMon2("Incoming Call")
        ' This is cleared when a new call ID is offered. It gets a number once the caller ID is
        ' resolved below, and a repeated offer keeps the number already saved.
        If FindCallIdFromList(e.callId) = False Then PhoneNumberOnCllerIdMissed = ""
        ' Cleared so that a name left from an earlier call cannot reach the grid row or the
        ' arrays; it is set again further down.
        varClientNameIncomingCall = ""
        ' OnIncomingCallRingingStop sets this to True; it is reset for each new offer.
        vboolExitIncomingcallPopupRingingStop = False
        Dim idx As Integer = 0

        vinttesting = 1

        lblDisplayInfo.Text = "Incoming call"

        ' A busy line means the offer is not shown. The identifier passed on is userName if it is
        ' non-blank, otherwise displayName, otherwise "NOPHONE".
        If FindAnyLineBusy() = True Then
            StopTone()
            Dim vstrUserName As String = "NOPHONE"
            If e.userName.Trim() <> "" Then
                vstrUserName = e.userName.Trim()
            ElseIf e.displayName.Trim() <> "" Then
                vstrUserName = e.displayName.Trim()
            End If
            ' Marks the call as not to be recorded. The call is forwarded or turned down, so it is
            ' not listed below.
            mvboolRejectingCallDonotRecord = True
            ' Hands the call to the busy-queue routine with the offer time. The Exit Sub skips the
            ' grid, the arrays and the counters.
            fmTAPIExAnswerAndTransferOnBusyQueue(e.callId, vstrUserName, Now)
            Exit Sub
        Else
            ' The tone keeps playing until ringing stops or a later offer finds a line busy.
            StartTone()
            ClearVariableCallingNow()
        End If
        m_vstrToURIDNISacdRoutingQueue = e.toURI.Trim
        ' Derives the dialed number (DNIS) used for routing. A numeric toURI is kept as it is.
        ' Otherwise Left keeps everything up to and including the first "@": "800@host" gives
        ' "800@". With no "@", InStr returns 0 and the result is empty.
        If IsNumeric(e.toURI) Then
            vinttesting = 100
            m_vstrToURIDNISacdRoutingQueue = e.toURI.Trim

        Else
            vinttesting = 101
            m_vstrToURIDNISacdRoutingQueue = Microsoft.VisualBasic.Left(e.toURI.Trim, InStr(1, e.toURI.Trim, "@", vbTextCompare))
        End If
        ' ClearCallerPhoneNumber then normalizes whichever form was kept.
        m_vstrToURIDNISacdRoutingQueue = ClearCallerPhoneNumber(m_vstrToURIDNISacdRoutingQueue)
        vinttesting = 2

        vboolErrorOnOfferingbyloadformAnswering = False

        vinttesting = 6

        vinttesting = 7

        ' Counts offers, including repeated ones. OnIncomingCallRingingStop resets it to 0.
        RingCount2 = RingCount2 + 1


        WriteLogFilesCallCenter("Skill:" + m_vstrToURIDNISCallStation.Trim)

        Try

            ' A call ID already in the list skips caller resolution and insertion and goes
            ' straight to grid selection and answering.
            If FindCallIdFromList(e.callId) = False Then

                vinttesting = 8

                vinttesting = 9

                vinttesting = 10

                ' In PBX dialer mode, the caller is tested against the dial plan. userName is
                ' tested when it is non-empty, otherwise displayName. A numeric value goes to
                ' CheckDialPlanInboundExtension. A non-numeric one counts as internal when it is
                ' shorter than vExtensionLongth: with a length of 4, "abc" (3 characters) is
                ' internal.
                If vboolPDDialerRunningOnPBx = True Then
                    vinttesting = 11
                    If e.userName.Length <> 0 Then
                        If IsNumeric(e.userName.Trim) = True Then
                            vboolChkPBXStickDinput = CheckDialPlanInboundExtension(e.userName.Trim)
                        Else
                            vboolChkPBXStickDinput = (e.userName.Trim.Length < vExtensionLongth)
                        End If

                    Else
                        If IsNumeric(e.displayName.Trim) = True Then
                            vboolChkPBXStickDinput = CheckDialPlanInboundExtension(e.displayName.Trim)
                        Else
                            vboolChkPBXStickDinput = (e.displayName.Trim.Length < vExtensionLongth)
                        End If

                    End If
                    ' Internal callers are named by userName first. External callers are named by
                    ' the trimmed displayName first.
                    If vboolChkPBXStickDinput = True Then
                        vinttesting = 12
                        vboolInternalIncomingCallPBX = True
                        vinttesting = 13
                        If e.userName.Length <> 0 Then
                            vCallerName = e.userName
                        Else
                            vCallerName = e.displayName
                        End If
                    Else
                        vinttesting = 15
                        vboolInternalIncomingCallPBX = False
                        vinttesting = 16
                        If e.displayName.Length <> 0 Then

                            vCallerName = e.displayName.Trim


                        Else

                            vCallerName = e.userName


                        End If

                    End If
                    vinttesting = 17
                Else
                    vinttesting = 18
                    ' Outside PBX mode, vlngOnInboundCallerIdType picks the preferred field: 0
                    ' means displayName first and 1 means userName first. Any other value leaves
                    ' vCallerName as an earlier call set it.
                    If vlngOnInboundCallerIdType = 0 Then
                        vinttesting = 19

                        If e.displayName.Length <> 0 Then
                            vCallerName = e.displayName
                        Else
                            vCallerName = e.userName
                        End If
                    Else
                        vinttesting = 20
                        If vlngOnInboundCallerIdType = 1 Then
                            vinttesting = 21
                            If e.userName.Length <> 0 Then
                                vCallerName = e.userName

                            Else

                                vCallerName = e.displayName

                            End If
                        End If
                    End If
                    vinttesting = 24
                End If
                vinttesting = 25


                ' A numeric caller name is itself the number. Otherwise the number is taken from
                ' fromURI up to and including the first "@": "5551234@host" gives "5551234@", and
                ' the clean-up below normalizes it.
                If IsNumeric(vCallerName) = True Then
                    vinttesting = 25
                    phonenumberOnCallerId = vCallerName
                Else
                    vinttesting = 26
                    phonenumberOnCallerId = Microsoft.VisualBasic.Left(e.fromURI.Trim, InStr(1, e.fromURI.Trim, "@", vbTextCompare))
                End If

                vinttesting = 27
                ' The same cleaned number feeds the last-number field, the missed-call number read
                ' by OnIncomingCallRingingStop, and the transfer caller ID.
                vstrLastphonenumberOnIncomingCall = ClearCallerPhoneNumber(phonenumberOnCallerId)

                phonenumberOnCallerId = ClearCallerPhoneNumber(phonenumberOnCallerId)

                PhoneNumberOnCllerIdMissed = phonenumberOnCallerId.Trim

                m_vstrTransferInboundPhoneNumberCallerID = phonenumberOnCallerId.Trim

                vinttesting = 29
                lblDisplayInfo.Text = "Caller " + vCallerName + " " + phonenumberOnCallerId
                lblCallerInfo.Text = "Name " + vCallerName + " Phone " + phonenumberOnCallerId

                vinttesting = 31

                ' Appends the number to the icaller.dat caller-ID log.
                WriteLogFilesCallerId("icaller.dat", phonenumberOnCallerId.Trim)
                ' These flags pass the caller text to the web-browser dialog that is loaded
                ' elsewhere.
                vboolPDIncomingcallWebBrowserLoadDialogBox = True
                vstrPDIncomingcallCallerIdWebBrowserLoadDialogBox = vCallerName + " " + phonenumberOnCallerId

                vinttesting = 32
                ' Only a real number, neither blank nor "NOPHONE", drives the client lookup. The
                ' lookup fills the phone, dial and client fields only while no line is busy.
                If phonenumberOnCallerId.Trim <> "" And phonenumberOnCallerId.Trim <> "NOPHONE" Then
                    vinttesting = 34
                    If FindAnyLineBusy() = False Then

                        txtPhoneClient.Text = phonenumberOnCallerId.Trim
                        varClientNameIncomingCall = FindIncomingCallerName(phonenumberOnCallerId.Trim)

                        cmbNumberToDial.Text = phonenumberOnCallerId
                        vinttesting = 33
                        FindClientDataFields(cmbNumberToDial.Text.Trim)
                        ' Per-line arrays are indexed by the line currently selected in
                        ' cboLineSel, not by the line the call arrived on.
                        varPDPhoneClientCallingInboundNow(cboLineSel.SelectedIndex) = phonenumberOnCallerId
                    End If
                    vinttesting = 34
                    varClientPhoneIncomingCall = txtPhoneClient.Text
                    ' The name comes from the per-line array at the selected line in every case,
                    ' so it can be whatever that slot already holds.
                    varClientNameIncomingCall = varPDNameClientCallingInboundNow(cboLineSel.SelectedIndex)
                Else
                    ' Without a usable number, placeholder text stands in for both the phone and
                    ' the name.
                    vinttesting = 35
                    phonenumberOnCallerId = "NOPHONE"
                    varClientPhoneIncomingCall = "Can not get caller id"
                    varClientNameIncomingCall = "Can not get Caller Name"
                End If
                vinttesting = 36
                ' When the lookup produced no name, the name taken from the SIP fields is used.
                If varClientNameIncomingCall = "" Then
                    varClientNameIncomingCall = vCallerName
                End If

                vinttesting = 37
                Dim varRow As New DataGridViewRow
                ' Row columns are phone, name and call ID. Rows.Add returns the new row's index,
                ' which the auto-answer path uses as the selection index.
                varRow.CreateCells(dgrdGrdIncomingCall, phonenumberOnCallerId.Trim, varClientNameIncomingCall.Trim, e.callId.ToString.Trim)
                nCount = dgrdGrdIncomingCall.Rows.Add(varRow)
                dgrdGrdIncomingCall.Refresh()
                vinttesting = 39
                ptFound = False
                idxElement = 0
                vinttesting = 40
                ' Looks the call ID up case-insensitively in the call-ID array. Errors in the
                ' search are swallowed and leave ptFound False.
                If UBound(gArrayCallIdIncomingCallList) > 0 Then
                    vinttesting = 41
                    Try
                        For idx = 0 To (UBound(gArrayCallIdIncomingCallList) - 1)
                            vinttesting = 42
                            If gArrayCallIdIncomingCallList(idx).Trim.ToUpper = e.callId.Trim.ToUpper Then
                                vinttesting = 43
                                ptFound = True
                                idxElement = idx
                                Exit For
                            End If
                        Next
                    Catch ex As Exception

                    End Try
                End If

                vinttesting = 45

                ' Appends a new call. The four counters rise by one, each array is grown with
                ' ReDim Preserve to that count, and the entry is written at count − 1. For
                ' example, moving from 2 to 3 sizes the arrays 0..3 and writes index 2.
                If ptFound = False Then
                    vinttesting = 46
                    Try
                        gIdxCallIdICall = gIdxCallIdICall + 1
                        gIdxCallerIdICall = gIdxCallerIdICall + 1
                        gIdxCallerNameICall = gIdxCallerNameICall + 1
                        gIdxRingCountICall = gIdxRingCountICall + 1
                        vinttesting = 47

                        ' Each new offer counts as offered and provisionally as abandoned. The
                        ' auto-answer path takes one back off the abandoned total.
                        m_vcntCountForTotalOfferedCallsInbound = m_vcntCountForTotalOfferedCallsInbound + 1
                        m_vcntCountForTotalAdbandoneCallsInbound = m_vcntCountForTotalAdbandoneCallsInbound + 1

                        ReDim Preserve gArrayCallIdIncomingCallList(gIdxCallerIdICall)
                        vinttesting = 48
                        ReDim Preserve gArrayCallerIdIncomingCallList(gIdxCallerIdICall)
                        vinttesting = 49
                        ReDim Preserve gArrayCallerNameIncomingCallList(gIdxCallerNameICall)
                        vinttesting = 50

                        ReDim Preserve gArrayRingingIncomingCallList(gIdxRingCountICall)
                        vinttesting = 51

                        gArrayCallIdIncomingCallList(gIdxCallerIdICall - 1) = e.callId
                        vinttesting = 52

                        gArrayCallerIdIncomingCallList(gIdxCallerIdICall - 1) = phonenumberOnCallerId
                        vinttesting = 53

                        gArrayCallerNameIncomingCallList(gIdxCallerNameICall - 1) = varClientNameIncomingCall.Trim
                        vinttesting = 54

                        gArrayRingingIncomingCallList(gIdxRingCountICall - 1) = varRingingIncomingCall

                        ' The ringing start of each waiting call, read when the call is answered,
                        ' rejected or abandoned.
                        ReDim Preserve gArrayRingingStartIncomingCallList(gIdxCallerIdICall)
                        gArrayRingingStartIncomingCallList(gIdxCallerIdICall - 1) = Now

                    Catch ex As Exception

                    End Try
                Else
                    vinttesting = 55

                    ' For a call already listed, only its ring count is refreshed, from the value
                    ' the ringing-start handler keeps.
                    gArrayRingingIncomingCallList(idxElement) = varRingingIncomingCall
                End If
                vinttesting = 56
            End If

            vinttesting = 57
            If dgrdGrdIncomingCall.RowCount > 0 Then
                ' Always selects the first row, whatever row was just added.
                dgrdGrdIncomingCall.CurrentCell = dgrdGrdIncomingCall.Rows(0).Cells(0)
            End If

            vinttesting = 58
            Dim vintIsAcdInternalIncomingCall As Integer
            If vboolInternalIncomingCallPBX = True Then
                vintIsAcdInternalIncomingCall = 1
            Else
                vintIsAcdInternalIncomingCall = 0
            End If

            ' With the answering machine on, the call is answered at once. The "Selected" arrays
            ' are first grown so that index nCount fits. With 3 grid rows and an upper bound of 2,
            ' vidxCount becomes 4 and the arrays span 0..4.
            If gmboolvarAnswerMachineOn = True Then
                UpdateStatusCallStationMon2("Accepting")
                WriteLogFilesCallCenter("Auto answering after 0 ring.")
                gIncomingCallSelectedItemIndex = nCount

                If dgrdGrdIncomingCall.RowCount >= UBound(gArrayRingingStartIncomingCallListSelected, 1) Then
                    vidxCount = dgrdGrdIncomingCall.RowCount + 1
                Else
                    vidxCount = UBound(gArrayRingingStartIncomingCallListSelected, 1) + 1
                End If
                ReDim Preserve gArrayRingingStartIncomingCallListSelected(CInt(vidxCount))
                ReDim Preserve gArrayRingingEndIncomingCallListSelected(CInt(vidxCount))
                ReDim Preserve gArrayResultIncomingCallListSelected(CInt(vidxCount))


                Try
                    ' The ringing start is read from the last appended slot (gIdxCallerIdICall −
                    ' 1). The end time is now and the result is the literal "ACEPTED". Index
                    ' errors are swallowed.
                    gArrayRingingStartIncomingCallListSelected(gIncomingCallSelectedItemIndex) = gArrayRingingStartIncomingCallList(gIdxCallerIdICall - 1)
                    gArrayRingingEndIncomingCallListSelected(gIncomingCallSelectedItemIndex) = Now
                    gArrayResultIncomingCallListSelected(gIncomingCallSelectedItemIndex) = "ACEPTED"
                    gIncomingCallSelectedItemIndexArray = gIncomingCallSelectedItemIndex

                Catch ex As Exception

                End Try


                ' Moves this call from the abandoned total to the handled total.
                m_vcntCountForTotalHandlinCallsInbound = m_vcntCountForTotalHandlinCallsInbound + 1
                m_vcntCountForTotalAdbandoneCallsInbound = m_vcntCountForTotalAdbandoneCallsInbound - 1

                ' Clearing these keeps the popup timer from rejecting or showing this call.
                vgboolPDIncomingcallDetectedTimerRejectCall = False
                vboolPDIncomingcallDetectedDialogBoxLoaded = False

                ' The call connected next is an auto-answered one: OnSuccessToConnect plays the
                ' greeting and OnPlayWaveDone records the caller's message.
                vBoolOnAutoAnsweringCall = True
                ' The Return skips setting the talk-time clock and the closing log line.
                RemoteAnswerOnIncomingCallv2(e.callId)
                Return
            End If

            vinttesting = 62
            ' During a running predictive campaign the predictive answer routine takes the call,
            ' and no popup flags are set.
            If vgBoolPredictiveDialerCampaignStarted = True Then
                vinttesting = 63
                vinttesting = 65
                fmTAPIExAnswerPredictive()
            Else


                vinttesting = 66
                ' From here only flags are set. The popup timer started is set True whenever
                ' signalling happens. The Local flag is True only when vstrActiveFormOnDialer
                ' matches this form's name, compared case-insensitively.
                varDialerIncomingCallDetected = True

                vinttesting = 67
                If FindAnyLineBusy() = False Then
                    vinttesting = 68
                    If vboolPDIncomingcallDetectedDialogBoxLoaded = False Then
                        vinttesting = 69
                        If UCase(vstrActiveFormOnDialer) = UCase(Me.Name) Then

                            vinttesting = 71
                            vgboolPDIncomingcallDetectedTimerStartedLocal = True
                            vgboolPDIncomingcallDetectedTimerStarted = True

                        Else
                            vinttesting = 74
                            vgboolPDIncomingcallDetectedTimerStartedLocal = False


                            vgboolPDIncomingcallDetectedTimerStarted = True

                        End If
                    Else
                        ' When the dialog is already loaded and no incoming-call pad is running,
                        ' the flags are set only if the timer has not started yet, so a running
                        ' timer is left alone.
                        vinttesting = 75
                        If vboolRunningIncomingCallPad = False Then
                            vinttesting = 76
                            If UCase(vstrActiveFormOnDialer) = UCase(Me.Name) Then

                                If vgboolPDIncomingcallDetectedTimerStarted = False Then
                                    vgboolPDIncomingcallDetectedTimerStartedLocal = True
                                    vgboolPDIncomingcallDetectedTimerStarted = True
                                End If
                            Else


                                If vgboolPDIncomingcallDetectedTimerStarted = False Then
                                    vgboolPDIncomingcallDetectedTimerStartedLocal = False

                                    vgboolPDIncomingcallDetectedTimerStarted = True

                                End If

                            End If
                            vinttesting = 77
                        End If
                    End If

                Else
                    vinttesting = 78
                    ' A busy line under a campaign that disallows multiple calls sets no popup
                    ' flags in any branch; the Select only records progress markers.
                    If vboolPDDisallowAgentsManageMultipleCallsCampaign = True Then
                        vinttesting = 79

                        If vboolPDDialerRunningOnPBx = True Then
                            Select Case vintActionOnDisallowAgentsManageMultipleCalls
                                Case 0
                                    vinttesting = 82
                                    'Not showing the incoming call
                                Case 1
                                    vinttesting = 80
                                    'Showing it with a disllow select action and hold button
                                Case 2
                                    'Do not executing any special action

                            End Select
                        Else
                            vinttesting = 81
                            vinttesting = 82
                        End If
                    Else
                        ' A busy line without that restriction gets the same flag logic as a free
                        ' line.
                        vinttesting = 84
                        If vboolPDIncomingcallDetectedDialogBoxLoaded = False Then
                            vinttesting = 85
                            If UCase(vstrActiveFormOnDialer) = UCase(Me.Name) Then

                                vgboolPDIncomingcallDetectedTimerStartedLocal = True

                                vgboolPDIncomingcallDetectedTimerStarted = True
                            Else

                                vgboolPDIncomingcallDetectedTimerStartedLocal = False
                                vgboolPDIncomingcallDetectedTimerStarted = True

                            End If
                        Else
                            vinttesting = 87
                            If vboolRunningIncomingCallPad = False Then
                                vinttesting = 88
                                If UCase(vstrActiveFormOnDialer) = UCase(Me.Name) Then

                                    vinttesting = 89
                                    If vgboolPDIncomingcallDetectedTimerStarted = False Then
                                        vgboolPDIncomingcallDetectedTimerStartedLocal = True

                                        vgboolPDIncomingcallDetectedTimerStarted = True
                                    End If


                                Else
                                    vinttesting = 90
                                    If vgboolPDIncomingcallDetectedTimerStarted = False Then
                                        vgboolPDIncomingcallDetectedTimerStartedLocal = False

                                        vgboolPDIncomingcallDetectedTimerStarted = True
                                    End If


                                End If
                            End If
                        End If

                    End If
                    vinttesting = 94
                End If

            End If

            ' Reached on the predictive and popup paths only; the auto-answer path returned
            ' earlier.
            vboolStartClockTalkTime = True

            WriteLogFilesCallCenter("------------[OnIncomingCall. Ending. ]----------------")

        Catch ex As Exception
            ' The error text carries the last progress marker so the failing step can be
            ' identified.
            UpdateLog("Error 40005 " + ex.Message + " " + CStr(vinttesting), CurDir.Trim + "\Logfile.txt")
        End Try

    End Sub

    ''' <summary>
    ''' Acts only while no line is busy. On a busy line the ring count and the auto-answer flag stay
    ''' unchanged.
    ''' </summary>
    Private Sub vsuao_OnIncomingCallRingingStart(ByVal sender As Object, ByVal e As AxVAXSIPUSERAGENTOCXLib._DVaxSIPUserAgentOCXEvents_OnIncomingCallRingingStartEvent) Handles vsuao.OnIncomingCallRingingStart
        UpdateStatusCallStationMon2("Ringing")
        If FindAnyLineBusy() = False Then


            ' The local ring tone plays only when the ring-tone option is enabled.
            If vboolVoIpSipCheckPlayRingTone = True Then
                StartTone()
            End If

            Dim vIntCntCallsCalIdRingingInboundCall As Long = 0


            ' RingCount grows with each ringing start and is reset to 0 when ringing stops.
            ' varRingingIncomingCall carries it to the per-call ring array.
            RingCount = RingCount + 1

            varRingingIncomingCall = RingCount
            ' Any new ringing clears the auto-answer mark, so OnPlayWaveDone will not record for
            ' this call unless the flag is set again.
            vBoolOnAutoAnsweringCall = False

            lblDisplayInfo.Text = "Ringing"

            ' With the answering machine on and zero rings configured, ring.wav is played with the
            ' given flags and PlaySound is then called again with a null name.
            If gmboolvarAnswerMachineOn = True And vIntAutoAnswerAfterRings = 0 Then

                PlaySound("ring.wav", 0, &H2000B)
                PlaySound(vbNullString, 0, 0)

            End If
            varRingingIncomingCall = RingCount
        End If

    End Sub

    ''' <summary>
    ''' Ringing ended without an answer, so the call is logged as missed and the per-call state is
    ''' reset.
    ''' </summary>
    Private Sub vsuao_OnIncomingCallRingingStop(ByVal sender As Object, ByVal e As AxVAXSIPUSERAGENTOCXLib._DVaxSIPUserAgentOCXEvents_OnIncomingCallRingingStopEvent) Handles vsuao.OnIncomingCallRingingStop
        Try
            ' Placeholders stay in place when no caller number was resolved.
            Dim PhoneNumberOnIncomingCall As String = "NOPHONE"
            Dim PhoneNumberOriginatedCall As String = "NONAME"
            Dim vdteCallStarted As Date

            RemoveCallIdFromList(e.callId)
            StopTone()

            ' Uses the number OnIncomingCall saved for this call. It is empty only if no number
            ' was resolved for the last new call ID.
            If PhoneNumberOnCllerIdMissed.Trim <> "" Then
                PhoneNumberOnIncomingCall = PhoneNumberOnCllerIdMissed.Trim
            End If

            ' The call's start time is looked up by call ID for both records below.
            vdteCallStarted = FindCallIdTimeStarted(e.callId)

            ' Writes a DISCONNECTED entry to the recorded-call queue, with blank or zero values
            ' for the remaining fields.
            UpdateRecordedCallQueue(PhoneNumberOnIncomingCall.Trim, e.callId, vdteCallStarted, "DISCONNECTED", "CALL DISCONNECTED", "", "", "", 0, "", 0)

            RemoveCallIdFromList(e.callId)

            ' The agent end time is stored at the line selected in cboLineSel.
            m_vdteIncomingCallAgentEndTime(cboLineSel.SelectedIndex) = Now

            ' Saves the missed call with agent, station, campaign and company settings; the end
            ' time is now.
            SaveRecordedCallDurationRejectedMissedCall(PhoneNumberOnIncomingCall.Trim, e.callId, vdteCallStarted, Now, varSalesmanId.Trim, varSalesmanName.Trim, _
           lblStationInf.Text.Trim, gvarDialerCampaignSelected.Trim, "MISSED CALL", m_vboolEnabledCompanyID, Me.vintSelectedDefaultCpnyID)
            ' Tells the incoming-call popup that ringing has stopped. Both ring counters restart
            ' at 0 for the next call.
            vboolExitIncomingcallPopupRingingStop = True
            RingCount = 0
            RingCount2 = 0
        Catch ex As Exception
            WriteLogFilesACD("logacderr.log", "Message: " & Err.Description & ". Please notify your system manager. [OnIncRingStop]")
        End Try
    End Sub

    ''' <summary>
    ''' When the card menu's welcome prompt ends, the card-number prompt follows. Every other finished
    ''' wave counts as a delivered voice mail. The line is put on hold first, and if auto-answer is
    ''' on, a message is then recorded from it.
    ''' </summary>
    Private Sub vsuao_OnPlayWaveDone(ByVal sender As System.Object, ByVal e As AxVAXSIPUSERAGENTOCXLib._DVaxSIPUserAgentOCXEvents_OnPlayWaveDoneEvent) Handles vsuao.OnPlayWaveDone
        Dim blnRetVal As Boolean
        Dim strNameClientWavDone As String
        Dim strPhoneNumberWavDone As String
        Try

            ' In the card-number IVR, any finished wave clears the playing flag and the timeout
            ' counter.
            If vgboolStartVisaIvr = True Then
                vgboolPlayingWaveVisaIvr = False
                vintCounterTimeOutVisaIvr = 0
                If vgboolStartWelcomeVisaIvr = True Then
                    vgboolStartWelcomeVisaIvr = False
                    vgboolStoppedWelcomeVisaIvr = True
                    ' Starts prompt 2 on the same line. The Exit Sub skips the voice-mail count,
                    ' the hold and the recording.
                    Call fnPlayFileCreditCard(CInt(e.lineNo), 2)
                    Exit Sub
                End If
            End If


            ' Each finished wave outside the welcome prompt adds one delivered voice mail.
            vcntTotalVoiceMailDelivered = vcntTotalVoiceMailDelivered + 1

            ' The line is held before any recording starts. A failed hold is reported but does not
            ' stop recording.
            blnRetVal = vsuao.HoldLine(e.lineNo)

            If blnRetVal = False Then
                ErrorMessages()
            End If

            ' Recording happens only when the answering machine is on and the call was
            ' auto-answered.
            If gmboolvarAnswerMachineOn = True And vBoolOnAutoAnsweringCall = True Then


                ' Per-line arrays here are indexed by the line that played the wave.
                vBoolOnRecordingCall(e.lineNo) = True

                strNameClientWavDone = ""
                strPhoneNumberWavDone = ""


                strNameClientWavDone = txtClientName.Text.Trim
                strPhoneNumberWavDone = txtPhoneClient.Text.Trim

                ' Blank fields become "UNKNOWN" so both parts of the file name always have text.
                If strNameClientWavDone = "" Then
                    strNameClientWavDone = "UNKNOWN"
                End If

                If strPhoneNumberWavDone = "" Then
                    strPhoneNumberWavDone = "UNKNOWN"
                End If

                strNameClientWavDone = ToFileNamePart(strNameClientWavDone)
                strPhoneNumberWavDone = ToFileNamePart(strPhoneNumberWavDone)

                ' The path is the messages folder, then "name~phone" with invalid characters
                ' replaced. For example, "Ann/B" and "555" give "Ann_B~555".
                vstrMsgFileName = vStrEdPathFileRecordwaveOnAnswerMessages + "\" + strNameClientWavDone + "~" + strPhoneNumberWavDone
                varCallTypeRecordingCallNow(e.lineNo) = "InBound"
                varPDGroupClientCallingNow(e.lineNo) = varGroupClientCallingNow
                varPDStatusClientCallingNow(e.lineNo) = varStatusClientCallingNow

                fmTAPIExRecord(vstrMsgFileName, e.lineNo)
            End If
            AddToStatusLog("Line-" & Str(e.lineNo + 1) & ": Play wave done.")
        Catch ex As Exception
            WriteLogFilesACD("logacderr.log", "Message: " & Err.Description & ". Please notify your system manager. [playwavedone]")
        End Try
    End Sub

    ''' <summary>
    ''' Replaces each character that GetInvalidFileNameChars reports with "_". The length is kept,
    ''' and an empty input returns an empty string.
    ''' </summary>
    Private Function ToFileNamePart(ByVal value As String) As String
        Dim chars() As Char = value.ToCharArray()
        Dim invalid() As Char = GetInvalidFileNameChars()
        For i As Integer = 0 To chars.Length - 1
            If Array.IndexOf(invalid, chars(i)) >= 0 Then
                chars(i) = "_"c
            End If
        Next
        Return New String(chars)
    End Function

    Private Sub vsuao_OnProvisionalResponse(ByVal sender As System.Object, ByVal e As AxVAXSIPUSERAGENTOCXLib._DVaxSIPUserAgentOCXEvents_OnProvisionalResponseEvent) Handles vsuao.OnProvisionalResponse
        Try
            ' SIP 180 (Ringing) starts the local dial tone and 183 (Session Progress) stops it.
            ' Other provisional codes leave the tone unchanged.
            If e.statusCode = 180 Then
                StartDialTone()
            ElseIf e.statusCode = 183 Then
                StopDialTone()
            End If

            AddToStatusLog("Line-" & Str(e.lineNo + 1) & ": Response: " & e.reasonPhrase)
            ' Every provisional response counts as one outbound ring and sets the call-progress
            ' step to 1.
            vintRingCountOutBoundCallStart = vintRingCountOutBoundCallStart + 1
            vintCallProgressStep = 1

        Catch ex As Exception
            WriteLogFilesACD("logacderr.log", "Message: " & Err.Description & ". Please notify your system manager. [ProvRspnsd]")
        End Try
    End Sub

    Private Sub vsuao_OnGeneralFailureResponse(ByVal sender As System.Object, ByVal e As AxVAXSIPUSERAGENTOCXLib._DVaxSIPUserAgentOCXEvents_OnGeneralFailureResponseEvent) Handles vsuao.OnGeneralFailureResponse
        ' A failure response ends the dial tone started by a 180. It is logged with the line
        ' number counted from 1.
        StopDialTone()
        AddToStatusLog("Line-" & Str(e.lineNo + 1) & " Response: " & e.reasonPhrase)

    End Sub

    Private Sub vsuao_OnRedirectionResponse(ByVal sender As System.Object, ByVal e As AxVAXSIPUSERAGENTOCXLib._DVaxSIPUserAgentOCXEvents_OnRedirectionResponseEvent) Handles vsuao.OnRedirectionResponse
        ' A redirection also ends the dial tone and logs the reason phrase.
        StopDialTone()
        AddToStatusLog("Line-" & Str(e.lineNo + 1) & ": Response: " & e.reasonPhrase)
    End Sub


End Class
