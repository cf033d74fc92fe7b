''' <summary>
''' The supervisor's jobs of the console: recorded and queue calls, exports, the live
''' status board, listening and coaching, quality review, handing a queued call
''' to an agent, queue pause and breaks, wrap-up and disposition, login time and
''' pay and station presence.
''' </summary>
Public Class SupervisorTests

#Region "Set-up"

    ''' <summary>
    ''' Used both as the console's monitoring host and as one of the station rows, so StationStatus
    ''' and StationRow read back the console's own row.
    ''' </summary>
    Private Const HostName As String = "SUPHOST01"

    ''' <summary>
    ''' The console as Load leaves it past the activation check, with the agent lists and the "ALL"
    ''' choices of the search panels that Load fills, and the windows of the query grids as a shown
    ''' form has them (a grid's current row is set only on its window).
    ''' </summary>
    Private Shared Function CreateConsole() As frmCMS
        ' Earlier consoles are silenced before any rows are written, so their ticking timers
        ' cannot overwrite what this test sets up.
        StopEarlierConsoles()
        Sql("DELETE FROM dtSpSrvr92101 WHERE AccNm = 'SupAccount'")
        Dim strRecordings As String = IO.Path.Combine(IO.Path.GetTempPath(), "sup-recordings")
        IO.Directory.CreateDirectory(strRecordings)
        ' The account row is replaced so that call recordings go to a temp folder. The trailing ?
        ' takes the folder path as a positional parameter.
        Sql("INSERT INTO dtSpSrvr92101 (AccNm, LgUsr, Pwd, DplyNm, LocDom, VopSpPxy, TtGrlLn, OnRgstrSipPxy, OnGrlUsrSip, OnDplyNmGrl, AnsMshOn, CallRecPath) VALUES ('SupAccount', '301', '301', 'Supervisor 301', '127.0.0.1', '127.0.0.1', 2, 1, 1, 1, 0, ?)", strRecordings)
        ' Makes the account just inserted the configured default for every console created
        ' afterwards.
        Sql("UPDATE dtCfCfgn35001 SET SpAccntDef = 'SupAccount'")
        ' These shared variables outlive a test. Resetting them keeps one test's account, host and
        ' user from carrying into the next console.
        EvviTixVariables.vstrSipServerAccountSelectedDefault = ""
        EvviTixVariables.vstrSipServerAccountSelected = ""
        EvviTixVariables.varStrStationHostNameMonitoring = HostName
        EvviTixVariables.varSalesmanId = "SUP1"
        EvviTixVariables.varSalesmanName = "Sara Supervisor"
        Dim frm As frmCMS = CmsForm.Create()
        ' Fills the agent and queue combos through the same form methods, with the stored
        ' procedures named here.
        frm.FillComboSqlSpUsersInfLocal("{call spGetSQLAgentAgSctylst}", 2, "", sqlConncnConEvviTix, 0)
        frm.FillComboSqlSpQueueInfLocal("{call spGetSQLAllACDMnu55101}", 2, "", sqlConncnConEvviTix, 0)
        ' "ALL" is appended after the loaded items on all ten combos, including the ID filters.
        For Each cmbAll As ComboBox In {frm.cmbUserFilter, frm.cmbUserIDFilter, frm.cmbUserFilterQ, frm.cmbUserIDFilterQ, frm.cmbQueueList, frm.cmbQueueQV, _
                                         frm.cmbUserFilterQV, frm.cmbUserIDFilterQV, frm.cmbSupervFilterQV, frm.cmbSupervIDFilterQV}
            cmbAll.Items.Add("ALL")
        Next
        ' Selecting the last index picks the "ALL" just added, but only on these six combos; the
        ' ID filters keep no selection. This makes the searches cover all agents and queues.
        For Each cmbAll As ComboBox In {frm.cmbUserFilter, frm.cmbUserFilterQ, frm.cmbQueueList, frm.cmbQueueQV, frm.cmbUserFilterQV, frm.cmbSupervFilterQV}
            cmbAll.SelectedIndex = cmbAll.Items.Count - 1
        Next
        For Each ctl As Control In {frm.dgrdCallList, frm.dgrdQueueCalls, frm.dgrdSupervisions, frm.vsuao}
            ctl.CreateControl()
            ' Reading Handle forces the window to exist. The variable is otherwise unused.
            Dim hCtl As IntPtr = ctl.Handle
        Next
        ' Kept so that the next CreateConsole can stop this console's timers.
        m_lstConsoles.Add(frm)
        Return frm
    End Function

    Private Shared ReadOnly m_lstConsoles As New List(Of frmCMS)

    ''' <summary>
    ''' Stops the timers of the consoles of earlier tests: the form has no Dispose of its
    ''' components, so they would go on ticking and write this station's state.
    ''' </summary>
    Private Shared Sub StopEarlierConsoles()
        For Each frmOld As frmCMS In m_lstConsoles
            ' The form's private components field is read by reflection, because its timers are
            ' reachable only through that container.
            Dim objComponents As ComponentModel.IContainer = CType(GetType(frmCMS).GetField("components", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(frmOld), ComponentModel.IContainer)
            For Each tmrOld As Timer In objComponents.Components.OfType(Of Timer)()
                ' Disabling each timer stops its Tick; the form itself stays alive in the list
                ' until it is cleared.
                tmrOld.Enabled = False
            Next
        Next
        m_lstConsoles.Clear()
    End Sub

    ''' <summary>The console of CreateConsole, gone on line with the Go On button.</summary>
    Private Shared Function CreateOnlineConsole() As frmCMS
        Dim frm As frmCMS = CreateConsole()
        ' The handler is given the "Go On" caption before the click, so it takes the going-on-line
        ' path.
        frm.cmdOnOffLine.Text = "Go On"
        CallPrivate(frm, "cmdOnOffLine_Click", frm.cmdOnOffLine, EventArgs.Empty)
        ' Pumps the messages the click posted, so the console's state is settled before the test
        ' checks it.
        Application.DoEvents()
        Return frm
    End Function

    ''' <summary>
    ''' Agents on line for the status board, one per state, an agent off line and the supervisor's
    ''' own station.
    ''' </summary>
    Private Shared Sub StationsOnLine()
        ' The table is emptied first so the board shows exactly these six stations.
        Sql("DELETE FROM dtLmSttn70101")
        For Each vAgent As Object() In {New Object() {"PC-ALBA", "A1", "Alba Agent", "201", "Idle", 1, "", "", "", "00:10:00"}, _
                                        New Object() {"PC-BETO", "A2", "Beto Agent", "202", "busy", 1, "8095550101", "Ana Diaz", "00:03:27", "00:20:00"}, _
                                        New Object() {"PC-CARLA", "A3", "Carla Agent", "203", "Break", 1, "", "", "", "00:30:00"}, _
                                        New Object() {"PC-DANI", "A4", "Dani Agent", "204", "Offline Queue", 1, "", "", "", "00:40:00"}, _
                                        New Object() {"PC-EVA", "A5", "Eva Agent", "205", "Off line", 0, "", "", "", ""}, _
                                        New Object() {HostName, "SUP1", "Sara Supervisor", "301", "Idle", 1, "", "", "", "00:50:00"}}
            ' Each array gives, in order: host, id, name, extension, status, on-line flag,
            ' customer phone, customer name, call duration and login duration. The cab is built
            ' from the extension, e.g. "ST-" & "202" gives "ST-202", and the date is today as
            ' yyyy-MM-dd.
            Sql("INSERT INTO dtLmSttn70101 (hstnm, slsmid, slsmn, usrExt, sttus, oln, ph, nm, clldur, tmLgDur, cab, GrpNm, dt) VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, 'Sales', ?)", _
                vAgent(0), vAgent(1), vAgent(2), vAgent(3), vAgent(4), vAgent(5), vAgent(6), vAgent(7), vAgent(8), vAgent(9), "ST-" & CStr(vAgent(3)), Today.ToString("yyyy-MM-dd"))
        Next
    End Sub

    ''' <summary>The status board refreshed by its timer.</summary>
    Private Shared Sub RefreshBoard(ByVal frm As frmCMS)
        ' The tick handler is called directly, so the board refreshes at once instead of waiting
        ' for the timer interval.
        CallPrivate(frm, "TimerRefreshUsers_Tick", frm.TimerRefreshUsers, EventArgs.Empty)
    End Sub

    ''' <summary>The agent of the board chosen with a double click on its row.</summary>
    Private Shared Sub ChooseAgent(ByVal frm As frmCMS, ByVal pAgent As String)
        frm.dgrdListCallStatus.ClearSelection()
        ' First throws if no row has pAgent in column 0. The double-click handler reads the row
        ' selected here.
        frm.dgrdListCallStatus.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells(0).Value) = pAgent).Selected = True
        CallPrivate(frm, "dgrdListCallStatus_DoubleClick", frm.dgrdListCallStatus, EventArgs.Empty)
    End Sub

    Private Shared Function BoardColumn(ByVal frm As frmCMS, ByVal pColumn As Integer) As String()
        ' Skips the grid's empty new-row line, so the array has one entry per listed agent.
        Return frm.dgrdListCallStatus.Rows.Cast(Of DataGridViewRow).Where(Function(r) Not r.IsNewRow).Select(Function(r) CStr(r.Cells(pColumn).Value)).ToArray
    End Function

    ''' <summary>
    ''' A click as the user makes it: a tool strip item's PerformClick, or the Click event of a
    ''' control (the form is not shown, so a button's PerformClick would not reach it); then the
    ''' posted events.
    ''' </summary>
    Private Shared Sub Click(ByVal obj As Object)
        ' Tool strip items reach their handlers through PerformClick even on a form that is not
        ' shown.
        If TypeOf obj Is ToolStripItem Then
            CType(obj, ToolStripItem).PerformClick()
            Application.DoEvents()
        Else
            RaiseClick(CType(obj, Control))
        End If
    End Sub


    ''' <summary>
    ''' Answers the folder dialogs the code opens with folder pFolder and OK, as the user who picks
    ''' a folder does.
    ''' </summary>
    Friend Class FolderChoice
        Implements IDisposable
        Private ReadOnly m_strFolder As String
        ''' <summary>
        ''' A 100 ms timer on the test thread; it ticks inside the modal dialog's message loop, so
        ''' it can answer the dialog from within that loop.
        ''' </summary>
        Private WithEvents tmrDialogs As New Timer With {.Interval = 100}

        Public Sub New(ByVal pFolder As String)
            m_strFolder = pFolder
            tmrDialogs.Start()
        End Sub

        Private Sub tmrDialogs_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tmrDialogs.Tick
            ' ToList copies the open forms, because closing a dialog changes Application.OpenForms
            ' during the loop.
            For Each frmDialog As Form In Application.OpenForms.Cast(Of Form).ToList
                Dim fldOwner = frmDialog.GetType.GetField("owner", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
                ' A form counts as a folder dialog only when its non-public owner field holds a
                ' FolderBrowserDialog; every other form is left untouched.
                If fldOwner IsNot Nothing AndAlso TypeOf fldOwner.GetValue(frmDialog) Is FolderBrowserDialog Then
                    CType(fldOwner.GetValue(frmDialog), FolderBrowserDialog).SelectedPath = m_strFolder
                    ' Setting DialogResult on the modal form closes it and returns OK to the code
                    ' that opened it, with SelectedPath already set.
                    frmDialog.DialogResult = DialogResult.OK
                End If
            Next
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            ' Stops the answering, so a dialog opened after the Using block waits for a real user.
            ' Each export click must therefore sit inside its own FolderChoice scope.
            tmrDialogs.Stop()
            tmrDialogs.Dispose()
        End Sub
    End Class

    Private Shared Function NewFolder() As String
        ' The first 8 hex digits of a new GUID give each call its own empty folder. Workbook's
        ' Assert.Single relies on this.
        Dim strFolder As String = IO.Path.Combine(IO.Path.GetTempPath(), "sup" & Guid.NewGuid.ToString("N").Substring(0, 8))
        IO.Directory.CreateDirectory(strFolder)
        Return strFolder
    End Function

    ''' <summary>The sound the console plays (its DirectX audio).</summary>
    Private Shared Function Player(ByVal frm As frmCMS) As Microsoft.DirectX.AudioVideoPlayback.Audio
        ' The private g_audioFile field is read so that the player's state and duration can be
        ' checked after the play, pause and stop clicks.
        Return CType(GetType(frmCMS).GetField("g_audioFile", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(frm), Microsoft.DirectX.AudioVideoPlayback.Audio)
    End Function

    ''' <summary>Two recorded calls of today, each with its recording; returns their files.</summary>
    Private Shared Function RecordTwoCalls(ByVal pFolder As String) As String()
        Dim strFiles() As String = {IO.Path.Combine(pFolder, "rec-ana.wav"), IO.Path.Combine(pFolder, "rec-bruno.wav")}
        ' The second argument sets the recording length; RecordedCallsAreListedFoundAndPlayed
        ' expects a Duration of 3.0 for the second file.
        WriteWave(strFiles(0), 2)
        WriteWave(strFiles(1), 3)
        ' Emptying the table leaves exactly these two calls, both dated today. Each row's Pthflenm
        ' points at its recording file.
        Sql("DELETE FROM dtLmCRcd70110")
        Sql("INSERT INTO dtLmCRcd70110 (ph, nm, slsmid, slsmn, dt, tm, tmini, tmfin, tmdur, clltp, cllid, Pthflenm) VALUES ('8095550101', 'Ana Diaz', 'A1', 'Alba Agent', ?, ?, ?, ?, '00:02:00', 'Inbound', 'c-1', ?)", _
            Today, Now, Today.AddHours(9), Today.AddHours(9).AddMinutes(2), strFiles(0))
        Sql("INSERT INTO dtLmCRcd70110 (ph, nm, slsmid, slsmn, dt, tm, tmini, tmfin, tmdur, clltp, cllid, Pthflenm) VALUES ('8095550202', 'Bruno Perez', 'A2', 'Beto Agent', ?, ?, ?, ?, '00:03:00', 'Outbound', 'c-2', ?)", _
            Today, Now, Today.AddHours(10), Today.AddHours(10).AddMinutes(3), strFiles(1))
        Return strFiles
    End Function

#End Region

#Region "Recorded and queue calls"

    <Fact>
    Public Sub RecordedCallsAreListedFoundAndPlayed()
        Dim strFolder As String = NewFolder()
        RecordTwoCalls(strFolder)
        Using frm As frmCMS = CreateConsole()
            Click(frm.cmdFilterCalls)
            ' Both calls are dated today, so the unfiltered list counts 2.
            Assert.Equal("2", frm.lblTotalCall.Text)

            frm.cmbSearchBy.SelectedIndex = 0
            ' "bru" finds "Bruno Perez", so the search matches part of the text, and does so
            ' without regard to case.
            frm.cmbSearchParams.Text = "bru"
            Click(frm.btnFind)
            ' The find moves the grid's current row to the match. Column 2 holds the customer
            ' name.
            Assert.Equal("Bruno Perez", frm.dgrdCallList.Item(frm.dgrdCallList.CurrentRowIndex, 2).ToString)

            Click(frm.tstbtnPlayWave)
            Assert.True(Player(frm).Playing)
            Assert.Equal(3.0, Player(frm).Duration)
            Click(frm.tstbtnPauseWave)
            Assert.True(Player(frm).Paused)
            Click(frm.tstbtnStopWave)
            Assert.True(Player(frm).Stopped)
        End Using
    End Sub

    <Fact>
    Public Sub RecordingsAreCopiedToTheFolderChosen()
        Dim strFolder As String = NewFolder()
        Dim strSelected As String = NewFolder()
        Dim strAll As String = NewFolder()
        RecordTwoCalls(strFolder)
        Using frm As frmCMS = CreateConsole()
            Click(frm.cmdFilterCalls)
            frm.cmbSearchBy.SelectedIndex = 0
            frm.cmbSearchParams.Text = "Bruno"
            Click(frm.btnFind)
            ' The FolderChoice scope wraps only this click, so the selected export goes to
            ' strSelected and the full export below goes to strAll.
            Using New FolderChoice(strSelected)
                Click(frm.tstBtnExportSel)
            End Using
            Using New FolderChoice(strAll)
                Click(frm.tstBtnExportAll)
            End Using
        End Using
        ' Export Selected copies only the file of the current row, found above, while Export All
        ' copies both recordings.
        Assert.Equal({"rec-bruno.wav"}, IO.Directory.GetFiles(strSelected).Select(Function(f) IO.Path.GetFileName(f)).ToArray)
        ' Sorted because GetFiles does not promise any order.
        Assert.Equal({"rec-ana.wav", "rec-bruno.wav"}, IO.Directory.GetFiles(strAll).Select(Function(f) IO.Path.GetFileName(f)).OrderBy(Function(f) f).ToArray)
    End Sub

    ''' <summary>Queue calls of today: two of the queue Sales, one of Support.</summary>
    Private Shared Sub QueueThreeCalls()
        ' The two queue menu rows are replaced, so Sales and Support both exist for the queue
        ' combos.
        Sql("DELETE FROM dtAcaMnu55101 WHERE MnuNm IN ('Sales', 'Support')")
        Sql("INSERT INTO dtAcaMnu55101 (MnuNm, ExtNo) VALUES ('Sales', '500'), ('Support', '600')")
        Sql("DELETE FROM dtLmCRQu70112")
        For Each vCall As Object() In {New Object() {"8095550101", "Ana Diaz", "Sales", "ACCEPTED", "q-1", 9}, New Object() {"8095550202", "Bruno Perez", "Support", "ACCEPTED", "q-2", 10}, _
                                       New Object() {"8095550303", "Carla Ruiz", "Sales", "ADBANDONED", "q-3", 11}}
            ' Each array gives phone, name, queue, status, call id and the hour of the call. Every
            ' call starts at that hour today and ends 20 seconds later.
            Sql("INSERT INTO dtLmCRQu70112 (ph, Nm, CllTp, Grp, sttus, usrAcc, cllid, InctmIni, InctmFin, InctmDur, slsmId, slsmn, lne, svcslvl, QueueEnbld) VALUES (?, ?, 'Inbound', ?, ?, 'HANG UP', ?, ?, ?, '00:00:20', 'A1', 'Alba Agent', '1', 20, 1)", _
                vCall(0), vCall(1), vCall(2), vCall(3), vCall(4), Today.AddHours(CInt(vCall(5))), Today.AddHours(CInt(vCall(5))).AddSeconds(20))
        Next
    End Sub

    <Fact>
    Public Sub QueueCallsOfTheQueueChosenAreListedAndFound()
        QueueThreeCalls()
        Using frm As frmCMS = CreateConsole()
            ' With Sales chosen, the list holds its two calls and leaves out the one of Support.
            frm.cmbQueueList.SelectedIndex = frm.cmbQueueList.Items.IndexOf("Sales")
            Click(frm.cmdFilterCallsQ)
            Assert.Equal("2", frm.lblTotalQueue.Text)
            ' Index 1 searches by phone. The full number of the third call finds it, and column 1
            ' holds its name.
            frm.cmbSearchByQ.SelectedIndex = 1
            frm.cmbSearchParamsQ.Text = "8095550303"
            Click(frm.btnFindQ)
            Assert.Equal("Carla Ruiz", frm.dgrdQueueCalls.Item(frm.dgrdQueueCalls.CurrentRowIndex, 1).ToString)
        End Using
    End Sub

#End Region

#Region "Export to Excel"

    ''' <summary>The cells of an exported workbook (the Excel stand-in saves them tab-separated).</summary>
    Private Shared Function Workbook(ByVal pFolder As String, ByVal pPrefix As String) As String()()
        Dim strFiles() As String = IO.Directory.GetFiles(pFolder, pPrefix & "*.xlsx")
        ' Exactly one file with the prefix must exist, which is why each export test uses a fresh
        ' folder.
        Assert.Single(strFiles)
        ' Each line is a row and each tab-separated field a cell, so strCells(r)(c) is row r,
        ' column c, with row 0 the header.
        Return IO.File.ReadAllLines(strFiles(0)).Select(Function(l) l.Split(ControlChars.Tab)).ToArray
    End Function

    <Fact>
    Public Sub RecordedCallsAreExportedToAWorkbook()
        Dim strFolder As String = NewFolder()
        Dim strFiles() As String = RecordTwoCalls(strFolder)
        Dim strExport As String = NewFolder()
        Using frm As frmCMS = CreateConsole()
            Click(frm.cmdFilterCalls)
            Using New FolderChoice(strExport)
                Click(frm.tstbtnCallRecExportXls)
            End Using
        End Using
        Dim strCells()() As String = Workbook(strExport, "rrpt")
        ' The header plus the two recorded calls. Skip(1) passes over the first column before
        ' phone, name and type.
        Assert.Equal(3, strCells.Length)
        Assert.Equal({"Phone", "Name", "Type"}, strCells(0).Skip(1).Take(3).ToArray)
        Assert.Equal({"8095550101", "Ana Diaz", "Inbound"}, strCells(1).Skip(1).Take(3).ToArray)
        Assert.Equal({"8095550202", "Bruno Perez", "Outbound"}, strCells(2).Skip(1).Take(3).ToArray)
        ' Column 15 of Bruno's row is the path of his recording file, as RecordTwoCalls returned
        ' it.
        Assert.Equal(strFiles(1), strCells(2)(15))
    End Sub

    <Fact>
    Public Sub QueueCallsAndQueueStatisticsAreExportedToWorkbooks()
        QueueThreeCalls()
        Dim strExport As String = NewFolder()
        Using frm As frmCMS = CreateConsole()
            ' The queue list is left at "ALL", so all three calls of both queues are listed and
            ' exported.
            Click(frm.cmdFilterCallsQ)
            frm.cmbQueueStatistics.SelectedIndex = frm.cmbQueueStatistics.Items.IndexOf("Sales")
            Click(frm.btnShowQStatistics)
            Using New FolderChoice(strExport)
                Click(frm.tstbtnCallQueueExportXls)
                Click(frm.tstBtnExportQS)
            End Using
        End Using
        Dim strQueue()() As String = Workbook(strExport, "qrpt")
        Assert.Equal({"Phone", "Name", "Type", "Queue", "Status"}, strQueue(0).Take(5).ToArray)
        ' The header plus three calls. The 11:00 call lands in the last row.
        Assert.Equal(4, strQueue.Length)
        Assert.Equal({"8095550303", "Carla Ruiz", "Inbound", "Sales", "ADBANDONED"}, strQueue(3).Take(5).ToArray)
        ' The statistics of the queue chosen above are exported to their own workbook, with the
        ' prefix Qsrpt.
        Dim strStats()() As String = Workbook(strExport, "Qsrpt")
        Assert.Equal("Status", strStats(0)(0))
        Assert.True(strStats.Length > 1)
    End Sub

    <Fact>
    Public Sub OrdersListedAreExportedToAWorkbook()
        Sql("DELETE FROM dtIvWhse15111 WHERE rxcd = 'SUPB'")
        ' The branch row has code 9901, the same value the orders store in idLcton.
        Sql("INSERT INTO dtIvWhse15111 (rxcd, rxnm, codeID) VALUES ('SUPB', 'Supervisor Branch', 9901)")
        Dim intBranch As Integer = 9901
        ' Emptying the orders table leaves only the two orders inserted here, both dated today.
        Sql("DELETE FROM dtSoRtOh20109")
        Sql("INSERT INTO dtSoRtOh20109 (IdOrd, sttus, slsmId, dt, tm, Ph, nm, idLcton) VALUES ('SP1', 'RECEIVED', 'A1', ?, ?, '8095550101', 'Ana Diaz', ?), ('SP2', 'RECEIVED', 'A2', ?, ?, '8095550202', 'Bruno Perez', ?)", _
            Today, Now, intBranch, Today, Now, intBranch)
        Dim strExport As String = NewFolder()
        Using frm As frmCMS = CreateConsole()
            Click(frm.cmdFilterCallsQO)
            Using New FolderChoice(strExport)
                Click(frm.tstbtnExportOrder)
            End Using
        End Using
        Dim strCells()() As String = Workbook(strExport, "orpt")
        Assert.Equal({"id", "IdOrd", "sttus"}, strCells(0).Take(3).ToArray)
        ' Column 1 of each data row holds the order id. The ids are sorted because the export
        ' order is not asserted.
        Assert.Equal({"SP1", "SP2"}, strCells.Skip(1).Select(Function(r) r(1)).OrderBy(Function(o) o).ToArray)
    End Sub

#End Region

#Region "Live agent status board"

    <Fact>
    Public Sub StatusBoardListsTheAgentsOnLineWithTheirStateAndCounts()
        StationsOnLine()
        Using frm As frmCMS = CreateConsole()
            RefreshBoard(frm)
            ' Only four agents are listed: the agent with on-line flag 0 and the supervisor's own
            ' host are left out, and the others keep the order they were inserted in.
            Assert.Equal({"Alba Agent", "Beto Agent", "Carla Agent", "Dani Agent"}, BoardColumn(frm, 0))
            ' Durations are shown as mm:ss. The busy agent shows the call's 00:03:27, while the
            ' others show their login time, e.g. 00:10:00 becomes [10:00].
            Assert.Equal({"Idle [10:00]", "busy [03:27]", "Break [30:00]", "Offline Queue [40:00]"}, BoardColumn(frm, 2))
            ' Only the busy agent has a customer, shown as phone and name in brackets.
            Assert.Equal({"", "(8095550101 Ana Diaz)", "", ""}, BoardColumn(frm, 3))
            Assert.Equal({"201", "202", "203", "204"}, BoardColumn(frm, 4))
            Assert.Equal("4", frm.lblTotalUsers.Text)
            ' The order is idle, busy, break, off-queue and queued counts. The queued count is 2.
            Assert.Equal({"1", "1", "1", "1", "2"}, {frm.txtTotalUserIdle.Text, frm.txtTotalUserBusy.Text, frm.txtTotalUsersBreak.Text, frm.txtTotalUserOffline.Text, frm.txtTotalUserQueued.Text})
        End Using
    End Sub

    <Fact>
    Public Sub StatusBoardFilterListsOnlyTheStateChosen()
        StationsOnLine()
        Using frm As frmCMS = CreateConsole()
            Click(frm.btnAppllyFilterUsers)
            frm.rbFilterBusy.Checked = True
            ' Closing the filter panel applies the state chosen, which leaves only the busy agent.
            Click(frm.btnCloseUserFilter)
            Assert.Equal({"Beto Agent"}, BoardColumn(frm, 0))
            frm.rbFilterBreak.Checked = True
            ' Changing the option alone does not reload the list; the next refresh uses the new
            ' option, so the filter holds across timer ticks.
            RefreshBoard(frm)
            Assert.Equal({"Carla Agent"}, BoardColumn(frm, 0))
        End Using
    End Sub

#End Region

#Region "Listen in, barge in, coach"

    <Fact>
    Public Sub SupervisorListensToTheAgentChosenWithTheMicrophoneMuted()
        StationsOnLine()
        Using frm As frmCMS = CreateOnlineConsole()
            RefreshBoard(frm)
            ChooseAgent(frm, "Beto Agent")
            ' Double-clicking the agent fills the selected extension, host and customer fields
            ' from that agent's board row.
            Assert.Equal({"202", "PC-BETO", "8095550101", "Ana Diaz"}, {frm.txtExtensionSelected.Text, frm.txtHostnameSelected.Text, frm.txtPhoneClient.Text, frm.txtClientName.Text})
            Click(frm.tstbtnStartSession)
            Assert.Equal("Stop", frm.tstbtnStartSession.Text)
            Assert.True(frm.vsuao.IsLineBusy(0))
            Assert.True(frm.CheckMuteMic.Checked)
            Click(frm.tstbtnStartSession)
            Assert.Equal("Start", frm.tstbtnStartSession.Text)
            Assert.False(frm.vsuao.IsLineBusy(0))
            Assert.False(frm.CheckMuteMic.Checked)
            Assert.Equal("", frm.txtPhoneClient.Text)
        End Using
    End Sub

    Private Shared Function Coaching(ByVal pHost As String) As DataTable
        ' The coaching rows of one host, with extension, cut and enabled flag, as the supervisor's
        ' actions leave them.
        Return Rows("SELECT ExtNo, cut, enbld FROM dtAgchng20101 WHERE hstnm = ?", pHost)
    End Function

    <Fact>
    Public Sub CoachingBargeInInterceptAndBreakReachTheAgentsStation()
        StationsOnLine()
        Sql("DELETE FROM dtAgchng20101")
        Sql("DELETE FROM dtLmInfo70102")
        ' The agent's info row exists before the clicks, so the barge-in and intercept writes land
        ' in a row that Rows(0) can read.
        Sql("INSERT INTO dtLmInfo70102 (hstnm) VALUES ('PC-BETO')")
        Using frm As frmCMS = CreateOnlineConsole()
            RefreshBoard(frm)
            ChooseAgent(frm, "Beto Agent")
            Click(frm.tstbtnWhisper)
            ' The first Whisper click leaves a single coaching row with enbld 1 for the agent's
            ' host. The second click removes it again.
            Assert.Equal(1, CInt(Coaching("PC-BETO").Rows.Cast(Of DataRow).Single()("enbld")))
            Click(frm.tstbtnWhisper)
            Assert.Equal(0, Coaching("PC-BETO").Rows.Count)

            Click(frm.tstbtnStartSession)
            Click(frm.tstbtnBargeIn)
            Assert.False(frm.vsuao.IsLineBusy(0))
            Assert.False(frm.CheckMuteMic.Checked)
            Dim rowInfo As DataRow = Rows("SELECT trnfrExt, trnfrCll, trnfrCllMnOn FROM dtLmInfo70102 WHERE hstnm = 'PC-BETO'").Rows(0)
            Assert.Equal({"301", "1", "1"}, {rowInfo(0).ToString, rowInfo(1).ToString, rowInfo(2).ToString})
            ' Intercept keeps the extension and the first flag, and sets the last flag to 0.
            Click(frm.tstbtnIntercept)
            rowInfo = Rows("SELECT trnfrExt, trnfrCll, trnfrCllMnOn FROM dtLmInfo70102 WHERE hstnm = 'PC-BETO'").Rows(0)
            Assert.Equal({"301", "1", "0"}, {rowInfo(0).ToString, rowInfo(1).ToString, rowInfo(2).ToString})

            Click(frm.tstbtnEndSession)
            ' Ending the session leaves one coaching row with enbld 3.
            Assert.Equal(3, CInt(Coaching("PC-BETO").Rows.Cast(Of DataRow).Single()("enbld")))
        End Using
    End Sub

#End Region

#Region "Quality review of supervised calls"

    ''' <summary>Reviews the call of agent pAgent of the board with valuation pValuation.</summary>
    Private Shared Sub ReviewCall(ByVal frm As frmCMS, ByVal pAgent As String, ByVal pValuation As String, ByVal pNote As String)
        ChooseAgent(frm, pAgent)
        ' The valuation and note are typed before Save, which stores them with the agent's board
        ' row.
        frm.cmbValuation.Text = pValuation
        frm.txtNote.Text = pNote
        Click(frm.tstSave)
    End Sub

    <Fact>
    Public Sub ReviewOfASupervisedCallIsSavedListedAndFound()
        StationsOnLine()
        ' Alba is given a customer here so her review has a phone of its own.
        Sql("UPDATE dtLmSttn70101 SET ph = '8095550303', nm = 'Carla Ruiz' WHERE hstnm = 'PC-ALBA'")
        Sql("DELETE FROM dtLmSpCl70118")
        Using frm As frmCMS = CreateConsole()
            RefreshBoard(frm)
            ReviewCall(frm, "Beto Agent", "Good", "Greeted the customer by name")
            ReviewCall(frm, "Alba Agent", "Poor", "Long hold")
            ' The eraser clears the selected customer. The Save after it adds no row, since only
            ' two reviews are found below.
            Click(frm.tstEraser)
            Assert.Equal({"", ""}, {frm.txtPhoneClient.Text, frm.txtClientName.Text})
            Click(frm.tstSave)

            Click(frm.cmdFilterCallsQV)
            ' Index 2 searches by agent name, and "beto" finds Beto's review regardless of case.
            frm.cmbSearchByQV.SelectedIndex = 2
            frm.cmbSearchParamsQV.Text = "beto"
            Click(frm.btnFindQV)
            Dim intRow As Integer = frm.dgrdSupervisions.CurrentRowIndex
            ' Columns 1, 2, 3, 7 and 8 of the current row hold phone, customer, agent, supervisor
            ' and valuation.
            Assert.Equal({"8095550101", "Ana Diaz", "Beto Agent", "Sara Supervisor", "Good"}, _
                         {1, 2, 3, 7, 8}.Select(Function(c) frm.dgrdSupervisions.Item(intRow, c).ToString).ToArray)
        End Using
        Dim dtReviews As DataTable = Rows("SELECT ph, slsmId, cab, hstnm, ExtNo, Grp, spvsrId, vltn, nte FROM dtLmSpCl70118 ORDER BY id")
        Assert.Equal(2, dtReviews.Rows.Count)
        ' Beto's review takes phone, id, cab, host, extension and group from his station row, and
        ' the supervisor id SUP1 from varSalesmanId.
        Assert.Equal({"8095550101", "A2", "ST-202", "PC-BETO", "202", "Sales", "SUP1", "Good", "Greeted the customer by name"}, dtReviews.Rows(0).ItemArray.Select(Function(v) v.ToString).ToArray)
    End Sub

    <Fact>
    Public Sub EverySupervisionListedIsExportedToTheWorkbook()
        StationsOnLine()
        Sql("UPDATE dtLmSttn70101 SET ph = '8095550303', nm = 'Carla Ruiz' WHERE hstnm = 'PC-ALBA'")
        Sql("DELETE FROM dtLmSpCl70118")
        Dim strExport As String = NewFolder()
        Using frm As frmCMS = CreateConsole()
            RefreshBoard(frm)
            ReviewCall(frm, "Beto Agent", "Good", "Greeted the customer by name")
            ReviewCall(frm, "Alba Agent", "Poor", "Long hold")
            Click(frm.cmdFilterCallsQV)
            Using New FolderChoice(strExport)
                Click(frm.tstBtnExportQualityViewer)
            End Using
        End Using
        Dim strCells()() As String = Workbook(strExport, "srpt")
        Assert.Equal(3, strCells.Length)
        Assert.Equal({"Date", "Phone", "Name", "User"}, strCells(0).Take(4).ToArray)
        ' Each data row is joined as phone, agent and valuation (columns 1, 3 and 8) and sorted,
        ' so the order of the export does not matter.
        Assert.Equal({"8095550101 Beto Agent Good", "8095550303 Alba Agent Poor"}, _
                     strCells.Skip(1).Select(Function(r) r(1) & " " & r(3) & " " & r(8)).OrderBy(Function(r) r).ToArray)
    End Sub

#End Region

#Region "Hand a queued call to an agent"

    ''' <summary>
    ''' The agents of the board, the queues Sales and Support, two calls waiting in Sales and one
    ''' in Support, and the supervisor watching Sales.
    ''' </summary>
    Private Shared Sub CallsWaitingInQueue()
        StationsOnLine()
        Sql("DELETE FROM dtAcaMnu55101 WHERE MnuNm IN ('Sales', 'Support')")
        Sql("INSERT INTO dtAcaMnu55101 (MnuNm, ExtNo) VALUES ('Sales', '500'), ('Support', '600')")
        Sql("DELETE FROM dtLmCRQu70112")
        For Each vCall As Object() In {New Object() {"8095550909", "Gina Soto", "Sales", "w-1", 40}, New Object() {"8095550808", "Hugo Mora", "Sales", "w-2", 20}, _
                                       New Object() {"8095550707", "Ines Vega", "Support", "w-3", 30}}
            ' Calls start 40, 20 and 30 seconds before now in status QUEUE with QueueEnbld 2, so
            ' each one has a known waiting time.
            Sql("INSERT INTO dtLmCRQu70112 (ph, Nm, CllTp, Grp, sttus, cllid, InctmIni, QueueEnbld, lne, Intcll) VALUES (?, ?, 'Inbound', ?, 'QUEUE', ?, ?, 2, '1', 0)", _
                vCall(0), vCall(1), vCall(2), vCall(3), Now.AddSeconds(-CInt(vCall(4))))
        Next
        ' The supervisor's group and monitored group are both Sales, so the Support call is kept
        ' off the waiting list.
        EvviTixVariables.gvstrGralUserLoggedInEnployeeGroup = "Sales"
        EvviTixVariables.gvstrGralUserLoggedInEnployeeGroupMonitoring = "Sales"
    End Sub

    ''' <summary>The waiting calls listed by the queue timer.</summary>
    Private Shared Sub RefreshQueue(ByVal frm As frmCMS)
        ' Calling the tick directly lists the waiting calls at once.
        CallPrivate(frm, "TimerTickTransfer_Tick", frm.TimerTickTransfer, EventArgs.Empty)
    End Sub

    <Fact>
    Public Sub QueuedCallDroppedOnAnAgentIsForwardedToTheAgentsExtension()
        CallsWaitingInQueue()
        Sql("DELETE FROM dtLmCFwd70116")
        Using frm As frmCMS = CreateConsole()
            RefreshBoard(frm)
            RefreshQueue(frm)
            ' Only Sales calls are listed, longest wait first: 40 seconds, then 20. The Support
            ' call is left out.
            Assert.Equal({"8095550909", "8095550808"}, frm.dgrdListQueueTime.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(0).Value)).ToArray)
            frm.dgrdListCallStatus.CreateControl()
            ' The drop point is the middle of Alba's row, 20 pixels in, converted to screen
            ' coordinates. DragEventArgs carries screen coordinates, and the handler finds the
            ' target agent from that point.
            Dim intAgentRow As Integer = Array.IndexOf(BoardColumn(frm, 0), "Alba Agent")
            Dim rctRow As Drawing.Rectangle = frm.dgrdListCallStatus.GetRowDisplayRectangle(intAgentRow, False)
            Dim ptDrop As Drawing.Point = frm.dgrdListCallStatus.PointToScreen(New Drawing.Point(rctRow.Left + 20, rctRow.Top + rctRow.Height \ 2))
            ' The dragged data is row 1 of the waiting list, i.e. the call that has waited 20
            ' seconds.
            Dim objDrag As New DataObject(frm.dgrdListQueueTime.Rows(1))
            CallPrivate(frm, "dgrdListCallStatus_DragDrop", frm.dgrdListCallStatus, New DragEventArgs(objDrag, 0, ptDrop.X, ptDrop.Y, DragDropEffects.Copy, DragDropEffects.Copy))
        End Using
        Dim dtForwarded As DataTable = Rows("SELECT ph, ExtNo, Grp, frwd, slsmId FROM dtLmCFwd70116")
        Assert.Equal(1, dtForwarded.Rows.Count)
        ' One forward row is written, with the dropped call's phone, Alba's extension 201, the
        ' queue, flag 1 and the supervisor's id.
        Assert.Equal({"8095550808", "201", "Sales", "1", "SUP1"}, dtForwarded.Rows(0).ItemArray.Select(Function(v) v.ToString).ToArray)
    End Sub

    <Fact>
    Public Sub QueuedCallRemovedFromTheQueueNoLongerWaits()
        CallsWaitingInQueue()
        Using frm As frmCMS = CreateConsole()
            RefreshQueue(frm)
            ' Row 0 is the call waiting longest, w-1, so that is the call the removal acts on.
            frm.dgrdListQueueTime.CurrentCell = frm.dgrdListQueueTime.Rows(0).Cells(0)
            ' The removal runs inside an AnsweredBoxes scope, as the break option deletion does
            ' further down.
            Using New AnsweredBoxes()
                Click(frm.tstQRemove)
            End Using
            Assert.Equal({"8095550808"}, frm.dgrdListQueueTime.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(0).Value)).ToArray)
        End Using
        Dim rowCall As DataRow = Rows("SELECT QueueEnbld, usrAcc FROM dtLmCRQu70112 WHERE cllid = 'w-1'").Rows(0)
        ' The removed call's row stays in the table but is marked: QueueEnbld 0 and usrAcc
        ' REMOVED.
        Assert.Equal({"0", "REMOVED"}, {rowCall(0).ToString, rowCall(1).ToString})
    End Sub

#End Region

#Region "Pause the queue and breaks"

    Private Shared Function StationStatus() As String
        ' The first row of this host, by id, gives the status the console wrote for its own
        ' station.
        Return Rows("SELECT sttus FROM dtLmSttn70101 WHERE hstnm = ? ORDER BY id", HostName).Rows(0)(0).ToString
    End Function

    <Fact>
    Public Sub PausingTheQueueShowsTheAgentOffTheQueueUntilRestarted()
        StationsOnLine()
        Using frm As frmCMS = CreateOnlineConsole()
            ' BnForwardTo toggles: from on line it writes "Offline Queue", from the paused state
            ' it writes "Restarting", as the two clicks at the end show.
            Click(frm.BnForwardTo)
            Assert.Equal("Offline Queue", StationStatus())
            ' The notify tick is what shows the paused panel and its elapsed-time label.
            CallPrivate(frm, "TimerNotify_Tick", frm.TimerNotify, EventArgs.Empty)
            Assert.True(VisibleSet(frm.tlpQueueOffLine))
            Assert.StartsWith("Elapsed Time : ", frm.lblQueueOffTimer.Text)
            Click(frm.btnRestartQOff)
            Assert.Equal("Restarting", StationStatus())
            Assert.False(VisibleSet(frm.tlpQueueOffLine))
            Click(frm.BnForwardTo)
            Assert.Equal("Offline Queue", StationStatus())
            Click(frm.BnForwardTo)
            Assert.Equal("Restarting", StationStatus())
        End Using
    End Sub

    ''' <summary>The agents of the centre (the users lists of the console).</summary>
    Private Shared Sub AgentsOfTheCentre()
        ' LIKE 'A_' matches "A" followed by exactly one character, so only the test agents are
        ' replaced.
        Sql("DELETE FROM dtAgScty25100 WHERE SlsmId LIKE 'A_'")
        Sql("INSERT INTO dtAgScty25100 (SlsmId, SlsmN, Nm) VALUES ('A1', 'Alba Agent', 'Alba Agent'), ('A2', 'Beto Agent', 'Beto Agent')")
    End Sub

    <Fact>
    Public Sub BreakOptionsAreListedOnceAndBreakTimeLeftIsChanged()
        AgentsOfTheCentre()
        Sql("DELETE FROM dtCfAcde35144")
        Sql("DELETE FROM dtAgTmBk25120")
        ' Beto has 900 left today. This table's date is written as yyyyMMdd, unlike the station
        ' table's yyyy-MM-dd.
        Sql("INSERT INTO dtAgTmBk25120 (slsmid, slsmn, dt, tmlft) VALUES ('A2', 'Beto Agent', ?, 900)", Today.ToString("yyyyMMdd"))
        Using frm As frmCMS = CreateConsole()
            Click(frm.ToolStripMenuItem1)
            Assert.True(VisibleSet(frm.tlpBreakOptionList))
            ' Lunch is added twice but listed once, so the add keeps option names unique.
            For Each strOption As String In {"Lunch", "Training", "Lunch"}
                frm.txtBreakOption.Text = strOption
                Click(frm.btnAddBkOpt)
            Next
            Assert.Equal({"Lunch", "Training"}, frm.lstBreakOptions.Items.Cast(Of Object).Select(Function(o) o.ToString).ToArray)
            frm.lstBreakOptions.SelectedIndex = 0
            Using New AnsweredBoxes()
                Click(frm.btnDelBkOpt)
            End Using
            ' Deleting index 0 removes Lunch from the stored options as well, leaving only
            ' Training.
            Assert.Equal({"Training"}, Rows("SELECT acde FROM dtCfAcde35144").Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString).ToArray)

            Click(frm.UserBreakTimeToolStripMenuItem)
            frm.cmbUserBrkTm.SelectedIndex = frm.cmbUserBrkTm.Items.IndexOf("Beto Agent")
            ' Choosing Beto loads his stored 900; the new 1200 is checked in the table after the
            ' console is gone.
            Assert.Equal("900", frm.txtBreakTime.Text)
            frm.txtBreakTime.Text = "1200"
            Click(frm.btnSaveBk)
        End Using
        Assert.Equal(1200L, CLng(Rows("SELECT tmlft FROM dtAgTmBk25120 WHERE slsmid = 'A2'").Rows(0)(0)))
    End Sub

    <Fact>
    Public Sub RestartAfterABreakPutsThePhoneBackOnLine()
        StationsOnLine()
        Using frm As frmCMS = CreateConsole()
            Assert.False(frm.vsuao.IsLineOpen(0))
            Click(frm.btnRestarBreakTime)
            Assert.True(frm.vsuao.IsLineOpen(0))
            Assert.False(VisibleSet(frm.tlpBreakTime))
            ' The restart also marks the station on line again in its first row.
            Assert.Equal(1, CInt(Rows("SELECT oln FROM dtLmSttn70101 WHERE hstnm = ? ORDER BY id", HostName).Rows(0)(0)))
        End Using
    End Sub

