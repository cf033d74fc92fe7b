' Two form timers drive the agent status display, queued command flags and the scheduled break.
' TimerNotify_Tick refreshes the call-duration label and a blinking off-line or coaching
' elapsed-time panel. With itself stopped, it then consumes each command flag set elsewhere by
' clearing it and calling the matching form handler, counts ticks toward automatic SIP
' re-registration, and may start TimerEcri. TimerBreakTime_Tick compares the clock with a break
' window to warn, to wait while a line is busy, to start the break by uninitialising, to count
' down, or to report overrun, and then advances a tick counter toward the logoff limit.
' FindAnyLineBusy supplies the any-line busy check that the break logic uses.
Imports System.Data.OleDb
Imports System.Threading.Thread
Imports System.Data.Odbc
Imports System.Security.Cryptography
Imports System.IO
Imports System.Math
Imports System.IO.Ports.SerialPort
Imports Microsoft.DirectX
Imports Microsoft.DirectX.AudioVideoPlayback
Imports MySql.Data.MySqlClient
Partial Public Class frmLanneRo
    Inherits System.Windows.Forms.Form

#Region "Functions"
    ''' <summary>
    ''' Runs as two independent Try blocks, so a failure while updating the display (logged as
    ''' 320107) does not stop the queued flags in the second block from being processed on the same
    ''' tick.
    ''' </summary>
    Private Sub TimerNotify_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TimerNotify.Tick
        Try
            ' Indexes the per-line arrays by the selected line; with no selection the index is -1,
            ' which throws, logs 320107 and skips the off-line and coaching panels for this tick.
            If m_vboolShowCallDurationEnabledArray(cboLineSel.SelectedIndex) Then
                Dim x As String = ""
                ' A failing elapsed-time calculation is swallowed here and leaves x empty, so the
                ' label just goes blank instead of the rest of the display update being abandoned.
                Try
                    x = ElapsedTimeMS(m_vdteOutboundCallAgentStartTime(cboLineSel.SelectedIndex), Now)
                Catch ex As Exception

                End Try
                ' Keeps at most the first eight characters of the trimmed duration, enough for an
                ' hh:mm:ss form.
                lblDuration.Text = Microsoft.VisualBasic.Left(x.Trim, 8)
            Else
                lblDuration.Text = ""
            End If
            ' This branch and the coaching branch below write the same duration field and label;
            ' if both flags are on, the coaching branch runs second and its text is what shows.
            If m_vboolAgentOffLineQueueTimeOn Then
                ' Both full date-times are used, so a period crossing midnight is measured correctly.
                m_vstrDurationForAgentOffLineQueueTimeStart = ElapsedTimeMS(m_vdteAgentOffLineQueueTimeStart, Now)
                ' The caption and position are set only when the panel becomes visible; while it
                ' stays visible, later ticks refresh only the timer text, so the caption chosen
                ' here persists.
                If tlpQueueOffLine.Visible = False Then
                    lblPauseAgent.Text = "Off line :"
                    btnRestartQOff.Visible = True
                    tlpQueueOffLine.BringToFront()
                    tlpQueueOffLine.Top = 275
                    tlpQueueOffLine.Left = 385
                    tlpQueueOffLine.Visible = True
                End If
                lblQueueOffTimer.Text = "Elapsed Time : " & m_vstrDurationForAgentOffLineQueueTimeStart
                ' Swaps red and black on each tick to make the label blink; any other colour is
                ' left as is, so the blink stops until something sets red or black again.
                If lblQueueOffTimer.ForeColor = Color.Red Then
                    lblQueueOffTimer.ForeColor = Color.Black
                ElseIf lblQueueOffTimer.ForeColor = Color.Black Then
                    lblQueueOffTimer.ForeColor = Color.Red
                End If
            End If
            If m_vboolAgentOffLineQueueCoachingOn Then
                ' Unlike the off-line branch, only the HH:mm:ss time-of-day parts of the start and
                ' current moments are passed, with their dates dropped.
                m_vstrDurationForAgentOffLineQueueTimeStart = ElapsedTimeMS(m_vdteAgentOffLineQueueTimeStart.ToString("HH:mm:ss"), Now.ToString("HH:mm:ss"))
                If tlpQueueOffLine.Visible = False Then
                    ' When choosing the caption, priority wins over break and break over coaching;
                    ' the restart button is hidden in all three cases.
                    If m_vboolAgentOffLineQueueCoachingOnPriority Then
                        lblPauseAgent.Text = "Priority :"
                    ElseIf m_vboolAgentOffLineQueueCoachingOnBreak Then
                        lblPauseAgent.Text = "Break Time:"
                    Else
                        lblPauseAgent.Text = "Coaching :"
                    End If
                    btnRestartQOff.Visible = False
                    tlpQueueOffLine.BringToFront()
                    tlpQueueOffLine.Top = 190
                    tlpQueueOffLine.Left = 20
                    tlpQueueOffLine.Visible = True
                End If
                lblQueueOffTimer.Text = "Elapsed Time : " & m_vstrDurationForAgentOffLineQueueTimeStart
                If lblQueueOffTimer.ForeColor = Color.Red Then
                    lblQueueOffTimer.ForeColor = Color.Black
                ElseIf lblQueueOffTimer.ForeColor = Color.Black Then
                    lblQueueOffTimer.ForeColor = Color.Red
                End If
            End If
        Catch ex As Exception
            UpdateLog("Error 320107 " & ex.Message, CurDir.Trim & "\Logfile.txt")
        End Try
        Try
            ' Stopped while the queued commands run so a handler that pumps messages or shows a
            ' dialog cannot re-enter this tick. It is switched back on at the end of this block,
            ' and also when a command fails.
            TimerNotify.Enabled = False
            ' Each flag below is cleared before its handler runs, so a handler that throws is not
            ' repeated; the throw jumps to the Catch, and flags further down stay set and are
            ' handled on a later tick.
            If vboolPDDialcallNumberFromWebBrowserLoadDialogBox Then
                vboolPDDialcallNumberFromWebBrowserLoadDialogBox = False
                ' The flag is consumed even when the number is blank, so a blank dial request is
                ' dropped, not retried.
                If vstrPDDialcallNumberToDialFromWebBrowserLoadDialogBox.Trim <> "" Then
                    DialFromWebBrowser()
                End If
            End If
            If vboolPDHangupCallFromWebBrowserLoadDialogBox Then
                vboolPDHangupCallFromWebBrowserLoadDialogBox = False
                cmdHangupCall_Click(sender, e)
            End If
            If vboolPDRestartPausedFromWebBrowserLoadDialogBox Then
                vboolPDRestartPausedFromWebBrowserLoadDialogBox = False
                btnRestartQOff_Click(sender, e)
            End If
            If vboolPDRestartBreakFromWebBrowserLoadDialogBox Then
                vboolPDRestartBreakFromWebBrowserLoadDialogBox = False
                btnRestarBreakTime_Click(sender, e)
            End If
            If vboolPDRestartWrapUpFromWebBrowserLoadDialogBox Then
                vboolPDRestartWrapUpFromWebBrowserLoadDialogBox = False
                btnRestartWrap_Click(sender, e)
            End If
            If vboolPDGoOnlineFromWebBrowserLoadDialogBox Then
                vboolPDGoOnlineFromWebBrowserLoadDialogBox = False
                cmdOnOffLine_Click(sender, e)
            End If
            If vboolPDHoldLineRemoteFromWebBrowserLoadDialogBox Then
                vboolPDHoldLineRemoteFromWebBrowserLoadDialogBox = False
                cmdHold_Click(sender, e)
            End If
            If vboolPDPausedRemoteFromWebBrowserLoadDialogBox Then
                vboolPDPausedRemoteFromWebBrowserLoadDialogBox = False
                BnForwardTo_Click(sender, e)
            End If
            ' This flag and the paused-restart flag above both lead to the same restart handler.
            If vboolPDRestartRemoteFromWebBrowserLoadDialogBox Then
                vboolPDRestartRemoteFromWebBrowserLoadDialogBox = False
                btnRestartQOff_Click(sender, e)
            End If
            If vboolPDExitProgramRemoteFromWebBrowserLoadDialogBox Then
                vboolPDExitProgramRemoteFromWebBrowserLoadDialogBox = False
                tstBtnExit_Click(sender, e)
            End If
            ' The consult transfer passes the stored transfer type and keeps the number; the
            ' completion below always passes 1 and then clears the stored number.
            If vgboolPDTransferToRemoteConsultFromWebBrowserLoadDialogBox Then
                vgboolPDTransferToRemoteConsultFromWebBrowserLoadDialogBox = False
                RemoteTransferFromWeb(vgstrPDNumberToTransferFromWebBrowserLoadDialogBox, vgboolPDTransferToRemoteTypeFromWebBrowserLoadDialogBox)
            End If
            If vgboolPDTransferToRemoteCompletedFromWebBrowserLoadDialogBox Then
                vgboolPDTransferToRemoteCompletedFromWebBrowserLoadDialogBox = False
                RemoteTransferFromWeb(vgstrPDNumberToTransferFromWebBrowserLoadDialogBox, 1)
                vgstrPDNumberToTransferFromWebBrowserLoadDialogBox = ""
            End If
            If vboolPDSetDialPadRemoteFromWebBrowserLoadDialogBox Then
                vboolPDSetDialPadRemoteFromWebBrowserLoadDialogBox = False
                SetBtnDialPad(vstrPDNumberToSetDialPadRemoteFromWebBrowserLoadDialogBox)
                vstrPDNumberToSetDialPadRemoteFromWebBrowserLoadDialogBox = ""
            End If
            If vboolValidatingAuthorization Then
                vboolValidatingAuthorization = False
            End If
            ' Re-registration is counted in ticks, not time: the counter grows by one per tick
            ' only while auto-register is active and no attempt is in progress, so
            ' m_gvintTimeToAutoRegister is a number of ticks.
            If m_gvintEnabledAutoRegister = 1 Then
                If m_gboolAutoRegisterIsActive And m_gboolAutoRegisterIsTrying = False Then
                    m_gintTimerCountAutoRegister = m_gintTimerCountAutoRegister + 1
                    If m_gintTimerCountAutoRegister >= m_gvintTimeToAutoRegister Then
                        ' Marks an attempt as in progress, so counting pauses until
                        ' m_gboolAutoRegisterIsTrying is cleared, and restarts the count from
                        ' zero.
                        m_gboolAutoRegisterIsTrying = True
                        m_gintTimerCountAutoRegister = 0
                        ' The integer setting is used as a condition, so any nonzero value turns
                        ' failover on.
                        If m_gvintEnabledRegisterFailOver Then
                            vintCounterRegisterFailOver += 1
                            ' Servers alternate: starting from 0, the first attempt makes the
                            ' counter 1 and uses the selected server, and the second makes it 2,
                            ' resets it to 0 and uses the backup.
                            If vintCounterRegisterFailOver = 2 Then
                                vintCounterRegisterFailOver = 0
                                SetConfigurationSipServerSettings(m_gvstrSipServerAccountSelectedBackupFailOver.Trim)
                                If vboolUseGeneralVoIpSipLoginParameters = False Or vstrVoIpSipLoginUserId.Trim = "" Then
                                    FindSipUserAccountHostname()
                                End If
                            Else
                                SetConfigurationSipServerSettings(vstrSipServerAccountSelected.Trim)
                                If vboolUseGeneralVoIpSipLoginParameters = False Or vstrVoIpSipLoginUserId.Trim = "" Then
                                    FindSipUserAccountHostname()
                                End If
                            End If
                        End If
                        ' The line is reset on every attempt, whether or not failover changed the
                        ' server settings.
                        mnuResetLine()
                    End If
                End If
            End If
            ' The eight line flags are checked in order, and each replays a click on its line
            ' image; if several are set, every one of those clicks runs in turn within this tick.
            If m_gvintPictLineOpenRemoteSel1 = 1 Then
                m_gvintPictLineOpenRemoteSel1 = 0
                pictImgLine1_Click(sender, e)
            End If
            If m_gvintPictLineOpenRemoteSel2 = 1 Then
                m_gvintPictLineOpenRemoteSel2 = 0
                pictImgLine2_Click(sender, e)
            End If
            If m_gvintPictLineOpenRemoteSel3 = 1 Then
                m_gvintPictLineOpenRemoteSel3 = 0
                pictImgLine3_Click(sender, e)
            End If
            If m_gvintPictLineOpenRemoteSel4 = 1 Then
                m_gvintPictLineOpenRemoteSel4 = 0
                pictImgLine4_Click(sender, e)
            End If
            If m_gvintPictLineOpenRemoteSel5 = 1 Then
                m_gvintPictLineOpenRemoteSel5 = 0
                pictImgLine5_Click(sender, e)
            End If
            If m_gvintPictLineOpenRemoteSel6 = 1 Then
                m_gvintPictLineOpenRemoteSel6 = 0
                pictImgLine6_Click(sender, e)
            End If
            If m_gvintPictLineOpenRemoteSel7 = 1 Then
                m_gvintPictLineOpenRemoteSel7 = 0
                pictImgLine7_Click(sender, e)
            End If
            If m_gvintPictLineOpenRemoteSel8 = 1 Then
                m_gvintPictLineOpenRemoteSel8 = 0
                pictImgLine8_Click(sender, e)
            End If

            ' TimerEcri is started only when it is not already running and the pending-transaction
            ' check returns True; while it runs, the check is skipped.
            If m_gvintPOSOnlineInterfaceInUse = 4 And m_vboolPolicyEnabledSubPosOptionWebIntegreation And m_gvintPolicyWebIPOSOnlineInterfaceInUse = 9 Then
                If TimerEcri.Enabled = False Then
                    If CheckIfThereArePendingTransactionFindingBluePayLinkInfo(m_vboolEnabledCompanyID, vintSelectedDefaultCpnyID, sqlConncnConEvviTix7bSrc) Then
                        TimerEcri.Enabled = True
                    End If
                End If
            End If


            ' Re-enabled here after all commands finish, and in the Catch below after a failure,
            ' so the timer resumes either way.
            TimerNotify.Enabled = True
        Catch ex As Exception
            TimerNotify.Enabled = True
        End Try
    End Sub
    ''' <summary>
    ''' Leaves at once when dialer logoff is disabled or the predictive campaign has started; these
    ''' early exits also skip the logoff counter at the end.
    ''' </summary>
    Private Sub TimerBreakTime_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TimerBreakTime.Tick
        Try
            If varBoolEnabledLoggoffDialer = False Then Exit Sub
            If EvviTixVariables.vgBoolPredictiveDialerCampaignStarted Then Exit Sub
            ' Cleared on every tick and set again only in the manual-break branch, so it is True
            ' only while the agent is being offered the break button.
            m_vdteDialerUserBrakTimePayableSelected = False
            If EvviTixVariables.varLogoffDialerOnBrakTime = True And m_vboolDialerUserBrakTimeAlreadyStarted = True Then
                ' Zero-padded 24-hour strings sort in clock order within one day, so "09:59:00"
                ' comes before "10:00:00"; a window whose start is later than its end never
                ' matches this test.
                If Now.ToString("HH:mm:ss") >= m_vdteDialerUserRunBrakTimeIni.ToString("HH:mm:ss") And Now.ToString("HH:mm:ss") <= m_vdteDialerUserRunBrakTimeFin.ToString("HH:mm:ss") Then
                    If m_vboolDialerUserBrakTimeAlreadyRunning = False Then
                        If m_vdteDialerUserRunBrakTimeEnabled = True Then
                            If m_vboolAgentAutoBreakTimeEnabledCampaign = True Then
                                ' Busy means the selected line is both busy and open, or any line
                                ' is busy; while that holds, the break is postponed and the label
                                ' shows seconds since the window opened.
                                If (vsuao.IsLineBusy(cboLineSel.SelectedIndex) = True And vsuao.IsLineOpen(cboLineSel.SelectedIndex) = True) Or FindAnyLineBusy() Then
                                    m_vstrDurationForBreakStart = ElapsedTimeMS(m_vdteDialerUserRunBrakTimeIni.ToString("HH:mm:ss"), Now.ToString("HH:mm:ss"))
                                    ' Example: a duration string of "00:01:30" gives Hour 0,
                                    ' Minute 1 and Second 30, so 0*3600 + 1*60 + 30 = 90 seconds.
                                    m_vlongTimeForBreakTimeStart = Abs(Hour(m_vstrDurationForBreakStart)) * 3600 + Minute(m_vstrDurationForBreakStart) * 60 + Second(m_vstrDurationForBreakStart)
                                    lblBreakTimeTimer.Text = "Line busy. Waiting to go break time..." & m_vlongTimeForBreakTimeStart
                                Else
                                    ' For an unpaid break, the login period is closed under the
                                    ' concept "Scheduled Break", and a new login start time is
                                    ' taken from now.
                                    If Not m_vdteDialerUserRunBrakTimePayable Then
                                        ModuloVariables.m_gvstrLoginConceptSelected = "Scheduled Break"
                                        CalculateLoginTimeDuration()
                                        varLoginDialerStartTime = Now
                                    End If
                                    ' These flags are set before uninitialising, so later ticks
                                    ' take the countdown branch instead of starting the break
                                    ' again. Exit Sub also skips the logoff counter for this tick.
                                    m_vdteDialerUserRunBrakTimeEnabled = True
                                    m_vboolUnInitilizingForBreakTime = True
                                    m_vboolDialerUserBrakTimeAlreadyRunning = True
                                    ' Logs out of the queue only when the Asterisk queue is
                                    ' enabled, and always before fnUnInitilize.
                                    If EvviTixVariables.m_gvboolAsteriskQueueEnabled Then fLogginQueueOff()
                                    fnUnInitilize()
                                    m_vboolAgentBreakTimeQueueTimeOn = True
                                    UpdateStatusCallStationMon2("Break")
                                    Exit Sub
                                End If
                            Else
                                ' Without automatic break, the agent gets a panel and a button
                                ' instead of being uninitialised; the label counts seconds since
                                ' the window opened.
                                m_vboolBreakTimeSelected = True
                                If tlpBreakTime.Visible = False Then
                                    tlpBreakTime.BringToFront()
                                    tlpBreakTime.Top = 205
                                    tlpBreakTime.Left = 20
                                    tlpBreakTime.Visible = True
                                End If
                                m_vstrDurationForBreakStart = ElapsedTimeMS(m_vdteDialerUserRunBrakTimeIni.ToString("HH:mm:ss"), Now.ToString("HH:mm:ss"))
                                m_vlongTimeForBreakTimeStart = Abs(Hour(m_vstrDurationForBreakStart)) * 3600 + Minute(m_vstrDurationForBreakStart) * 60 + Second(m_vstrDurationForBreakStart)
                                If (vsuao.IsLineBusy(cboLineSel.SelectedIndex) = True And vsuao.IsLineOpen(cboLineSel.SelectedIndex) = True) Or FindAnyLineBusy() Then
                                    lblBreakTimeTimer.Text = "Line busy. Waiting to go break time..." & m_vlongTimeForBreakTimeStart
                                Else
                                    lblBreakTimeTimer.Text = "Break Time : " & m_vlongTimeForBreakTimeStart

                                End If
                                If lblBreakTimeTimer.ForeColor = Color.Blue Then
                                    lblBreakTimeTimer.ForeColor = Color.Black
                                ElseIf lblBreakTimeTimer.ForeColor = Color.Black Then
                                    lblBreakTimeTimer.ForeColor = Color.Blue
                                End If
                                m_vdteDialerUserBrakTimePayableSelected = True
                                If (vsuao.IsLineBusy(cboLineSel.SelectedIndex) = True And vsuao.IsLineOpen(cboLineSel.SelectedIndex) = True) Or FindAnyLineBusy() Then
                                    btnRestarBreakTime.Text = ""
                                Else
                                    btnRestarBreakTime.Text = "Go break "
                                End If
                            End If
                        End If
                    Else
                        ' While the break runs inside the window, each tick computes the time left
                        ' to the end and sends the remaining seconds for varSalesmanId through
                        ' UpdateAgentBreakTimeValue, so that update happens once per tick.
                        If Now.ToString("HH:mm:ss") <= m_vdteDialerUserRunBrakTimeFin.ToString("HH:mm:ss") And m_vdteDialerUserRunBrakTimeEnabled = True Then
                            m_vstrDurationForBreakStart = ElapsedTimeMS(m_vdteDialerUserRunBrakTimeFin.ToString("HH:mm:ss"), Now.ToString("HH:mm:ss"))
                            m_vstrDurationForBreakStartinseconds = getElapsedTimeInSeconds(m_vdteDialerUserRunBrakTimeFin.ToString("HH:mm:ss"), Now.ToString("HH:mm:ss"))
                            m_vlongTimeForBreakTimeStart = Hour(m_vstrDurationForBreakStart) * 3600 + Minute(m_vstrDurationForBreakStart) * 60 + Second(m_vstrDurationForBreakStart)
                            If tlpBreakTime.Visible = False Then
                                tlpBreakTime.BringToFront()
                                tlpBreakTime.Top = 205
                                tlpBreakTime.Left = 20
                                tlpBreakTime.Visible = True
                            End If
                            lblBreakTimeTimer.Text = "Agent on break time. Time left : " & m_vstrDurationForBreakStart
                            UpdateAgentBreakTimeValue(varSalesmanId, CLng(m_vstrDurationForBreakStartinseconds))
                            If lblBreakTimeTimer.ForeColor = Color.Blue Then
                                lblBreakTimeTimer.ForeColor = Color.Black
                            ElseIf lblBreakTimeTimer.ForeColor = Color.Black Then
                                lblBreakTimeTimer.ForeColor = Color.Blue
                            End If
                            btnRestarBreakTime.Text = "Restart"
                        End If
                    End If
                ElseIf Now.ToString("HH:mm:ss") < m_vdteDialerUserRunBrakTimeIni.ToString("HH:mm:ss") And m_vdteDialerUserRunBrakTimeEnabled = True And m_vboolDialerUserBrakTimeAlreadyRunning = False And m_vboolAgentNotifyAutoBreakTimeEnabledCampaign = True Then
                    m_vstrDurationForBreakStart = ElapsedTimeMS(m_vdteDialerUserRunBrakTimeIni.ToString("HH:mm:ss"), Now.ToString("HH:mm:ss"))
                    ' Here Abs wraps the whole sum, while the in-window branches apply it only to
                    ' the hour part.
                    m_vlongTimeForBreakTimeStart = Abs(Hour(m_vstrDurationForBreakStart) * 3600 + Minute(m_vstrDurationForBreakStart) * 60 + Second(m_vstrDurationForBreakStart))
                    ' The warning shows only when the seconds until the start are within
                    ' m_vLongAgentCounterNotifyAutoBreakTimeCampaign: with a limit of 300, a
                    ' duration string of "00:02:00" gives 120 and is shown.
                    If m_vlongTimeForBreakTimeStart <= m_vLongAgentCounterNotifyAutoBreakTimeCampaign Then
                        If tlpBreakTime.Visible = False Then
                            tlpBreakTime.BringToFront()
                            tlpBreakTime.Top = 205
                            tlpBreakTime.Left = 20
                            tlpBreakTime.Visible = True
                        End If
                        lblBreakTimeTimer.Text = "Break time coming soon: " & m_vstrDurationForBreakStart
                        If lblBreakTimeTimer.ForeColor = Color.Blue Then
                            lblBreakTimeTimer.ForeColor = Color.Black
                        ElseIf lblBreakTimeTimer.ForeColor = Color.Black Then
                            lblBreakTimeTimer.ForeColor = Color.Blue
                        End If
                        btnRestarBreakTime.Text = ""
                    End If
                ElseIf Now.ToString("HH:mm:ss") > m_vdteDialerUserRunBrakTimeFin.ToString("HH:mm:ss") And m_vdteDialerUserRunBrakTimeEnabled = True And m_vboolDialerUserBrakTimeAlreadyRunning = True Then
                    ' After a running break passes its end, the label shows how far past the end
                    ' it is and offers Restart; the running flag is not cleared here, so this
                    ' message repeats on every tick.
                    m_vstrDurationForBreakStart = ElapsedTimeMS(m_vdteDialerUserRunBrakTimeFin.ToString("HH:mm:ss"), Now.ToString("HH:mm:ss"))
                    m_vlongTimeForBreakTimeStart = Hour(m_vstrDurationForBreakStart) * 3600 + Minute(m_vstrDurationForBreakStart) * 60 + Second(m_vstrDurationForBreakStart)
                    If tlpBreakTime.Visible = False Then
                        tlpBreakTime.BringToFront()
                        tlpBreakTime.Top = 205
                        tlpBreakTime.Left = 20
                        tlpBreakTime.Visible = True
                    End If
                    lblBreakTimeTimer.Text = "Break time is over : " & m_vstrDurationForBreakStart
                    If lblBreakTimeTimer.ForeColor = Color.Blue Then
                        lblBreakTimeTimer.ForeColor = Color.Black
                    ElseIf lblBreakTimeTimer.ForeColor = Color.Black Then
                        lblBreakTimeTimer.ForeColor = Color.Blue
                    End If
                    btnRestarBreakTime.Text = "Restart"
                End If
            End If

            ' Counts ticks toward varTimeTotalForLogoffTimer; only ticks that did not leave early
            ' above are counted.
            EvviTixVariables.varTimeCountForLogoffTimer = EvviTixVariables.varTimeCountForLogoffTimer + 1
            Dim blnarch As Boolean = File.Exists(Directory.GetCurrentDirectory() & "\Showtimer.dat")
            Dim st As String = ""
            ' With no timed restart pending, reaching the limit resets the counter and shows a
            ' modal message that holds this tick until dismissed, then leaves the tick; with a
            ' timed restart pending, the count simply starts over.
            If EvviTixVariables.varTimeCountForLogoffTimer >= EvviTixVariables.varTimeTotalForLogoffTimer Then
                If varRestartDialerByTimer = False Then
                    EvviTixVariables.varTimeCountForLogoffTimer = 0
                    MsgBox("Logoff Time. Aborting Program.", MsgBoxStyle.Exclamation)
                    Exit Sub
                Else
                    EvviTixVariables.varTimeCountForLogoffTimer = 0
                End If
            End If
            ' Once the current hour reaches the restart hour, the pending timed restart is cleared
            ' and counting starts over, so the next time the limit is reached the message path is
            ' taken.
            If varRestartDialerByTimer Then
                ' "HH" is the 24-hour clock, 00 to 23, so 15:00 gives "15".
                If Now.ToString("HH") >= varHourTimeToRestartDialer Then
                    EvviTixVariables.varTimeCountForLogoffTimer = 0
                    varRestartDialerByTimer = False
                End If
            End If
            ' When a dialer stopped for callback was flagged for restart and both stop flags are
            ' now clear, that flag is dropped and the logoff count starts over.
            If EvviTixVariables.varRestartDialerStoppedInCallBackProgress Then
                If EvviTixVariables.varStopDialerToCallBackProgress = False And EvviTixVariables.varStopDialerToCallBackOrder = False Then
                    EvviTixVariables.varRestartDialerStoppedInCallBackProgress = False
                    EvviTixVariables.varTimeCountForLogoffTimer = 0
                End If
            End If

        Catch ex As Exception
            UpdateLog("Error 320108 " & ex.Message, CurDir.Trim & "\Logfile.txt")
        End Try
    End Sub
    ''' <summary>
    ''' Returns True at the first line from 0 to vintVoIpSipTotalLine - 1 that reports busy; with
    ''' zero lines, or if the first check throws, it returns False.
    ''' </summary>
    Private Function FindAnyLineBusy() As Boolean
        Try
            FindAnyLineBusy = False
            For longCountLineBusy As Long = 0 To vintVoIpSipTotalLine - 1
                If vsuao.IsLineBusy(longCountLineBusy) Then
                    FindAnyLineBusy = True
                    Exit For
                End If
            Next
        Catch ex As Exception
            ' Uses the same 320108 code as TimerBreakTime_Tick, so a log entry with that code can
            ' come from either method.
            UpdateLog("Error 320108 " & ex.Message, CurDir.Trim & "\Logfile.txt")
        End Try
    End Function
#End Region

End Class
