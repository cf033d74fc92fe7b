''' <summary>
''' The management jobs of frmCMS: card capture by phone keypad, products and branches out
''' of sales, complaints, orders, the end of day close, queue statistics and the second queue, sound
''' devices and codecs, the ACD user manager, contacts, call notes and company selection, and exit.
''' The console is created as CmsForm leaves it (just past the activation check, with the lists Load
''' fills); controls are driven through the events their handlers are joined to, and the results are
''' read from the database, the controls and the files written.
''' </summary>
Public Class ManagementTests

    Private Const AgentId As String = "MG1"

    ''' <summary>
    ''' Raises an event of a control or menu item (Click, DoubleClick...) the way the control raises
    ''' it, so the handler joined to it runs; then the posted messages.
    ''' </summary>
    Private Shared Sub Raise(ByVal obj As Object, Optional ByVal strEvent As String = "Click", Optional ByVal e As EventArgs = Nothing)
        If e Is Nothing Then e = EventArgs.Empty
        obj.GetType().GetMethod("On" & strEvent, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public, _
                                Nothing, New Type() {e.GetType()}, Nothing).Invoke(obj, New Object() {e})
        Application.DoEvents()
    End Sub

    ''' <summary>The console past the activation check, with the agent of these tests.</summary>
    Private Shared Function CreateForm() As frmCMS
        EvviTixVariables.varSalesmanId = AgentId
        EvviTixVariables.varSalesmanName = "Mgmt Agent"
        MessageBoxes.Shown.Clear()
        Return CmsForm.Create()
    End Function

    ''' <summary>
    ''' A call in progress on line 0 of the softphone, and the card voice menu back at its start
    ''' (no stage begun, nothing keyed), its welcome prompt (a short wave) played to its end.
    ''' </summary>
    Private Shared Sub StartCardCall(ByVal frm As frmCMS)
        frm.vsuao.InitializeEx(False, "127.0.0.1", 5060, "101", "101", "101", "Agent 101", "127.0.0.1", "127.0.0.1", "", True, 2)
        frm.vsuao.OpenLine(0, False, "127.0.0.1", 7000)
        frm.vsuao.Connect(0, "sip:5550140@127.0.0.1", -1, -1)
        Application.DoEvents()
        EvviTixVariables.vgboolStartVisaIvr = False
        EvviTixVariables.vgboolGoodByeVisaIvr = False
        EvviTixVariables.vgboolStartCreditCardNumberVisaIvr = False
        EvviTixVariables.vgboolStartExpirationDateVisaIvr = False
        EvviTixVariables.vgboolStartCvvVisaIvr = False
        EvviTixVariables.vgboolCreditCardNumberVisaIvrValidated = False
        EvviTixVariables.vgboolExpirationDateVisaIvrValidated = False
        EvviTixVariables.vgboolCvvVisaIvrValidated = False
        EvviTixVariables.vgstrCreditCardNumberVisaIvr = ""
        EvviTixVariables.vgstrExpirationDateVisaIvr = ""
        EvviTixVariables.vgstrCvvVisaIvr = ""
        EvviTixVariables.vintTimeOutInvalidDataVisaIvr = 0
        EvviTixVariables.vgboolStoppedWelcomeVisaIvr = False
        EvviTixVariables.vStrWelcomePlayWaveFile = Path.Combine(Path.GetTempPath(), "cms-card-welcome.wav")
        WriteWave(EvviTixVariables.vStrWelcomePlayWaveFile, 0.1)
        CallPrivate(frm, "fnPlayFileCreditCard", 0L, 1)
        Dim dteEnd As Date = Now.AddSeconds(5)
        Do While Not EvviTixVariables.vgboolStoppedWelcomeVisaIvr And Now < dteEnd
            Threading.Thread.Sleep(50)
            Application.DoEvents()
        Loop
    End Sub

    ''' <summary>The caller presses the keys on the phone, one by one.</summary>
    Private Shared Sub PressKeys(ByVal frm As frmCMS, ByVal strKeys As String)
        For Each chrKey As Char In strKeys
            frm.vsuao.RaiseDTMFDigit(0, chrKey.ToString)
        Next
        Application.DoEvents()
    End Sub

    ' The card number, expiry date and security code keyed on the phone, each closed with #, are collected in turn.
    <Fact>
    Public Sub CardKeyedOnThePhoneIsCollectedStageByStage()
        Using frm As frmCMS = CreateForm()
            StartCardCall(frm)
            PressKeys(frm, "4111111111111111#")
            Assert.Equal("4111111111111111", EvviTixVariables.vgstrCreditCardNumberVisaIvr)
            Assert.True(EvviTixVariables.vgboolCreditCardNumberVisaIvrValidated)
            PressKeys(frm, "1228#")
            Assert.Equal("1228", EvviTixVariables.vgstrExpirationDateVisaIvr)
            Assert.True(EvviTixVariables.vgboolExpirationDateVisaIvrValidated)
            Assert.False(EvviTixVariables.vgboolGoodByeVisaIvr)
            PressKeys(frm, "123#")
            Assert.Equal("123", EvviTixVariables.vgstrCvvVisaIvr)
            Assert.True(EvviTixVariables.vgboolCvvVisaIvrValidated)
            Assert.True(EvviTixVariables.vgboolGoodByeVisaIvr)
            Assert.Equal("4111111111111111", EvviTixVariables.vgstrCreditCardNumberVisaIvr)
        End Using
    End Sub

    ' A wrong number (check digit or length) is asked again from empty until the count of wrong entries reaches its limit; * ends the menu.
    <Fact>
    Public Sub WrongCardEntriesAreAskedAgainUntilTheLimitAndStarEndsTheMenu()
        Using frm As frmCMS = CreateForm()
            StartCardCall(frm)
            EvviTixVariables.vintTimeOutInvalidDataVisaIvr = 2
            PressKeys(frm, "4111111111111112#")
            Assert.Equal("", EvviTixVariables.vgstrCreditCardNumberVisaIvr)
            Assert.False(EvviTixVariables.vgboolCreditCardNumberVisaIvrValidated)
            Assert.False(EvviTixVariables.vgboolGoodByeVisaIvr)
            PressKeys(frm, "411111#")
            Assert.False(EvviTixVariables.vgboolCreditCardNumberVisaIvrValidated)
            Assert.True(EvviTixVariables.vgboolGoodByeVisaIvr)

            StartCardCall(frm)
            PressKeys(frm, "41*")
            Assert.True(EvviTixVariables.vgboolGoodByeVisaIvr)
            Assert.Equal("41", EvviTixVariables.vgstrCreditCardNumberVisaIvr)
        End Using
    End Sub

    ''' <summary>Rows shown by a DataGrid bound to a view.</summary>
    Private Shared Function GridRows(ByVal grd As DataGrid) As DataView
        Return CType(grd.DataSource, DataView)
    End Function

    ''' <summary>Chooses a row of a DataGrid as a click does (the grid's window made as a shown form makes it).</summary>
    Private Shared Sub SelectGridRow(ByVal grd As DataGrid, ByVal intRow As Integer)
        Dim h As IntPtr = grd.Handle
        grd.CurrentRowIndex = intRow
    End Sub

    ' A product found in the product list is taken out of sales at a branch, and its "ready" notice puts it back on sale.
    <Fact>
    Public Sub ProductTakenOutOfSalesIsListedUntilItIsNotifiedReady()
        Sql("DELETE FROM dtItmout20120")
        Sql("DELETE FROM dtRtLitm75101 WHERE itmcd LIKE 'MG-%'")
        Sql("INSERT INTO dtRtLitm75101 (itmcd, ItmDs) VALUES ('MG-PIZ', 'Mgmt Pizza')")
        Using frm As frmCMS = CreateForm()
            frm.CheckBox1.Checked = True
            frm.cmbParametroBusqueda.Text = "MG-"
            Raise(frm.btnFindProd)
            Assert.Equal(1, GridRows(frm.dgrdBuscarArticulos).Count)
            SelectGridRow(frm.dgrdBuscarArticulos, 0)
            Raise(frm.btnItemOut)
            Assert.Equal("MG-PIZ", frm.txtItem.Text)
            Assert.Equal("Mgmt Pizza", frm.txtDescription.Text)

            frm.cmbLocationName.SelectedIndex = frm.cmbLocationName.FindStringExact("Main Store")
            frm.txtItemNote.Text = "No dough"
            Raise(frm.btnSaveOut)
            Dim dtOut As DataTable = Rows("SELECT * FROM dtItmout20120 WHERE itmcd = 'MG-PIZ'")
            Assert.Equal(1, dtOut.Rows.Count)
            Assert.Equal("001", dtOut.Rows(0)("stcd").ToString)
            Assert.Equal("No dough", dtOut.Rows(0)("nte").ToString)
            Assert.Equal(AgentId, dtOut.Rows(0)("slsmId").ToString)
            Assert.Equal(1, GridRows(frm.dgrdOutofsales).Count)

            SelectGridRow(frm.dgrdOutofsales, 0)
            Raise(frm.btnDeleteNotify)
            Assert.Equal(0, Rows("SELECT * FROM dtItmout20120 WHERE itmcd = 'MG-PIZ'").Rows.Count)
            Assert.Equal(0, GridRows(frm.dgrdOutofsales).Count)
            Assert.Empty(MessageBoxes.Shown)
        End Using
    End Sub

    ' Every product found goes out of sales at a branch at once (only once products are found); the list is searched,
    ' refreshed, and Remove All puts every product back on sale after the question.
    <Fact>
    Public Sub ProductsFoundGoOutOfSalesTogetherAndRemoveAllPutsThemBack()
        Sql("DELETE FROM dtItmout20120")
        Sql("DELETE FROM dtRtLitm75101 WHERE itmcd LIKE 'MG-%'")
        Sql("INSERT INTO dtRtLitm75101 (itmcd, ItmDs) VALUES ('MG-PIZ', 'Mgmt Pizza'), ('MG-SOD', 'Mgmt Soda')")
        Using frm As frmCMS = CreateForm()
            Raise(frm.btnGroupOutALL)
            Assert.Contains(MessageBoxes.Shown, Function(m) m.Contains("Please find the products first."))
            frm.CheckBox1.Checked = True
            frm.cmbParametroBusqueda.Text = "MG-"
            Raise(frm.btnFindProd)
            Raise(frm.btnGroupOutALL)
            frm.cmbLocationAll.SelectedIndex = frm.cmbLocationAll.FindStringExact("Main Store")
            frm.txtItemNoteAll.Text = "Closing early"
            Raise(frm.btnSaveOutAll)
            Assert.Equal(2, Rows("SELECT * FROM dtItmout20120 WHERE stcd = '001' AND nte = 'Closing early'").Rows.Count)

            frm.cmbLocationOutSls.SelectedIndex = frm.cmbLocationOutSls.FindStringExact("Main Store")
            frm.chkUsefilterOut.Checked = True
            frm.cmbParameterOut.Text = "MG-S"
            Raise(frm.btnfindout)
            Assert.Equal({"MG-SOD"}, GridRows(frm.dgrdOutofsales).Cast(Of DataRowView).Select(Function(r) r("itmcd").ToString).ToArray)
            Raise(frm.btnRefreshOut)
            Assert.Equal(2, GridRows(frm.dgrdOutofsales).Count)

            MessageBoxes.Shown.Clear()
            Raise(frm.btnDeleteAll)
            Assert.Contains(MessageBoxes.Shown, Function(m) m.Contains("Put every product of the list back on sale?"))
            Assert.Equal(0, Rows("SELECT * FROM dtItmout20120 WHERE stcd = '001'").Rows.Count)
            Assert.Equal(0, GridRows(frm.dgrdOutofsales).Count)
        End Using
    End Sub

    ' A whole branch goes out of sales and back; its ready time is shown and changed; "ALL" is no branch.
    <Fact>
    Public Sub BranchGoesOutOfSalesAndBackAndKeepsItsReadyTime()
        Sql("UPDATE dtIvWhse15111 SET outsls = 0, rdyTm = 30 WHERE rxcd = '001'")
        Using frm As frmCMS = CreateForm()
            Raise(frm.BranchOutOfSalesToolStripMenuItem)
            frm.cmbLocationOutOfSales.SelectedIndex = frm.cmbLocationOutOfSales.FindStringExact("Main Store")
            Raise(frm.btnLocationOutofSales)
            Assert.Equal(1, CInt(Rows("SELECT outsls + 0 AS o FROM dtIvWhse15111 WHERE rxcd = '001'").Rows(0)(0)))
            Raise(frm.btnLocationOnSales)
            Assert.Equal(0, CInt(Rows("SELECT outsls + 0 AS o FROM dtIvWhse15111 WHERE rxcd = '001'").Rows(0)(0)))
            frm.cmbLocationOutOfSales.SelectedIndex = frm.cmbLocationOutOfSales.FindStringExact("ALL")
            Raise(frm.btnLocationOutofSales)
            Assert.Contains(MessageBoxes.Shown, Function(m) m.Contains("Please select the location."))
            Assert.Equal(0, CInt(Rows("SELECT outsls + 0 AS o FROM dtIvWhse15111 WHERE rxcd = '001'").Rows(0)(0)))

            Raise(frm.BranchReadyTimeToolStripMenuItem)
            frm.cmbLocationRdyTm.SelectedIndex = frm.cmbLocationRdyTm.FindStringExact("Main Store")
            Assert.Equal("30", frm.txtReadyTime.Text)
            frm.txtReadyTime.Text = "45"
            Raise(frm.btnSaveRd)
            Assert.Equal(45, CInt(Rows("SELECT rdyTm FROM dtIvWhse15111 WHERE rxcd = '001'").Rows(0)(0)))
        End Using
    End Sub

    ' Complaint management lists the complaints; a new one is saved, a chosen one deleted after the question.
    <Fact>
    Public Sub ComplaintsAreAddedAndDeleted()
        Sql("DELETE FROM dtSoCmpl20510")
        Sql("INSERT INTO dtSoCmpl20510 (dsc) VALUES ('Cold food')")
        Using frm As frmCMS = CreateForm()
            Raise(frm.ComplainManagementToolStripMenuItem)
            frm.txtNewComplain.Text = "Late delivery"
            Raise(frm.btnSave)
            Assert.Equal(1, Rows("SELECT * FROM dtSoCmpl20510 WHERE dsc = 'Late delivery'").Rows.Count)
            Assert.Contains("Late delivery", frm.cmbCPInf11CustomerComplian.Items.Cast(Of Object).Select(Function(o) o.ToString))

            frm.lstComplainList.SelectedIndex = frm.lstComplainList.FindStringExact("Cold food")
            Assert.Equal("Cold food", frm.txtNewComplain.Text)
            Raise(frm.btnDeleteComplain)
            Assert.Contains(MessageBoxes.Shown, Function(m) m.Contains("Delete the complaint Cold food?"))
            Assert.Equal(0, Rows("SELECT * FROM dtSoCmpl20510 WHERE dsc = 'Cold food'").Rows.Count)
            Assert.Equal(-1, frm.lstComplainList.FindStringExact("Cold food"))
        End Using
    End Sub

    ' The complaints of a branch are searched by the field chosen: without the filter the first match is selected,
    ' with it only the matches are listed; no criterion is refused.
    <Fact>
    Public Sub ComplaintsOfABranchAreFoundByTheFieldChosen()
        Sql("DELETE FROM dtSoCmplOrd20511 WHERE IdOrd LIKE 'MG%'")
        Sql("INSERT INTO dtSoCmplOrd20511 (IdOrd, rxcd, dsc, dt, slsmId) VALUES ('MG200', '001', 'Cold food', '20260101 10:00:00', ?), ('MG201', '001', 'Late delivery', '20260101 11:00:00', ?)", AgentId, AgentId)
        Using frm As frmCMS = CreateForm()
            frm.cmbGeneralLocation.SelectedIndex = frm.cmbGeneralLocation.FindStringExact("Main Store")
            Dim intListed As Integer = frm.dgrdComplains.Rows.Count
            frm.chkUsefilterComplain.Checked = False
            frm.cmbComplainFind.SelectedIndex = frm.cmbComplainFind.FindStringExact("Complaint")
            frm.cmbComplainParams.Text = "Late"
            Raise(frm.btnFindComplain)
            Assert.Equal("MG201", frm.dgrdComplains.CurrentRow.Cells("IdOrd").Value.ToString)
            Assert.Equal(intListed, frm.dgrdComplains.Rows.Count)

            frm.chkUsefilterComplain.Checked = True
            frm.cmbComplainParams.Text = "Cold"
            Raise(frm.btnFindComplain)
            Assert.Equal({"MG200"}, frm.dgrdComplains.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells("IdOrd").Value.ToString).ToArray)

            frm.cmbComplainFind.SelectedIndex = -1
            Raise(frm.btnFindComplain)
            Assert.Contains(MessageBoxes.Shown, Function(m) m.Contains("Must to select a valid criteria."))
        End Using
    End Sub

    ''' <summary>Today's order MG100 of agent MG1 at the Main Store (codeID 1), received.</summary>
    Private Shared Sub AddTodaysOrder()
        Sql("DELETE FROM dtSoRtOh20109 WHERE IdOrd LIKE 'MG%'")
        Sql("DELETE FROM dtSoCmplOrd20511 WHERE IdOrd LIKE 'MG%'")
        Sql("INSERT INTO dtSoRtOh20109 (IdOrd, sttus, slsmId, dt, tm, Ph, nm, OrdrId, idLcton, PymtTp) VALUES ('MG100', 'RECEIVED', ?, ?, ?, '5550100', 'Ann Order', 'C-1', 1, 1)", _
            AgentId, Today, Now)
    End Sub

    ''' <summary>Selects order MG100 in the order list with the search by name.</summary>
    Private Shared Sub FindTodaysOrder(ByVal frm As frmCMS)
        frm.cmbSearchByQO.SelectedIndex = frm.cmbSearchByQO.FindStringExact("Name")
        frm.cmbSearchParamsQO.Text = "Ann Order"
        Raise(frm.btnFindQO)
        Assert.Equal("MG100", frm.dgrdMyOrders.CurrentRow.Cells("IdOrd").Value.ToString)
    End Sub

    ' Today's orders of a branch are listed and searched; an order is cancelled, edited and shown in the last order panel.
    <Fact>
    Public Sub OrderIsListedCancelledEditedAndShown()
        AddTodaysOrder()
        Sql("DELETE FROM dtSoRtrp20108 WHERE IdOrd LIKE 'MG%'")
        Sql("DELETE FROM dtSoRtMd20116 WHERE SOPNUMBR LIKE 'MG%'")
        Sql("INSERT INTO dtSoRtrp20108 (IdOrd, Itmcd, qty, prc, Tt, ItmModId) VALUES ('MG100', 'P100', 1, 10, 10, '1')")
        Sql("INSERT INTO dtSoRtMd20116 (SOPNUMBR, ITEMNUMBR, ITEMID, ITEMMODNAME, prc, Tt, ItmModId) VALUES ('MG100', 'P100', 'T10', 'Pepperoni', 1.5, 1.5, '1')")
        Using frm As frmCMS = CreateForm()
            frm.cmbOrderBranch.SelectedIndex = frm.cmbOrderBranch.FindStringExact("Main Store")
            Raise(frm.cmdFilterCallsQO)
            FindTodaysOrder(frm)

            Raise(frm.lblCancelOrder)
            Assert.Equal("MG100", frm.lblOrderSelChange.Text)
            Assert.Equal("RECEIVED-CANCELLED", frm.cmbNewStatus.Text)
            Raise(frm.cmdChangeStatus)
            Dim rowOrder As DataRow = Rows("SELECT * FROM dtSoRtOh20109 WHERE IdOrd = 'MG100'").Rows(0)
            Assert.Equal("RECEIVED-CANCELLED", rowOrder("sttus").ToString)
            Assert.Equal("C-1", rowOrder("OrdrId").ToString)

            FindTodaysOrder(frm)
            Raise(frm.btnEditOrder)
            Assert.Equal("RECEIVED-CANCELLED", frm.lblStatusSelChange.Text)
            frm.cmbNewStatus.SelectedIndex = frm.cmbNewStatus.FindStringExact("RECEIVED")
            frm.txtCheckNo.Text = "C-2"
            Raise(frm.cmdChangeStatus)
            rowOrder = Rows("SELECT * FROM dtSoRtOh20109 WHERE IdOrd = 'MG100'").Rows(0)
            Assert.Equal("RECEIVED", rowOrder("sttus").ToString)
            Assert.Equal("C-2", rowOrder("OrdrId").ToString)

            FindTodaysOrder(frm)
            Raise(frm.dgrdMyOrders, "CellContentClick", New DataGridViewCellEventArgs(0, frm.dgrdMyOrders.CurrentRow.Index))
            Assert.Equal("MG100", frm.txtCPInfo46LOFOrderID.Text)
            Assert.Equal("RECEIVED", frm.txtCPInfo51LOFStatus.Text)
            Assert.Equal("Main Store", frm.txtCPInfo54LOFBranch.Text)
            Assert.Equal({"Cheese Pizza", Space(10) & "Pepperoni"}, frm.grdItemsMod2.Rows.Cast(Of DataGridViewRow).Where(Function(r) Not r.IsNewRow).Select(Function(r) CStr(r.Cells(2).Value)).ToArray)
            Assert.Equal("11.50", frm.txtLastSubTotal.Text)
            Assert.Empty(MessageBoxes.Shown)
        End Using
    End Sub

    ' A complaint chosen for the order shown is sent to its branch; the branch's complaints list it and show the order.
    <Fact>
    Public Sub ComplaintOnAnOrderIsSentToItsBranchAndListedThere()
        AddTodaysOrder()
        Sql("DELETE FROM dtSoCmpl20510")
        Sql("DELETE FROM dtSoCmplOrd20511")
        Sql("INSERT INTO dtSoCmpl20510 (dsc) VALUES ('Cold food')")
        Using frm As frmCMS = CreateForm()
            Raise(frm.cmdFilterCallsQO)
            FindTodaysOrder(frm)
            Raise(frm.lblExpandDetails)
            frm.cmbCPInf11CustomerComplian.SelectedIndex = frm.cmbCPInf11CustomerComplian.FindStringExact("Cold food")
            Raise(frm.btnMenu29SendToBranchOLF)
            Assert.Contains(MessageBoxes.Shown, Function(m) m.Contains("The complaint has been saved."))
            Dim rowComplaint As DataRow = Rows("SELECT * FROM dtSoCmplOrd20511 WHERE IdOrd = 'MG100'").Rows(0)
            Assert.Equal("001", rowComplaint("rxcd").ToString)
            Assert.Equal("Cold food", rowComplaint("dsc").ToString)
            Assert.Equal(AgentId, rowComplaint("slsmId").ToString)
            Raise(frm.btnMenu28CancelOLF)

            frm.txtCPInfo46LOFOrderID.Text = ""
            frm.cmbGeneralLocation.SelectedIndex = frm.cmbGeneralLocation.FindStringExact("Main Store")
            Assert.Equal(1, frm.dgrdComplains.Rows.Count)
            Dim strExport As String = IO.Path.Combine(IO.Path.GetTempPath(), "cpl" & Guid.NewGuid.ToString("N").Substring(0, 8))
            IO.Directory.CreateDirectory(strExport)
            Using New SupervisorTests.FolderChoice(strExport)
                Raise(frm.ToolStripButton4)
            End Using
            Dim strCells() As String = IO.File.ReadAllLines(IO.Directory.GetFiles(strExport, "cplpt*.xlsx").Single)(1).Split(ControlChars.Tab)
            Assert.Equal({"MG100", "001", "Cold food"}, strCells.Skip(1).Take(3).ToArray)
            frm.dgrdComplains.CurrentCell = frm.dgrdComplains.Rows(0).Cells("IdOrd")
            Raise(frm.btnShowOrder)
            Assert.Equal("MG100", frm.txtCPInfo46LOFOrderID.Text)
        End Using
    End Sub

    Private Shared ReadOnly CloseDay As New Date(2020, 1, 15, 10, 30, 0)

    ''' <summary>One row of each working table on the day of the close, and one queue call the day after.</summary>
    Private Shared Sub AddDayToClose()
        For Each strTable As String In {"dtLmCRQu70112", "dtLmCRQu70114", "dtShRtrp20108", "dtSoRtOh20109", "dtSoRhRh20199", "dtSoRtrp20108", "dtSoRhRo20198", _
                                        "dtLmLgTm70125", "dtLmLgBk70125", "dtLmCRcd70110", "dtLmCRcR70110"}
            Sql("DELETE FROM " & strTable & " WHERE dt >= '2020-01-01' AND dt < '2020-02-01'")
        Next
        Sql("DELETE FROM dtLmSkll55118 WHERE dt LIKE '202001%'")
        Sql("DELETE FROM dtLmSkbk55118 WHERE dt LIKE '202001%'")
        Sql("INSERT INTO dtLmCRQu70112 (ph, Nm, Grp, sttus, dt, InctmIni) VALUES ('5550111', 'Queue Caller', 'SALES', 'ACCEPTED', ?, ?)", CloseDay, CloseDay)
        Sql("INSERT INTO dtLmCRQu70112 (ph, Nm, Grp, sttus, dt, InctmIni) VALUES ('5550112', 'Next Day', 'SALES', 'ACCEPTED', ?, ?)", CloseDay.AddDays(1), CloseDay.AddDays(1))
        Sql("INSERT INTO dtShRtrp20108 (IdOrd, sttus, dt, Ph, nm) VALUES ('MGE1', 'RECEIVED', ?, '5550111', 'Queue Caller')", CloseDay)
        Sql("INSERT INTO dtSoRtOh20109 (IdOrd, sttus, dt, Ph, nm) VALUES ('MGE1', 'RECEIVED', ?, '5550111', 'Queue Caller')", CloseDay)
        Sql("INSERT INTO dtSoRtrp20108 (IdOrd, dt, Itmcd, Nte, qty) VALUES ('MGE1', ?, 'MG-PIZ', 'Extra cheese', 1)", CloseDay)
        Sql("INSERT INTO dtLmLgTm70125 (SlsmId, dt, tmIni) VALUES (?, ?, ?)", AgentId, CloseDay, CloseDay)
        Sql("INSERT INTO dtLmSkll55118 (CllId, dt, skst) VALUES ('mg-call-1', '20200115', 'SALES')")
        Sql("INSERT INTO dtLmCRcd70110 (ph, nm, slsmid, dt, tmini) VALUES ('5550111', 'Queue Caller', ?, ?, ?)", AgentId, CloseDay, CloseDay)
    End Sub

    Private Shared Function CountRows(ByVal strTable As String, Optional ByVal strWhere As String = "dt >= '2020-01-15' AND dt < '2020-01-16'") As Integer
        Return CInt(Rows("SELECT COUNT(*) FROM " & strTable & " WHERE " & strWhere).Rows(0)(0))
    End Function

    ' The end of day of a date moves its calls, sales, login times, skills and recordings to history and empties the working tables.
    <Fact>
    Public Sub EndOfDayMovesTheDayToHistoryAndEmptiesTheWorkingTables()
        AddDayToClose()
        Using frm As frmCMS = CreateForm()
            Raise(frm.ImportFromAzureToolStripMenuItem)
            frm.dtpEndofDateImportIni.Value = CloseDay.Date
            frm.dtpEndofDateImportFin.Value = CloseDay.Date
            Raise(frm.btnEndofDay)
            Assert.Contains(MessageBoxes.Shown, Function(m) m.Contains("End of day done."))
            Assert.Equal(2, MessageBoxes.Shown.Count)
            For Each strHistory As String In {"dtLmCRQu70114", "dtSoRhRh20199", "dtSoRhRo20198", "dtLmLgBk70125", "dtLmCRcR70110"}
                Assert.True(CountRows(strHistory) = 1, strHistory)
            Next
            Assert.Equal(1, CountRows("dtLmSkbk55118", "dt = '20200115'"))
            For Each strWorking As String In {"dtLmCRQu70112", "dtShRtrp20108", "dtSoRtOh20109", "dtSoRtrp20108", "dtLmLgTm70125", "dtLmCRcd70110"}
                Assert.True(CountRows(strWorking) = 0, strWorking)
            Next
            Assert.Equal(0, CountRows("dtLmSkll55118", "dt = '20200115'"))
            Assert.Equal(1, CountRows("dtLmCRQu70112", "dt >= '2020-01-16' AND dt < '2020-01-17'"))
            Assert.Equal("Extra cheese", Rows("SELECT Nte FROM dtSoRhRo20198 WHERE IdOrd = 'MGE1'").Rows(0)(0).ToString)
            Assert.True(frm.chkCEmptyTables.Checked)
            Assert.Equal("End of day done.", frm.lstCloseProgress.Items(frm.lstCloseProgress.Items.Count - 1).ToString)
        End Using
    End Sub

    ' By steps, the working tables are emptied only after the queue calls and sales are moved; a step done cannot run again.
    <Fact>
    Public Sub WorkingTablesAreEmptiedOnlyAfterTheQueueAndSalesAreMoved()
        AddDayToClose()
        Using frm As frmCMS = CreateForm()
            Raise(frm.EndOfDayToolStripMenuItem)
            frm.dtpEndofDateIni.Value = CloseDay.Date
            frm.dtpEndofDateFin.Value = CloseDay.Date
            Raise(frm.btnEmptyTbls)
            Assert.Contains(MessageBoxes.Shown, Function(m) m.Contains("Please close the queue calls and the sales first."))
            Assert.Equal(1, CountRows("dtSoRtOh20109"))

            frm.rdbBatch.Checked = True
            Raise(frm.btnEQClls)
            Assert.Equal(1, CountRows("dtLmCRQu70114"))
            Assert.Equal(0, CountRows("dtLmCRQu70112"))
            Assert.False(frm.btnEQClls.Enabled)
            Raise(frm.btnEShdrs)
            Raise(frm.btnESDtls)
            Assert.Equal(1, CountRows("dtSoRtOh20109"))
            Raise(frm.btnEmptyTbls)
            Assert.Equal(0, CountRows("dtSoRtOh20109"))
            Assert.Equal(0, CountRows("dtSoRtrp20108"))
            Assert.Equal(1, CountRows("dtLmLgTm70125"))
            Assert.Equal(1, MessageBoxes.Shown.Count)
        End Using
    End Sub

    ''' <summary>The value of the row pLabel of the statistics list, in column pColumn (1 the first period).</summary>
    Private Shared Function StatisticValue(ByVal frm As frmCMS, ByVal strLabel As String, ByVal intColumn As Integer) As String
        For Each itm As ListViewItem In frm.ListView2.Items
            If itm.Text = strLabel Then Return itm.SubItems(intColumn).Text
        Next
        Return Nothing
    End Function

    ''' <summary>Today's calls of queue MGQ: two accepted (one of them outbound) and one rejected; one accepted of another queue.</summary>
    Private Shared Sub AddTodaysQueueCalls()
        Sql("DELETE FROM dtLmCRQu70112 WHERE Grp IN ('MGQ', 'MGQ2')")
        Dim dteCall As Date = Today.AddHours(9)
        For Each strCall As String() In {New String() {"MGQ", "ACCEPTED", "Inbound"}, New String() {"MGQ", "ACCEPTED", "Outbound"}, _
                                         New String() {"MGQ", "REJECTED", "Inbound"}, New String() {"MGQ2", "ACCEPTED", "Inbound"}}
            Sql("INSERT INTO dtLmCRQu70112 (ph, Grp, sttus, CllTp, dt, InctmIni, svcslvl, svcslvlcfg) VALUES ('5550120', ?, ?, ?, ?, ?, 5, 20)", strCall(0), strCall(1), strCall(2), dteCall, dteCall)
        Next
    End Sub

    ' Today's statistics of a queue count its inbound calls offered and by status.
    <Fact>
    Public Sub QueueStatisticsCountTodaysInboundCallsByStatus()
        AddTodaysQueueCalls()
        Using frm As frmCMS = CreateForm()
            frm.cmbQueueStatistics.Items.Add("MGQ")
            frm.cmbQueueStatistics.SelectedIndex = frm.cmbQueueStatistics.FindStringExact("MGQ")
            frm.cmbQueueRangeBy.SelectedIndex = frm.cmbQueueRangeBy.FindStringExact("Days")
            Raise(frm.btnShowQStatistics)
            Assert.Equal(3, frm.ListView2.Columns.Count)
            Assert.Equal("2", StatisticValue(frm, "TOTAL", 1))
            Assert.Equal("1", StatisticValue(frm, "ACCEPTED", 1))
            Assert.Equal("1", StatisticValue(frm, "REJECTED", 1))
            Assert.Equal("2", StatisticValue(frm, "TOTAL", 2))
            Assert.Empty(MessageBoxes.Shown)
        End Using
    End Sub

    ' With the dates enabled the statistics cover each day chosen (a day before today has none); the end never precedes the start.
    <Fact>
    Public Sub QueueStatisticsByDaysCoverEachDayChosen()
        AddTodaysQueueCalls()
        Using frm As frmCMS = CreateForm()
            frm.cmbQueueStatistics.Items.Add("MGQ")
            frm.cmbQueueStatistics.SelectedIndex = frm.cmbQueueStatistics.FindStringExact("MGQ")
            frm.cmbQueueRangeBy.SelectedIndex = frm.cmbQueueRangeBy.FindStringExact("Days")
            frm.chkEnableQS.Checked = True
            Assert.True(frm.dtpInitDateQS.Enabled)
            frm.dtpEndDateQS.Value = Today.AddDays(-5)
            frm.dtpInitDateQS.Value = Today.AddDays(-1)
            Assert.Equal(Today.AddDays(-1), frm.dtpEndDateQS.Value.Date)
            frm.dtpEndDateQS.Value = Today
            Raise(frm.btnShowQStatistics)
            Assert.Equal(9, frm.ListView2.Columns.Count)
            Assert.Equal("0", StatisticValue(frm, "TOTAL", 1))
            Assert.Equal("2", StatisticValue(frm, "TOTAL", 2))
            Assert.Equal("1", StatisticValue(frm, "REJECTED", 2))
            Assert.Equal("2", StatisticValue(frm, "TOTAL", 8))
        End Using
    End Sub

    ' The second queue lists the waiting calls of the queue chosen until it is stopped; no queue chosen is refused.
    <Fact>
    Public Sub SecondQueueListsTheWaitingCallsOfTheQueueChosen()
        Sql("DELETE FROM dtLmCRQu70112 WHERE cllid = 'mg-wait-1'")
        Sql("INSERT INTO dtLmCRQu70112 (ph, Nm, Grp, sttus, dt, InctmIni, QueueEnbld, lne, cllid, Intcll) VALUES ('5550130', 'Waiting Caller', 'Main Queue', 'OFFERED', ?, ?, 2, '1', 'mg-wait-1', 0)", Now, Now)
        EvviTixVariables.gvstrGralUserLoggedInEnployeeGroup = "MGQ"
        EvviTixVariables.gvstrGralUserLoggedInEnployeeGroupMonitoring = "MGQ"
        Using frm As frmCMS = CreateForm()
            Raise(frm.QueueForwardToolStripMenuItem)
            frm.cmbSecondQueue.SelectedIndex = -1
            Raise(frm.btnStartSecondQueue)
            Assert.Contains(MessageBoxes.Shown, Function(m) m.Contains("Please select the queue."))
            Assert.False(frm.Timer3.Enabled)

            frm.cmbSecondQueue.SelectedIndex = frm.cmbSecondQueue.FindStringExact("Main Queue")
            Raise(frm.btnStartSecondQueue)
            Assert.True(frm.Timer3.Enabled)
            Raise(frm.Timer3, "Tick")
            Assert.Contains(frm.dgrdListQueueTime.Rows.Cast(Of DataGridViewRow), Function(r) CStr(r.Cells(0).Value) = "5550130")

            Raise(frm.btnStopSecondQueue)
            Assert.False(frm.Timer3.Enabled)
            Assert.Equal("MGQ", EvviTixVariables.gvstrGralUserLoggedInEnployeeGroupMonitoring)
            Assert.DoesNotContain(frm.dgrdListQueueTime.Rows.Cast(Of DataGridViewRow), Function(r) CStr(r.Cells(0).Value) = "5550130")
        End Using
        EvviTixVariables.gvstrGralUserLoggedInEnployeeGroup = ""
        EvviTixVariables.gvstrGralUserLoggedInEnployeeGroupMonitoring = ""
    End Sub

    ''' <summary>The sound device of this host with the name given (Speakers, Microphone).</summary>
    Private Shared Function HostDevice(ByVal strName As String) As NAudio.CoreAudioApi.MMDevice
        For Each dev As NAudio.CoreAudioApi.MMDevice In New NAudio.CoreAudioApi.MMDeviceEnumerator().EnumerateAudioEndPoints(NAudio.CoreAudioApi.DataFlow.All, NAudio.CoreAudioApi.DeviceState.Active)
            If dev.FriendlyName = strName Then Return dev
        Next
        Return Nothing
    End Function

    ' The speaker and microphone bars set this host's speakers and microphone, the "x" mutes the speakers, and the
    ' microphone boost and Do Not Disturb boxes switch the phone.
    <Fact>
    Public Sub SoundBarsAndSwitchesReachTheHostDevicesAndThePhone()
        Using frm As frmCMS = CreateForm()
            ' MainForm_Load takes the bars' range and positions from the devices first, before the activation check.
            frm.fnCountSoundDevices()
            frm.tbSpeaker.Value = 49151
            frm.tbMicphone.Value = 16384
            Assert.Equal(0.75, HostDevice("Speakers").AudioEndpointVolume.MasterVolumeLevelScalar, 2)
            Assert.Equal(0.25, HostDevice("Microphone").AudioEndpointVolume.MasterVolumeLevelScalar, 2)
            Dim bMuted As Boolean = HostDevice("Speakers").AudioEndpointVolume.Mute
            Raise(frm.lblimgmuteon)
            Assert.Equal(Not bMuted, HostDevice("Speakers").AudioEndpointVolume.Mute)
            Raise(frm.lblimgmuteon)
            Assert.Equal(bMuted, HostDevice("Speakers").AudioEndpointVolume.Mute)

            frm.CheckMicBoost.Checked = False
            frm.CheckMicBoost.Checked = True
            Assert.True(frm.vsuao.IsMicBoostEnable())
            frm.vsuao.InitializeEx(False, "127.0.0.1", 5060, "101", "101", "101", "Agent 101", "127.0.0.1", "127.0.0.1", "", True, 2)
            Dim intOffered As Integer = 0
            AddHandler frm.vsuao.OnIncomingCall, Sub(s, e) intOffered += 1
            frm.CheckDisturb.Checked = False
            frm.CheckDisturb.Checked = True
            frm.vsuao.RaiseIncomingCall("mg-dnd-1", "Caller", "5550150", "sip:5550150@127.0.0.1", "sip:101@127.0.0.1")
            Assert.Equal(0, intOffered)
        End Using
    End Sub

    ''' <summary>The node of a tree (at any depth) with the text given.</summary>
    Private Shared Function FindNode(ByVal nodes As TreeNodeCollection, ByVal strText As String) As TreeNode
        For Each node As TreeNode In nodes
            If node.Text.Trim = strText Then Return node
            Dim nodeFound As TreeNode = FindNode(node.Nodes, strText)
            If nodeFound IsNot Nothing Then Return nodeFound
        Next
        Return Nothing
    End Function

    ' The ACD user manager adds an agent to a group (its queue entry made) and removes it again after the question.
    <Fact>
    Public Sub AcdUserManagerAddsAndRemovesAnAgentOfAGroup()
        Sql("DELETE FROM dtAgScty25100 WHERE SlsmId IN ('MGA', 'MGB')")
        Sql("DELETE FROM dtAgQuLs25101 WHERE SlsmId IN ('MGA', 'MGB')")
        Sql("DELETE FROM dtAcAGrp55106 WHERE GrpNm = 'MGGRP'")
        Sql("INSERT INTO dtAgScty25100 (SlsmId, SlsmN, tp) VALUES ('MGA', 'Mgmt Agent A', 'AGENT'), ('MGB', 'Mgmt Agent B', 'AGENT')")
        Sql("INSERT INTO dtAcAGrp55106 (GrpNm, ExtNo, lqueuDs, lqueuOn, lqueuOff, CodeID) VALUES ('MGGRP', '600', 'Mgmt queue', '*45', '*46', 1)")
        Using frm As frmCMS = CreateForm()
            Raise(frm.ACDUserManagerToolStripMenuItem)
            Using frmAcd As frmAcdGroupUsers = Application.OpenForms.OfType(Of frmAcdGroupUsers).Single()
                frmAcd.TreeViewQueue.SelectedNode = FindNode(frmAcd.TreeViewQueue.Nodes, "MGGRP")
                Assert.Equal("600", frmAcd.txtExtension.Text)
                Raise(frmAcd.tstbEdit)
                frmAcd.twUsers.SelectedNode = FindNode(frmAcd.twUsers.Nodes, "Mgmt Agent A")
                Raise(frmAcd.cmdAddAgentGroups)
                Dim rowAgent As DataRow = Rows("SELECT * FROM dtAgScty25100 WHERE SlsmId = 'MGA'").Rows(0)
                Assert.Equal("MGGRP", rowAgent("GrpNm").ToString)
                Assert.Equal("600", rowAgent("GrpExt").ToString)
                Dim dtQueue As DataTable = Rows("SELECT * FROM dtAgQuLs25101 WHERE SlsmId = 'MGA'")
                Assert.Equal(1, dtQueue.Rows.Count)
                Assert.Equal("*45", dtQueue.Rows(0)("lqueuOn").ToString)
                Dim strLog As String = Path.Combine(Directory.GetCurrentDirectory, "LogAuthorization" & Now.ToString("yyyyMMdd") & ".log")
                Assert.Contains("Action: ACD user added | User Added: Mgmt Agent A | ACD: MGGRP", File.ReadAllText(strLog))
                Raise(frmAcd.tstbSave)
                Assert.NotNull(FindNode(frmAcd.twAssignedUsers.Nodes, "Mgmt Agent A"))

                frmAcd.twAssignedUsers.SelectedNode = FindNode(frmAcd.twAssignedUsers.Nodes, "Mgmt Agent A")
                Raise(frmAcd.cmdRemoveAgentGroups)
                Assert.Contains(MessageBoxes.Shown, Function(m) m.Contains("Are you sure, you want to remove selected users?"))
                Assert.NotEqual("MGGRP", Rows("SELECT GrpNm FROM dtAgScty25100 WHERE SlsmId = 'MGA'").Rows(0)(0).ToString)
                Assert.Equal(0, Rows("SELECT * FROM dtAgQuLs25101 WHERE SlsmId = 'MGA'").Rows.Count)
                Assert.Null(FindNode(frmAcd.twAssignedUsers.Nodes, "Mgmt Agent A"))
                Assert.Equal(1, MessageBoxes.Shown.Count)

                ' When the agent's own record cannot be written (its connection is busy), the agent still gets the
                ' group's queue entry that the grid shows.
                sqlConncnConCallCenterDEx.Open()
                frmAcd.twUsers.SelectedNode = FindNode(frmAcd.twUsers.Nodes, "Mgmt Agent B")
                Raise(frmAcd.cmdAddAgentGroups)
                Assert.Equal(1, Rows("SELECT * FROM dtAgQuLs25101 WHERE SlsmId = 'MGB' AND GrpNm = 'MGGRP'").Rows.Count)
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' While it runs, answers the authorization dialog as soon as it opens: with the user and
    ''' password given and OK, or with Cancel when no user is given.
    ''' </summary>
    Private Shared Function AnswerAuthorization(ByVal strUser As String, ByVal strPassword As String) As Timer
        Dim tmr As New Timer With {.Interval = 100}
        AddHandler tmr.Tick, Sub()
                                 Dim frmAuth As Form = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) f.GetType.Name = "frmAuthorization" AndAlso f.Visible)
                                 If frmAuth Is Nothing Then Exit Sub
                                 tmr.Stop()
                                 If strUser = "" Then
                                     Raise(frmAuth.Controls.Find("btnCancel", True)(0))
                                 Else
                                     frmAuth.Controls.Find("txtUser", True)(0).Text = strUser
                                     frmAuth.Controls.Find("txtPassword", True)(0).Text = strPassword
                                     Raise(frmAuth.Controls.Find("btnOk", True)(0))
                                 End If
                             End Sub
        tmr.Start()
        Return tmr
    End Function

    ' Adding every user to a group needs a supervisor's authorization; without it no one is added.
    <Fact>
    Public Sub AddingEveryUserToAGroupNeedsASupervisorsAuthorization()
        Sql("DELETE FROM dtAgScty25100 WHERE SlsmId IN ('MGA', 'MGB', 'MGS')")
        Sql("DELETE FROM dtAgQuLs25101 WHERE SlsmId IN ('MGA', 'MGB', 'MGS')")
        Sql("DELETE FROM dtAcAGrp55106 WHERE GrpNm = 'MGGRP'")
        Sql("INSERT INTO dtAgScty25100 (SlsmId, SlsmN, tp, usr, pass, Levl) VALUES ('MGA', 'Mgmt Agent A', 'AGENT', 'mga', 'a', 1), ('MGB', 'Mgmt Agent B', 'AGENT', 'mgb', 'b', 1), ('MGS', 'Mgmt Supervisor', 'SUPERVISOR', 'mgsup', 'secret', 16)")
        Sql("INSERT INTO dtAcAGrp55106 (GrpNm, ExtNo, lqueuDs, lqueuOn, lqueuOff, CodeID) VALUES ('MGGRP', '600', 'Mgmt queue', '*45', '*46', 1)")
        Using frm As frmCMS = CreateForm()
            Raise(frm.ACDUserManagerToolStripMenuItem)
            Using frmAcd As frmAcdGroupUsers = Application.OpenForms.OfType(Of frmAcdGroupUsers).Single()
                frmAcd.TreeViewQueue.SelectedNode = FindNode(frmAcd.TreeViewQueue.Nodes, "MGGRP")
                Raise(frmAcd.tstbEdit)
                Using tmr As Timer = AnswerAuthorization("", "")
                    Raise(frmAcd.cmdAddAllAgentGroups)
                End Using
                Assert.Contains(MessageBoxes.Shown, Function(m) m.Contains("Are you sure, you want to add all users to the selected ACD ?"))
                Assert.Equal(0, Rows("SELECT * FROM dtAgScty25100 WHERE GrpNm = 'MGGRP'").Rows.Count)

                Using tmr As Timer = AnswerAuthorization("mgsup", "secret")
                    Raise(frmAcd.cmdAddAllAgentGroups)
                End Using
                Assert.Equal(1, Rows("SELECT * FROM dtAgScty25100 WHERE SlsmId = 'MGB' AND GrpNm = 'MGGRP'").Rows.Count)
                Assert.Equal(1, Rows("SELECT * FROM dtAgQuLs25101 WHERE SlsmId = 'MGA' AND GrpNm = 'MGGRP'").Rows.Count)
            End Using
        End Using
    End Sub

    ' Contact management opens the contacts with the record of the customer whose phone is on screen.
    <Fact>
    Public Sub ContactManagementOpensTheCustomerOnScreen()
        Sql("DELETE FROM dtCtMstr10101 WHERE ph = '5550160'")
        Sql("INSERT INTO dtCtMstr10101 (ph, nm, addr, cty, Crtetm) VALUES ('5550160', 'Cora Contact', '6 Elm Road', 'Main City', NOW())")
        Using frm As frmCMS = CreateForm()
            frm.txtPhoneClient.Text = "5550160"
            Raise(frm.ContactManagementToolStripMenuItem)
            Using frmContact As frmContacts = Application.OpenForms.OfType(Of frmContacts).Single()
                Application.DoEvents()
                Assert.Equal("Cora Contact", frmContact.txtCustomerName.Text)
                Assert.Equal("5550160", frmContact.Tag.ToString)
            End Using
            Assert.True(frm.TimerQuery.Enabled)
            Assert.Empty(MessageBoxes.Shown)
        End Using
    End Sub

    ' The first user-defined amount typed on the contact is the one saved; the last amount beside it is shown only.
    <Fact>
    Public Sub FirstUserDefinedAmountIsSavedWithTheContact()
        Sql("DELETE FROM dtCtMstr10101 WHERE ph = '5550161'")
        Sql("INSERT INTO dtCtMstr10101 (ph, nm, UsrdfndFldMto1, Crtetm) VALUES ('5550161', 'Uma Amount', 40, NOW())")
        Using frm As frmCMS = CreateForm()
            frm.txtPhoneClient.Text = "5550161"
            Raise(frm.ContactManagementToolStripMenuItem)
            Using frmContact As frmContacts = Application.OpenForms.OfType(Of frmContacts).Single()
                Application.DoEvents()
                Assert.Equal(40, CDbl(frmContact.TextBox5.Text))
                frmContact.tstbEdit.PerformClick()
                frmContact.TextBox5.Text = "99"
                frmContact.txtUserDefined7.Text = "12.5"
                frmContact.tstbSave.PerformClick()
                Assert.Equal(12.5, CDbl(Rows("SELECT UsrdfndFldMto1 FROM dtCtMstr10101 WHERE ph = '5550161'").Rows(0)(0)))
            End Using
        End Using
    End Sub

    ' The urgent note received with a transferred call is removed once the agent closes it; a note the agent opens
    ' to send with a call is not.
    <Fact>
    Public Sub UrgentNoteReceivedIsRemovedOnceReadAndANoteToSendIsNot()
        Sql("DELETE FROM dtLmTrNt70117 WHERE ntky LIKE 'mg-note-%'")
        Sql("INSERT INTO dtLmTrNt70117 (ntky, ph, ExtTo, nte, dt) VALUES ('mg-note-1', '5550170', '101', 'Customer waiting for a refund', NOW())")
        Sql("INSERT INTO dtLmTrNt70117 (ntky, ph, ExtTo, nte, dt) VALUES ('mg-note-2', '5550171', '101', 'Second note', NOW())")
        Using frm As frmCMS = CreateForm()
            ' The note found for the transferred call is shown, as StatusDialerInboundVoIP shows it.
            frm.ShowCallTransferNote("5550170", frm.FindIfExistCallTransferedNoteInfo("5550170", "", "", "101"))
            Assert.Equal("Customer waiting for a refund", frm.txtCallUrgentNote.Text)
            Raise(frm.btnCloseCallUrgentNote)
            Assert.Equal(0, Rows("SELECT * FROM dtLmTrNt70117 WHERE ntky = 'mg-note-1'").Rows.Count)
            Assert.Equal("", frm.txtCallUrgentNote.Text)

            frm.vstrNoteDeleteCallTrnasferMessage = "mg-note-2"
            frm.txtPhoneClient.Text = "5550171"
            Raise(frm.btnCallNote)
            Assert.Equal("5550171", frm.txtTransferNotePhone.Text)
            Raise(frm.btnCloseCallUrgentNote)
            Assert.Equal(1, Rows("SELECT * FROM dtLmTrNt70117 WHERE ntky = 'mg-note-2'").Rows.Count)
        End Using
    End Sub

    ' Today's callbacks are recalled to the agent in turn by the reminder timer.
    <Fact>
    Public Sub TodaysCallbackIsRecalledToTheAgent()
        Sql("DELETE FROM dtCrAtty60100 WHERE ph = '5550175'")
        Sql("INSERT INTO dtCrAtty60100 (ph, nm, SlsmId, slsmn, sttus, dt, tmcall) VALUES ('5550175', 'Carla Callback', ?, 'Mgmt Agent', 'CALLBACKS', ?, '15:30')", AgentId, Now.ToString("yyyyMMdd"))
        Using frm As frmCMS = CreateForm()
            frm.vintReminderCallBackTimeCount = 1
            For intTick As Integer = 1 To 20
                Raise(frm.TimerRemember, "Tick")
                If frm.lblDisplayInfo.Text.Contains("5550175") Then Exit For
            Next
            Assert.Equal("Call back 5550175 Carla Callback 15:30", frm.lblDisplayInfo.Text)
            Assert.True(frm.TimerRemember.Enabled)
        End Using
    End Sub

    ' The company chosen for a search limits the recorded calls listed to that company's; ALL lists every company's.
    <Fact>
    Public Sub CompanyChosenLimitsTheCallsListed()
        Sql("DELETE FROM dtLmCRcd70110 WHERE ph IN ('5550181', '5550182')")
        Sql("INSERT INTO dtLmCRcd70110 (ph, nm, slsmid, clltp, dt, tmini, CpnyID) VALUES ('5550181', 'First Company Call', ?, 'Inbound', NOW(), NOW(), 1)", AgentId)
        Sql("INSERT INTO dtLmCRcd70110 (ph, nm, slsmid, clltp, dt, tmini, CpnyID) VALUES ('5550182', 'Second Company Call', ?, 'Inbound', NOW(), NOW(), 2)", AgentId)
        Using frm As frmCMS = CreateForm()
            frm.m_vboolEnabledCompanyID = True
            Raise(frm.btnSelCompanyCall)
            frm.cmbCompanySelected.SelectedIndex = frm.cmbCompanySelected.FindStringExact("Main Company")
            Assert.Equal("1", frm.cmbCompanySelectedID.Text)
            Raise(frm.btnCloseCompanySel)
            Raise(frm.cmdFilterCalls)
            Dim lstPhones As List(Of String) = GridRows(frm.dgrdCallList).Cast(Of DataRowView).Select(Function(r) r("ph").ToString).ToList
            Assert.Contains("5550181", lstPhones)
            Assert.DoesNotContain("5550182", lstPhones)

            Raise(frm.btnSelCompanyCall)
            frm.cmbCompanySelected.SelectedIndex = frm.cmbCompanySelected.FindStringExact("ALL")
            Raise(frm.btnCloseCompanySel)
            Raise(frm.cmdFilterCalls)
            Assert.Contains("5550182", GridRows(frm.dgrdCallList).Cast(Of DataRowView).Select(Function(r) r("ph").ToString))
        End Using
    End Sub

    ''' <summary>The control's place in the console's client area, through the containers it lies in.</summary>
    Private Shared Function PlaceInForm(ByVal ctl As Control) As Drawing.Rectangle
        Dim rctPlace As Drawing.Rectangle = ctl.Bounds
        Dim ctlParent As Control = ctl.Parent
        Do Until ctlParent Is Nothing OrElse TypeOf ctlParent Is Form
            rctPlace.Offset(ctlParent.Location)
            ctlParent = ctlParent.Parent
        Loop
        Return rctPlace
    End Function

    ' Each panel that a menu item, button or label shows lies wholly inside the console's window, where the
    ' user can see and click it.
    <Fact>
    Public Sub PanelsShownLieInsideTheConsole()
        AddTodaysOrder()
        Sql("DELETE FROM dtRtLitm75101 WHERE itmcd LIKE 'MG-%'")
        Sql("INSERT INTO dtRtLitm75101 (itmcd, ItmDs) VALUES ('MG-PIZ', 'Mgmt Pizza')")
        Using frm As frmCMS = CreateForm()
            ShowPastLoad(frm)
            frm.cmbOrderBranch.SelectedIndex = frm.cmbOrderBranch.FindStringExact("Main Store")
            Raise(frm.cmdFilterCallsQO)
            FindTodaysOrder(frm)
            frm.TabControl2.SelectedTab = frm.TabPage9
            frm.TabControl3.SelectedTab = frm.TabPage10
            frm.CheckBox1.Checked = True
            frm.cmbParametroBusqueda.Text = "MG-"
            Raise(frm.btnFindProd)
            SelectGridRow(frm.dgrdBuscarArticulos, 0)
            For Each objShown As Object() In {New Object() {frm.BranchReadyTimeToolStripMenuItem, frm.tlpPanelReadyTime}, _
                                                 New Object() {frm.ComplainManagementToolStripMenuItem, frm.tlpComplainList}, _
                                                 New Object() {frm.lblExpandDetails, frm.tlpFN6LastOrderInfo}, _
                                                 New Object() {frm.EndOfDayToolStripMenuItem, frm.tlpCloseBySteps}, _
                                                 New Object() {frm.QueueForwardToolStripMenuItem, frm.tlpSecondQueueEnabled}, _
                                                 New Object() {frm.lblMicSel, frm.tbpMicSound}, _
                                                 New Object() {frm.FeaturesAndFunctionsToolStripMenuItem, frm.tlpSettings}, _
                                                 New Object() {frm.btnCallNote, frm.tlpUrgentCallNote}, _
                                                 New Object() {frm.btnSelCompanyCall, frm.tlpSelectCompany}, _
                                                 New Object() {frm.DispositionManagerToolStripMenuItem, frm.tlpCallDispositions}, _
                                                 New Object() {frm.lblCustomLabel1, frm.tlpSetNewLabel}, _
                                                 New Object() {frm.btnAppllyFilterUsers, frm.tlbFilterUser}, _
                                                 New Object() {frm.ToolStripMenuItem1, frm.tlpBreakOptionList}, _
                                                 New Object() {frm.UserBreakTimeToolStripMenuItem, frm.tlpPanelBreakTime}, _
                                                 New Object() {frm.btnItemOut, frm.tlpGrpAddItems}, _
                                                 New Object() {frm.btnGroupOutALL, frm.tlpGrpAddAll}}
                Raise(objShown(0))
                Assert.True(frm.ClientRectangle.Contains(PlaceInForm(objShown(1))), objShown(1).Name & " lies at " & PlaceInForm(objShown(1)).ToString)
            Next
        End Using
    End Sub

    Private Const ExitHost As String = "mg-exit-host"
    Private Const ExitChildVariable As String = "MIROZA_EXIT_CHILD"

    ''' <summary>
    ''' A test that runs only in the process ExitMarksTheStationOffLineAndEndsTheProgram starts for
    ''' it (Exit ends the whole process); elsewhere it is skipped.
    ''' </summary>
    Public Class ExitChildFactAttribute
        Inherits FactAttribute
        Public Sub New()
            If Environment.GetEnvironmentVariable(ExitChildVariable) Is Nothing Then Skip = "Runs in the process started by ExitMarksTheStationOffLineAndEndsTheProgram."
        End Sub
    End Class

    ' File > Exit in a process of its own (the console of the station on line).
    <ExitChildFact>
    Public Sub ExitFromTheFileMenu()
        EvviTixVariables.varStrStationHostNameMonitoring = ExitHost
        Using frm As frmCMS = CreateForm()
            Raise(frm.tstbtnMnuExit)
        End Using
    End Sub

    ' Exit marks the station off line in the monitor (no agent, no station) and ends the program.
    <Fact>
    Public Sub ExitMarksTheStationOffLineAndEndsTheProgram()
        Sql("DELETE FROM dtLmSttn70101 WHERE hstnm = ?", ExitHost)
        Sql("INSERT INTO dtLmSttn70101 (hstnm, oln, sttus) VALUES (?, 0, '')", ExitHost)
        Dim psi As New ProcessStartInfo("mono", """" & Environment.GetCommandLineArgs()(0) & """ miroZa.Tests.dll -noappdomain -parallel none -method miroZa.Tests.ManagementTests.ExitFromTheFileMenu") _
            With {.UseShellExecute = False, .RedirectStandardOutput = True, .WorkingDirectory = Directory.GetCurrentDirectory}
        psi.EnvironmentVariables(ExitChildVariable) = "1"
        Using p As Process = Process.Start(psi)
            Dim bEnded As Boolean = p.WaitForExit(120000)
            If Not bEnded Then p.Kill()
            Assert.True(bEnded)
            Dim strOutput As String = p.StandardOutput.ReadToEnd()
            Assert.Contains("Starting:    miroZa.Tests", strOutput)
            Assert.DoesNotContain("Finished:", strOutput)
            Assert.Equal(0, p.ExitCode)
        End Using
        Dim rowStation As DataRow = Rows("SELECT * FROM dtLmSttn70101 WHERE hstnm = ?", ExitHost).Rows(0)
        Assert.Equal(0, CInt(rowStation("oln")))
        Assert.Equal("Off line", rowStation("sttus").ToString)
        Assert.Equal("", rowStation("slsmn").ToString)
    End Sub

    ' By weeks each column counts the calls of the week its title names: from ten days ago,
    ' today's calls fall in the second week.
    <Fact>
    Public Sub QueueStatisticsByWeeksCountEachWeekUnderItsTitle()
        AddTodaysQueueCalls()
        Using frm As frmCMS = CreateForm()
            frm.cmbQueueStatistics.Items.Add("MGQ")
            frm.cmbQueueStatistics.SelectedIndex = frm.cmbQueueStatistics.FindStringExact("MGQ")
            frm.cmbQueueRangeBy.SelectedIndex = frm.cmbQueueRangeBy.FindStringExact("Weekly")
            frm.chkEnableQS.Checked = True
            frm.dtpInitDateQS.Value = Today.AddDays(-10)
            frm.dtpEndDateQS.Value = Today
            Raise(frm.btnShowQStatistics)
            Assert.Equal(Today.AddDays(-2).ToString("MMM dd") & " " & Today.AddDays(5).ToString("MMM dd"), frm.ListView2.Columns(2).Text)
            Assert.Equal("0", StatisticValue(frm, "TOTAL", 1))
            Assert.Equal("2", StatisticValue(frm, "TOTAL", 2))
            Assert.Equal("1", StatisticValue(frm, "REJECTED", 2))
            Assert.Equal("0", StatisticValue(frm, "TOTAL", 3))
        End Using
    End Sub

    ' Today's statistics by hours total the agents' hang-ups and the talk time of every hour.
    <Fact>
    Public Sub QueueStatisticsByHoursTotalTheHangUpsAndTalkTimeOfEveryHour()
        Sql("DELETE FROM dtLmCRQu70112 WHERE Grp IN ('MGQ', 'MGQ2')")
        For Each intHour As Integer In {9, 10}
            Sql("INSERT INTO dtLmCRQu70112 (ph, Grp, sttus, CllTp, usrAcc, dt, InctmIni, hh, mm, ss, svcslvl, svcslvlcfg) VALUES ('5550120', 'MGQ', 'ACCEPTED', 'Inbound', 'HANG UP', ?, ?, '00', '02', '00', 5, 20)", _
                Today, Today.AddHours(intHour))
        Next
        Using frm As frmCMS = CreateForm()
            frm.cmbQueueStatistics.Items.Add("MGQ")
            frm.cmbQueueStatistics.SelectedIndex = frm.cmbQueueStatistics.FindStringExact("MGQ")
            frm.cmbQueueRangeBy.SelectedIndex = frm.cmbQueueRangeBy.FindStringExact("Hours")
            Raise(frm.btnShowQStatistics)
            Assert.Equal("Total", frm.ListView2.Columns(14).Text)
            Assert.Equal("2", StatisticValue(frm, "USERS HANGUP", 14))
            Assert.Equal("00:04:00", StatisticValue(frm, "TALK AVG.", 14))
        End Using
    End Sub

    ' Adding an agent the group already lists again adds no one, and the authorization log tells of one addition only.
    <Fact>
    Public Sub AddingAnAgentTheGroupAlreadyListsLogsNoSecondAddition()
        Sql("DELETE FROM dtAgScty25100 WHERE SlsmId = 'MGA'")
        Sql("DELETE FROM dtAgQuLs25101 WHERE SlsmId = 'MGA'")
        Sql("DELETE FROM dtAcAGrp55106 WHERE GrpNm = 'MGGRP'")
        Sql("INSERT INTO dtAgScty25100 (SlsmId, SlsmN, tp) VALUES ('MGA', 'Mgmt Agent A', 'AGENT')")
        Sql("INSERT INTO dtAcAGrp55106 (GrpNm, ExtNo, lqueuDs, lqueuOn, lqueuOff, CodeID) VALUES ('MGGRP', '600', 'Mgmt queue', '*45', '*46', 1)")
        Dim strLog As String = Path.Combine(Directory.GetCurrentDirectory, "LogAuthorization" & Now.ToString("yyyyMMdd") & ".log")
        Dim intLogStart As Integer = If(File.Exists(strLog), File.ReadAllText(strLog).Length, 0)
        Using frm As frmCMS = CreateForm()
            Raise(frm.ACDUserManagerToolStripMenuItem)
            Using frmAcd As frmAcdGroupUsers = Application.OpenForms.OfType(Of frmAcdGroupUsers).Single()
                frmAcd.TreeViewQueue.SelectedNode = FindNode(frmAcd.TreeViewQueue.Nodes, "MGGRP")
                Raise(frmAcd.tstbEdit)
                frmAcd.twUsers.SelectedNode = FindNode(frmAcd.twUsers.Nodes, "Mgmt Agent A")
                Raise(frmAcd.cmdAddAgentGroups)
                Raise(frmAcd.cmdAddAgentGroups)
                Assert.Equal(1, frmAcd.grdSelectedDisplayAgentGroups.Rows.Cast(Of DataGridViewRow).Count(Function(r) Convert.ToString(r.Cells(0).Value) = "Mgmt Agent A"))
            End Using
        End Using
        Dim strLogAdded As String = File.ReadAllText(strLog).Substring(intLogStart)
        Assert.Equal(1, strLogAdded.Split(ControlChars.Lf).Count(Function(l) l.Contains("Action: ACD user added")))
        Assert.DoesNotContain("User Added:  |", strLogAdded)
    End Sub

End Class
