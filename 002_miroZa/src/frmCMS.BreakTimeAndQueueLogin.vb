' Runs an agent's scheduled break from a timer tick. Each tick compares the clock with a break
' window and warns before the window opens. Inside the window it waits while any SIP line is busy,
' then logs the agent out of the call queue, uninitializes the phone and marks the station as on
' break. While the break runs it shows the time left and stores it per agent and day through
' UpdateAgentBreakTimeValue, by an ODBC stored procedure or an OleDb UPDATE. Queue login and
' logout dial configured strings through DialDirectSend, which resets the tick counter that the
' handler raises toward a logoff limit. Form-level flags for started, running and enabled breaks
' carry the break state from one tick to the next.
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports miroZa.ConnModule
Imports miroZa.ModuloConexion
Imports miroZa.evvitixUtilities
Imports miroZa.Modgrl
Imports miroZa.EvviTixVariables
Imports miroZa.SipUserAgent
Imports miroZa.SipAudio
Imports miroZa.SipNewUA
Imports System.Threading

Imports System.Math
Imports NAudio.Wave
Imports NAudio.CoreAudioApi

Imports Microsoft.DirectX.AudioVideoPlayback

Imports Microsoft.Office.Interop

Partial Public Class frmCMS
    Inherits System.Windows.Forms.Form

    'Break time added 25/03/12

    ' 20101104 Enables the loggoff Dialer
    Private Sub TimerBreakTime_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles TimerBreakTime.Tick

        ' lvintSectionNo is raised at each stage as a progress marker, but the catch at the end
        ' logs only ex.Message, so its value is not written anywhere.
        Dim lvintSectionNo As Integer
        lvintSectionNo = 1
        Try
            ' Both early exits skip the increment at the end of the method, so the logoff counter
            ' does not advance on these ticks.
            If varBoolEnabledLoggoffDialer = False Then
                Exit Sub
            End If
            lvintSectionNo = 2

            If vgBoolPredictiveDialerCampaignStarted = True Then
                Exit Sub
            End If

            lvintSectionNo = 3

            ' Cleared on every tick and set True again only in the manual-break branch, so it
            ' stays True only while that branch keeps running.
            m_vdteDialerUserBrakTimePayableSelected = False

            lvintSectionNo = 6
            ' Break handling needs logoff-on-break turned on and a break already started for the
            ' user; otherwise the tick goes straight to the logoff counter.
            If varLogoffDialerOnBrakTime = True And m_vboolDialerUserBrakTimeAlreadyStarted = True Then
                lvintSectionNo = 7
                lvintSectionNo = 10
                ' Times are compared as "HH:mm:ss" text, so the date part is dropped and the
                ' ordering relies on every field being two zero-padded digits; HH is the 24-hour
                ' clock.
                If Now.ToString("HH:mm:ss") >= m_vdteDialerUserRunBrakTimeIni.ToString("HH:mm:ss") And Now.ToString("HH:mm:ss") <= m_vdteDialerUserRunBrakTimeFin.ToString("HH:mm:ss") Then
                    lvintSectionNo = 11
                    ' Inside the window but not yet on break: the enabled flag tells whether a
                    ' break is still pending.
                    If m_vboolDialerUserBrakTimeAlreadyRunning = False Then
                        lvintSectionNo = 12
                        If m_vdteDialerUserRunBrakTimeEnabled = True Then
                            lvintSectionNo = 13
                            ' Automatic campaigns put the agent on break by themselves; otherwise
                            ' the panel asks the agent to press the button.
                            If m_vboolAgentAutoBreakTimeEnabledCampaign = True Then
                                lvintSectionNo = 14
                                ' A call counts as in progress when the selected line is both busy
                                ' and open, or when any line is busy. The break is held off while
                                ' that is true, and the test is repeated on each tick.
                                If (vsuao.IsLineBusy(cboLineSel.SelectedIndex) = True And vsuao.IsLineOpen(cboLineSel.SelectedIndex) = True) Or FindAnyLineBusy() = True Then
                                    m_vstrDurationForBreakStart = ElapsedTimeMS(m_vdteDialerUserRunBrakTimeIni.ToString("HH:mm:ss"), Now.ToString("HH:mm:ss"))
                                    ' Converts the elapsed duration into seconds; a duration of
                                    ' 00:05:30 gives 0*3600 + 5*60 + 30 = 330.
                                    m_vlongTimeForBreakTimeStart = Abs(Hour(m_vstrDurationForBreakStart)) * 3600 + Minute(m_vstrDurationForBreakStart) * 60 + Second(m_vstrDurationForBreakStart)
                                    lblBreakTimeTimer.Text = "Line busy. Waiting to go break time..." & m_vlongTimeForBreakTimeStart
                                Else
                                    lvintSectionNo = 15
                                    ' For an unpaid break the login time so far is totaled, and
                                    ' the login start is reset to now, so the next login span is
                                    ' measured from the start of the break.
                                    If m_vdteDialerUserRunBrakTimePayable = False Then
                                        lvintSectionNo = 16
                                        Call CalculateLoginTimeDuration()
                                        varLoginDialerStartTime = Now
                                    End If
                                    lvintSectionNo = 17
                                    ' Clearing the enabled flag and setting the running flag make
                                    ' this branch run only once; later ticks take the
                                    ' already-running path.
                                    m_vdteDialerUserRunBrakTimeEnabled = False
                                    m_vboolUnInitilizingForBreakTime = True
                                    m_vboolDialerUserBrakTimeAlreadyRunning = True
                                    ' Queue logout dials its strings through DialDirectSend, so it
                                    ' is done before fnUnInitilize is called.
                                    If m_gvboolAsteriskQueueEnabled = True Then
                                        fLogginQueueOff()
                                    End If
                                    fnUnInitilize()
                                    m_vboolAgentBreakTimeQueueTimeOn = True
                                    Call UpdateStatusCallStationMon2("Break")
                                    ' Leaving here also skips the logoff counter for this tick.
                                    Exit Sub
                                End If
                                lvintSectionNo = 18

                            Else
                                lvintSectionNo = 19
                                ' Manual path: the panel is pinned at a fixed spot and shows the
                                ' seconds since the window opened, counting up each tick.
                                m_vboolBreakTimeSelected = True
                                If tlpBreakTime.Visible = False Then
                                    tlpBreakTime.BringToFront()
                                    tlpBreakTime.Top = 205
                                    tlpBreakTime.Left = 10
                                    tlpBreakTime.Visible = True
                                End If
                                lvintSectionNo = 20

                                m_vstrDurationForBreakStart = ElapsedTimeMS(m_vdteDialerUserRunBrakTimeIni.ToString("HH:mm:ss"), Now.ToString("HH:mm:ss"))
                                m_vlongTimeForBreakTimeStart = Abs(Hour(m_vstrDurationForBreakStart)) * 3600 + Minute(m_vstrDurationForBreakStart) * 60 + Second(m_vstrDurationForBreakStart)

                                lvintSectionNo = 21
                                If (vsuao.IsLineBusy(cboLineSel.SelectedIndex) = True And vsuao.IsLineOpen(cboLineSel.SelectedIndex) = True) Or FindAnyLineBusy() = True Then
                                    lblBreakTimeTimer.Text = "Line busy. Waiting to go break time..." & m_vlongTimeForBreakTimeStart
                                Else
                                    lblBreakTimeTimer.Text = "Break Time : " & m_vlongTimeForBreakTimeStart
                                End If


                                ' Blinks the label by swapping Blue and Black on each tick; any
                                ' other color is left as it is and does not blink.
                                If lblBreakTimeTimer.ForeColor = Color.Blue Then
                                    lblBreakTimeTimer.ForeColor = Color.Black
                                ElseIf lblBreakTimeTimer.ForeColor = Color.Black Then
                                    lblBreakTimeTimer.ForeColor = Color.Blue
                                End If

                                lvintSectionNo = 22
                                m_vdteDialerUserBrakTimePayableSelected = True


                                ' The line state is read again here and may have changed since the
                                ' label was set; the button caption is emptied while a call is in
                                ' progress.
                                If (vsuao.IsLineBusy(cboLineSel.SelectedIndex) = True And vsuao.IsLineOpen(cboLineSel.SelectedIndex) = True) Or FindAnyLineBusy() = True Then
                                    btnRestarBreakTime.Text = ""
                                Else
                                    btnRestarBreakTime.Text = "Go break "
                                End If


                                lvintSectionNo = 23
                            End If
                        End If

                    Else
                        lvintSectionNo = 24
                        ' Already running: time left is shown only until the clock passes the
                        ' window end and only while the enabled flag is still True; the automatic
                        ' path clears that flag before it sets the running flag.
                        If Now.ToString("HH:mm:ss") <= m_vdteDialerUserRunBrakTimeFin.ToString("HH:mm:ss") And m_vdteDialerUserRunBrakTimeEnabled = True Then
                            lvintSectionNo = 25

                            ' The same span is computed twice: as text for the label and as whole
                            ' seconds for the stored value.
                            m_vstrDurationForBreakStart = ElapsedTimeMS(m_vdteDialerUserRunBrakTimeFin.ToString("HH:mm:ss"), Now.ToString("HH:mm:ss"))
                            m_vstrDurationForBreakStartinseconds = getElapsedTimeInSeconds(m_vdteDialerUserRunBrakTimeFin.ToString("HH:mm:ss"), Now.ToString("HH:mm:ss"))

                            m_vlongTimeForBreakTimeStart = Hour(m_vstrDurationForBreakStart) * 3600 + Minute(m_vstrDurationForBreakStart) * 60 + Second(m_vstrDurationForBreakStart)

                            lvintSectionNo = 26
                            If tlpBreakTime.Visible = False Then
                                tlpBreakTime.BringToFront()
                                tlpBreakTime.Top = 205
                                tlpBreakTime.Left = 10
                                tlpBreakTime.Visible = True
                            End If
                            lvintSectionNo = 27
                            lblBreakTimeTimer.Text = "Agent on break time. Time left : " & m_vstrDurationForBreakStart
                            ' The seconds left are written on every tick that reaches this point,
                            ' so the stored value follows the countdown.
                            Call UpdateAgentBreakTimeValue(varSalesmanId, m_vstrDurationForBreakStartinseconds)

                            If lblBreakTimeTimer.ForeColor = Color.Blue Then
                                lblBreakTimeTimer.ForeColor = Color.Black
                            ElseIf lblBreakTimeTimer.ForeColor = Color.Black Then
                                lblBreakTimeTimer.ForeColor = Color.Blue
                            End If
                            lvintSectionNo = 28
                            btnRestarBreakTime.Text = "Restart"
                            lvintSectionNo = 29
                        End If
                    End If

                Else
                    lvintSectionNo = 30
                    ' Before the window: the warning needs campaign notification turned on, a
                    ' pending break and no break running.
                    If Now.ToString("HH:mm:ss") < m_vdteDialerUserRunBrakTimeIni.ToString("HH:mm:ss") And m_vdteDialerUserRunBrakTimeEnabled = True And m_vboolDialerUserBrakTimeAlreadyRunning = False And m_vboolAgentNotifyAutoBreakTimeEnabledCampaign = True Then
                        lvintSectionNo = 31
                        m_vstrDurationForBreakStart = ElapsedTimeMS(m_vdteDialerUserRunBrakTimeIni.ToString("HH:mm:ss"), Now.ToString("HH:mm:ss"))
                        ' Abs wraps the whole sum here, so the count compared with the notice
                        ' threshold is not negative.
                        m_vlongTimeForBreakTimeStart = Abs(Hour(m_vstrDurationForBreakStart) * 3600 + Minute(m_vstrDurationForBreakStart) * 60 + Second(m_vstrDurationForBreakStart))

                        lvintSectionNo = 33
                        ' The warning is shown only while the seconds to the break start are at or
                        ' below m_vLongAgentCounterNotifyAutoBreakTimeCampaign.
                        If m_vlongTimeForBreakTimeStart <= m_vLongAgentCounterNotifyAutoBreakTimeCampaign Then

                            lvintSectionNo = 34
                            If tlpBreakTime.Visible = False Then
                                tlpBreakTime.BringToFront()
                                tlpBreakTime.Top = 205
                                tlpBreakTime.Left = 10
                                tlpBreakTime.Visible = True
                            End If
                            lvintSectionNo = 35
                            lblBreakTimeTimer.Text = "Break time coming soon: " & m_vstrDurationForBreakStart

                            If lblBreakTimeTimer.ForeColor = Color.Blue Then
                                lblBreakTimeTimer.ForeColor = Color.Black
                            ElseIf lblBreakTimeTimer.ForeColor = Color.Black Then
                                lblBreakTimeTimer.ForeColor = Color.Blue
                            End If


                            btnRestarBreakTime.Text = ""
                            lvintSectionNo = 36
                        End If
                    Else
                        lvintSectionNo = 37
                        ' After the window end, the over-time message shows only while the break
                        ' is still marked running and enabled.
                        If Now.ToString("HH:mm:ss") > m_vdteDialerUserRunBrakTimeFin.ToString("HH:mm:ss") And m_vdteDialerUserRunBrakTimeEnabled = True And m_vboolDialerUserBrakTimeAlreadyRunning = True Then
                            lvintSectionNo = 38
                            m_vstrDurationForBreakStart = ElapsedTimeMS(m_vdteDialerUserRunBrakTimeFin.ToString("HH:mm:ss"), Now.ToString("HH:mm:ss"))
                            m_vlongTimeForBreakTimeStart = Hour(m_vstrDurationForBreakStart) * 3600 + Minute(m_vstrDurationForBreakStart) * 60 + Second(m_vstrDurationForBreakStart)
                            lvintSectionNo = 40
                            If tlpBreakTime.Visible = False Then
                                tlpBreakTime.BringToFront()
                                tlpBreakTime.Top = 205
                                tlpBreakTime.Left = 10
                                tlpBreakTime.Visible = True
                            End If
                            lvintSectionNo = 41
                            lblBreakTimeTimer.Text = "Break time is over : " & m_vstrDurationForBreakStart

                            If lblBreakTimeTimer.ForeColor = Color.Blue Then
                                lblBreakTimeTimer.ForeColor = Color.Black
                            ElseIf lblBreakTimeTimer.ForeColor = Color.Black Then
                                lblBreakTimeTimer.ForeColor = Color.Blue
                            End If

                            btnRestarBreakTime.Text = "Restart"
                            lvintSectionNo = 42
                        End If
                    End If
                End If
            End If

            lvintSectionNo = 43
            ' One count per tick that reaches here; DialDirectSend sets it back to 0, so any
            ' dialing restarts the count.
            EvviTixVariables.varTimeCountForLogoffTimer = EvviTixVariables.varTimeCountForLogoffTimer + 1

            lvintSectionNo = 44
            ' With a total of 600 the 600th counted tick matches. Without restart-by-timer the
            ' counter returns to 0, a modal message box is shown and the Sub returns.
            If EvviTixVariables.varTimeCountForLogoffTimer >= EvviTixVariables.varTimeTotalForLogoffTimer Then
                If varRestartDialerByTimer = False Then
                    EvviTixVariables.varTimeCountForLogoffTimer = 0
                    MsgBox("Logoff Time. Aborting Program.", MsgBoxStyle.Exclamation)
                    Exit Sub
                Else
                    EvviTixVariables.varTimeCountForLogoffTimer = 0
                End If
            End If

            lvintSectionNo = 45
            If varRestartDialerByTimer = True Then
                ' The hour test is also a text comparison, so varHourTimeToRestartDialer must hold
                ' a two-digit 24-hour value such as "07" for it to order correctly.
                If Now.ToString("HH") >= varHourTimeToRestartDialer Then
                    ' validates if restart dialer time arrived

                    EvviTixVariables.varTimeCountForLogoffTimer = 0
                    ' Once the flag is cleared, later expiries of the counter take the message-box
                    ' path above.
                    varRestartDialerByTimer = False
                End If
            End If

            lvintSectionNo = 46
            ' When a stop for callback progress is neither in progress nor ordered, the restart
            ' flag is dropped and the counter starts again from zero.
            If varRestartDialerStoppedInCallBackProgress = True And varStopDialerToCallBackProgress = False Then

                If varStopDialerToCallBackOrder = False Then
                    varRestartDialerStoppedInCallBackProgress = False
                    EvviTixVariables.varTimeCountForLogoffTimer = 0
                End If
            End If
            'end restart dialer
        Catch ex As Exception
            ' FindAnyLineBusy and FindAnyLineBusyCount log the same error code, so only the
            ' message text tells the three apart.
            UpdateLog("Error 320108 " & ex.Message, CurDir().Trim & "\Logfile.txt")
        End Try
    End Sub
    Private Function FindAnyLineBusy() As Boolean
        Dim LI As Long

        Try

            FindAnyLineBusy = False
            For LI = 0 To vintVoIpSipTotalLine - 1
                If vsuao.IsLineBusy(LI) = True Then
                    FindAnyLineBusy = True
                    Exit For
                End If
            Next

        Catch ex As Exception
            UpdateLog("Error 320108 " & ex.Message, CurDir().Trim & "\Logfile.txt")
        End Try
    End Function

    Private Function FindAnyLineBusyCount() As Integer
        Dim LI As Long
        FindAnyLineBusyCount = 0
        Try

            For LI = 0 To vintVoIpSipTotalLine - 1
                If vsuao.IsLineBusy(LI) = True Then
                    FindAnyLineBusyCount = FindAnyLineBusyCount + 1
                End If
            Next


        Catch ex As Exception
            UpdateLog("Error 320108 " & ex.Message, CurDir().Trim & "\Logfile.txt")
        End Try
    End Function
    ''' <summary>
    ''' Sends the queue-logout strings one by one, 2 seconds apart, with SpeakerMuteRemote called
    ''' before and after. An empty array has UBound -1 and exits here; a Nothing array throws and is
    ''' logged.
    ''' </summary>
    Private Sub fLogginQueueOff()
        Dim vInti As Integer

        Try

            If UBound(m_lvstrAsteriskQueueOffString) < 0 Then
                Exit Sub
            End If

            Call SpeakerMuteRemote()
            ' The upper bound is UBound - 1, so an array with three entries (UBound 2) dials
            ' indexes 0 and 1.
            For vInti = 0 To UBound(m_lvstrAsteriskQueueOffString) - 1
                m_vstrAsteriskQueueOffString = m_lvstrAsteriskQueueOffString(vInti)


                If Trim(m_vstrAsteriskQueueOffString) <> "" Then
                    DialDirectSend(m_vstrAsteriskQueueOffString)
                    ' Sleep blocks the calling thread for 2 seconds per string sent.
                    Threading.Thread.Sleep(2000)
                End If
            Next
            Call SpeakerMuteRemote()
            ' A further 1.5-second pause follows the last mute call before control returns to the
            ' caller.
            Threading.Thread.Sleep(1500)

        Catch ex As Exception
            UpdateLog("Error 320109 " & ex.Message, CurDir().Trim & "\Logfile.txt")
        End Try
    End Sub
    ''' <summary>
    ''' Dials each non-blank queue-login string. After each string it sends the agent ID and then
    ''' the PIN, each after a 200 ms pause. Each is sent only when its enable setting is exactly 1
    ''' and its value is not blank.
    ''' </summary>
    Private Sub fLogginQueueOn()
        Dim vInti As Integer
        Dim lboolSendStringQueue As Boolean


        Try
            If UBound(m_lvstrAsteriskQueueOnString) < 0 Then
                Exit Sub
            End If
            For vInti = 0 To UBound(m_lvstrAsteriskQueueOnString) - 1
                m_vstrAsteriskQueueOnString = m_lvstrAsteriskQueueOnString(vInti)

                If Trim(m_vstrAsteriskQueueOnString) <> "" Then
                    DialDirectSend(m_vstrAsteriskQueueOnString)
                    ' The flag ties the ID and PIN to a queue string that was actually sent; blank
                    ' entries send nothing at all.
                    lboolSendStringQueue = True
                Else
                    lboolSendStringQueue = False

                End If
                If lboolSendStringQueue = True Then
                    If vintAgentEnabledQueueLoginAgenIDKey = 1 And Trim(vstrAgentQueueLoginAgenIDKey) <> "" Then
                        Threading.Thread.Sleep(200)
                        DialDirectSend(vstrAgentQueueLoginAgenIDKey)
                    End If
                    If vintAgentEnabledQueueLoginAgenPinNo = 1 And Trim(vstrAgentQueueLoginAgenPinNo) <> "" Then
                        Threading.Thread.Sleep(200)
                        DialDirectSend(vstrAgentQueueLoginAgenPinNo)
                    End If
                End If
            Next

        Catch ex As Exception
            UpdateLog("Error 320110 " & ex.Message, CurDir().Trim & "\Logfile.txt")
        End Try
    End Sub

    ''' <summary>
    ''' Every call resets the logoff counter first, even for an empty string, so the tick handler's
    ''' countdown restarts.
    ''' </summary>
    Public Sub DialDirectSend(ByVal ddsStringDial As String)
        Dim vintErrLine As Integer
        Dim vobjConn As Object
        Dim vtarget As String

        Dim lvstrTelePhoneNo As String

        EvviTixVariables.varTimeCountForLogoffTimer = 0

        If ddsStringDial = "" Then
            Exit Sub

        End If

        Try

            lvstrTelePhoneNo = ddsStringDial.Trim
            ' The flag is set before the blank test, so a string of only spaces sets it without
            ' placing a call.
            m_vboolExcecutePropietaryAsteriskCommand = True
            vintErrLine = 1

            If lvstrTelePhoneNo = "" Then Exit Sub

            ' Builds a SIP URI with the number before the @ and the proxy host after it, e.g.
            ' number 123 gives sip:123@ followed by the host.
            vtarget = "sip:" + lvstrTelePhoneNo + "@" + vstrVoIpSIPProxyServer
            ' LineNo is shared form state; FindLine gives -1 when no line is free, which shows a
            ' message and returns.
            LineNo = FindLine()
            If LineNo = -1 Then MsgBox("No line is free") : Exit Sub
            vintLineInUseOutBound = LineNo

            vintErrLine = 4

            vintErrLine = 5
            ' The audio lists are offset by one, so the first entry of each list is passed as
            ' device -1.
            vobjConn = vsuao.Connect(LineNo, vtarget, ListAudioIn.SelectedIndex - 1, ListAudioOut.SelectedIndex - 1)

            If vobjConn = False Then
                Exit Sub
            End If

        Catch ex As Exception
            UpdateLog("Error 320112 " & ex.Message, CurDir().Trim & "\Logfile.txt")
        End Try

    End Sub

    ''' <summary>
    ''' Sets CheckSpkMute to the opposite of chkMuteSpk, then passes chkMuteSpk's own state to
    ''' MuteSpk; these are two different controls.
    ''' </summary>
    Public Sub SpeakerMuteRemote()
        Dim lobjConn
        Try

            CheckSpkMute.Checked = Not chkMuteSpk.Checked
            lobjConn = vsuao.MuteSpk(chkMuteSpk.Checked)

        Catch ex As Exception
            UpdateLog("Error 320113 " & ex.Message, CurDir().Trim & "\Logfile.txt")
        End Try
    End Sub
    ''' <summary>
    ''' Stores the seconds left for an agent on today's date. Both settings must equal 1 for the
    ''' stored procedure; any other values use the OleDb UPDATE.
    ''' </summary>
    Public Sub UpdateAgentBreakTimeValue(ByVal apiAgentId As String, ByVal apiValue As Long)
        Dim strQuery As String = ""
        Dim varSlsmId As String = ""
        Dim varAccssMnuId As String = ""
        Dim vintErrLine As Integer

        Dim strCmdText As String
        Dim varDateNumeric As String
        strCmdText = ""
        varDateNumeric = Now.ToString("yyyyMMdd")
        Try

            If m_gvintWorkingStoreProc_SQLServer_Enabled = 1 And m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then 'SQL SERVER use store procedures
                strCmdText = "{call SpUpdatedAgntBrkTmedtAgTmBk25120 (?,?,?,?)}"


                ' ODBC call syntax with four ? markers; ODBC binds parameters by position, so the
                ' order of the Add calls must match the procedure's argument order, and the names
                ' are only labels.
                Dim vobjOdbcCmd As New Odbc.OdbcCommand(strCmdText, sqlConncnConEvviTixStatusTick2)
                Dim vOdbcParameterNew As Odbc.OdbcParameter

                vobjOdbcCmd.CommandType = Data.CommandType.StoredProcedure

                Try

                    vOdbcParameterNew = vobjOdbcCmd.Parameters.Add("@slsmn", Odbc.OdbcType.NVarChar, 80)
                    ' The salesman name is read from varSalesmanName, not from the method's
                    ' arguments.
                    vOdbcParameterNew.Value = varSalesmanName.Trim
                    vOdbcParameterNew = vobjOdbcCmd.Parameters.Add("@tmlft", Odbc.OdbcType.BigInt)
                    vOdbcParameterNew.Value = apiValue
                    vOdbcParameterNew = vobjOdbcCmd.Parameters.Add("@dt", Odbc.OdbcType.NVarChar, 8)
                    vOdbcParameterNew.Value = varDateNumeric.Trim
                    vOdbcParameterNew = vobjOdbcCmd.Parameters.Add("@slsmid", Odbc.OdbcType.NVarChar, 6)
                    vOdbcParameterNew.Value = apiAgentId.Trim

                Catch ex As Exception
                End Try

                Try

                    ' The connection is opened and closed around this one call. On failure it is
                    ' closed and the error is dropped, with no log entry. The Exit Sub that
                    ' follows keeps the OleDb path from running as well.
                    sqlConncnConEvviTixStatusTick2.Open()
                    Dim vintinit As Integer
                    vintinit = vobjOdbcCmd.ExecuteNonQuery()
                    vintErrLine = 4
                    sqlConncnConEvviTixStatusTick2.Close()
                Catch ex As Exception
                    sqlConncnConEvviTixStatusTick2.Close()
                End Try

                Exit Sub
            End If
            vintErrLine = 7
            ' The OleDb path replaces the yyyyMMdd text with the result of FormatDateInUse.
            varDateNumeric = FormatDateInUse(Now)

            Dim lvstrAgentId As String = apiAgentId.Trim
            ' tmlft is joined into the text as a Long, so it holds digits only. dt and slsmid fill
            ' the two ? markers in the order they are added below.
            strQuery = "Update dtAgTmBk25120 set tmlft = " & apiValue & " where dt = ? and slsmid = ?"

            Try
                ' A new connection object is built from gStrConnectionStringDB1 on every call and
                ' replaces the one held in the shared field.
                OledbConnEvviTix4SttusTick2 = New OleDb.OleDbConnection(gStrConnectionStringDB1)
            Catch ex As Exception
            End Try

            Dim dbComm As OleDb.OleDbCommand = New OleDb.OleDbCommand(strQuery, OledbConnEvviTix4SttusTick2)
            dbComm.CommandType = CommandType.Text
            dbComm.Parameters.Add("@dt", OleDb.OleDbType.VarWChar).Value = varDateNumeric
            dbComm.Parameters.Add("@slsmid", OleDb.OleDbType.VarWChar).Value = lvstrAgentId
            Try
                OledbConnEvviTix4SttusTick2.Open()
                Dim lintl1 As Integer
                ' The affected-row count is not used; if no row matches the date and agent,
                ' nothing is stored and no row is added.
                lintl1 = dbComm.ExecuteNonQuery()
                OledbConnEvviTix4SttusTick2.Close()
            Catch lexc8 As Exception
                OledbConnEvviTix4SttusTick2.Close()
            End Try
        Catch ex As Exception
            ' Only failures outside the inner Try blocks reach this log entry.
            UpdateLog("Error 92116 " & ex.Message, CurDir().Trim & "\Logfile.txt")
        End Try
    End Sub

End Class
