' Event handlers on the call-center form that drive SIP lines through vsuao for call transfer,
' three-way conference and the agent's offline-queue state, plus a periodic timer that refreshes
' on-screen durations. Transfer and conference work as two-press flows: the first press sets
' vboolEnabledDialTo, vboolTransferConferenceCallActivate (1 for transfer, 2 for conference) and a
' done flag, and later presses act on how many lines are busy or held, found by looping over
' vintVoIpSipTotalLine zero-based lines. LineNo and m_gvlngTotalLinesOpenNow are shared across
' handlers; each dropped leg decrements the open-line count, clamps it at zero and passes it to
' fnSetOffPictLastLine. The offline-queue state is toggled by BnForwardTo, forced off by
' btnRestartQOff and displayed by TimerNotify. Exceptions are appended to Logfile.txt in the
' current directory with a numeric code.
Partial Public Class frmCMS
    Inherits System.Windows.Forms.Form

#Region " ----------------------- CMS 5.2 --------------------------------------------------"

    ''' <summary>
    ''' Handles the Transfer button. When dial mode is off, it either arms transfer mode for an
    ''' already-running consult call or prompts for a number. When a transfer is armed, it counts
    ''' busy and held lines and then joins two lines, transfers a held caller, blind-transfers a
    ''' single call or dials a consult call.
    ''' </summary>
    Private Sub BnTransferDial_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BnTransferDial.Click
        Dim Result
        Dim strNumberToDialConf As String = ""
        Dim Result2
        Dim m_gboolIsLine2Busy As Boolean = False
        Dim vLine3LineStatusResult As Long = 0
        Dim i As Integer
        Dim vLine2LineStatusResult As Long = 0
        Dim vLine4LineStatusResult As Long = 0
        Dim vLine3LineOnHoldStatusResult As Boolean = False
        Dim m_gboolIsLine2OnHold As Boolean = False
        Dim vintLineNoWithHold As Long = 0
        Dim gStrfmTAPIExGetPhoneNumberHostNamePhoneExt As String = ""
        Dim varStrfmTAPIExGetPhoneNumberHostNamePhoneExt() As String
        Dim strNoteText As String
        Try
            m_gboolDialerDialToActivated = False
            If vboolEnabledDialTo = False Then
                i = FindAnyLineBusyCount()
                ' With two or more busy lines a consult call already exists, so the flags are set
                ' and execution falls through to the transfer block in this same click instead of
                ' waiting for a number.
                If i > 1 Then
                    vboolTransferCallDone = True
                    vboolTransferConferenceCallActivate = 1
                    m_gboolDialerDialToActivated = True
                    vboolEnabledDialTo = True
                Else
                    ' With at most one busy line, the handler only prompts and clears the combo;
                    ' the block below runs only while vboolTransferCallDone is True.
                    lblScrDisplay.Text = "Transfer to"
                    vboolTransferConferenceCallActivate = 1
                    vboolTransferCallDone = False
                    cmbNumberToDial.Text = ""
                    vboolEnabledDialTo = True
                    m_gboolDialerDialToActivated = True
                    cmbNumberToDial.Focus()
                    Exit Sub
                End If
            End If

            If vboolTransferCallDone = True Then

                For vLine4LineStatusResult = 0 To Int(vintVoIpSipTotalLine) - 1 'The line 4 is zero base
                    If vsuao.IsLineBusy(vLine4LineStatusResult) = True Then
                        vLine3LineStatusResult += 1
                        If vLine3LineStatusResult >= 2 Then
                            m_gboolIsLine2Busy = True
                            Exit For
                        End If
                    End If
                Next

                ' Records the first line that is both busy and held; if none is found,
                ' vintLineNoWithHold stays 0 and the held flag stays False.
                For vLine4LineStatusResult = 0 To Int(vintVoIpSipTotalLine) - 1 'The line 4 is zero base
                    If vsuao.IsLineBusy(vLine4LineStatusResult) = True And vsuao.IsLineHold(vLine4LineStatusResult) = True Then
                        vintLineNoWithHold = vLine4LineStatusResult
                        m_gboolIsLine2OnHold = True
                        Exit For
                    End If
                Next

                Try
                    ' An urgent note is stored only when its box has text. The lookup returns a
                    ' "host|agentID" string split on "|"; if the second part is missing, the index
                    ' error is swallowed and the host and agent fields keep their earlier values.
                    If txtCallUrgentNote.Text.Trim <> "" Then
                        m_vstrTransferExtNumberTransfering = lblExtension.Text.Trim
                        gStrfmTAPIExGetPhoneNumberHostNamePhoneExt = Modgrl.FindExtensionHostNameAgentID(m_vstrTransferPhoneNumberExtToDialed.Trim)
                        Try
                            varStrfmTAPIExGetPhoneNumberHostNamePhoneExt = Split(gStrfmTAPIExGetPhoneNumberHostNamePhoneExt, "|")
                            m_vstrTransferPhoneNumberHostName = varStrfmTAPIExGetPhoneNumberHostNamePhoneExt(0)
                            m_vstrTransferPhoneNumberToAgentID = varStrfmTAPIExGetPhoneNumberHostNamePhoneExt(1)
                        Catch ex As Exception

                        End Try
                        ' The note key joins the host name, the transferring extension and a
                        ' 14-digit yyyyMMddHHmmss stamp, so two notes from one extension differ as
                        ' long as they are made in different seconds.
                        strNoteText = m_vstrTransferPhoneNumberHostName.Trim & m_vstrTransferExtNumberTransfering.Trim & Now.ToString("yyyyMMddHHmmss")
                        Try
                            'Modified to add Att: Agent 20180314 
                            Dim varNoteToSendUpdate As String = txtCallUrgentNote.Text.Trim & vbCrLf & "Att: " & varSalesmanName.Trim & " Ext. " & lblExtension.Text.Trim
                            ' The note is written only while a line is busy and an incoming call
                            ' id is known. Afterwards the note boxes and the transfer-target
                            ' fields are cleared so a later transfer cannot reuse them; if the
                            ' condition fails, all of them are kept.
                            If FindAnyLineBusy() = True AndAlso m_vstrIncomingCallCallIdOrdering.Trim <> "" Then
                                UpdateInsertCallTransferNote(strNoteText.Trim, m_vstrTransferInboundPhoneNumberCallerID.Trim, m_vstrTransferPhoneNumberExtToDialed.Trim, m_vstrTransferPhoneNumberToAgentID.Trim, m_vstrTransferPhoneNumberHostName.Trim, m_vstrTransferExtNumberTransfering.Trim, varNoteToSendUpdate.Trim, sqlConnEvviTixOdbcUpdate5)
                                txtTransferNotePhone.Text = ""
                                txtCallUrgentNote.Text = ""
                                tlpUrgentCallNote.Visible = False
                                m_vstrTransferPhoneNumberExtToDialed = ""
                                m_vstrTransferPhoneNumberHostName = ""
                                m_vstrTransferInboundPhoneNumberCallerID = ""
                                m_vstrTransferExtNumberTransfering = ""
                                m_vstrTransferPhoneNumberToAgentID = ""
                            End If
                        Catch ex As Exception
                            Call Modgrl.UpdateLog("Error 310107 " & ex.Message, CurDir().Trim & "\Logfile.txt")
                        End Try
                    End If


                Catch ex As Exception

                End Try


                ' Two busy lines form an attended transfer, which proceeds only when one of them
                ' is held; with no held line nothing happens.
                If vLine3LineStatusResult > 1 Then
                    If m_gboolIsLine2OnHold Then
                        ' The line chosen in the selector is treated as the consult leg, and
                        ' vintLineNoWithHold as the waiting caller.
                        LineNo = cboLineSel.SelectedIndex
                        ' Stops at the first busy held line and unholds it only when it is still
                        ' the line recorded earlier.
                        For vLine4LineStatusResult = 0 To Int(vintVoIpSipTotalLine) - 1 'The line 4 is zero base
                            If vsuao.IsLineBusy(vLine4LineStatusResult) = True And vsuao.IsLineHold(vLine4LineStatusResult) = True Then
                                If vintLineNoWithHold <> vLine4LineStatusResult Then
                                    Exit For
                                Else
                                    vsuao.UnHoldLine(vLine4LineStatusResult)
                                    Exit For
                                End If
                            End If
                        Next
                        ' With no stored URI the two legs are bridged by JoinTwoLine. Otherwise
                        ' the consult leg is dropped, the held caller is transferred to the URI,
                        ' and every remaining busy line is unheld and disconnected.
                        If Me.m_vstrTransferPhoneNumberDialedURI.Trim = "" Then
                            Result = vsuao.JoinTwoLine(vintLineNoWithHold, LineNo)
                            If Result = False Then
                                ErrorMessages()
                            End If
                        Else
                            Result = vsuao.Disconnect(LineNo)
                            If Result = False Then
                                ErrorMessages()
                            End If
                            Result = vsuao.TransferCall(vintLineNoWithHold, Me.m_vstrTransferPhoneNumberDialedURI)
                            If Result = False Then
                                ErrorMessages()
                            End If

                            'Hangup Calls
                            For vLine4LineStatusResult = 0 To Int(vintVoIpSipTotalLine) - 1 'The line 4 is zero base
                                If vsuao.IsLineBusy(vLine4LineStatusResult) = True Then
                                    If vsuao.IsLineHold(vLine4LineStatusResult) = True Then
                                        vsuao.UnHoldLine(vLine4LineStatusResult)
                                    End If
                                    ' A held line is taken off hold before Disconnect is called on
                                    ' it.
                                    Result = vsuao.Disconnect(vLine4LineStatusResult)
                                    If Result = False Then
                                        ErrorMessages()
                                    End If
                                End If
                            Next

                            'Decrease the total lines open now
                            m_gvlngTotalLinesOpenNow = m_gvlngTotalLinesOpenNow - 1
                            ' Keeps the open-line count at zero or above.
                            If m_gvlngTotalLinesOpenNow < 1 Then
                                m_gvlngTotalLinesOpenNow = 0
                            End If

                            Call fnSetOffPictLastLine(m_gvlngTotalLinesOpenNow)
                        End If

                        ' Clearing the URI makes the next two-line transfer default to joining.
                        ' The thread then pauses 225 ms before the count update and the hangup.
                        Me.m_vstrTransferPhoneNumberDialedURI = ""
                        System.Threading.Thread.Sleep(225)

                        'Decrease the total lines open now
                        m_gvlngTotalLinesOpenNow = m_gvlngTotalLinesOpenNow - 1
                        ' In the URI branch this is the second decrement in one click, and the
                        ' clamp still holds the count at zero or above, for example 1 → 0 → -1 →
                        ' 0.
                        If m_gvlngTotalLinesOpenNow < 1 Then
                            m_gvlngTotalLinesOpenNow = 0
                        End If

                        Call fnSetOffPictLastLine(m_gvlngTotalLinesOpenNow)
                        varStrStatusUserAccionFromDialerAuto = "TRANSFERED"
                        ' Recording on the selected line is stopped using that line's stored file
                        ' name before the call is hung up.
                        If vBoolOnRecordingCall(LineNo) = True Then
                            fmTAPIExStopRecord(vstrVoIpSipFileNameBeingRecorded(LineNo), LineNo)
                        End If
                        ' Hangs up through the hangup button's handler, passing on this event's
                        ' sender and e.
                        Call cmdHangupCall_Click(sender, e)

                        'Drop both calls to transfer
                        vboolTransferConferenceCallActivate = 0
                        ' Returns the form to plain dialing: transfer mode 0, the "Dial to"
                        ' prompt, no source line (-1) and dial mode off.
                        cmbNumberToDial.Text = ""
                        lblScrDisplay.Text = "Dial to"
                        vintLineNo2ToTrnasferFrom = -1
                        vboolEnabledDialTo = False

                    Else

                    End If
                ElseIf vLine3LineStatusResult = 1 Then 'Transfer only to the call on Hold
                    ' This is a single call not on hold, so it is a blind transfer of the selected
                    ' line. The SIP transfer is sent first, and the local leg is disconnected 225
                    ' ms later. When it fails the call stays on its line and transfer mode stays on.
                    If m_gboolIsLine2OnHold = False Then ' Dial new number 
                        If cmbNumberToDial.Text.Trim <> "" Then
                            ' The typed number goes through vfullDialString and is wrapped as
                            ' "sip:" + number + "@" + proxy; for example, 204 becomes sip:204@
                            ' followed by the proxy host.
                            strNumberToDialConf = vfullDialString(cmbNumberToDial.Text.Trim)
                            System.Threading.Thread.Sleep(50)
                            If cmbNumberToDial.Text.Trim = "" Then
                                Exit Sub
                            End If
                            strNumberToDialConf = "sip:" & strNumberToDialConf & "@" & vstrVoIpSIPProxyServer
                            LineNo = cboLineSel.SelectedIndex
                            Result = vsuao.TransferCall(LineNo, strNumberToDialConf)
                            If Result = False Then
                                ErrorMessages()
                                Exit Sub
                            End If
                            System.Threading.Thread.Sleep(225)
                            ' LineNo is read again from the selector before the local leg is
                            ' disconnected, so disconnect and recording stop act on the currently
                            ' selected line.
                            LineNo = cboLineSel.SelectedIndex
                            Result = vsuao.Disconnect(LineNo)
                            If Result = False Then
                                ErrorMessages()
                            End If
                            m_gvlngTotalLinesOpenNow = m_gvlngTotalLinesOpenNow - 1
                            If m_gvlngTotalLinesOpenNow < 1 Then
                                m_gvlngTotalLinesOpenNow = 0
                            End If

                            Call fnSetOffPictLastLine(m_gvlngTotalLinesOpenNow)
                            varStrStatusUserAccionFromDialerAuto = "TRANSFERED"
                            If vBoolOnRecordingCall(LineNo) = True Then
                                fmTAPIExStopRecord(vstrVoIpSipFileNameBeingRecorded(LineNo), LineNo)
                            End If
                            vboolTransferConferenceCallActivate = 0
                            cmbNumberToDial.Text = ""
                            lblScrDisplay.Text = "Dial to"
                            vintLineNo2ToTrnasferFrom = -1
                            vboolEnabledDialTo = False
                        End If
                    Else 'Switch calls
                        ' A single busy line that is on hold gets a new outgoing call on a free
                        ' line from FindLine, where -1 means every line is taken.
                        If cmbNumberToDial.Text.Trim <> "" Then
                            If cmbNumberToDial.Text.Trim = "" Then
                                Exit Sub
                            End If
                            strNumberToDialConf = vfullDialString(cmbNumberToDial.Text.Trim)
                            System.Threading.Thread.Sleep(50)
                            strNumberToDialConf = "sip:" & strNumberToDialConf & "@" & vstrVoIpSIPProxyServer
                            LineNo = FindLine()
                            If LineNo = -1 Then
                                MsgBox("No line is free")
                                Exit Sub
                            End If
                            ' Audio list indexes are shifted down by one, so list item 0 is passed
                            ' as -1.
                            Result = vsuao.Connect(LineNo, strNumberToDialConf, ListAudioIn.SelectedIndex - 1, ListAudioOut.SelectedIndex - 1)
                            If Result = False Then
                                ErrorMessages()
                            End If
                            System.Threading.Thread.Sleep(50)
                        End If
                    End If
                Else
                    ' With no busy lines the handler does nothing.
                    If vLine3LineStatusResult = 0 Then '0
                        Exit Sub
                    End If
                End If
            End If
        Catch ex As Exception
            Call Modgrl.UpdateLog("Error 310107 " & ex.Message, CurDir().Trim & "\Logfile.txt")
        End Try

    End Sub

    ''' <summary>
    ''' Toggles the agent's offline-queue state and mirrors it into
    ''' vboolPDAgentPausedQueueWebBrowserLoadDialogBox. Turning it on records the start time that
    ''' TimerNotify measures from. Turning it off hides the panel and reports Wrap-up if wrap-up is
    ''' running, otherwise Restarting.
    ''' </summary>
    Private Sub BnForwardTo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BnForwardTo.Click
        Try
            m_vboolAgentOffLineQueueTimeOn = Not m_vboolAgentOffLineQueueTimeOn
            vboolPDAgentPausedQueueWebBrowserLoadDialogBox = m_vboolAgentOffLineQueueTimeOn
            If m_vboolAgentOffLineQueueTimeOn = True Then
                m_vdteAgentOffLineQueueTimeStart = Now
                UpdateStatusCallStationMon2("Offline Queue")
            Else
                tlpQueueOffLine.Visible = False
                If m_vboolAgentOffLineWrapupTimeOn = True Then
                    UpdateStatusCallStationMon2("Wrap-up")
                Else
                    UpdateStatusCallStationMon2("Restarting")
                End If
            End If
        Catch ex As Exception
            Call Modgrl.UpdateLog("Error 310107 " & ex.Message, CurDir().Trim & "\Logfile.txt")
        End Try
    End Sub

    ''' <summary>
    ''' Handles the three-way button. If two lines are already busy, it takes every held busy line
    ''' off hold and stops. Otherwise the first press arms conference mode (2) and prompts for a
    ''' number. A later press, once vboolCallConferenceDone is True, dials that number on a free
    ''' line after unholding all held lines.
    ''' </summary>
    Private Sub BnThreeWay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BnThreeWay.Click
        Dim strNumberToDialConf As String
        Dim vLine3LineStatusResult As Boolean = False
        Dim vintLineStatusResult As Long
        Dim vLine2LineStatusResult As Long

        Try
            m_gboolDialerDialToActivated = False
            ' vLine2LineStatusResult starts at the Long default of 0 and counts busy lines until
            ' it reaches two.
            For vintLineStatusResult = 0 To Int(vintVoIpSipTotalLine) - 1 'The line 4 is zero base
                If vsuao.IsLineBusy(vintLineStatusResult) = True Then
                    vLine2LineStatusResult = vLine2LineStatusResult + 1
                    If vLine2LineStatusResult = 2 Then
                        vLine3LineStatusResult = True
                        Exit For
                    End If
                End If
            Next
            If vLine3LineStatusResult = True Then
                vLine3LineStatusResult = False
                For vintLineStatusResult = 0 To Int(vintVoIpSipTotalLine) - 1 'The line 4 is zero base
                    If vsuao.IsLineBusy(vintLineStatusResult) = True And vsuao.IsLineHold(vintLineStatusResult) = True Then
                        vsuao.UnHoldLine(vintLineStatusResult)
                    End If
                Next
                Exit Sub
            End If

            If vboolEnabledDialTo = False Then
                lblScrDisplay.Text = "Conference to"
                vboolTransferConferenceCallActivate = 2
                vboolCallConferenceDone = False
                cmbNumberToDial.Text = ""
                vboolEnabledDialTo = True
                m_gboolDialerDialToActivated = True
                cmbNumberToDial.Focus()
                Exit Sub
            End If

            If vboolCallConferenceDone = True Then
                ' Dial mode is turned off before the free-line search, so it is already off when
                ' no line is free and the handler exits.
                vboolEnabledDialTo = False
                strNumberToDialConf = vfullDialString(cmbNumberToDial.Text.Trim)
                System.Threading.Thread.Sleep(50)
                strNumberToDialConf = "sip:" & strNumberToDialConf & "@" & vstrVoIpSIPProxyServer
                LineNo = FindLine()
                If LineNo = -1 Then
                    MsgBox("No line is free. Please try again.")
                    Exit Sub
                End If
                ' This flag sends UpdateListLine into its unhold-everything branch instead of
                ' holding the other lines.
                vboolCheckStartConference = True
                UpdateListLine(LineNo)
                Result = vsuao.Connect(LineNo, strNumberToDialConf, ListAudioIn.SelectedIndex - 1, ListAudioOut.SelectedIndex - 1)
                If Result = False Then
                    ErrorMessages()
                End If

                lblScrDisplay.Text = "Dial to"
            End If
        Catch ex As Exception
            Call Modgrl.UpdateLog("Error 310107 " & ex.Message, CurDir().Trim & "\Logfile.txt")
        End Try
    End Sub

    Private Sub UpdateListLine(ByVal vLineNo As Long)
        Dim vintItem As Integer
        Try
            vintItem = 0
            If vboolCheckStartConference = True Then
                For vintItem = 0 To Int(vintVoIpSipTotalLine) - 1 'The line 4 is zero base
                    If vsuao.IsLineHold(vintItem) Then
                        Call vsuao.UnHoldLine(vintItem)
                    End If
                Next
            Else
                For vintItem = 0 To Int(vintVoIpSipTotalLine) - 1 'The line 4 is zero base
                    If vintItem <> vLineNo Then
                        If vsuao.IsLineBusy(vintItem) = True And vsuao.IsLineHold(vintItem) = False Then
                            Call vsuao.HoldLine(vintItem)
                        End If
                    End If
                Next
                If vsuao.IsLineHold(vLineNo) = True Then
                    Call vsuao.UnHoldLine(vLineNo)
                End If
            End If
        Catch ex As Exception
            Call Modgrl.UpdateLog("Error 310107 " & ex.Message, CurDir().Trim & "\Logfile.txt")
        End Try
    End Sub

    ''' <summary>
    ''' Forces the offline-queue state off rather than toggling it, then reports the same Wrap-up or
    ''' Restarting status as BnForwardTo; it logs under its own error code.
    ''' </summary>
    Private Sub btnRestartQOff_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRestartQOff.Click
        Try
            m_vboolAgentOffLineQueueTimeOn = False
            vboolPDAgentPausedQueueWebBrowserLoadDialogBox = m_vboolAgentOffLineQueueTimeOn
            tlpQueueOffLine.Visible = False
            If m_vboolAgentOffLineWrapupTimeOn = True Then
                UpdateStatusCallStationMon2("Wrap-up")
            Else
                UpdateStatusCallStationMon2("Restarting")
            End If
        Catch ex As Exception
            Call Modgrl.UpdateLog("Error 320105 " & ex.Message, CurDir().Trim & "\Logfile.txt")
        End Try

    End Sub

    ''' <summary>
    ''' On each tick it shows the selected line's call duration when that line's flag is set,
    ''' updates and blinks the offline-queue timer while that state is on, and checks the sound
    ''' devices every 60th tick.
    ''' </summary>
    Private Sub TimerNotify_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerNotify.Tick
        Dim varStrOutboundCallAgentDuration As String
        Try

            If m_vboolShowCallDurationEnabledArray(cboLineSel.SelectedIndex) = True Then
                varStrOutboundCallAgentDuration = ""
                Try
                    ' If the elapsed-time call fails, the string stays empty and the label is
                    ' cleared.
                    varStrOutboundCallAgentDuration = ElapsedTimeMS(m_vdteOutboundCallAgentStartTime(cboLineSel.SelectedIndex), Now)
                Catch ex As Exception

                End Try
                ' Only the first eight characters of the duration text are shown.
                lblDuration.Text = Strings.Left(varStrOutboundCallAgentDuration.Trim, 8)
            Else
                lblDuration.Text = ""
            End If

            'Checking off-line Queue time
            If m_vboolAgentOffLineQueueTimeOn = True Then
                ' Both full date-times are used, so a period crossing midnight is measured
                ' correctly. For example, a start at 10:15:00 and a tick at 10:17:30 give 2 min 30
                ' s.
                m_vstrDurationForAgentOffLineQueueTimeStart = ElapsedTimeMS(m_vdteAgentOffLineQueueTimeStart, Now)
                ' The panel is placed at left 10, top 190 and brought to the front only when it is
                ' hidden, so it is not repositioned on every tick.
                If tlpQueueOffLine.Visible = False Then
                    tlpQueueOffLine.BringToFront()
                    tlpQueueOffLine.Top = 190
                    tlpQueueOffLine.Left = 10
                    tlpQueueOffLine.Visible = True
                End If
                lblQueueOffTimer.Text = "Elapsed Time : " & m_vstrDurationForAgentOffLineQueueTimeStart
                ' Alternates between red and black on each tick; only these two colours are
                ' tested, so any other starting colour is left as it is.
                If lblQueueOffTimer.ForeColor = Color.Red Then
                    lblQueueOffTimer.ForeColor = Color.Black
                ElseIf lblQueueOffTimer.ForeColor = Color.Black Then
                    lblQueueOffTimer.ForeColor = Color.Red
                End If
            End If

            ' The counter resets at 60 before fnCheckSoundDevices runs; for example, a value of 59
            ' becomes 60 on the next tick, is set back to 0, and triggers the check.
            _vgintCheckSoundsCount += 1
            If _vgintCheckSoundsCount = 60 Then
                _vgintCheckSoundsCount = 0
                fnCheckSoundDevices()
            End If

        Catch ex As Exception
            ' Exceptions are logged and the timer keeps running.
            Call Modgrl.UpdateLog("Error 320107 " & ex.Message, CurDir().Trim & "\Logfile.txt")
        End Try
    End Sub

#End Region

End Class