#End Region

#Region "Wrap-up and disposition"

    ''' <summary>The campaign's wrap-up after every call, of pSeconds.</summary>
    Private Shared Sub CampaignWithWrapUp(ByVal frm As frmCMS, ByVal pSeconds As Long)
        ' Turns on the campaign wrap-up with pSeconds as its length; the shared call-type setting
        ' is set to 2 as well.
        frm.m_vboolAgentWrapupTimeEnabledCampaign = True
        frm.m_vlongAgentWrapupTime = pSeconds
        EvviTixVariables.m_gvintCampaignAgentWrapupTimeForCallType = 2
    End Sub

    Private Shared Sub CallAndHangUp(ByVal frm As frmCMS)
        CallNumber(frm)
        HangUp(frm)
    End Sub

    Private Shared Sub CallNumber(ByVal frm As frmCMS)
        frm.cmbNumberToDial.Text = "55501"
        CallPrivate(frm, "DialDirect_Click", frm.DialDirect, EventArgs.Empty)
        Application.DoEvents()
        ' Waits just over a second after dialing before going on.
        Threading.Thread.Sleep(1100)
    End Sub

    Private Shared Sub HangUp(ByVal frm As frmCMS)
        CallPrivate(frm, "cmdHangupCall_Click", frm.cmdHangupCall, EventArgs.Empty)
        Application.DoEvents()
    End Sub

    Private Shared Sub WrapUpTick(ByVal frm As frmCMS)
        CallPrivate(frm, "TimerWrapup_Tick", frm.TimerWrapup, EventArgs.Empty)
    End Sub

    <Fact>
    Public Sub CallEndsInWrapUpUntilTheAgentRestarts()
        StationsOnLine()
        Using frm As frmCMS = CreateOnlineConsole()
            CampaignWithWrapUp(frm, 300)
            CallAndHangUp(frm)
            ' Hanging up with wrap-up enabled puts the station into Wrap-up rather than Idle.
            Assert.Equal("Wrap-up", StationStatus())
            ' The tick shows the wrap-up panel; Restart ends the wrap-up early and writes
            ' "Restarting".
            WrapUpTick(frm)
            Assert.True(VisibleSet(frm.tlpWrapTime))
            Assert.StartsWith("Wrap-up Elapsed Time : ", frm.lblWrapTime.Text)
            Click(frm.btnRestartWrap)
            Assert.Equal("Restarting", StationStatus())
            Assert.False(VisibleSet(frm.tlpWrapTime))
        End Using
    End Sub

    <Fact>
    Public Sub WrapUpEndsByItselfWhenItsTimeIsOver()
        StationsOnLine()
        Using frm As frmCMS = CreateOnlineConsole()
            CampaignWithWrapUp(frm, 1)
            CallAndHangUp(frm)
            ' The first tick comes inside the 1-second wrap-up, so the status stays Wrap-up.
            WrapUpTick(frm)
            Assert.Equal("Wrap-up", StationStatus())
            ' 1100 ms passes the 1-second wrap-up, so the next tick ends it by itself and hides
            ' the panel.
            Threading.Thread.Sleep(1100)
            WrapUpTick(frm)
            Assert.Equal("Restarting", StationStatus())
            Assert.False(VisibleSet(frm.tlpWrapTime))
        End Using
    End Sub

    <Fact>
    Public Sub DispositionChosenIsSavedWithTheCall()
        StationsOnLine()
        Sql("DELETE FROM dtCfstts35108 WHERE sttus IN ('Sale', 'No interest')")
        ' The Sale option of the Sales profile has CodeId 71, the id the saved call must carry.
        Sql("INSERT INTO dtCfstts35108 (CodeId, prfle, sttus) VALUES (71, 'Sales', 'Sale'), (72, 'Sales', 'No interest')")
        Sql("DELETE FROM dtLmCRcd70110")
        Using frm As frmCMS = CreateOnlineConsole()
            Click(frm.DispositionManagerToolStripMenuItem)
            Assert.True(VisibleSet(frm.tlpCallDispositions))
            CallNumber(frm)
            frm.lstCallDisposition.SelectedIndex = frm.lstCallDisposition.Items.IndexOf("Sale")
            ' Double-clicking the option during the call picks it, shows it in the info label and
            ' closes the list.
            CallPrivate(frm, "lstCallDisposition_DoubleClick", frm.lstCallDisposition, EventArgs.Empty)
            Assert.Equal("Disposition: Sale", frm.lblDisplayInfo.Text)
            Assert.False(VisibleSet(frm.tlpCallDispositions))
            HangUp(frm)
        End Using
        ' The hang-up stores the call with the chosen option's id 71.
        Assert.Equal(71L, CLng(Rows("SELECT idDsptn FROM dtLmCRcd70110").Rows(0)(0)))
    End Sub

#End Region

#Region "Login time and pay"

    ''' <summary>
    ''' The login time of today from pStart to pEnd (hours) of the agent, priced by the staff
    ''' schedule: 08:00 to 18:00 at 10.00 an hour, extra time at 15.00 (no prices when not
    ''' pPriced), and today a holiday of this year when pHoliday; returns the row stored.
    ''' </summary>
    Private Shared Function LoginTime(ByVal pStart As Double, ByVal pEnd As Double, Optional ByVal pHoliday As Boolean = False, Optional ByVal pPriced As Boolean = True) As DataRow
        Sql("DELETE FROM dtCmStff85125")
        ' With pPriced False, both prices are stored as DBNull, so the time is booked with no
        ' rate.
        Sql("INSERT INTO dtCmStff85125 (hPrc, hePrc, ntmIni, ntmFin) VALUES (?, ?, '08:00:00', '18:00:00')", If(pPriced, CObj(10), DBNull.Value), If(pPriced, CObj(15), DBNull.Value))
        Sql("DELETE FROM dtCrHlDt60234")
        ' The holiday row is today's year, month and day, with Prptl 0.
        If pHoliday Then Sql("INSERT INTO dtCrHlDt60234 (yy, mm, dd, Prptl) VALUES (?, ?, ?, 0)", Now.ToString("yyyy"), Now.ToString("MM"), Now.ToString("dd"))
        Sql("DELETE FROM dtLmLgTm70125")
        Using frm As frmCMS = CreateConsole()
            ' Start and end are hours from today's midnight, so 15.5 means 15:30 and values past
            ' 24 fall on later days.
            frm.varLoginDialerStartTime = Today.AddHours(pStart)
            frm.varLoginDialerEndTime = Today.AddHours(pEnd)
            ' The calculation is done while the console exists, and it must leave exactly one row,
            ' which Single checks.
            frm.CalculateLoginTimeDuration()
        End Using
        Return Rows("SELECT SlsmId, tmDur, tmeDur, tmtDur, hPrc, hePrc, hmto, hemto, ttMto FROM dtLmLgTm70125").Rows.Cast(Of DataRow).Single()
    End Function

    <Fact>
    Public Sub LoginTimeWithinTheShiftIsPaidAtTheHourlyRate()
        ' 13:00 to 15:30 lies inside 08:00 to 18:00: 2.5 hours at 10.00 give 25.00, with no extra
        ' time.
        Dim rowTime As DataRow = LoginTime(13, 15.5)
        Assert.Equal({"SUP1", "02:30:00", "", "02:30:00"}, {rowTime("SlsmId").ToString, rowTime("tmDur").ToString, rowTime("tmeDur").ToString, rowTime("tmtDur").ToString})
        Assert.Equal({10.0, 0.0, 25.0, 0.0, 25.0}, {"hPrc", "hePrc", "hmto", "hemto", "ttMto"}.Select(Function(c) CDbl(rowTime(c))).ToArray)
        ' A schedule without prices still books the time, at no pay.
        rowTime = LoginTime(13, 15.5, pPriced:=False)
        Assert.Equal({"02:30:00", "02:30:00"}, {rowTime("tmDur").ToString, rowTime("tmtDur").ToString})
    End Sub

    <Fact>
    Public Sub LoginTimeAfterTheShiftIsPaidAsExtraTime()
        ' 16:00 to 20:00 splits at 18:00: 2 hours at 10.00 give 20.00, 2 extra hours at 15.00 give
        ' 30.00, 50.00 in all.
        Dim rowTime As DataRow = LoginTime(16, 20)
        Assert.Equal({"02:00:00", "02:00:00", "04:00:00"}, {rowTime("tmDur").ToString, rowTime("tmeDur").ToString, rowTime("tmtDur").ToString})
        Assert.Equal({10.0, 15.0, 20.0, 30.0, 50.0}, {"hPrc", "hePrc", "hmto", "hemto", "ttMto"}.Select(Function(c) CDbl(rowTime(c))).ToArray)
        ' 19:00 to 21:00 lies wholly after the shift, so regular time is empty and the 2 extra
        ' hours give 30.00.
        rowTime = LoginTime(19, 21)
        Assert.Equal({"", "02:00:00", "02:00:00"}, {rowTime("tmDur").ToString, rowTime("tmeDur").ToString, rowTime("tmtDur").ToString})
        Assert.Equal({0.0, 15.0, 0.0, 30.0, 30.0}, {"hPrc", "hePrc", "hmto", "hemto", "ttMto"}.Select(Function(c) CDbl(rowTime(c))).ToArray)
        Assert.Equal("02:00:00", LoginTime(19, 21, pPriced:=False)("tmeDur").ToString)
        ' From before the shift to after it: the shift's ten hours are regular time.
        rowTime = LoginTime(7, 19)
        Assert.Equal({"10:00:00", "02:00:00", "12:00:00"}, {rowTime("tmDur").ToString, rowTime("tmeDur").ToString, rowTime("tmtDur").ToString})
        ' 07:00 to 19:00 gives 10 regular hours at 10.00, i.e. 100.00, and 2 extra hours (07 to 08
        ' and 18 to 19) at 15.00, i.e. 30.00, 130.00 in all.
        Assert.Equal({10.0, 15.0, 100.0, 30.0, 130.0}, {"hPrc", "hePrc", "hmto", "hemto", "ttMto"}.Select(Function(c) CDbl(rowTime(c))).ToArray)
    End Sub

    <Fact>
    Public Sub LoginTimeOnAHolidayOfThisYearIsAllExtraTime()
        ' On the holiday, the 13:00 to 15:30 that would be regular counts wholly as extra time.
        Dim rowTime As DataRow = LoginTime(13, 15.5, True)
        Assert.Equal({"", "02:30:00", "02:30:00"}, {rowTime("tmDur").ToString, rowTime("tmeDur").ToString, rowTime("tmtDur").ToString})
        ' A night from 22:00 on 31 December to 02:00 on 1 January.
        Dim dblYearEnd As Double = (New Date(Today.Year, 12, 31) - Today).TotalHours
        ' Adding 22 and 26 gives 22:00 on 31 December and 02:00 on 1 January, so the span crosses
        ' into the next year.
        rowTime = LoginTime(dblYearEnd + 22, dblYearEnd + 26, True)
        Assert.Equal({"", "04:00:00", "04:00:00"}, {rowTime("tmDur").ToString, rowTime("tmeDur").ToString, rowTime("tmtDur").ToString})
        ' The four holiday hours crossing the year are expected to be paid 80.00 as extra time.
        Assert.Equal(80.0, CDbl(rowTime("hemto")))
    End Sub

#End Region

#Region "Station presence and keep-alive"

    Private Shared Function StationRow() As DataRow
        ' The status, busy flag and keep-alive flag of the console's own first row.
        Return Rows("SELECT sttus, bsy, kpalve FROM dtLmSttn70101 WHERE hstnm = ? ORDER BY id", HostName).Rows(0)
    End Function

    ''' <summary>A second of the console: its line and status clock, and its keep-alive.</summary>
    Private Shared Sub ClockTick(ByVal frm As frmCMS)
        ' The clock tick updates the line list and the status, and the keep-alive tick writes
        ' kpalve. Both are called in the same step.
        CallPrivate(frm, "TimerTick_Tick", frm.TimerTick, EventArgs.Empty)
        CallPrivate(frm, "TimerKeepAliveAgent_Tick", frm.TimerKeepAliveAgent, EventArgs.Empty)
    End Sub

    <Fact>
    Public Sub StationShowsTheStateOfItsLinesAndStaysAlive()
        StationsOnLine()
        ' Turns on live status updates for this test; Finally turns them off, so later tests keep
        ' the default.
        EvviTixVariables.m_gvboolEnabledUpdatedAgentStatusLiveMonitoring = True
        Try
            Using frm As frmCMS = CreateOnlineConsole()
                ' The keep-alive flag is cleared first, so the 1 read after the tick must have
                ' been written by the keep-alive.
                Sql("UPDATE dtLmSttn70101 SET kpalve = 0 WHERE hstnm = ?", HostName)
                CallNumber(frm)
                ClockTick(frm)
                Assert.Equal({"busy", "free"}, {frm.ListViewLineStatus.Items(0).SubItems(1).Text, frm.ListViewLineStatus.Items(1).SubItems(1).Text})
                Assert.Equal({"busy", "1", "1"}, StationRow().ItemArray.Select(Function(v) v.ToString).ToArray)
                HangUp(frm)
                ClockTick(frm)
                Assert.Equal("free", frm.ListViewLineStatus.Items(0).SubItems(1).Text)
                ' After the hang-up and a tick, the station is Idle with bsy 0, and kpalve stays
                ' 1.
                Assert.Equal({"Idle", "0", "1"}, StationRow().ItemArray.Select(Function(v) v.ToString).ToArray)
            End Using
        Finally
            EvviTixVariables.m_gvboolEnabledUpdatedAgentStatusLiveMonitoring = False
        End Try
    End Sub

#End Region

End Class
