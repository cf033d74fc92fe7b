''' <summary>
''' The telephony jobs of frmLanneRo: on/off line and registration, dialing, incoming calls,
''' line handling, transfer and conference, recordings, agent state, coaching, the campaign dialer and
''' the SIP account settings. The softphone is the VaxSIP stand-in; the events it posts for what the
''' program asks arrive on the form's thread once the messages are pumped (Application.DoEvents).
''' </summary>
Public Class TelephonyTests
    Implements IDisposable

    Private Const HostName As String = "telephony-host"
    Private Const AgentId As String = "TA1"
    Private Const Campaign As String = "TELGAPS"

    ''' <summary>
    ''' Puts back what the tests set for this host, agent, campaign and default SIP account, so the
    ''' other test classes start as the program does.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        EvviTixVariables.varStrStationHostNameMonitoring = ""
        EvviTixVariables.vstrSipServerAccountSelectedDefault = ""
        EvviTixVariables.varSalesmanId = ""
        EvviTixVariables.varSalesmanName = ""
        EvviTixVariables.gvarDialerCampaignSelected = ""
        EvviTixVariables.varTimeTotalForLogoffTimer = 0
        Sql("UPDATE dtCfCfgn35001 SET SpAccntDef = NULL")
        Sql("DELETE FROM dtcfCmpg35100 WHERE Cmpng = ?", Campaign)
        Sql("DELETE FROM dtCrHlDt60234")
        Sql("DELETE FROM dtCmStff85125")
        EvviTixVariables.vboolActivateCampaignScriptOutBound = False
        EvviTixVariables.vboolActivateCampaignScriptInBound = False
        EvviTixVariables.vboolcampngEnabledBindingDisposition = False
        EvviTixVariables.vboolCampignScriptIsRunning = False
        EvviTixVariables.vintScriptNextQuestionNumber = 0
        EvviTixVariables.vstrCampaignScriptId = ""
        EvviTixVariables.m_vstrToURIDNISCallStation = ""
    End Sub

    Private Shared Function RecordFolder() As String
        Dim strFolder As String = Path.Combine(Path.GetTempPath(), "lannero-recordings")
        Directory.CreateDirectory(strFolder)
        Return strFolder
    End Function

    ''' <summary>
    ''' The default SIP account of this host (two lines, registering to the proxy on this machine,
    ''' general login), the station's monitoring row and the agent, then the form as Load leaves it,
    ''' with the softphone's window made as a shown form makes it.
    ''' </summary>
    Private Shared Function CreateForm(Optional ByVal strLoginId As String = "101") As frmLanneRo
        Sql("DELETE FROM dtSpSrvr92101 WHERE AccNm = 'TelAccount'")
        Sql("INSERT INTO dtSpSrvr92101 (AccNm, LgUsr, Pwd, DplyNm, LocDom, VopSpPxy, TtGrlLn, OnRgstrSipPxy, OnGrlUsrSip, OnDplyNmGrl, AccOnOffr, AnsOnOffr, CdcG711A, CdcG711U, CdcGsm610, CdciLbc, VopEchoCncl, VopAgc, VopMicBoost, VopNDisturb, CallRecPath) VALUES ('TelAccount', ?, '101', 'Agent 101', '127.0.0.1', '127.0.0.1', 2, 1, 1, 1, 0, 0, 0, 1, 0, 0, 1, 0, 0, 0, ?)", strLoginId, RecordFolder())
        Sql("DELETE FROM dtSpDpln92001 WHERE AccNm = 'TelAccount'")
        Sql("INSERT INTO dtSpDpln92001 (AccNm, dpln, strsb, sb, sblng, strtrk, trk, trklng, RtngDscn, enbld) VALUES ('TelAccount', '(xxxxxxxxxxxx){0}', '(|)', 'xxxxxxxxxxxx', 12, '{|}', '0', 1, 0, 1)")
        Sql("UPDATE dtCfCfgn35001 SET SpAccntDef = 'TelAccount'")
        Sql("DELETE FROM dtLmSttn70101 WHERE hstnm = ?", HostName)
        Sql("INSERT INTO dtLmSttn70101 (hstnm, oln, sttus) VALUES (?, 0, '')", HostName)
        EvviTixVariables.varStrStationHostNameMonitoring = HostName
        EvviTixVariables.vstrSipServerAccountSelectedDefault = ""
        EvviTixVariables.varSalesmanId = AgentId
        EvviTixVariables.varSalesmanName = "Tel Agent"
        Dim frm As frmLanneRo = LanneroForm.Create()
        frm.vsuao.CreateControl()
        Dim h As IntPtr = frm.vsuao.Handle
        Return frm
    End Function

    ''' <summary>The form of CreateForm, gone on line with the Go On button.</summary>
    Private Shared Function CreateOnlineForm() As frmLanneRo
        Dim frm As frmLanneRo = CreateForm()
        frm.cmdOnOffLine.Text = "Go On"
        Click(frm, "cmdOnOffLine")
        Return frm
    End Function

    ''' <summary>
    ''' The campaign chosen for the station, read when the screen loads: profile TELPROF, outbound
    ''' script TSO and inbound script TSI (each on or off), dispositions bound to its calls or not.
    ''' </summary>
    Private Shared Sub SelectCampaign(ByVal intScriptOut As Integer, ByVal intScriptIn As Integer, ByVal intBindDisposition As Integer)
        Sql("DELETE FROM dtcfCmpg35100 WHERE Cmpng = ?", Campaign)
        Sql("INSERT INTO dtcfCmpg35100 (Cmpng, prfle, ScrptngOnOut, IdScrptngOut, DsScrptngOut, ScrptngOnIn, IdScrptngIn, DsScrptngIn, EnbldBdngDisp) VALUES (?, 'TELPROF', ?, 'TSO', 'Outbound offer', ?, 'TSI', 'Inbound welcome', ?)", Campaign, intScriptOut, intScriptIn, intBindDisposition)
        Sql("DELETE FROM dtcfScrp35102 WHERE IdScrptng IN ('TSO', 'TSI')")
        Sql("INSERT INTO dtcfScrp35102 (IdScrptng, QstnNo, Qstn, AnswRqrd, NxtNoAnsw, Answ1, NxtQstn1, Answ2, NxtQstn2) VALUES ('TSO', 1, 'Would you like to hear our offer?', 1, 0, 'Yes', 2, 'No', 3), ('TSO', 2, 'Two pizzas for one today.', 0, 3, NULL, NULL, NULL, NULL), ('TSO', 3, 'Thank you for your time.', 0, 0, NULL, NULL, NULL, NULL), ('TSI', 1, 'Welcome, what would you like today?', 0, 0, NULL, NULL, NULL, NULL)")
        EvviTixVariables.gvarDialerCampaignSelected = Campaign
    End Sub

    Private Shared Sub PressEnterInNumberToDial(ByVal frm As frmLanneRo)
        GetType(Control).GetMethod("OnKeyDown", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(frm.cmbNumberToDial, {New KeyEventArgs(Keys.Enter)})
        Application.DoEvents()
    End Sub


    ''' <summary>Types a number in the number to dial and dials it with Dial.</summary>
    Private Shared Sub Dial(ByVal frm As frmLanneRo, ByVal strNumber As String)
        frm.cmbNumberToDial.Text = strNumber
        Click(frm, "DialDirect")
    End Sub

    Private Shared Function StationRow() As DataRow
        Return Rows("SELECT * FROM dtLmSttn70101 WHERE hstnm = ?", HostName).Rows(0)
    End Function

    Private Shared Function StationStatus() As String
        Return StationRow()("sttus").ToString
    End Function

    ' Go On opens the lines of the default account and registers; Go Off takes the station off line.
    <Fact>
    Public Sub GoOnLineRegistersAndGoOffLineUnregisters()
        Using frm As frmLanneRo = CreateForm()
            frm.cmdOnOffLine.Text = "Go On"
            Click(frm, "cmdOnOffLine")
            Assert.Equal("Go Off", frm.cmdOnOffLine.Text)
            Assert.True(frm.DialDirect.Enabled)
            Assert.Equal(2, frm.cboLineSel.Items.Count)
            Assert.True(frm.vsuao.IsLineOpen(1))
            Assert.Equal(1, CInt(StationRow()("oln")))
            Assert.Equal("Registered", StationStatus())

            Click(frm, "cmdOnOffLine")
            Assert.Equal("Go On", frm.cmdOnOffLine.Text)
            Assert.False(frm.DialDirect.Enabled)
            Assert.False(frm.vsuao.IsLineOpen(0))
            Assert.Equal(0, CInt(StationRow()("oln")))
        End Using
    End Sub

    ' An account without a login id is not put on line; the agent is told what is missing.
    <Fact>
    Public Sub GoOnWithoutALoginIdTellsTheAgentAndStaysOffLine()
        Using frm As frmLanneRo = CreateForm("")
            frm.cmdOnOffLine.Text = "Go On"
            Click(frm, "cmdOnOffLine")
            Assert.Contains(MessageBoxes.Shown.ToList(), Function(m) m.Contains("Please enter the SIP proxy Login Id."))
            Assert.False(frm.vsuao.IsLineOpen(0))
            Assert.Equal("Go On", frm.cmdOnOffLine.Text)
        End Using
    End Sub

    ' The dial pad builds the number and Enter in the number box dials it on the first free line.
    <Fact>
    Public Sub DialPadAndEnterDialTheNumberOnAFreeLine()
        Using frm As frmLanneRo = CreateOnlineForm()
            frm.cmbNumberToDial.Text = ""
            For Each strKey As String In {"5", "5", "5", "0", "1"}
                Click(frm, "BtnDialPad" & strKey)
            Next
            Assert.Equal("55501", frm.cmbNumberToDial.Text)

            PressEnterInNumberToDial(frm)
            Assert.True(frm.vsuao.IsLineBusy(0))
            Assert.Equal("Line 1", frm.lblDisplayLine.Text)
            Assert.Equal("Call connected", StationStatus())
        End Using
    End Sub

    ' With a call up on the first line the next call goes out on the second, and with both
    ' lines busy nothing is dialed.
    <Fact>
    Public Sub DialingTakesTheNextFreeLineAndStopsWhenNoneIsFree()
        Using frm As frmLanneRo = CreateOnlineForm()
            Dial(frm, "55501")
            Dial(frm, "55502")
            Assert.True(frm.vsuao.IsLineBusy(1))
            Assert.Equal("Line 2", frm.lblDisplayLine.Text)

            Dial(frm, "55503")
            Assert.Equal("No line is free", frm.lblDisplayInfo.Text)
        End Using
    End Sub

    ' The dial plan of the account adds the prefix and trunk of the first entry whose length
    ' (or leading digits, for a routing entry) matches the number; other numbers go as typed.
    <Fact>
    Public Sub DialPlanAddsThePrefixAndTrunkOfTheMatchingEntry()
        Using frm As frmLanneRo = CreateForm()
            Sql("INSERT INTO dtSpDpln92001 (AccNm, dpln, pre, sblng, trk, RtngDscn, rtng, lngrtng, enbld) VALUES ('TelAccount', '<1>(xxxxxxx){0}', '1', 7, '0', 0, '', 0, 1), ('TelAccount', '(xxxxxxxxxx){9}', '', 10, '9', 1, '809', 3, 1)")
            Assert.Equal("15551234", frm.vfullDialString("5551234"))
            Assert.Equal("98095550101", frm.vfullDialString("8095550101"))
            Assert.Equal("7875550101", frm.vfullDialString("7875550101"))
        End Using
    End Sub

    ' A call comes in: it is listed with the customer of its number; Hang up turns it down,
    ' and Dial answers the next one.
    <Fact>
    Public Sub IncomingCallShowsTheCustomerAndIsRejectedOrAnswered()
        Sql("DELETE FROM dtCtMstr10101 WHERE ph = '8095550101'")
        Sql("INSERT INTO dtCtMstr10101 (ph, nm) VALUES ('8095550101', 'Ana Perez')")
        Using frm As frmLanneRo = CreateOnlineForm()
            frm.vsuao.RaiseIncomingCall("call-1", "Ana", "8095550101", "sip:8095550101@127.0.0.1", "sip:101@127.0.0.1")
            Application.DoEvents()
            Assert.Equal(1, frm.ListIncomingCall.Items.Count)
            Assert.Equal("8095550101", frm.txtPhoneClient.Text)
            Assert.Equal("Ana Perez", frm.txtClientName.Text)

            Click(frm, "cmdHangupCall")
            Assert.Equal(0, frm.ListIncomingCall.Items.Count)
            Assert.False(frm.vsuao.IsLineBusy(0))
            Assert.False(frm.vsuao.AcceptCall(0, "call-1", -1, -1))

            frm.vsuao.RaiseIncomingCall("call-2", "Ana", "8095550101", "sip:8095550101@127.0.0.1", "sip:101@127.0.0.1")
            Application.DoEvents()
            Click(frm, "DialDirect")
            Assert.True(frm.vsuao.IsLineBusy(0))
            Assert.Equal(0, frm.ListIncomingCall.Items.Count)
        End Using
    End Sub

    ' A caller who gives up before the call is answered leaves the incoming list.
    <Fact>
    Public Sub AbandonedIncomingCallLeavesTheList()
        Using frm As frmLanneRo = CreateOnlineForm()
            frm.vsuao.RaiseIncomingCall("call-3", "", "8095550199", "sip:8095550199@127.0.0.1", "sip:101@127.0.0.1")
            Application.DoEvents()
            Assert.Equal(1, frm.dgrdGrdIncomingCall.Rows.Count)
            frm.vsuao.RaiseIncomingCallCancelled("call-3")
            Application.DoEvents()
            Assert.Equal(0, frm.ListIncomingCall.Items.Count)
            Assert.Equal(0, frm.dgrdGrdIncomingCall.Rows.Count)
        End Using
    End Sub

    ' The number a call was made to (DNIS) shows with the caller when it is in the DNIS list,
    ' with its routing entry; a call to a number not in the list shows none.
    <Fact>
    Public Sub IncomingCallShowsTheRoutingOfTheNumberDialed()
        Sql("DELETE FROM dtAcDnis55115 WHERE RtnId = 'TELPIZZA'")
        Sql("INSERT INTO dtAcDnis55115 (PH, RtnId) VALUES ('8095551000', 'TELPIZZA')")
        Using frm As frmLanneRo = CreateOnlineForm()
            frm.vsuao.RaiseIncomingCall("call-dnis-1", "Ana", "8095550101", "sip:8095550101@127.0.0.1", "sip:8095551000@127.0.0.1")
            Application.DoEvents()
            Assert.EndsWith("DNIS 8095551000 TELPIZZA", frm.lblCallerInfo.Text)

            frm.vsuao.RaiseIncomingCall("call-dnis-2", "Ana", "8095550101", "sip:8095550101@127.0.0.1", "sip:101@127.0.0.1")
            Application.DoEvents()
            Assert.DoesNotContain("DNIS", frm.lblCallerInfo.Text)
        End Using
    End Sub

    ' Hold and take back a call from its line icon, set the speaker volume and mute, hang up.
    <Fact>
    Public Sub HoldSelectLineVolumeMuteAndHangUp()
        Using frm As frmLanneRo = CreateOnlineForm()
            Dial(frm, "55501")
            Click(frm, "cmdHold")
            Assert.True(frm.vsuao.IsLineHold(0))
            Assert.Equal("UnHold", frm.cmdHold.Text)
            Click(frm, "pictImgLine1")
            Assert.False(frm.vsuao.IsLineHold(0))
            Assert.Equal("Hold", frm.cmdHold.Text)

            frm.SliderSpkVol.Value = 8
            CallPrivate(frm, "SliderSpkVol_Scroll", frm.SliderSpkVol, EventArgs.Empty)
            Assert.Equal(200, frm.vsuao.GetSpkVolume())
            frm.chkMuteSpk.Checked = True
            Assert.Equal("x", frm.lblimgspk.Text)

            Click(frm, "cmdHangupCall")
            Assert.False(frm.vsuao.IsLineBusy(0))
            Assert.True(frm.DialDirect.Enabled)
            Assert.Equal("", frm.lblDisplayLine.Text)
        End Using
    End Sub

    ' The far end hanging up frees the line and ends the call on screen.
    <Fact>
    Public Sub RemoteHangUpEndsTheCall()
        Using frm As frmLanneRo = CreateOnlineForm()
            Dial(frm, "55501")
            frm.vsuao.RaiseDisconnectCall(0)
            Application.DoEvents()
            Assert.False(frm.vsuao.IsLineBusy(0))
            Assert.Equal("Disconnected", StationStatus())
            Assert.Equal("", frm.lblDisplayLine.Text)
        End Using
    End Sub

    ' Transfer hands the call over to the number typed; Three-way dials a third party on
    ' another line with both calls live.
    <Fact>
    Public Sub TransferHandsTheCallOverAndThreeWayAddsACaller()
        Using frm As frmLanneRo = CreateOnlineForm()
            Dial(frm, "55501")
            Click(frm, "BnTransferDial")
            Assert.Equal("Transfer to", frm.lblScrDisplay.Text)
            frm.cmbNumberToDial.Text = "200"
            PressEnterInNumberToDial(frm)
            Assert.False(frm.vsuao.IsLineBusy(0))
            Assert.Equal("Dial to", frm.lblScrDisplay.Text)

            Dial(frm, "55502")
            Click(frm, "BnThreeWay")
            Assert.Equal("Conference to", frm.lblScrDisplay.Text)
            frm.cmbNumberToDial.Text = "55503"
            PressEnterInNumberToDial(frm)
            Click(frm, "BnThreeWay")
            Assert.True(frm.vsuao.IsLineBusy(0))
            Assert.True(frm.vsuao.IsLineBusy(1))
            Assert.False(frm.vsuao.IsLineHold(0))
            Assert.False(frm.vsuao.IsLineHold(1))
        End Using
    End Sub

    ' A transfer that fails (the line chosen holds no call) keeps the call and its line icon and
    ' leaves transfer mode on, so the call is handed over once its line is chosen.
    <Fact>
    Public Sub FailedTransferKeepsTheCallAndTransferMode()
        Using frm As frmLanneRo = CreateOnlineForm()
            Dial(frm, "55501")
            RaiseClick(frm.BnTransferDial)
            frm.cboLineSel.SelectedIndex = 1
            frm.cmbNumberToDial.Text = "200"
            PressEnterInNumberToDial(frm)
            Assert.True(frm.vsuao.IsLineBusy(0))
            Assert.True(VisibleSet(frm.pictImgLine1))
            Assert.Equal("Transfer to", frm.lblScrDisplay.Text)

            frm.cboLineSel.SelectedIndex = 0
            PressEnterInNumberToDial(frm)
            Assert.False(frm.vsuao.IsLineBusy(0))
        End Using
    End Sub

    ' The second leg of a transfer (dialed with the first call on hold) and of a three-way call
    ' shows its line icon and is recorded with its number.
    <Fact>
    Public Sub SecondLegOfTransferAndThreeWayIsRecordedWithItsIcon()
        Sql("DELETE FROM dtLmCRcd70110 WHERE slsmid = ?", AgentId)
        Using frm As frmLanneRo = CreateOnlineForm()
            Dial(frm, "55501")
            RaiseClick(frm.cmdHold)
            RaiseClick(frm.BnTransferDial)
            frm.cmbNumberToDial.Text = "200"
            PressEnterInNumberToDial(frm)
            Assert.True(VisibleSet(frm.pictImgLine2))
            frm.cboLineSel.SelectedIndex = 1
            RaiseClick(frm.cmdHangupCall)
        End Using
        Using frm As frmLanneRo = CreateOnlineForm()
            Dial(frm, "55502")
            RaiseClick(frm.BnThreeWay)
            frm.cmbNumberToDial.Text = "55503"
            PressEnterInNumberToDial(frm)
            RaiseClick(frm.BnThreeWay)
            Assert.True(VisibleSet(frm.pictImgLine2))
            frm.cboLineSel.SelectedIndex = 1
            RaiseClick(frm.cmdHangupCall)
        End Using
        Assert.Equal({"200", "55503"}, Rows("SELECT ph FROM dtLmCRcd70110 WHERE slsmid = ? ORDER BY id", AgentId).Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString))
    End Sub

    ' A call is recorded to a wave file and saved in the recorded calls; the Recorded Calls tab
    ' lists it and plays it.
    <Fact>
    Public Sub CallIsRecordedListedAndPlayed()
        Sql("DELETE FROM dtLmCRcd70110 WHERE slsmid = ?", AgentId)
        Using frm As frmLanneRo = CreateOnlineForm()
            Dial(frm, "55501")
            Threading.Thread.Sleep(1100)
            Click(frm, "cmdHangupCall")
            Dim dtCalls As DataTable = Rows("SELECT * FROM dtLmCRcd70110 WHERE slsmid = ?", AgentId)
            Assert.Equal(1, dtCalls.Rows.Count)
            Assert.Equal("55501", dtCalls.Rows(0)("ph").ToString)
            Dim strFile As String = dtCalls.Rows(0)("Pthflenm").ToString
            Assert.True(File.Exists(strFile), strFile)

            Click(frm, "cmdFilterCalls")
            Assert.Equal("1", frm.tstlblTotalCalls.Text)
            frm.dgrdCallList.CurrentCell = frm.dgrdCallList.Rows(0).Cells("Pthflenm")
            Click(frm, "tstbtnPlayWave")
            Dim audio = CType(frm.GetType().GetField("g_audioFile", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(frm), Microsoft.DirectX.AudioVideoPlayback.Audio)
            Assert.True(audio.Playing)
            Assert.True(audio.Duration >= 1)
        End Using
    End Sub

    ' A call whose recording folder cannot be made tells the agent that it is not recorded.
    <Fact>
    Public Sub CallWhoseRecordingFolderCannotBeMadeTellsTheAgent()
        Dim strFolder As String = Path.Combine(Path.GetTempPath(), "lannero-recordings-blocked")
        Using frm As frmLanneRo = CreateOnlineForm()
            Sql("UPDATE dtSpSrvr92101 SET CallRecPath = ? WHERE AccNm = 'TelAccount'", strFolder)
            ModuloVariables.vboolExecutingChangeInSIPAccount = True
            RaiseTick(frm.TimerQuery)
            ' A file where the station and agent's outbound folder would go.
            Dim strAgentFolder As String = Path.Combine(strFolder, frm.lblStationInf.Text.Trim, frm.lblUserInf.Text.Trim)
            Directory.CreateDirectory(strAgentFolder)
            File.WriteAllText(Path.Combine(strAgentFolder, "OutBoundCall"), "")
            MessageBoxes.Shown.Clear()
            frm.cmbNumberToDial.Text = "55501"
            RaiseClick(frm.DialDirect)
            Application.DoEvents()
            RaiseClick(frm.cmdHangupCall)
            Assert.Contains(MessageBoxes.Shown.ToList(), Function(m) m.Contains("OutBoundCall"))
        End Using
    End Sub

    ' The Queue Activities tab lists the queued calls of the dates and disposition chosen.
    <Fact>
    Public Sub QueueActivitiesListTheCallsOfTheQueueChosen()
        Sql("DELETE FROM dtLmCRQu70112 WHERE cllid LIKE 'telq-%'")
        Sql("INSERT INTO dtLmCRQu70112 (ph, Nm, Grp, sttus, InctmIni, cllid) VALUES ('8095550401', 'Queued One', 'Sales', 'REJECTED', ?, 'telq-1'), ('8095550402', 'Queued Two', 'Sales', 'ACCEPTED', ?, 'telq-2')", Now, Now)
        Using frm As frmLanneRo = CreateForm()
            frm.cmbDispositionQ.SelectedItem = "REJECTED"
            Click(frm, "cmdFilterCallsQ")
            Assert.Equal(1, frm.dgrdQueueCalls.Rows.Cast(Of DataGridViewRow).Count(Function(r) Not r.IsNewRow))
            Assert.Equal("8095550401", frm.dgrdQueueCalls.Rows(0).Cells("ph").Value.ToString)
        End Using
    End Sub

    ' A break books the login time so far and takes the phone off; Restart brings it back.
    <Fact>
    Public Sub BreakBooksLoginTimeAndRestartGoesBackOnLine()
        Sql("DELETE FROM dtAgTmBk25120 WHERE slsmid = ?", AgentId)
        Sql("INSERT INTO dtAgTmBk25120 (slsmid, slsmn, dt, tmlft) VALUES (?, 'Tel Agent', ?, 900)", AgentId, Now.ToString("yyyyMMdd"))
        Sql("DELETE FROM dtLmLgTm70125 WHERE hstnm = ?", HostName)
        Using frm As frmLanneRo = CreateOnlineForm()
            Click(frm, "GoBreakToolStripMenuItem")
            Click(frm, "btnStartBreak")
            Assert.False(frm.vsuao.IsLineOpen(0))
            Assert.Equal("BREAK", StationStatus())
            Dim dtLogin As DataTable = Rows("SELECT * FROM dtLmLgTm70125 WHERE hstnm = ?", HostName)
            Assert.Equal(1, dtLogin.Rows.Count)
            Assert.Equal(AgentId, dtLogin.Rows(0)("SlsmId").ToString)
            Assert.Equal("BREAK", dtLogin.Rows(0)("lgds").ToString)

            Click(frm, "btnRestarBreakTime")
            Assert.True(frm.vsuao.IsLineOpen(0))
            Assert.Equal("Registered", StationStatus())
        End Using
    End Sub

    ' While the break runs, its timer shows the time left as HH:mm:ss and stores the seconds
    ' left of the agent's break time today, with no "Logoff Time" box within the ticks that Load reads
    ' from the shipped settings.
    <Fact>
    Public Sub BreakTimerCountsDownAndStoresTheTimeLeft()
        Sql("DELETE FROM dtAgTmBk25120 WHERE slsmid = ?", AgentId)
        Sql("INSERT INTO dtAgTmBk25120 (slsmid, slsmn, dt, tmlft) VALUES (?, 'Tel Agent', ?, 900)", AgentId, Now.ToString("yyyyMMdd"))
        EvviTixVariables.varTimeTotalForLogoffTimer = CLng(New IniFile(StartTests.IniPath).GetString("PIXELPOINT", "LogoffTimerTotal", "0"))
        Using frm As frmLanneRo = CreateOnlineForm()
            frm.GoBreakToolStripMenuItem.PerformClick()
            RaiseClick(frm.btnStartBreak)
            frm.TimerBreakTime.Stop()
            Sql("UPDATE dtAgTmBk25120 SET tmlft = 0 WHERE slsmid = ?", AgentId)
            MessageBoxes.Shown.Clear()
            RaiseTick(frm.TimerBreakTime)
            RaiseTick(frm.TimerBreakTime)
            Assert.DoesNotContain(MessageBoxes.Shown, Function(strBox) strBox.Contains("Logoff Time"))
            Assert.Matches("^Agent on break time\. Time left : 00:1[45]:\d\d$", frm.lblBreakTimeTimer.Text)
            Assert.InRange(CLng(Rows("SELECT tmlft FROM dtAgTmBk25120 WHERE slsmid = ?", AgentId).Rows(0)(0)), 890L, 900L)
        End Using
    End Sub

    ' The login time booked when a break starts on a holiday of this year is all extra time (the
    ' few seconds since the login).
    <Fact>
    Public Sub LoginTimeOnAHolidayOfThisYearIsExtraTime()
        Sql("DELETE FROM dtAgTmBk25120 WHERE slsmid = ?", AgentId)
        Sql("INSERT INTO dtAgTmBk25120 (slsmid, slsmn, dt, tmlft) VALUES (?, 'Tel Agent', ?, 900)", AgentId, Now.ToString("yyyyMMdd"))
        Sql("DELETE FROM dtLmLgTm70125 WHERE hstnm = ?", HostName)
        Sql("INSERT INTO dtCrHlDt60234 (yy, mm, dd, Prptl) VALUES (?, ?, ?, 0)", Now.ToString("yyyy"), Now.ToString("MM"), Now.ToString("dd"))
        Using frm As frmLanneRo = CreateOnlineForm()
            frm.GoBreakToolStripMenuItem.PerformClick()
            RaiseClick(frm.btnStartBreak)
            Assert.Matches("^00:00:0\d$", Rows("SELECT tmeDur FROM dtLmLgTm70125 WHERE hstnm = ?", HostName).Rows(0)(0).ToString)
        End Using
    End Sub

    ' The login time booked at a break is cut at the pay band: the part of the session inside the
    ' band is regular time at hPrc and the rest extra time; a session from before midnight counts
    ' its seconds up to midnight and those after it.
    <Fact>
    Public Sub LoginTimeIsCutAtThePayBand()
        Dim dtNow As Date = CDate(Now.ToString("yyyy-MM-dd HH:mm:ss"))
        Sql("DELETE FROM dtAgTmBk25120 WHERE slsmid = ?", AgentId)
        Sql("INSERT INTO dtAgTmBk25120 (slsmid, slsmn, dt, tmlft) VALUES (?, 'Tel Agent', ?, 900)", AgentId, dtNow.ToString("yyyyMMdd"))
        Sql("DELETE FROM dtLmLgTm70125 WHERE hstnm = ?", HostName)
        Sql("INSERT INTO dtCmStff85125 (hPrc, hePrc, ntmIni, ntmFin) VALUES (360, 720, ?, ?)", dtNow.AddSeconds(-40).ToString("HH:mm:ss"), dtNow.AddSeconds(-30).ToString("HH:mm:ss"))
        Dim fStart = GetType(frmLanneRo).GetField("varLoginDialerStartTime", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
        Using frm As frmLanneRo = CreateOnlineForm()
            For Each dtStart As Date In {dtNow.AddSeconds(-50), dtNow.AddSeconds(-35), Today.AddSeconds(-30)}
                fStart.SetValue(frm, dtStart)
                dtNow = Now
                Click(frm, "GoBreakToolStripMenuItem")
                Click(frm, "btnStartBreak")
                Click(frm, "btnRestarBreakTime")
            Next
            Dim dtLogin As DataTable = Rows("SELECT tmDur, hmto, tmtDur FROM dtLmLgTm70125 WHERE hstnm = ? ORDER BY id", HostName)
            Assert.Equal({"00:00:10", "1"}, {dtLogin.Rows(0)("tmDur").ToString, dtLogin.Rows(0)("hmto").ToString})
            Assert.Equal({"00:00:05", "0.5"}, {dtLogin.Rows(1)("tmDur").ToString, dtLogin.Rows(1)("hmto").ToString})
            Assert.InRange(dtLogin.Rows(2)("tmtDur").ToString, dtNow.AddSeconds(29).ToString("HH:mm:ss"), Now.AddSeconds(29).ToString("HH:mm:ss"))
        End Using
    End Sub

    ' No break is taken with a call up, nor when the agent has no break time left today.
    <Fact>
    Public Sub BreakIsRefusedWithACallUpOrNoBreakTimeLeft()
        Sql("DELETE FROM dtAgTmBk25120 WHERE slsmid = ?", AgentId)
        Sql("INSERT INTO dtAgTmBk25120 (slsmid, slsmn, dt, tmlft) VALUES (?, 'Tel Agent', ?, 0)", AgentId, Now.ToString("yyyyMMdd"))
        Using frm As frmLanneRo = CreateOnlineForm()
            Dial(frm, "55501")
            Click(frm, "GoBreakToolStripMenuItem")
            Click(frm, "btnStartBreak")
            Assert.True(frm.vsuao.IsLineBusy(0))

            Click(frm, "cmdHangupCall")
            Click(frm, "GoBreakToolStripMenuItem")
            Click(frm, "btnStartBreak")
            Assert.True(frm.vsuao.IsLineOpen(0))
            Assert.NotEqual("BREAK", StationStatus())
        End Using
    End Sub

    ' Pausing the queue and the wrap-up after a call show in the station's state until restart.
    <Fact>
    Public Sub PauseAndWrapUpShowUntilRestart()
        Using frm As frmLanneRo = CreateOnlineForm()
            Click(frm, "BnForwardTo")
            Assert.Equal("Offline Queue", StationStatus())
            Click(frm, "btnRestartQOff")
            Assert.Equal("Restarting", StationStatus())

            Dim fWrap = frm.GetType().GetField("m_vboolAgentWrapupTimeEnabledCampaign", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
            fWrap.SetValue(frm, True)
            Dial(frm, "55501")
            Click(frm, "cmdHangupCall")
            Assert.StartsWith("Wrap-up Time", frm.lblWrapTime.Text)
            frm.btnRestartWrap.Text = "Restart"
            Click(frm, "btnRestartWrap")
            Assert.Equal("Restarting", StationStatus())
        End Using
    End Sub

    ' A supervisor's coaching request takes the agent into coaching, once; its removal ends it.
    <Fact>
    Public Sub CoachingRequestIsTakenUpAndEnded()
        Sql("DELETE FROM dtAgchng20101 WHERE hstnm = ?", HostName)
        Sql("INSERT INTO dtAgchng20101 (hstnm, ExtNo, enbld, cut) VALUES (?, '', 1, 0)", HostName)
        Using frm As frmLanneRo = CreateOnlineForm()
            For i As Integer = 0 To CInt(EvviTixVariables.m_vlongTimeInSecondsForStatusShow) + 1
                CallPrivate(frm, "TimerRefreshUsers_Tick", frm, EventArgs.Empty)
            Next
            Assert.Equal("Coaching", StationStatus())
            Assert.Equal(0, CInt(Rows("SELECT enbld FROM dtAgchng20101 WHERE hstnm = ?", HostName).Rows(0)(0)))
            CallPrivate(frm, "TimerNotify_Tick", frm, EventArgs.Empty)
            Assert.Equal("Coaching :", frm.lblPauseAgent.Text)

            Sql("DELETE FROM dtAgchng20101 WHERE hstnm = ?", HostName)
            For i As Integer = 0 To CInt(EvviTixVariables.m_vlongTimeInSecondsForStatusShow) + 1
                CallPrivate(frm, "TimerRefreshUsers_Tick", frm, EventArgs.Empty)
            Next
            Assert.Equal("Restarting", StationStatus())
        End Using
    End Sub

    ' A coaching request that cuts the call hands the call on the agent's line to the
    ' supervisor's extension.
    <Fact>
    Public Sub CoachingThatCutsTheCallTransfersItToTheSupervisor()
        Sql("DELETE FROM dtAgchng20101 WHERE hstnm = ?", HostName)
        Sql("INSERT INTO dtAgchng20101 (hstnm, ExtNo, enbld, cut) VALUES (?, '300', 1, 1)", HostName)
        Using frm As frmLanneRo = CreateOnlineForm()
            Dial(frm, "55501")
            For i As Integer = 0 To CInt(EvviTixVariables.m_vlongTimeInSecondsForStatusShow) + 1
                CallPrivate(frm, "TimerRefreshUsers_Tick", frm, EventArgs.Empty)
            Next
            Application.DoEvents()
            Assert.False(frm.vsuao.IsLineBusy(0))
            CallPrivate(frm, "TimerNotify_Tick", frm, EventArgs.Empty)
            Assert.Equal("Coaching :", frm.lblPauseAgent.Text)
        End Using
    End Sub

    ' The campaign dialer calls the campaign's next customer not called today; Stop halts it.
    ' Today's callbacks are loaded with the screen.
    <Fact>
    Public Sub CampaignDialerCallsTheNextCustomerAndTodaysCallbacksAreListed()
        Sql("DELETE FROM dtCtMstr10101 WHERE Cmpng = 'TELCAMP'")
        Sql("INSERT INTO dtCtMstr10101 (ph, nm, Cmpng) VALUES ('8095550301', 'First Customer', 'TELCAMP'), ('8095550302', 'Second Customer', 'TELCAMP')")
        Sql("DELETE FROM dtCrAtty60100 WHERE ph = '8095550309'")
        Sql("DELETE FROM dtCrAtty60100 WHERE ph = '8095550308'")
        Sql("INSERT INTO dtCrAtty60100 (ph, nm, SlsmId, slsmn, sttus, dt, tmcall) VALUES ('8095550309', 'Call Back', ?, 'Tel Agent', 'CALLBACK', ?, '10:00:00')", AgentId, Now.ToString("yyyyMMdd"))
        Sql("INSERT INTO dtCrAtty60100 (ph, nm, SlsmId, slsmn, sttus, dt, tmcall) VALUES ('8095550308', 'Old Call Back', ?, 'Tel Agent', 'CALLBACK', ?, '10:00:00')", AgentId, Now.AddDays(-1).ToString("yyyyMMdd"))
        EvviTixVariables.gvarDialerCampaignSelected = "TELCAMP"
        Using frm As frmLanneRo = CreateOnlineForm()
            Click(frm, "btnStartAutoDial")
            Assert.True(frm.vsuao.IsLineBusy(0))
            Assert.Equal("8095550301", frm.cmbNumberToDial.Text)
            Assert.Equal(Now.ToString("yyyyMMdd"), Rows("SELECT lstdtCll FROM dtCtMstr10101 WHERE ph = '8095550301'").Rows(0)(0).ToString)
            Click(frm, "btnStopAutoDialer")
            Assert.Equal("Dialer stopped", frm.lblDisplayInfo.Text)
            Assert.Contains("8095550309", frm.cmbNumberToDial.Items.Cast(Of String))
            Assert.DoesNotContain("8095550308", frm.cmbNumberToDial.Items.Cast(Of String))
        End Using
    End Sub

    ' The campaign's outbound script starts when its call connects; an answer leads to its
    ' next question (none chosen on a question that needs one: the agent is told), Back returns to
    ' the question before and Stop ends the script.
    <Fact>
    Public Sub CampaignCallRunsTheOutboundScript()
        SelectCampaign(1, 0, 0)
        Using frm As frmLanneRo = CreateOnlineForm()
            Dial(frm, "55501")
            Assert.True(VisibleSet(frm.tlpContanerScripting))
            Assert.Equal("Campaign Script - Outbound offer", frm.lblShowContainer.Text)
            Assert.Equal("Would you like to hear our offer?", frm.txtQuestion.Text)
            Assert.Equal({"Yes", "No"}, frm.lstResponse.Items.Cast(Of String).ToArray())

            RaiseClick(frm.btnPlayScript1)
            Assert.Contains(MessageBoxes.Shown.ToList(), Function(m) m.Contains("Please select an answer."))
            Assert.Equal("Would you like to hear our offer?", frm.txtQuestion.Text)
            frm.lstResponse.SelectedIndex = 1
            RaiseClick(frm.btnPlayScript1)
            Assert.Equal("Thank you for your time.", frm.txtQuestion.Text)
            RaiseClick(frm.btnPlayScript0)
            Assert.Equal("Would you like to hear our offer?", frm.txtQuestion.Text)
            RaiseClick(frm.btnPlayScript3)
            Assert.False(VisibleSet(frm.tlpContanerScripting))
        End Using
    End Sub

    ' An answered incoming call starts the campaign's inbound script; a campaign that binds no
    ' disposition to its calls asks for none.
    <Fact>
    Public Sub AnsweredCallRunsTheInboundScriptWithoutDisposition()
        SelectCampaign(0, 1, 0)
        Using frm As frmLanneRo = CreateOnlineForm()
            frm.vsuao.RaiseIncomingCall("call-script", "Ana", "8095550101", "sip:8095550101@127.0.0.1", "sip:101@127.0.0.1")
            Application.DoEvents()
            Click(frm, "DialDirect")
            Assert.True(frm.vsuao.IsLineBusy(0))
            Assert.True(VisibleSet(frm.tlpContanerScripting))
            Assert.Equal("Campaign Script - Inbound welcome", frm.lblShowContainer.Text)
            Assert.Equal("Welcome, what would you like today?", frm.txtQuestion.Text)
            Assert.False(VisibleSet(frm.tlpCallDispositions))
        End Using
    End Sub

    ' A campaign that binds dispositions to its calls lists those of its profile when a call
    ' connects; the one chosen with Ok is saved with the recorded call.
    <Fact>
    Public Sub CampaignCallAsksForADispositionAndSavesIt()
        SelectCampaign(0, 0, 1)
        Sql("DELETE FROM dtCfstts35108 WHERE sttus LIKE 'Tel%'")
        Sql("INSERT INTO dtCfstts35108 (prfle, sttus) VALUES ('TELPROF', 'TelSold'), ('TELPROF', 'TelNoInterest'), ('TELOTHER', 'TelWrongNumber')")
        Sql("DELETE FROM dtLmCRcd70110 WHERE slsmid = ?", AgentId)
        Using frm As frmLanneRo = CreateOnlineForm()
            Dial(frm, "55501")
            Assert.True(VisibleSet(frm.tlpCallDispositions))
            Assert.Equal({"TelSold", "TelNoInterest"}, frm.lstCallDisposition.Items.Cast(Of String).ToArray())
            frm.lstCallDisposition.SelectedItem = "TelSold"
            RaiseClick(frm.btnCloseDisposition)
            Assert.False(VisibleSet(frm.tlpCallDispositions))

            Threading.Thread.Sleep(1100)
            Click(frm, "cmdHangupCall")
            Dim dtCalls As DataTable = Rows("SELECT idDsptn FROM dtLmCRcd70110 WHERE slsmid = ?", AgentId)
            Assert.Equal(1, dtCalls.Rows.Count)
            Assert.Equal(CInt(Rows("SELECT id FROM dtCfstts35108 WHERE sttus = 'TelSold'").Rows(0)(0)), CInt(dtCalls.Rows(0)(0)))
        End Using
    End Sub

    ' The SIP account button opens the account in use; a change saved there is written back
    ' and, on exit, taken up by the phone.
    <Fact>
    Public Sub SipAccountSettingsLoadAndSaveTheAccount()
        Using frm As frmLanneRo = CreateOnlineForm()
            Click(frm, "tstbtnServerPROXY")
            Dim frmSip As frmSipSettingslte = Application.OpenForms.OfType(Of frmSipSettingslte)().Single()
            Try
                Application.DoEvents()
                Dim txtDisplayName As Control = TaggedControl(frmSip, "dtSpSrvr92101@DplyNm")
                Assert.Equal("TelAccount", frmSip.txtSipAccount.Text)
                Assert.Equal("Agent 101", txtDisplayName.Text)
                Assert.Equal("127.0.0.1", TaggedControl(frmSip, "dtSpSrvr92101@locdom").Text)

                txtDisplayName.Text = "Agent 101 Desk"
                Click(frmSip, "tstbSave")
                Click(frmSip, "tstbExit")
            Finally
                frmSip.Dispose()
            End Try
            Assert.Equal("Agent 101 Desk", Rows("SELECT DplyNm FROM dtSpSrvr92101 WHERE AccNm = 'TelAccount'").Rows(0)(0).ToString)
            CallPrivate(frm, "TimerQuery_Tick", frm, EventArgs.Empty)
            Application.DoEvents()
            Assert.Equal("Agent 101 Desk", frm.GetType().GetField("vstrVoIpSipDisplayName", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(frm))
            Assert.Equal("Registered", StationStatus())
        End Using
    End Sub

    ' Saving the account keeps its dial plan, also an entry with no prefix.
    <Fact>
    Public Sub SavingTheSipAccountKeepsItsDialPlan()
        Using frm As frmLanneRo = CreateOnlineForm()
            frm.tstbtnServerPROXY.PerformClick()
            Using frmSip As frmSipSettingslte = Application.OpenForms.OfType(Of frmSipSettingslte)().Single()
                Application.DoEvents()
                Assert.Equal("(xxxxxxxxxxxx){0}", frmSip.txtDialPlan.Text)
                frmSip.tstbSave.PerformClick()
            End Using
            Dim dtPlan As DataTable = Rows("SELECT dpln, sb, sblng, trk FROM dtSpDpln92001 WHERE AccNm = 'TelAccount'")
            Assert.Equal(1, dtPlan.Rows.Count)
            Assert.Equal({"(xxxxxxxxxxxx){0}", "xxxxxxxxxxxx", "12", "0"}, dtPlan.Rows(0).ItemArray.Select(Function(v) v.ToString))
        End Using
    End Sub

    ' A dial plan entry that repeats a sign, after an earlier sign pair passed, is refused and
    ' the account is not saved.
    <Fact>
    Public Sub SavingTheSipAccountRefusesADialPlanThatRepeatsASign()
        Using frm As frmLanneRo = CreateOnlineForm()
            frm.tstbtnServerPROXY.PerformClick()
            Using frmSip As frmSipSettingslte = Application.OpenForms.OfType(Of frmSipSettingslte)().Single()
                Application.DoEvents()
                TaggedControl(frmSip, "dtSpSrvr92101@DplyNm").Text = "Agent 101 Desk"
                frmSip.txtDialPlan.Text = "<1>(xxxx)(xxxx){9}"
                MessageBoxes.Shown.Clear()
                frmSip.tstbSave.PerformClick()
            End Using
            Assert.Contains(MessageBoxes.Shown.ToList(), Function(m) m.Contains("Dial plan syntax error"))
            Assert.Equal("Agent 101", Rows("SELECT DplyNm FROM dtSpSrvr92101 WHERE AccNm = 'TelAccount'").Rows(0)(0).ToString)
        End Using
    End Sub

    ' An account whose RTP ports start above 32767 opens its lines when the phone takes up the
    ' account saved in the SIP settings.
    <Fact>
    Public Sub AccountWithAHighRtpPortOpensItsLines()
        Using frm As frmLanneRo = CreateOnlineForm()
            Sql("UPDATE dtSpSrvr92101 SET PhLen = 40000 WHERE AccNm = 'TelAccount'")
            ' What the SIP settings leave for the phone when they are closed after a save.
            ModuloVariables.vboolExecutingChangeInSIPAccount = True
            RaiseTick(frm.TimerQuery)
            Assert.True(frm.vsuao.IsLineOpen(0))
            Assert.True(frm.vsuao.IsLineOpen(1))
        End Using
    End Sub

End Class
