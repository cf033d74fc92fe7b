''' <summary>
''' The supervisor's jobs of the console: recorded and queue calls (M13), exports (M14), the live
''' status board (M15), listening and coaching (M16), quality review (M17), handing a queued call
''' to an agent (M18), queue pause and breaks (M19), wrap-up and disposition (M20), login time and
''' pay (M21) and station presence (M22).
''' </summary>
Public Class SupervisorTests

#Region "Set-up"

    Private Const HostName As String = "SUPHOST01"

    Private Shared Function Cn() As Odbc.OdbcConnection
        If m_gvSTRWorkingDatabase_SQLServer_DSNname Is Nothing OrElse m_gvSTRWorkingDatabase_SQLServer_DSNname.Trim = "" Then
            m_gvintWorkingDatabaseType_SQLServer_Access = 1
            m_gvintWorkingStoreProc_SQLServer_Enabled = 1
            SetConnectionString()
        End If
        Return New Odbc.OdbcConnection("DSN=" & m_gvSTRWorkingDatabase_SQLServer_DSNname & ";uid=" & m_gvSTRWorkingDatabase_SQLServer_DSNuid & ";pwd=" & m_gvSTRWorkingDatabase_SQLServer_DSNpwd & ";")
    End Function

    Private Shared Sub Sql(ByVal pSql As String, ByVal ParamArray pValues() As Object)
        Using cnSql As Odbc.OdbcConnection = Cn()
            Dim cmd As New Odbc.OdbcCommand(pSql, cnSql)
            For Each vValue As Object In pValues
                cmd.Parameters.AddWithValue("@p" & cmd.Parameters.Count, vValue)
            Next
            cnSql.Open()
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    Private Shared Function Rows(ByVal pSql As String, ByVal ParamArray pValues() As Object) As DataTable
        Dim dtRows As New DataTable
        Using cnSql As Odbc.OdbcConnection = Cn()
            Dim cmd As New Odbc.OdbcCommand(pSql, cnSql)
            For Each vValue As Object In pValues
                cmd.Parameters.AddWithValue("@p" & cmd.Parameters.Count, vValue)
            Next
            cnSql.Open()
            dtRows.Load(cmd.ExecuteReader())
        End Using
        Return dtRows
    End Function

    ''' <summary>
    ''' The console as Load leaves it past the activation check, with the agent lists and the "ALL"
    ''' choices of the search panels that Load fills, and the windows of the query grids as a shown
    ''' form has them (a grid's current row is set only on its window).
    ''' </summary>
    Private Shared Function CreateConsole() As frmCMS
        EvviTixVariables.varStrStationHostNameMonitoring = HostName
        EvviTixVariables.varSalesmanId = "SUP1"
        EvviTixVariables.varSalesmanName = "Sara Supervisor"
        Dim frm As frmCMS = CmsForm.Create()
        frm.FillComboSqlSpUsersInfLocal("{call spGetSQLAgentAgSctylst}", 2, "", sqlConncnConEvviTix, 0)
        frm.FillComboSqlSpQueueInfLocal("{call spGetSQLAllACDMnu55101}", 2, "", sqlConncnConEvviTix, 0)
        For Each cmbAll As ComboBox In {frm.cmbUserFilter, frm.cmbUserIDFilter, frm.cmbUserFilterQ, frm.cmbUserIDFilterQ, frm.cmbQueueList, frm.cmbQueueQV, _
                                         frm.cmbUserFilterQV, frm.cmbUserIDFilterQV, frm.cmbSupervFilterQV, frm.cmbSupervIDFilterQV}
            cmbAll.Items.Add("ALL")
        Next
        For Each cmbAll As ComboBox In {frm.cmbUserFilter, frm.cmbUserFilterQ, frm.cmbQueueList, frm.cmbQueueQV, frm.cmbUserFilterQV, frm.cmbSupervFilterQV}
            cmbAll.SelectedIndex = cmbAll.Items.Count - 1
        Next
        For Each grdQuery As DataGrid In {frm.dgrdCallList, frm.dgrdQueueCalls, frm.dgrdSupervisions}
            grdQuery.CreateControl()
            Dim hGrid As IntPtr = grdQuery.Handle
        Next
        Return frm
    End Function

    ''' <summary>
    ''' A click as the user makes it: a tool strip item's PerformClick, or the Click event of a
    ''' control (the form is not shown, so a button's PerformClick would not reach it); then the
    ''' posted events.
    ''' </summary>
    Private Shared Sub Click(ByVal obj As Object)
        If TypeOf obj Is ToolStripItem Then
            CType(obj, ToolStripItem).PerformClick()
        Else
            GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(obj, {EventArgs.Empty})
        End If
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Whether the control itself was made visible (the form is not shown, so Visible is False for
    ''' every control on it).
    ''' </summary>
    Private Shared Function Shown(ByVal ctl As Control) As Boolean
        Return CBool(GetType(Control).GetField("is_visible", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(ctl))
    End Function

    ''' <summary>
    ''' Answers the folder dialogs the code opens with folder pFolder and OK, as the user who picks
    ''' a folder does.
    ''' </summary>
    Private Class FolderChoice
        Implements IDisposable
        Private ReadOnly m_strFolder As String
        Private WithEvents tmrDialogs As New Timer With {.Interval = 100}

        Public Sub New(ByVal pFolder As String)
            m_strFolder = pFolder
            tmrDialogs.Start()
        End Sub

        Private Sub tmrDialogs_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tmrDialogs.Tick
            For Each frmDialog As Form In Application.OpenForms.Cast(Of Form).ToList
                Dim fldOwner = frmDialog.GetType.GetField("owner", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
                If fldOwner IsNot Nothing AndAlso TypeOf fldOwner.GetValue(frmDialog) Is FolderBrowserDialog Then
                    CType(fldOwner.GetValue(frmDialog), FolderBrowserDialog).SelectedPath = m_strFolder
                    frmDialog.DialogResult = DialogResult.OK
                End If
            Next
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            tmrDialogs.Stop()
            tmrDialogs.Dispose()
        End Sub
    End Class

    Private Shared Function NewFolder() As String
        Dim strFolder As String = IO.Path.Combine(IO.Path.GetTempPath(), "sup" & Guid.NewGuid.ToString("N").Substring(0, 8))
        IO.Directory.CreateDirectory(strFolder)
        Return strFolder
    End Function

    ''' <summary>A .wav file of pSeconds of silence (8 kHz, 16 bit, mono).</summary>
    Private Shared Sub WriteWave(ByVal pFile As String, ByVal pSeconds As Integer)
        Dim intData As Integer = 16000 * pSeconds
        Using bw As New IO.BinaryWriter(IO.File.Create(pFile))
            bw.Write(Text.Encoding.ASCII.GetBytes("RIFF")) : bw.Write(36 + intData) : bw.Write(Text.Encoding.ASCII.GetBytes("WAVEfmt "))
            bw.Write(16) : bw.Write(CShort(1)) : bw.Write(CShort(1)) : bw.Write(8000) : bw.Write(16000) : bw.Write(CShort(2)) : bw.Write(CShort(16))
            bw.Write(Text.Encoding.ASCII.GetBytes("data")) : bw.Write(intData) : bw.Write(New Byte(intData - 1) {})
        End Using
    End Sub

    ''' <summary>The sound the console plays (its DirectX audio).</summary>
    Private Shared Function Player(ByVal frm As frmCMS) As Microsoft.DirectX.AudioVideoPlayback.Audio
        Return CType(GetType(frmCMS).GetField("g_audioFile", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(frm), Microsoft.DirectX.AudioVideoPlayback.Audio)
    End Function

    ''' <summary>Two recorded calls of today, each with its recording; returns their files.</summary>
    Private Shared Function RecordTwoCalls(ByVal pFolder As String) As String()
        Dim strFiles() As String = {IO.Path.Combine(pFolder, "rec-ana.wav"), IO.Path.Combine(pFolder, "rec-bruno.wav")}
        WriteWave(strFiles(0), 2)
        WriteWave(strFiles(1), 3)
        Sql("DELETE FROM dtLmCRcd70110")
        Sql("INSERT INTO dtLmCRcd70110 (ph, nm, slsmid, slsmn, dt, tm, tmini, tmfin, tmdur, clltp, cllid, Pthflenm) VALUES ('8095550101', 'Ana Diaz', 'A1', 'Alba Agent', ?, ?, ?, ?, '00:02:00', 'Inbound', 'c-1', ?)", _
            Today, Now, Today.AddHours(9), Today.AddHours(9).AddMinutes(2), strFiles(0))
        Sql("INSERT INTO dtLmCRcd70110 (ph, nm, slsmid, slsmn, dt, tm, tmini, tmfin, tmdur, clltp, cllid, Pthflenm) VALUES ('8095550202', 'Bruno Perez', 'A2', 'Beto Agent', ?, ?, ?, ?, '00:03:00', 'Outbound', 'c-2', ?)", _
            Today, Now, Today.AddHours(10), Today.AddHours(10).AddMinutes(3), strFiles(1))
        Return strFiles
    End Function

#End Region

#Region "M13 Recorded and queue calls"

    <Fact>
    Public Sub RecordedCallsAreListedFoundAndPlayed()
        Dim strFolder As String = NewFolder()
        RecordTwoCalls(strFolder)
        Using frm As frmCMS = CreateConsole()
            Click(frm.cmdFilterCalls)
            Assert.Equal("2", frm.lblTotalCall.Text)

            frm.cmbSearchBy.SelectedIndex = 0
            frm.cmbSearchParams.Text = "bru"
            Click(frm.btnFind)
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
            Using New FolderChoice(strSelected)
                Click(frm.tstBtnExportSel)
            End Using
            Using New FolderChoice(strAll)
                Click(frm.tstBtnExportAll)
            End Using
        End Using
        Assert.Equal({"rec-bruno.wav"}, IO.Directory.GetFiles(strSelected).Select(Function(f) IO.Path.GetFileName(f)).ToArray)
        Assert.Equal({"rec-ana.wav", "rec-bruno.wav"}, IO.Directory.GetFiles(strAll).Select(Function(f) IO.Path.GetFileName(f)).OrderBy(Function(f) f).ToArray)
    End Sub

    ''' <summary>Queue calls of today: two of the queue Sales, one of Support.</summary>
    Private Shared Sub QueueThreeCalls()
        Sql("DELETE FROM dtAcaMnu55101")
        Sql("INSERT INTO dtAcaMnu55101 (MnuNm, ExtNo) VALUES ('Sales', '500'), ('Support', '600')")
        Sql("DELETE FROM dtLmCRQu70112")
        For Each vCall As Object() In {New Object() {"8095550101", "Ana Diaz", "Sales", "ACCEPTED", "q-1", 9}, New Object() {"8095550202", "Bruno Perez", "Support", "ACCEPTED", "q-2", 10}, _
                                       New Object() {"8095550303", "Carla Ruiz", "Sales", "ADBANDONED", "q-3", 11}}
            Sql("INSERT INTO dtLmCRQu70112 (ph, Nm, CllTp, Grp, sttus, usrAcc, cllid, InctmIni, InctmFin, InctmDur, slsmId, slsmn, lne, svcslvl, QueueEnbld) VALUES (?, ?, 'Inbound', ?, ?, 'HANG UP', ?, ?, ?, '00:00:20', 'A1', 'Alba Agent', '1', 20, 1)", _
                vCall(0), vCall(1), vCall(2), vCall(3), vCall(4), Today.AddHours(CInt(vCall(5))), Today.AddHours(CInt(vCall(5))).AddSeconds(20))
        Next
    End Sub

    <Fact>
    Public Sub QueueCallsOfTheQueueChosenAreListedAndFound()
        QueueThreeCalls()
        Using frm As frmCMS = CreateConsole()
            frm.cmbQueueList.SelectedIndex = frm.cmbQueueList.Items.IndexOf("Sales")
            Click(frm.cmdFilterCallsQ)
            Assert.Equal("2", frm.lblTotalQueue.Text)
            frm.cmbSearchByQ.SelectedIndex = 1
            frm.cmbSearchParamsQ.Text = "8095550303"
            Click(frm.btnFindQ)
            Assert.Equal("Carla Ruiz", frm.dgrdQueueCalls.Item(frm.dgrdQueueCalls.CurrentRowIndex, 1).ToString)
        End Using
    End Sub

#End Region

#Region "M14 Export to Excel"

    ''' <summary>The cells of an exported workbook (the Excel stand-in saves them tab-separated).</summary>
    Private Shared Function Workbook(ByVal pFolder As String, ByVal pPrefix As String) As String()()
        Dim strFiles() As String = IO.Directory.GetFiles(pFolder, pPrefix & "*.xlsx")
        Assert.Single(strFiles)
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
        Assert.Equal(3, strCells.Length)
        Assert.Equal({"Phone", "Name", "Type"}, strCells(0).Skip(1).Take(3).ToArray)
        Assert.Equal({"8095550101", "Ana Diaz", "Inbound"}, strCells(1).Skip(1).Take(3).ToArray)
        Assert.Equal({"8095550202", "Bruno Perez", "Outbound"}, strCells(2).Skip(1).Take(3).ToArray)
        Assert.Equal(strFiles(1), strCells(2)(15))
    End Sub

    <Fact>
    Public Sub QueueCallsAndQueueStatisticsAreExportedToWorkbooks()
        QueueThreeCalls()
        Dim strExport As String = NewFolder()
        Using frm As frmCMS = CreateConsole()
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
        Assert.Equal(4, strQueue.Length)
        Assert.Equal({"8095550303", "Carla Ruiz", "Inbound", "Sales", "ADBANDONED"}, strQueue(3).Take(5).ToArray)
        Dim strStats()() As String = Workbook(strExport, "Qsrpt")
        Assert.Equal("Status", strStats(0)(0))
        Assert.True(strStats.Length > 1)
    End Sub

#End Region

End Class
