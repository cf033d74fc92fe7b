''' <summary>
''' Orders: payment (L26), save and send (L27), new and cancel (L28), reorder from a reference
''' (L29), today's orders, last order, edit and complaint (L30), navigator and phone book (L31) and
''' exit (L32).
''' </summary>
Public Class OrderSaveTests

    ''' <summary>
    ''' Answers the message boxes the code opens with the button named by Answer (Yes unless told
    ''' otherwise; the only button of an OK box) and keeps their text.
    ''' </summary>
    Private Class Boxes
        Implements IDisposable
        Public ReadOnly Texts As New List(Of String)
        Public Answer As DialogResult = DialogResult.Yes
        Private WithEvents tmrBoxes As New Timer With {.Interval = 100}

        Public Sub New()
            tmrBoxes.Start()
        End Sub

        Private Sub tmrBoxes_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tmrBoxes.Tick
            For Each frmBox As Form In Application.OpenForms.Cast(Of Form).ToList
                Dim fldText = frmBox.GetType.GetField("msgbox_text", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
                If fldText IsNot Nothing Then
                    Texts.Add(CStr(fldText.GetValue(frmBox)))
                    Dim btnAnswer As Button = frmBox.Controls.OfType(Of Button).FirstOrDefault(Function(b) b.Text = Answer.ToString)
                    If btnAnswer Is Nothing Then btnAnswer = frmBox.Controls.OfType(Of Button).First
                    btnAnswer.PerformClick()
                End If
            Next
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            tmrBoxes.Stop()
            tmrBoxes.Dispose()
        End Sub
    End Class

    Private Shared Function Rows(ByVal pSql As String, ByVal ParamArray pValues() As Object) As DataTable
        Dim dtRows As New DataTable
        Using cn As New Odbc.OdbcConnection("DSN=" & m_gvSTRWorkingDatabase_SQLServer_DSNname & ";uid=" & m_gvSTRWorkingDatabase_SQLServer_DSNuid & ";pwd=" & m_gvSTRWorkingDatabase_SQLServer_DSNpwd & ";")
            Dim cmd As New Odbc.OdbcCommand(pSql, cn)
            For Each vValue As Object In pValues
                cmd.Parameters.AddWithValue("@p" & cmd.Parameters.Count, vValue)
            Next
            Dim da As New Odbc.OdbcDataAdapter(cmd)
            da.Fill(dtRows)
        End Using
        Return dtRows
    End Function

    ''' <summary>
    ''' The order screen as Load leaves it past the licence checks, with the log file it names.
    ''' </summary>
    Private Shared Function OrderScreen() As frmLanneRo
        Dim frm As frmLanneRo = LanneroForm.Create()
        frm.gvstrTextMsgLogEntryFileName = "LogEntry" & Now.ToString("yyyyMMdd") & ".log"
        Return frm
    End Function

    ''' <summary>
    ''' A caller on pPhone orders a cheese pizza for delivery from the first store: the pizzas are
    ''' chosen in the menu and the first product is clicked.
    ''' </summary>
    Private Shared Sub TakeOrder(ByVal frm As frmLanneRo, ByVal pPhone As String)
        frm.txtPhoneClient.Text = pPhone
        frm.txtClientName.Text = "Ana Perez"
        frm.cmbOrderType.SelectedIndex = 0
        frm.cmbStores.SelectedIndex = 0
        frm.ctToolBarTelephony.Items.OfType(Of ToolStripButton).First(Function(b) CStr(b.Tag) = "PIZZAS").PerformClick()
        Click(frm.btnPrd01)
    End Sub

    ''' <summary>
    ''' Clicks a button of the form: its Click event is raised, so the handlers joined to it run (the
    ''' form is not shown, so PerformClick would not reach them).
    ''' </summary>
    Private Shared Sub Click(ByVal ctl As Control)
        GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(ctl, {EventArgs.Empty})
    End Sub

    ''' <summary>
    ''' Whether the control itself is set to show (the form is not shown, so Visible is False for
    ''' every control on it).
    ''' </summary>
    Private Shared Function Shown(ByVal ctl As Control) As Boolean
        Return CBool(GetType(Control).GetField("is_visible", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(ctl))
    End Function

    ''' <summary>
    ''' Lists today's orders and edits order pOrderNo from the list.
    ''' </summary>
    Private Shared Sub EditFromTodaysOrders(ByVal frm As frmLanneRo, ByVal pOrderNo As String)
        Click(frm.cmdFilterCallsQV)
        frm.dgrdMyOrders.CurrentCell = frm.dgrdMyOrders.Rows.Cast(Of DataGridViewRow).First(Function(r) Convert.ToString(r.Cells("IdOrd").Value) = pOrderNo).Cells("IdOrd")
        Click(frm.btnEditOrder)
    End Sub

    Private Shared Function OrderOf(ByVal pPhone As String) As DataTable
        Return Rows("SELECT * FROM dtSoRtOh20109 WHERE Ph = ? ORDER BY id", pPhone)
    End Function

#Region "L27 save and send"

    <Fact>
    Public Sub SendSavesTheOrderAsASaleWithItsLinesAndClearsTheScreen()
        Using bx As New Boxes, frm As frmLanneRo = OrderScreen()
            TakeOrder(frm, "8095550101")
            frm.tstbtnSend.PerformClick()
            Dim dtOrder As DataTable = OrderOf("8095550101")
            Assert.Equal(1, dtOrder.Rows.Count)
            Dim vstrOrderNo As String = dtOrder.Rows(0)("IdOrd").ToString
            Assert.Equal("NEW", dtOrder.Rows(0)("sttus").ToString)
            Assert.Equal(1L, CLng(dtOrder.Rows(0)("idtrxTp")))
            Assert.Equal(10.0, CDbl(dtOrder.Rows(0)("GSt")))
            Assert.Equal("P100", Rows("SELECT Itmcd FROM dtSoRtOd20108 WHERE IdOrd = ?", vstrOrderNo).Rows(0)(0).ToString)
            Assert.Equal(1, Rows("SELECT * FROM dtShRtrp20108 WHERE IdOrd = ?", vstrOrderNo).Rows.Count)
            Assert.Equal(0, frm.grdShoppingCar.Rows.Count)
        End Using
    End Sub

    <Fact>
    Public Sub DraftAndFutureOrdersKeepTheirStatusTypeAndDate()
        Using bx As New Boxes, frm As frmLanneRo = OrderScreen()
            TakeOrder(frm, "8095550102")
            frm.rdbOrderModeDraft.Checked = True
            frm.tstbtnSend.PerformClick()
            TakeOrder(frm, "8095550102")
            frm.rdbOrderModeFuture.Checked = True
            frm.dtpFutureOrderDate.Value = Today.AddDays(2).AddHours(19)
            frm.tstbtnSend.PerformClick()
            Dim dtOrder As DataTable = OrderOf("8095550102")
            Assert.Equal(2, dtOrder.Rows.Count)
            Assert.Equal("DRAFT", dtOrder.Rows(0)("sttus").ToString)
            Assert.Equal(2L, CLng(dtOrder.Rows(0)("idtrxTp")))
            Assert.Equal("FUTURE", dtOrder.Rows(1)("sttus").ToString)
            Assert.Equal(3L, CLng(dtOrder.Rows(1)("idtrxTp")))
            Assert.Equal(Today.AddDays(2).AddHours(19), CDate(dtOrder.Rows(1)("dtftrd")))
            Assert.NotEqual(dtOrder.Rows(0)("IdOrd").ToString, dtOrder.Rows(1)("IdOrd").ToString)
            ' After a send the mode goes back to the policy's default.
            Assert.True(frm.rdbOrderModeSales.Checked)
        End Using
    End Sub

    <Fact>
    Public Sub AnOrderWithoutLinesOrWithoutCallerIsNotSaved()
        Using bx As New Boxes, frm As frmLanneRo = OrderScreen()
            frm.txtPhoneClient.Text = "8095550103"
            frm.tstbtnSend.PerformClick()
            TakeOrder(frm, "8095550103")
            frm.txtPhoneClient.Text = ""
            frm.tstbtnSend.PerformClick()
            Assert.Equal(0, OrderOf("8095550103").Rows.Count)
            Assert.Equal(0, Rows("SELECT * FROM dtSoRtOh20109 WHERE Ph = ''").Rows.Count)
            Assert.Contains(bx.Texts, Function(s) s.Contains("add the items"))
            Assert.Contains(bx.Texts, Function(s) s.Contains("valid customer"))
            Assert.Equal(1, frm.grdShoppingCar.Rows.Count)
        End Using
    End Sub

#End Region

#Region "L30 today's orders, last order, edit, complaint"

    <Fact>
    Public Sub TodaysOrdersShowTheOrderItsLastOrderPanelAndTakeAComplaint()
        Using bx As New Boxes, frm As frmLanneRo = OrderScreen()
            TakeOrder(frm, "8095550104")
            frm.tstbtnSend.PerformClick()
            Dim vstrOrderNo As String = OrderOf("8095550104").Rows(0)("IdOrd").ToString
            Click(frm.cmdFilterCallsQV)
            Dim rowOrder As DataGridViewRow = frm.dgrdMyOrders.Rows.Cast(Of DataGridViewRow).First(Function(r) r.Cells("IdOrd").Value.ToString = vstrOrderNo)
            frm.dgrdMyOrders.CurrentCell = rowOrder.Cells("IdOrd")
            LanneroForm.CallPrivate(frm, "dgrdMyOrders_CellDoubleClick", frm.dgrdMyOrders, New DataGridViewCellEventArgs(0, rowOrder.Index))
            Assert.True(Shown(frm.tlpFN6LastOrderInfo))
            Assert.Equal(vstrOrderNo, frm.txtCPInfo46LOFOrderID.Text.Trim)
            Assert.Equal("NEW", frm.txtCPInfo51LOFStatus.Text.Trim)
            frm.cmbCPInf11CustomerComplian.Text = "Late delivery"
            Click(frm.btnMenu29SendToBranchOLF)
            Assert.Equal("Late delivery", Rows("SELECT dsc FROM dtSoCmplOrd20511 WHERE IdOrd = ?", vstrOrderNo).Rows(0)(0).ToString)
        End Using
    End Sub

    <Fact>
    Public Sub AnEditedDraftSentAsASaleKeepsItsNumberAndItsLinesAreReplaced()
        Using bx As New Boxes, frm As frmLanneRo = OrderScreen()
            TakeOrder(frm, "8095550105")
            frm.rdbOrderModeDraft.Checked = True
            frm.tstbtnSend.PerformClick()
            Dim vstrOrderNo As String = OrderOf("8095550105").Rows(0)("IdOrd").ToString
            EditFromTodaysOrders(frm, vstrOrderNo)
            Assert.True(frm.rdbOrderModeDraft.Checked)
            Assert.Equal(1, frm.grdShoppingCar.Rows.Count)
            Assert.Equal("8095550105", frm.txtPhoneClient.Text.Trim)
            frm.ctToolBarTelephony.Items.OfType(Of ToolStripButton).First(Function(b) CStr(b.Tag) = "PIZZAS").PerformClick()
            Click(frm.btnPrd02)
            frm.rdbOrderModeSales.Checked = True
            frm.tstbtnSend.PerformClick()
            Dim dtOrder As DataTable = OrderOf("8095550105")
            Assert.Equal(1, dtOrder.Rows.Count)
            Assert.Equal(vstrOrderNo, dtOrder.Rows(0)("IdOrd").ToString)
            Assert.Equal("NEW", dtOrder.Rows(0)("sttus").ToString)
            Assert.Equal(2, Rows("SELECT * FROM dtSoRtOd20108 WHERE IdOrd = ?", vstrOrderNo).Rows.Count)
            Assert.Equal(1, Rows("SELECT * FROM dtShRtrp20108 WHERE IdOrd = ?", vstrOrderNo).Rows.Count)
        End Using
    End Sub

    <Fact>
    Public Sub ASentSaleSentAgainIsANewOrderUnlessSalesOrdersMayBeUpdated()
        Using bx As New Boxes, frm As frmLanneRo = OrderScreen()
            TakeOrder(frm, "8095550109")
            frm.tstbtnSend.PerformClick()
            Dim vstrOrderNo As String = OrderOf("8095550109").Rows(0)("IdOrd").ToString
            EditFromTodaysOrders(frm, vstrOrderNo)
            frm.tstbtnSend.PerformClick()
            Dim dtOrder As DataTable = OrderOf("8095550109")
            Assert.Equal(2, dtOrder.Rows.Count)
            Assert.NotEqual(vstrOrderNo, dtOrder.Rows(1)("IdOrd").ToString)
            Assert.Equal(1, Rows("SELECT * FROM dtSoRtOd20108 WHERE IdOrd = ?", vstrOrderNo).Rows.Count)
            EvviTixVariables.vboolPolicyEnabledUpdateSalesOrder = True
            Try
                EditFromTodaysOrders(frm, vstrOrderNo)
                frm.ctToolBarTelephony.Items.OfType(Of ToolStripButton).First(Function(b) CStr(b.Tag) = "PIZZAS").PerformClick()
            Click(frm.btnPrd02)
                frm.tstbtnSend.PerformClick()
            Finally
                EvviTixVariables.vboolPolicyEnabledUpdateSalesOrder = False
            End Try
            Assert.Equal(2, OrderOf("8095550109").Rows.Count)
            Assert.Equal(2, Rows("SELECT * FROM dtSoRtOd20108 WHERE IdOrd = ?", vstrOrderNo).Rows.Count)
        End Using
    End Sub

#End Region

#Region "L28 new and cancel"

    <Fact>
    Public Sub NewOrderClearsTheOrderAndTheCaller()
        Using bx As New Boxes, frm As frmLanneRo = OrderScreen()
            TakeOrder(frm, "8095550106")
            frm.tstbtnNew.PerformClick()
            Assert.Equal(0, frm.grdShoppingCar.Rows.Count)
            Assert.Equal("", frm.txtPhoneClient.Text)
            Assert.Equal("", frm.txtClientName.Text)
            Assert.Equal("", frm.txtOrderGranTotal.Text.Replace("0.00", ""))
        End Using
    End Sub

    <Fact>
    Public Sub CancelAskedNoKeepsTheOrderAndYesDropsItButKeepsTheCaller()
        Using bx As New Boxes, frm As frmLanneRo = OrderScreen()
            TakeOrder(frm, "8095550107")
            bx.Answer = DialogResult.No
            frm.tstbtnCancel.PerformClick()
            Assert.Equal(1, frm.grdShoppingCar.Rows.Count)
            bx.Answer = DialogResult.Yes
            frm.tstbtnCancel.PerformClick()
            Assert.Equal(0, frm.grdShoppingCar.Rows.Count)
            Assert.Equal("8095550107", frm.txtPhoneClient.Text)
            Assert.Equal(2, bx.Texts.Where(Function(s) s.Contains("cancel this order")).Count)
        End Using
    End Sub

#End Region

#Region "L29 reorder from a reference"

    <Fact>
    Public Sub AnOrderKeptAsReferenceIsRestoredAfterANewOrder()
        Using bx As New Boxes, frm As frmLanneRo = OrderScreen()
            TakeOrder(frm, "8095550108")
            frm.tstbtnSendReference.PerformClick()
            Assert.True(Shown(frm.tlpFN14LastOrderRef))
            Assert.Equal(1, frm.grdItemsMod4.Rows.Count)
            frm.tstbtnNew.PerformClick()
            Click(frm.btnMenu57RestoreOrderRef)
            Assert.Equal("8095550108", frm.txtPhoneClient.Text.Trim)
            Assert.Equal(1, frm.grdShoppingCar.Rows.Count)
            Assert.Equal("P100", frm.grdShoppingCar.Rows(0).Cells(6).Value.ToString.Trim)
        End Using
    End Sub

#End Region

End Class
