''' <summary>
''' The telephony jobs of the console: on/off line, the SIP account, dialing and the dial
''' plan, incoming calls, missed and abandoned calls, overflow and answering machine, hang-up, hold,
''' transfer with a note, three-way and the recording of every call. The softphone is the VaxSIP
''' stand-in; the events it posts for what the program asks arrive on the form's thread once the
''' messages are pumped (Application.DoEvents).
''' </summary>
Public Class TelephonyTests

    Private Const HostName As String = "cms-telephony-host"
    Private Const AgentId As String = "CT1"

    Private Shared Function RecordFolder() As String
        Dim strFolder As String = Path.Combine(Path.GetTempPath(), "miroza-recordings")
        Directory.CreateDirectory(strFolder)
        Return strFolder
    End Function

    Private Shared Function MessageFolder() As String
        Dim strFolder As String = Path.Combine(RecordFolder(), "messages")
        Directory.CreateDirectory(strFolder)
        Return strFolder
    End Function

    ''' <summary>
    ''' The default SIP account (two lines, registering to the proxy on this machine, general login),
    ''' the station's monitoring row, then the console as Load leaves it, with the window of the
    ''' softphone made as a shown form makes it (the incoming-call list lies in a panel the console
    ''' keeps hidden, so it has none).
    ''' </summary>
    Private Shared Function CreateForm(Optional ByVal strLoginId As String = "201", Optional ByVal bAnswerMachine As Boolean = False) As frmCMS
        Sql("DELETE FROM dtSpSrvr92101 WHERE AccNm = 'CmsAccount'")
        Sql("INSERT INTO dtSpSrvr92101 (AccNm, LgUsr, Pwd, DplyNm, LocDom, VopSpPxy, TtGrlLn, OnRgstrSipPxy, OnGrlUsrSip, OnDplyNmGrl, AnsMshOn, CallRecPath, FileWavPb, MsgRecPath) VALUES ('CmsAccount', ?, '201', 'Agent 201', '127.0.0.1', '127.0.0.1', 2, 1, 1, 1, ?, ?, ?, ?)",
            strLoginId, If(bAnswerMachine, 1, 0), RecordFolder(), Path.Combine(RecordFolder(), "greeting.wav"), MessageFolder())
        Sql("DELETE FROM dtSpDpln92001 WHERE AccNm = 'CmsAccount'")
        Sql("INSERT INTO dtSpDpln92001 (AccNm, dpln, strsb, sb, sblng, strtrk, trk, trklng, RtngDscn, enbld) VALUES ('CmsAccount', '(xxxxxxxxxxxx){0}', '(|)', 'xxxxxxxxxxxx', 12, '{|}', '0', 1, 0, 1)")
        Sql("UPDATE dtCfCfgn35001 SET SpAccntDef = 'CmsAccount'")
        Sql("DELETE FROM dtLmSttn70101 WHERE hstnm = ?", HostName)
        Sql("INSERT INTO dtLmSttn70101 (hstnm, oln, sttus) VALUES (?, 0, '')", HostName)
        ' A popup left by an earlier console, and the flags it hands to the incoming-call timer.
        For Each dlg As dlgIncomingCall In Application.OpenForms.OfType(Of dlgIncomingCall)().ToList()
            dlg.Close()
        Next
        EvviTixVariables.vgboolPDIncomingcallDetectedTimerStarted = False
        EvviTixVariables.vgboolPDIncomingcallProcessingTimerStarted = False
        EvviTixVariables.varStrStatusUserAccionFromDialerAuto = ""
        EvviTixVariables.varStrStationHostNameMonitoring = HostName
        EvviTixVariables.vstrSipServerAccountSelectedDefault = ""
        EvviTixVariables.vstrSipServerAccountSelected = ""
        EvviTixVariables.varSalesmanId = AgentId
        EvviTixVariables.varSalesmanName = "Cms Agent"
        EvviTixVariables.gvstrGralUserLoggedInEnployeeGroup = "Main Queue"
        Dim frm As frmCMS = CmsForm.Create()
        frm.vsuao.CreateControl()
        Dim h As IntPtr = frm.vsuao.Handle
        Return frm
    End Function

    ''' <summary>The console of CreateForm, gone on line with the Go On button.</summary>
    Private Shared Function CreateOnlineForm() As frmCMS
        Dim frm As frmCMS = CreateForm()
        frm.cmdOnOffLine.Text = "Go On"
        Click(frm, "cmdOnOffLine")
        Return frm
    End Function

    ''' <summary>
    ''' Answers the next dialog of type T the program shows modally (its message loop runs this
    ''' form timer): fills and confirms it with the given action.
    ''' </summary>
    Private Shared Sub AnswerDialog(Of T As Form)(ByVal answer As Action(Of T))
        Dim tmr As New Timer With {.Interval = 100}
        AddHandler tmr.Tick, Sub()
                                 Dim dlg As T = Application.OpenForms.OfType(Of T)().FirstOrDefault(Function(f) f.Visible)
                                 If dlg Is Nothing Then Exit Sub
                                 tmr.Stop()
                                 tmr.Dispose()
                                 answer(dlg)
                             End Sub
        tmr.Start()
    End Sub

    ''' <summary>A supervisor whose level lets the console go off line (16).</summary>
    Private Shared Sub AddSupervisor()
        Sql("DELETE FROM dtAgScty25100 WHERE usr = 'CMSSUP'")
        Sql("INSERT INTO dtAgScty25100 (SlsmId, SlsmN, Nm, usr, pass, Levl) VALUES ('CS1', 'Cms Supervisor', 'Cms Supervisor', 'CMSSUP', 'SECRET', 16)")
    End Sub

    Private Shared Function StationRow() As DataRow
        Return Rows("SELECT * FROM dtLmSttn70101 WHERE hstnm = ?", HostName).Rows(0)
    End Function

    Private Shared Sub PressEnterInNumberToDial(ByVal frm As frmCMS)
        CallPrivate(frm, "cmbNumberToDial_KeyDown", frm.cmbNumberToDial, New KeyEventArgs(Keys.Enter))
        Application.DoEvents()
    End Sub


    ''' <summary>Types a number in the number to dial and dials it with Dial.</summary>
    Private Shared Sub Dial(ByVal frm As frmCMS, ByVal strNumber As String)
        frm.cmbNumberToDial.Text = strNumber
        Click(frm, "DialDirect")
    End Sub

    ''' <summary>A waiting call of the queue (as the queue server writes it) that rings at this station.</summary>
    Private Shared Sub RingQueueCall(ByVal frm As frmCMS, ByVal strCallId As String, ByVal strPhone As String)
        Sql("DELETE FROM dtLmCRQu70112 WHERE cllid = ?", strCallId)
        Sql("INSERT INTO dtLmCRQu70112 (ph, cllid, Grp, sttus, InctmIni) VALUES (?, ?, 'Main Queue', 'QUEUED', ?)", strPhone, strCallId, Now)
        Sql("DELETE FROM dtLmCRcd70110 WHERE cllid = ?", strCallId)
        frm.vsuao.RaiseIncomingCall(strCallId, "", strPhone, "sip:" & strPhone & "@127.0.0.1", "sip:201@127.0.0.1")
        Application.DoEvents()
    End Sub

    Private Shared Function QueueStatus(ByVal strCallId As String) As String
        Return Rows("SELECT sttus FROM dtLmCRQu70112 WHERE cllid = ?", strCallId).Rows(0)(0).ToString
    End Function

    Private Shared Function RecordedCalls(ByVal strCallId As String) As DataTable
        Return Rows("SELECT * FROM dtLmCRcd70110 WHERE cllid = ?", strCallId)
    End Function

    ''' <summary>A queue call rung at this station and answered in the incoming-call popup.</summary>
    Private Shared Sub AnswerQueueCall(ByVal frm As frmCMS, ByVal strCallId As String, ByVal strPhone As String)
        RingQueueCall(frm, strCallId, strPhone)
        RaiseTick(frm.TimerIncomingCall)
        Application.OpenForms.OfType(Of dlgIncomingCall)().Single().btnAnswer.PerformClick()
        RaiseTick(frm.TimerIncomingCall)
        Application.DoEvents()
    End Sub

    ' Go On opens the lines of the default account and registers; Go Off takes the station off line.
    <Fact>
    Public Sub GoOnLineRegistersAndGoOffLineUnregisters()
        Using frm As frmCMS = CreateForm()
            frm.cmdOnOffLine.Text = "Go On"
            Click(frm, "cmdOnOffLine")
            Assert.Equal("Go Off", frm.cmdOnOffLine.Text)
            Assert.True(frm.DialDirect.Enabled)
            Assert.Equal(2, frm.cboLineSel.Items.Count)
            Assert.True(frm.vsuao.IsLineOpen(1))
            Assert.Equal(1, CInt(StationRow()("oln")))
            Assert.Equal("Registered", StationRow()("sttus").ToString)

            AddSupervisor()
            AnswerDialog(Of frmAuthorization)(Sub(dlg)
                                                  dlg.txtUser.Text = "cmssup"
                                                  dlg.txtPassword.Text = "secret"
                                                  dlg.btnOk.PerformClick()
                                              End Sub)
            Click(frm, "cmdOnOffLine")
            Assert.Equal("Go On", frm.cmdOnOffLine.Text)
            Assert.False(frm.DialDirect.Enabled)
            Assert.False(frm.vsuao.IsLineOpen(0))
            Assert.Equal(0, CInt(StationRow()("oln")))
        End Using
    End Sub

    ' Going off line needs a supervisor's authorization; cancelled, the console stays on line.
    ' An account without a login id is not put on line, and the agent is told what is missing.
    <Fact>
    Public Sub GoOffLineNeedsASupervisorAndGoOnNeedsALoginId()
        Using frm As frmCMS = CreateOnlineForm()
            AnswerDialog(Of frmAuthorization)(Sub(dlg) dlg.btnCancel.PerformClick())
            Click(frm, "cmdOnOffLine")
            Assert.Equal("Go Off", frm.cmdOnOffLine.Text)
            Assert.True(frm.vsuao.IsLineOpen(0))
            Assert.Equal(1, CInt(StationRow()("oln")))
        End Using
        MessageBoxes.Shown.Clear()
        Using frm As frmCMS = CreateForm("")
            frm.cmdOnOffLine.Text = "Go On"
            Click(frm, "cmdOnOffLine")
            Threading.Thread.Sleep(500)
            Application.DoEvents()
            Assert.Contains(MessageBoxes.Shown.ToList(), Function(m) m.Contains("Please enter the SIP proxy Login Id."))
            Assert.False(frm.vsuao.IsLineOpen(0))
            Assert.Equal("Go On", frm.cmdOnOffLine.Text)
        End Using
    End Sub

    ' The SIP account button opens the account in use; a change saved there is written back
    ' and, on exit, taken up by the phone, which goes on line again with it.
    <Fact>
    Public Sub SipAccountSettingsLoadAndSaveTheAccount()
        Using frm As frmCMS = CreateOnlineForm()
            Click(frm, "tstbtnServerPROXY")
            Dim frmSip As frmSipSettingslte = Application.OpenForms.OfType(Of frmSipSettingslte)().Single()
            Try
                Application.DoEvents()
                Dim txtDisplayName As Control = TaggedControl(frmSip, "dtSpSrvr92101@DplyNm")
                Assert.Equal("CmsAccount", frmSip.txtSipAccount.Text)
                Assert.Equal("Agent 201", txtDisplayName.Text)
                txtDisplayName.Text = "Agent 201 Desk"
                Click(frmSip, "tstbSave")
                Click(frmSip, "tstbExit")
            Finally
                frmSip.Dispose()
            End Try
            Assert.Equal("Agent 201 Desk", Rows("SELECT DplyNm FROM dtSpSrvr92101 WHERE AccNm = 'CmsAccount'").Rows(0)(0).ToString)
            CallPrivate(frm, "TimerQuery_Tick", frm, EventArgs.Empty)
            Application.DoEvents()
            Assert.Equal("Agent 201 Desk", frm.vstrVoIpSipDisplayName)
            Assert.Equal("Registered", StationRow()("sttus").ToString)
        End Using
    End Sub

    ' The dial pad builds the number and Enter in the number box dials it on the first free
    ' line; the call connects. The next call takes the next line, and with both busy none goes.
    <Fact>
    Public Sub DialPadAndEnterDialTheNumberOnAFreeLine()
        Using frm As frmCMS = CreateOnlineForm()
            frm.cmbNumberToDial.Text = ""
            For Each strKey As String In {"5", "5", "5", "0", "1"}
                Click(frm, "BtnDialPad" & strKey)
            Next
            Assert.Equal("55501", frm.cmbNumberToDial.Text)

            PressEnterInNumberToDial(frm)
            Assert.True(frm.vsuao.IsLineBusy(0))
            Assert.Equal("Line 1", frm.lblDisplayLine.Text)
            Assert.Equal("Call connected", StationRow()("sttus").ToString)

            Dial(frm, "55502")
            Assert.True(frm.vsuao.IsLineBusy(1))
            Dial(frm, "55503")
            Assert.Equal("No line is free", frm.lblDisplayInfo.Text)
        End Using
    End Sub

    ' The dial plan of the account adds the prefix and trunk of the first entry whose length
    ' (or leading digits, for a routing entry) matches the number; a trunk of 0 is no trunk, and
    ' other numbers go as typed.
    <Fact>
    Public Sub DialPlanAddsThePrefixAndTrunkOfTheMatchingEntry()
        Using frm As frmCMS = CreateForm()
            Sql("INSERT INTO dtSpDpln92001 (AccNm, dpln, pre, sblng, trk, RtngDscn, rtng, lngrtng, enbld) VALUES ('CmsAccount', '<1>(xxxxxxx){0}', '1', 7, '0', 0, '', 0, 1), ('CmsAccount', '(xxxxxxxxxx){9}', '', 10, '9', 1, '809', 3, 1)")
            Assert.Equal("15551234", frm.vfullDialString("5551234"))
            Assert.Equal("98095550101", frm.vfullDialString("8095550101"))
            Assert.Equal("7875550101", frm.vfullDialString("7875550101"))
        End Using
    End Sub

    ' A call comes in: it is listed with the customer of its number and the incoming-call
    ' dialog pops up; Answer there takes it on a free line and books it ACCEPTED in its queue row.
    <Fact>
    Public Sub IncomingCallPopsUpAndIsAnswered()
        Sql("DELETE FROM dtCtMstr10101 WHERE ph = '8095550101'")
        Sql("INSERT INTO dtCtMstr10101 (ph, nm) VALUES ('8095550101', 'Ana Perez')")
        Sql("DELETE FROM dtLmCRQu70112 WHERE cllid = 'cms-call-1'")
        Sql("INSERT INTO dtLmCRQu70112 (ph, cllid, sttus) VALUES ('8095550101', 'cms-call-1', 'QUEUED')")
        Using frm As frmCMS = CreateOnlineForm()
            frm.vsuao.RaiseIncomingCall("cms-call-1", "Ana", "8095550101", "sip:8095550101@127.0.0.1", "sip:201@127.0.0.1")
            Application.DoEvents()
            Assert.Equal(1, frm.dgrdGrdIncomingCall.Rows.Count)
            Assert.Equal("Ana Perez", frm.dgrdGrdIncomingCall.Rows(0).Cells(1).Value)

            RaiseTick(frm.TimerIncomingCall)
            Dim dlg As dlgIncomingCall = Application.OpenForms.OfType(Of dlgIncomingCall)().Single()
            Assert.Equal("8095550101", dlg.lblCallerPhone.Text)
            Assert.Equal("Ana Perez", dlg.lblCallerName.Text)
            dlg.btnAnswer.PerformClick()
            RaiseTick(frm.TimerIncomingCall)
            Application.DoEvents()

            Assert.True(frm.vsuao.IsLineBusy(0))
            Assert.Equal(0, frm.dgrdGrdIncomingCall.Rows.Count)
            Assert.Equal("ACCEPTED", Rows("SELECT sttus FROM dtLmCRQu70112 WHERE cllid = 'cms-call-1'").Rows(0)(0).ToString)
        End Using
    End Sub

    ' Reject in the incoming-call dialog turns the call down: it leaves the list, its queue
    ' row is REJECTED and the agent's calls keep it; a dialog closed without a choice books the
    ' next call as abandoned (REJECTED by the agent) the same way. With another call waiting,
    ' Reject turns down the call the dialog shows and the other stays listed.
    <Fact>
    Public Sub IncomingCallRejectedOrLeftInThePopupIsBooked()
        Using frm As frmCMS = CreateOnlineForm()
            RingQueueCall(frm, "cms-call-2", "8095550102")
            RaiseTick(frm.TimerIncomingCall)
            Application.OpenForms.OfType(Of dlgIncomingCall)().Single().btnReject.PerformClick()
            RaiseTick(frm.TimerIncomingCall)
            Assert.Equal(0, frm.dgrdGrdIncomingCall.Rows.Count)
            Assert.False(frm.vsuao.AcceptCall(0, "cms-call-2", -1, -1))
            Assert.Equal("REJECTED", QueueStatus("cms-call-2"))
            Assert.Equal("8095550102", RecordedCalls("cms-call-2").Rows(0)("ph").ToString)

            RingQueueCall(frm, "cms-call-3", "8095550103")
            RaiseTick(frm.TimerIncomingCall)
            Application.OpenForms.OfType(Of dlgIncomingCall)().Single().Close()
            RaiseTick(frm.TimerIncomingCall)
            Assert.Equal("REJECTED", QueueStatus("cms-call-3"))
            Assert.Equal("8095550103", RecordedCalls("cms-call-3").Rows(0)("ph").ToString)

            RingQueueCall(frm, "cms-call-16", "8095550116")
            RingQueueCall(frm, "cms-call-17", "8095550117")
            RaiseTick(frm.TimerIncomingCall)
            Application.OpenForms.OfType(Of dlgIncomingCall)().Single().btnReject.PerformClick()
            RaiseTick(frm.TimerIncomingCall)
            Assert.Equal("REJECTED", QueueStatus("cms-call-17"))
            Assert.Equal("QUEUED", QueueStatus("cms-call-16"))
            Dim lstListed As List(Of String) = frm.dgrdGrdIncomingCall.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells(2).Value.ToString).ToList()
            Assert.Contains("cms-call-16", lstListed)
            Assert.DoesNotContain("cms-call-17", lstListed)
        End Using
    End Sub

    ' A rejected call is kept with the code of the caller's name record on screen.
    <Fact>
    Public Sub RejectedCallKeepsTheCallersNameRecord()
        Sql("DELETE FROM dtCtMstr10119 WHERE ph = '8095550120'")
        Sql("INSERT INTO dtCtMstr10119 (ph, nm, codeID) VALUES ('8095550120', 'Rita Gomez', 4321)")
        Using frm As frmCMS = CreateOnlineForm()
            RingQueueCall(frm, "cms-call-20", "8095550120")
            RaiseTick(frm.TimerIncomingCall)
            frm.txtPhoneClient.Text = "8095550120"
            frm.txtClientName.Text = "Rita Gomez"
            Application.OpenForms.OfType(Of dlgIncomingCall)().Single().btnReject.PerformClick()
            RaiseTick(frm.TimerIncomingCall)
            Assert.Equal(4321L, CLng(RecordedCalls("cms-call-20").Rows(0)("idCstNm")))
        End Using
    End Sub

    ' A caller who gives up while the call rings leaves the list; the queue row is closed
    ' DISCONNECTED and the call is kept as a missed call of the agent.
    <Fact>
    Public Sub CallerWhoGivesUpIsLoggedAsMissed()
        Using frm As frmCMS = CreateOnlineForm()
            RingQueueCall(frm, "cms-call-4", "8095550104")
            frm.vsuao.RaiseIncomingCallCancelled("cms-call-4")
            Application.DoEvents()
            Assert.Equal(0, frm.dgrdGrdIncomingCall.Rows.Count)
            Assert.Equal("DISCONNECTED", QueueStatus("cms-call-4"))
            Dim dteEnd As Date = CDate(Rows("SELECT InctmFin FROM dtLmCRQu70112 WHERE cllid = 'cms-call-4'").Rows(0)(0))
            Assert.True(Math.Abs((Now - dteEnd).TotalMinutes) < 2, dteEnd.ToString("s"))
            Dim dtCalls As DataTable = RecordedCalls("cms-call-4")
            Assert.Equal(1, dtCalls.Rows.Count)
            Assert.Equal("8095550104", dtCalls.Rows(0)("ph").ToString)
            Assert.Equal(AgentId, dtCalls.Rows(0)("slsmid").ToString)
        End Using
    End Sub

    ' A caller who gives up before the popup opens gets none; the next call pops up again.
    <Fact>
    Public Sub NoPopupOpensForACallerWhoHasGivenUp()
        Using frm As frmCMS = CreateOnlineForm()
            RingQueueCall(frm, "cms-call-12", "8095550112")
            frm.vsuao.RaiseIncomingCallCancelled("cms-call-12")
            RaiseTick(frm.TimerIncomingCall)
            Assert.Empty(Application.OpenForms.OfType(Of dlgIncomingCall)())
            RingQueueCall(frm, "cms-call-13", "8095550113")
            RaiseTick(frm.TimerIncomingCall)
            Assert.Single(Application.OpenForms.OfType(Of dlgIncomingCall)())
        End Using
    End Sub

    ' After a popup closed for a caller who gave up while it was open, the next caller who
    ' gives up is still kept as a missed call of the agent.
    <Fact>
    Public Sub NextCallerWhoGivesUpIsKeptAfterAPopupForAGoneCall()
        Using frm As frmCMS = CreateOnlineForm()
            RingQueueCall(frm, "cms-call-14", "8095550114")
            RaiseTick(frm.TimerIncomingCall)
            frm.vsuao.RaiseIncomingCallCancelled("cms-call-14")
            Application.OpenForms.OfType(Of dlgIncomingCall)().Single().Close()
            RaiseTick(frm.TimerIncomingCall)
            RingQueueCall(frm, "cms-call-15", "8095550115")
            frm.vsuao.RaiseIncomingCallCancelled("cms-call-15")
            Application.DoEvents()
            Assert.Equal("8095550115", RecordedCalls("cms-call-15").Rows(0)("ph").ToString)
        End Using
    End Sub

    ' A call that comes in while the agent is on a call overflows: with a forward-on-busy
    ' extension (the host's fwdbsy) it is taken on the free line and handed to that extension;
    ' without one it is turned down, booked REJECTED BUSY and kept as a call the agent missed.
    ' Either way it is not listed and no popup opens for it.
    <Fact>
    Public Sub CallOnBusyIsForwardedOrTurnedDown()
        Sql("DELETE FROM dtLgnVopHstNm WHERE hstnm = ?", HostName)
        Sql("INSERT INTO dtLgnVopHstNm (hstnm, lgusr, fwdbsy) VALUES (?, '201', '300')", HostName)
        Using frm As frmCMS = CreateOnlineForm()
            Dial(frm, "55501")
            RingQueueCall(frm, "cms-call-5", "8095550105")
            Assert.True(frm.vsuao.IsLineBusy(0))
            Assert.False(frm.vsuao.IsLineBusy(1))
            Assert.False(frm.vsuao.RejectCall("cms-call-5"))
            Assert.Equal("QUEUED", QueueStatus("cms-call-5"))
            RaiseTick(frm.TimerIncomingCall)
            Assert.Equal(0, frm.dgrdGrdIncomingCall.Rows.Count)
            Assert.Empty(Application.OpenForms.OfType(Of dlgIncomingCall)())
        End Using
        Sql("DELETE FROM dtLgnVopHstNm WHERE hstnm = ?", HostName)
        Using frm As frmCMS = CreateOnlineForm()
            Dial(frm, "55501")
            RingQueueCall(frm, "cms-call-6", "8095550106")
            Assert.False(frm.vsuao.IsLineBusy(1))
            Assert.Equal("REJECTED BUSY", QueueStatus("cms-call-6"))
            Assert.Equal("8095550106", RecordedCalls("cms-call-6").Rows(0)("ph").ToString)
            Assert.Equal(0, frm.dgrdGrdIncomingCall.Rows.Count)
        End Using
    End Sub

    ' While a predictive campaign runs, an incoming call is answered at once on a free line.
    <Fact>
    Public Sub PredictiveCampaignAnswersTheIncomingCall()
        Using frm As frmCMS = CreateOnlineForm()
            EvviTixVariables.vgBoolPredictiveDialerCampaignStarted = True
            Try
                RingQueueCall(frm, "cms-call-7", "8095550107")
            Finally
                EvviTixVariables.vgBoolPredictiveDialerCampaignStarted = False
            End Try
            Assert.True(frm.vsuao.IsLineBusy(0))
            Assert.Equal(0, frm.dgrdGrdIncomingCall.Rows.Count)
        End Using
    End Sub

    ' With the answering machine on, a call is answered at once and greeted; when the greeting
    ' ends the call is held and the caller's message is recorded into the messages folder, named
    ' after the caller and the number.
    <Fact>
    Public Sub AnsweringMachineGreetsAndRecordsTheMessage()
        WriteWave(Path.Combine(RecordFolder(), "greeting.wav"), 0.5)
        Dim strMessage As String = Path.Combine(MessageFolder(), "Luis Gomez~8095550111.wav")
        If File.Exists(strMessage) Then File.Delete(strMessage)
        Sql("DELETE FROM dtCtMstr10101 WHERE ph = '8095550111'")
        Sql("INSERT INTO dtCtMstr10101 (ph, nm) VALUES ('8095550111', 'Luis Gomez')")
        Using frm As frmCMS = CreateForm(bAnswerMachine:=True)
            frm.cmdOnOffLine.Text = "Go On"
            Click(frm, "cmdOnOffLine")
            RingQueueCall(frm, "cms-call-11", "8095550111")
            Assert.True(frm.vsuao.IsLineBusy(0))
            Assert.False(frm.vsuao.IsLineHold(0))
            Dim dteEnd As Date = Now.AddSeconds(5)
            Do While Not frm.vsuao.IsLineHold(0) And Now < dteEnd
                Threading.Thread.Sleep(50)
                Application.DoEvents()
            Loop
            Assert.True(frm.vsuao.IsRecording(0))
            Click(frm, "cmdHangupCall")
        End Using
        Assert.True(File.Exists(strMessage), strMessage)
    End Sub

    ' Hang up ends the call on the selected line, the station shows it and Dial is offered
    ' again.
    <Fact>
    Public Sub HangUpEndsTheCall()
        Using frm As frmCMS = CreateOnlineForm()
            Dial(frm, "55501")
            Click(frm, "cmdHangupCall")
            Assert.False(frm.vsuao.IsLineBusy(0))
            Assert.True(frm.DialDirect.Enabled)
            Assert.Equal("", frm.lblDisplayLine.Text)
            Assert.Equal("Hangup", StationRow()("sttus").ToString)
        End Using
    End Sub

    ' Hold puts the call on hold and the button offers UnHold; UnHold takes it back.
    <Fact>
    Public Sub HoldAndUnholdTheCall()
        Using frm As frmCMS = CreateOnlineForm()
            Dial(frm, "55501")
            Click(frm, "cmdHold")
            Assert.True(frm.vsuao.IsLineHold(0))
            Assert.Equal("UnHold", frm.cmdHold.Text)
            Click(frm, "cmdHold")
            Assert.False(frm.vsuao.IsLineHold(0))
            Assert.Equal("Hold", frm.cmdHold.Text)
        End Using
    End Sub

    ' A caller on hold is handed to the extension dialed on the second line, with an urgent
    ' note for the agent there (the station at that extension).
    <Fact>
    Public Sub TransferLeavesAnUrgentNoteForTheAgentCalled()
        Sql("DELETE FROM dtLmTrNt70117 WHERE ph = '8095550108'")
        Sql("DELETE FROM dtLmSttn70101 WHERE hstnm = 'cms-target-host'")
        Sql("INSERT INTO dtLmSttn70101 (hstnm, usrExt, slsmid, oln, sttus) VALUES ('cms-target-host', '300', 'CT2', 1, 'Idle')")
        Using frm As frmCMS = CreateOnlineForm()
            AnswerQueueCall(frm, "cms-call-8", "8095550108")
            Click(frm, "cmdHold")
            Dial(frm, "300")
            frm.txtCallUrgentNote.Text = "Wants a refund"
            Click(frm, "BnTransferDial")
            Assert.False(frm.vsuao.IsLineBusy(0))
            Assert.False(frm.vsuao.IsLineBusy(1))
            Dim dtNotes As DataTable = Rows("SELECT * FROM dtLmTrNt70117 WHERE ph = '8095550108'")
            Assert.Equal(1, dtNotes.Rows.Count)
            Assert.Equal("300", dtNotes.Rows(0)("ExtTo").ToString)
            Assert.Equal("201", dtNotes.Rows(0)("ExtFrm").ToString)
            Assert.Equal("CT2", dtNotes.Rows(0)("slsmIdTo").ToString)
            Assert.Equal("cms-target-host", dtNotes.Rows(0)("hstnmTo").ToString)
            Assert.StartsWith("Wants a refund", dtNotes.Rows(0)("nte").ToString)
        End Using
    End Sub

    ' A blind transfer that fails (the line chosen holds no call) keeps the call and leaves
    ' transfer mode on, so the call is handed over once its line is chosen.
    <Fact>
    Public Sub FailedTransferKeepsTheCallAndTransferMode()
        Using frm As frmCMS = CreateOnlineForm()
            Dial(frm, "55501")
            Click(frm, "BnTransferDial")
            frm.cboLineSel.SelectedIndex = 1
            frm.cmbNumberToDial.Text = "200"
            PressEnterInNumberToDial(frm)
            Assert.True(frm.vsuao.IsLineBusy(0))
            Assert.Equal("Transfer to", frm.lblScrDisplay.Text)

            frm.cboLineSel.SelectedIndex = 0
            PressEnterInNumberToDial(frm)
            Assert.False(frm.vsuao.IsLineBusy(0))
        End Using
    End Sub

    ' When the agent the note was left for takes the call, the note shows.
    <Fact>
    Public Sub UrgentNoteShowsWhenTheTransferredCallIsTaken()
        Sql("DELETE FROM dtLmTrNt70117 WHERE ph = '8095550109'")
        Sql("INSERT INTO dtLmTrNt70117 (ntky, ph, ExtTo, slsmIdTo, hstnmTo, ExtFrm, nte, dt) VALUES ('cms-note-9', '8095550109', '201', '', '', '300', 'Call back after six', ?)", Now)
        Using frm As frmCMS = CreateOnlineForm()
            AnswerQueueCall(frm, "cms-call-9", "8095550109")
            CallPrivate(frm, "ProgressTimer_Tick", frm, EventArgs.Empty)
            Assert.Equal("Call back after six", frm.txtCallUrgentNote.Text)
            Assert.Equal("8095550109", frm.txtTransferNotePhone.Text)
        End Using
    End Sub

    ' Three-way dials the number typed on a free line and joins it to the call up, both live;
    ' the added call is recorded as every call is.
    <Fact>
    Public Sub ThreeWayAddsACallerWithBothCallsLive()
        Using frm As frmCMS = CreateOnlineForm()
            Dial(frm, "55501")
            Click(frm, "BnThreeWay")
            Assert.Equal("Conference to", frm.lblScrDisplay.Text)
            frm.cmbNumberToDial.Text = "55503"
            PressEnterInNumberToDial(frm)
            Click(frm, "BnThreeWay")
            Assert.True(frm.vsuao.IsLineBusy(0))
            Assert.True(frm.vsuao.IsLineBusy(1))
            Assert.False(frm.vsuao.IsLineHold(0))
            Assert.False(frm.vsuao.IsLineHold(1))
            Assert.True(frm.vsuao.IsRecording(1))
            Assert.Equal("Dial to", frm.lblScrDisplay.Text)
        End Using
    End Sub

    ' Every call is recorded: a dialed call and an answered one each leave a wave file of
    ' their length and a row in the agent's recorded calls.
    <Fact>
    Public Sub EveryCallIsRecorded()
        Sql("DELETE FROM dtLmCRcd70110 WHERE slsmid = ?", AgentId)
        Using frm As frmCMS = CreateOnlineForm()
            Dial(frm, "55501")
            Threading.Thread.Sleep(1100)
            Click(frm, "cmdHangupCall")
            AnswerQueueCall(frm, "cms-call-10", "8095550110")
            Threading.Thread.Sleep(1100)
            Click(frm, "cmdHangupCall")
        End Using
        Dim dtCalls As DataTable = Rows("SELECT * FROM dtLmCRcd70110 WHERE slsmid = ? ORDER BY id", AgentId)
        Assert.Equal({"55501", "8095550110"}, dtCalls.Rows.Cast(Of DataRow).Select(Function(r) r("ph").ToString).ToArray())
        For Each r As DataRow In dtCalls.Rows
            Dim strFile As String = r("Pthflenm").ToString.Replace("\", "/")
            Assert.True(File.Exists(strFile), strFile)
            Assert.True(New FileInfo(strFile).Length > 8000, strFile)
        Next
    End Sub

    ' An account stored with a proxy and no domain goes on line, with its proxy as the domain.
    <Fact>
    Public Sub AccountWithoutADomainGoesOnLineWithItsProxy()
        CreateForm().Dispose()
        Sql("UPDATE dtSpSrvr92101 SET LocDom = '' WHERE AccNm = 'CmsAccount'")
        MessageBoxes.Shown.Clear()
        Using frm As frmCMS = CmsForm.Create()
            frm.vsuao.CreateControl()
            Dim h As IntPtr = frm.vsuao.Handle
            frm.cmdOnOffLine.Text = "Go On"
            Click(frm, "cmdOnOffLine")
            Assert.DoesNotContain(MessageBoxes.Shown.ToList(), Function(m) m.Contains("Please enter the SIP proxy address or URI."))
            Assert.Equal("Go Off", frm.cmdOnOffLine.Text)
            Assert.True(frm.vsuao.IsLineOpen(0))
            Assert.Equal("127.0.0.1", frm.vstrVoIpSIPDomainServer)
        End Using
    End Sub

    ' A call offered a second time before it stops ringing, whose caller then gives up, is
    ' still kept as a missed call with the caller's number.
    <Fact>
    Public Sub CallOfferedAgainThenGivenUpIsMissedWithItsNumber()
        Using frm As frmCMS = CreateOnlineForm()
            RingQueueCall(frm, "cms-call-18", "8095550118")
            frm.vsuao.RaiseIncomingCall("cms-call-18", "", "8095550118", "sip:8095550118@127.0.0.1", "sip:201@127.0.0.1")
            Application.DoEvents()
            frm.vsuao.RaiseIncomingCallCancelled("cms-call-18")
            Application.DoEvents()
            Assert.Equal("8095550118", RecordedCalls("cms-call-18").Rows(0)("ph").ToString)
        End Using
    End Sub

End Class
