''' <summary>
''' Orders: payment, save and send, new and cancel, reorder from a reference, today's orders, last
''' order, edit and complaint, navigator and phone book and exit.
''' </summary>
Public Class OrderSaveTests

    ''' <summary>
    ''' The order screen as Load leaves it past the licence checks, with the log file it names.
    ''' </summary>
    Private Shared Function OrderScreen() As frmLanneRo
        ' Every test starts from this screen. The Load checks are skipped, so the log file name
        ' that Load would set is given here, built from today's date as yyyyMMdd: eight digits
        ' between "LogEntry" and ".log". Each call makes a new form and opens the test database
        ' connection again.
        Dim frm As frmLanneRo = LanneroForm.Create()
        frm.gvstrTextMsgLogEntryFileName = "LogEntry" & Now.ToString("yyyyMMdd") & ".log"
        Return frm
    End Function

    ''' <summary>
    ''' A caller on pPhone orders a pizza (the cheese pizza unless told) for delivery from the
    ''' first store.
    ''' </summary>
    Private Shared Sub TakeOrder(ByVal frm As frmLanneRo, ByVal pPhone As String, Optional ByVal pItemCode As String = "P100")
        ' The caller is filled in before any item is added. The send tests expect an order that
        ' has lines but no phone to be refused, so the order of these steps matters.
        frm.txtPhoneClient.Text = pPhone
        frm.txtClientName.Text = "Ana Perez"
        ' Index 0 is the first order type and the first store in the lists that Load filled. The
        ' forwarding test expects that store to be saved as lctnid "001", "Main Store", lctnno 1.
        frm.cmbOrderType.SelectedIndex = 0
        frm.cmbStores.SelectedIndex = 0
        AddPizza(frm, pItemCode)
    End Sub

    ''' <summary>
    ''' The pizzas are chosen in the menu and the product button of pItemCode is clicked.
    ''' </summary>
    Private Shared Sub AddPizza(ByVal frm As frmLanneRo, Optional ByVal pItemCode As String = "P100")
        ' The toolbar button tagged PIZZAS is clicked before the product buttons are searched, so
        ' that they hold the pizza items. First throws if no toolbar button carries that tag.
        frm.ctToolBarTelephony.Items.OfType(Of ToolStripButton).First(Function(b) CStr(b.Tag) = "PIZZAS").PerformClick()
        ' Enumerable.Range(1, 61) gives 1 to 61, formatted as btnPrd01 to btnPrd61. Find(...)(0)
        ' throws if a button is missing. CStr of a Nothing Tag is "", so a button without a tag
        ' never matches. First throws when no button carries pItemCode. The button is clicked
        ' through its Click event because the form is never shown.
        RaiseClick(Enumerable.Range(1, 61).Select(Function(i) frm.Controls.Find("btnPrd" & i.ToString("00"), True)(0)).First(Function(c) CStr(c.Tag) = pItemCode))
    End Sub



    ''' <summary>
    ''' What Load sets up for the web ordering interface (4, with web integration 9): its policies
    ''' and the address of the service, here pUrl on this machine. With pUrl "" the policies go
    ''' back to the plain interface.
    ''' </summary>
    Private Shared Sub UseWebOrdering(ByVal frm As frmLanneRo, ByVal pUrl As String)
        ' A non-empty pUrl selects interface 4 and an empty one selects 0. The web integration
        ' policy follows the same test. These are shared module variables, so every test that
        ' calls this with an address calls it again with "" in a Finally block; otherwise later
        ' tests would run with web ordering on.
        EvviTixVariables.m_gvintPOSOnlineInterfaceInUse = If(pUrl = "", 0, 4)
        EvviTixVariables.m_vboolPolicyEnabledSubPosOptionWebIntegreation = pUrl <> ""
        ' The integration value 9 is set both when turning on and when turning off. Only the
        ' interface number and the enabled policy change between the two.
        EvviTixVariables.m_gvintPolicyWebIPOSOnlineInterfaceInUse = 9
        ' The private address field is written only when pUrl is not empty. Turning web ordering
        ' off therefore leaves the last address on that form, and the switches above are what turn
        ' the feature off.
        If pUrl <> "" Then GetType(frmLanneRo).GetField("m_vstrWebOrderIntegrationURL", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).SetValue(frm, pUrl)
    End Sub

    ''' <summary>
    ''' What Load sets up when orders are placed on the cloud database too ([GeneralSettings]
    ''' EnabledPlaceOrderCloudDB and EnabledPlaceOrderServerOnline), its DSN here the test database.
    ''' With pOn False, orders go to the local database alone again.
    ''' </summary>
    Private Shared Sub UseCloudOrdering(ByVal frm As frmLanneRo, ByVal pOn As Boolean)
        ' The online connection is opened on the same DSN and credentials as the working database,
        ' so the cloud copy of an order lands in the test database. This runs even when pOn is
        ' False, so the connection stays open after the switch is turned off.
        ModuloConexion.StartConEvviTixOnlineMSA(m_gvSTRWorkingDatabase_SQLServer_DSNname, m_gvSTRWorkingDatabase_SQLServer_DSNuid, m_gvSTRWorkingDatabase_SQLServer_DSNpwd)
        ' Both private switches are set to pOn together. The two settings of the cloud feature
        ' that Load reads are always on or off as a pair in these tests.
        For Each vstrField As String In {"vgboolConnectionPlaceOrderOnlineEnabled", "vgboolConnectionPlaceOrderServerOnline"}
            GetType(frmLanneRo).GetField(vstrField, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).SetValue(frm, pOn)
        Next
    End Sub

    ''' <summary>
    ''' A web member calls: email, member id and address.
    ''' </summary>
    Private Shared Sub WebMemberCalls(ByVal frm As frmLanneRo)
        ' These are the caller details that the web ordering tests read back. Member id "15" is
        ' asserted as the integer 15 in the posted JSON and in the payment link row, and the
        ' street is expected as the JSON address.
        frm.txtSelectedEmail.Text = "ana@example.com"
        frm.vTextBoxASMemberID.Text = "15"
        frm.cmbAddressClient.Text = "12 Main Street"
    End Sub


    ''' <summary>
    ''' Lists today's orders and edits order pOrderNo from the list.
    ''' </summary>
    Private Shared Sub EditFromTodaysOrders(ByVal frm As frmLanneRo, ByVal pOrderNo As String)
        ' Today's orders are listed in dgrdMyOrders first. Setting CurrentCell below works only
        ' once the list holds the order.
        RaiseClick(frm.cmdFilterCallsQV)
        ' Convert.ToString turns a Nothing cell value into "" rather than throwing, so rows
        ' without an order number simply do not match. First throws if pOrderNo is not listed.
        ' Edit acts on the current cell, so the cell is set before the click.
        frm.dgrdMyOrders.CurrentCell = frm.dgrdMyOrders.Rows.Cast(Of DataGridViewRow).First(Function(r) Convert.ToString(r.Cells("IdOrd").Value) = pOrderNo).Cells("IdOrd")
        RaiseClick(frm.btnEditOrder)
    End Sub

    Private Shared Function OrderOf(ByVal pPhone As String) As DataTable
        ' The phone is passed as an ODBC "?" parameter. Ordering by id is what lets the tests read
        ' Rows(0) as the first order sent for a phone and Rows(1) as the second.
        Return Rows("SELECT * FROM dtSoRtOh20109 WHERE Ph = ? ORDER BY id", pPhone)
    End Function

#Region "Payment"

    ''' <summary>
    ''' The card payment of an order: the payment type chosen, the caller's email and member id, and
    ''' the payment frame opened for the order total.
    ''' </summary>
    Private Shared Sub OpenPayment(ByVal frm As frmLanneRo, ByVal pPhone As String)
        ' The card button is pressed after the order is taken. The email and member id are then
        ' set, before the payment frame is opened from btnMenu1Payment.
        TakeOrder(frm, pPhone)
        frm.tsbCreditCard.PerformClick()
        frm.txtSelectedEmail.Text = "ana@example.com"
        frm.vTextBoxASMemberID.Text = "15"
        RaiseClick(frm.btnMenu1Payment)
    End Sub

    <Fact>
    Public Sub TheCardTerminalGetsTheRequestFileAndItsApprovalGoesWithTheOrder()
        ' The ECRI folder under the working directory is deleted first, so that any request.xml or
        ' response.xml left by an earlier run cannot be read as this test's files.
        Dim vstrFolder As String = IO.Path.Combine(IO.Directory.GetCurrentDirectory, "ECRI")
        If IO.Directory.Exists(vstrFolder) Then IO.Directory.Delete(vstrFolder, True)
        ' The Using block disposes in reverse order: the form first, then AnsweredBoxes, which
        ' resumes the background box closer.
        Using bx As New AnsweredBoxes, frm As frmLanneRo = OrderScreen()
            OpenPayment(frm, "8095550110")
            ' The payment frame is expected to open with the order total, 11.00, for one P100
            ' pizza.
            Assert.Equal("11.00", frm.txtPaymentAmount.Text)
            ' IndexOf returns -1 when the card type is not in the list, and a SelectedIndex of -1
            ' leaves nothing selected.
            frm.cmbPymCreditCardType.SelectedIndex = frm.cmbPymCreditCardType.Items.IndexOf("MasterCard")
            RaiseClick(frm.btnProccessPayment)
            Dim xmlRequest As New Xml.XmlDocument
            ' Processing is expected to write the request under ECRI\request. Load throws if the
            ' file is not there.
            xmlRequest.Load(IO.Path.Combine(vstrFolder, "request", "request.xml"))
            Assert.Equal("11.00", xmlRequest.SelectSingleNode("/CRDREQUEST/PAYMENT/AMOUNT").InnerText)
            ' TYPE is expected to be "2" for the card type selected above.
            Assert.Equal("2", xmlRequest.SelectSingleNode("/CRDREQUEST/PAYMENT/TYPE").InnerText)
            ' The answer file is written into ECRI\response. That folder is expected to exist
            ' already after processing, because WriteAllText does not create folders.
            IO.File.WriteAllText(IO.Path.Combine(vstrFolder, "response", "response.xml"),
                                 "<CRDRESPONSE><Result>APPROVED</Result><ApprovalNo>123456</ApprovalNo><Cardno>XXXXXXXXXXXX1111</Cardno><Messages>OK</Messages></CRDRESPONSE>")
            ' A single tick of TimerEcri is enough to read the answer. After it the timer is
            ' expected to stop, processing to be disabled and the answer file to be deleted.
            RaiseTick(frm.TimerEcri)
            Assert.Equal("123456", frm.txtApprovalNo.Text)
            Assert.False(frm.TimerEcri.Enabled)
            Assert.False(frm.btnProccessPayment.Enabled)
            Assert.False(IO.File.Exists(IO.Path.Combine(vstrFolder, "response", "response.xml")))
            ' The send carries the approval number into the order. The test expects 123456 in
            ' CrdOrdCfrmNo and payment type 0 for a card order.
            frm.tstbtnSend.PerformClick()
            Dim dtOrder As DataTable = OrderOf("8095550110")
            Assert.Equal("123456", dtOrder.Rows(0)("CrdOrdCfrmNo").ToString)
            Assert.Equal(0, CInt(dtOrder.Rows(0)("PymtTp")))
        End Using
    End Sub

    <Fact>
    Public Sub WithoutAnAnswerTheTerminalTimesOutAndTheRequestIsWithdrawn()
        ' Unlike the approval test, this one does not clear the ECRI folder. It only checks that
        ' request.xml is gone at the end.
        Dim vstrFolder As String = IO.Path.Combine(IO.Directory.GetCurrentDirectory, "ECRI")
        Using bx As New AnsweredBoxes, frm As frmLanneRo = OrderScreen()
            OpenPayment(frm, "8095550111")
            RaiseClick(frm.btnProccessPayment)
            ' 120 ticks are raised with no answer file written. By the end the timer must have
            ' stopped by itself, with "Timeout..." in the progress list, the request withdrawn and
            ' no approval number.
            For vintTick As Integer = 1 To 120
                RaiseTick(frm.TimerEcri)
            Next
            Assert.False(frm.TimerEcri.Enabled)
            Assert.Contains("Timeout...", frm.lstPaymentProgress.Items.Cast(Of Object).Select(Function(o) o.ToString))
            Assert.False(IO.File.Exists(IO.Path.Combine(vstrFolder, "request", "request.xml")))
            Assert.Equal("", frm.txtApprovalNo.Text)
        End Using
    End Sub

    <Fact>
    Public Sub TheTcpGatewayOfCardnetIniApprovesThePayment()
        ' Port 0 lets the system choose a free loopback port. The chosen port is read from
        ' LocalEndpoint when the ini file is written.
        Dim lsnGateway As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        lsnGateway.Start()
        Dim vstrRequest As String = ""
        ' The fake gateway accepts exactly one connection. It does one Read of up to 4096 bytes,
        ' so the request is expected to arrive in a single read. It then answers with an approved
        ' reply and closes the connection.
        Dim thrGateway As New Threading.Thread(Sub()
                                                    Using cliPos As Net.Sockets.TcpClient = lsnGateway.AcceptTcpClient()
                                                        Dim vbytRequest(4095) As Byte
                                                        Dim vintRead As Integer = cliPos.GetStream.Read(vbytRequest, 0, vbytRequest.Length)
                                                        ' vstrRequest is written on the gateway thread and
                                                        ' read on the test thread only after Join, so the
                                                        ' assertions see the request text.
                                                        vstrRequest = Text.Encoding.UTF8.GetString(vbytRequest, 0, vintRead)
                                                        Dim vbytAnswer() As Byte = Text.Encoding.ASCII.GetBytes("<CRDRESPONSE><Result>APPROVED</Result><ApprovalNo>654321</ApprovalNo><Cardno>XXXXXXXXXXXX2222</Cardno><Messages>OK</Messages></CRDRESPONSE>")
                                                        cliPos.GetStream.Write(vbytAnswer, 0, vbytAnswer.Length)
                                                    End Using
                                                End Sub)
        thrGateway.Start()
        Dim vstrIni As String = IO.Path.Combine(IO.Directory.GetCurrentDirectory, "cardnet.ini")
        ' The ini file holds the gateway address and the port picked above, for example
        ' TCPIPPaymentPort=50123 if the system chose 50123.
        IO.File.WriteAllLines(vstrIni, {"EnabledTCPIPPayment=True", "TCPIPPaymentServer=127.0.0.1", "TCPIPPaymentPort=" & CType(lsnGateway.LocalEndpoint, Net.IPEndPoint).Port, "ECRIDefaultPath=ECRI", "ECRITimeout=60"})
        Try
            Using bx As New AnsweredBoxes, frm As frmLanneRo = OrderScreen()
                ' What Load reads from cardnet.ini.
                Dim objIni As New ClassDataControles
                ' Each pair is a private field of the form and the ini key whose value goes into
                ' it. Only these three of the five keys written are copied to the form.
                For Each vstrKey As String() In {New String() {"mvboolInterfaceTCPIPCreditCardEnabled", "EnabledTCPIPPayment"}, New String() {"mvstrInterfaceTCPIPServerCreditCard", "TCPIPPaymentServer"}, New String() {"mvintInterfaceTCPIPPortCreditCard", "TCPIPPaymentPort"}}
                    Dim fldSetting As Reflection.FieldInfo = GetType(frmLanneRo).GetField(vstrKey(0), Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
                    ' Convert.ChangeType turns the text read from the ini file into the field's
                    ' own type. "True" becomes a Boolean and the port text becomes the port
                    ' field's numeric type, so SetValue gets a value of the exact type.
                    fldSetting.SetValue(frm, Convert.ChangeType(objIni.GetSeccionINICCDX(vstrKey(1), vstrIni), fldSetting.FieldType))
                Next
                OpenPayment(frm, "8095550112")
                RaiseClick(frm.btnProccessPayment)
                ' Join(5000) waits at most five seconds. If the gateway thread is stuck, the test
                ' fails on the assertions instead of hanging.
                thrGateway.Join(5000)
                Assert.Contains("<AMOUNT>11.00</AMOUNT>", vstrRequest)
                Assert.Equal("654321", frm.txtApprovalNo.Text)
                ' 2222 is the last four characters of the Cardno the gateway sent. The approval
                ' line is expected in the customer profile box with two spaces before CREDITCARD.
                Assert.Contains("APROBACION 654321  CREDITCARD 2222", frm.txtCustomerProfileInf64Addr3.Text)
                ' None of the message boxes answered during the payment may contain the text
                ' "441323".
                Assert.DoesNotContain(bx.Texts, Function(s) s.Contains("441323"))
            End Using
        Finally
            ' The ini file and the listener are cleaned up even when an assertion fails, so the
            ' next test does not read this gateway's settings.
            IO.File.Delete(vstrIni)
            lsnGateway.Stop()
        End Try
    End Sub

    <Fact>
    Public Sub AWebPaymentLinkIsSentItsBluePayAnswerFoundByThePollGivesTheTokenAndTheOrderIsTiedToIt()
        ' web.Url is the root address of the local service, so requests from the form arrive with
        ' their full path, such as /members/notification.
        Using web As New WebService, bx As New AnsweredBoxes, frm As frmLanneRo = OrderScreen()
            ' What Load sets up for BluePay payments: their policies and the MySQL connection of
            ' the settings, on this machine.
            UseWebOrdering(frm, web.Url)
            ' Both payment link policies are shared module variables. They are turned off again in
            ' the Finally block below, before the assertions run.
            EvviTixVariables.m_gvboolPolicyEnabledBluePayPaymentProccess = True
            EvviTixVariables.m_gvboolPolicyEnabledBluePayGetPaymentResponse = True
            ' The port of the test database server is read from the ODBC ini file named by
            ' ODBCINI. Substring(5) skips "PORT=", so "PORT=3307" gives "3307". First throws if no
            ' line starts with PORT=.
            Dim vstrPort As String = IO.File.ReadAllLines(Environment.GetEnvironmentVariable("ODBCINI")).First(Function(s) s.StartsWith("PORT=")).Substring(5)
            ModuloConexion.StartConEvviTixMysql("127.0.0.1; port=" & vstrPort, m_gvSTRWorkingDatabase_SQLServer_DSNuid, m_gvSTRWorkingDatabase_SQLServer_DSNpwd, "c2kbluepay")
            Try
                WebMemberCalls(frm)
                OpenPayment(frm, "8095550118")
                RaiseClick(frm.btnProccessPayment)
                ' Processing is expected to post a notification whose body is JSON, since each
                ' request is stored as its path, a space, then its body.
                Assert.Contains(web.Requests, Function(s) s.StartsWith("/members/notification {"))
                ' One link row is expected for the phone, with member 15 and the 11.00 total. Its
                ' Custom_ID is what the answer row below is keyed on.
                Dim dtLink As DataTable = Rows("SELECT * FROM dtSoBlup20130 WHERE ph = '8095550118'")
                Assert.Equal(1, dtLink.Rows.Count)
                Assert.Equal(15, CInt(dtLink.Rows(0)("MmbrID")))
                Assert.Equal(11.0, CDbl(dtLink.Rows(0)("AMOUNT")))
                ' The timer is expected to be running after the link is sent, since it is what
                ' polls for the answer.
                Assert.True(frm.TimerEcri.Enabled)
                ' The customer pays the link; BluePay's answer is kept under the link's reference and
                ' the timer's lookup of the pending links (every 90 ticks) reads it.
                Rows("INSERT INTO myasdb.c2kbluepay (CUSTOM_ID, CUSTOM_ID2, INVOICE_ID, PAYMENT_ACCOUNT, Result) VALUES (?, '', 'TKN77', 'xxxxxxxxxxxx1111', 'APPROVED')", dtLink.Rows(0)("Custom_ID").ToString)
                ' Exactly the number of ticks for one lookup is raised. With fewer ticks the
                ' answer row would not be read and the token label would stay unset.
                For vintTick As Integer = 1 To 90
                    RaiseTick(frm.TimerEcri)
                Next
            Finally
                ' Web ordering and the two policies are turned off before any assertion, so a
                ' failure here cannot leave them on for other tests.
                UseWebOrdering(frm, "")
                EvviTixVariables.m_gvboolPolicyEnabledBluePayPaymentProccess = False
                EvviTixVariables.m_gvboolPolicyEnabledBluePayGetPaymentResponse = False
            End Try
            Assert.DoesNotContain(bx.Texts, Function(s) s.Contains("Error #"))
            ' The token shown is the INVOICE_ID of the answer row inserted above.
            Assert.Equal("Token: TKN77", frm.tstLabelBPToken.Text)
            ' The order sent is tied to its payment link.
            frm.tstbtnSend.PerformClick()
            Dim dtPaid As DataTable = Rows("SELECT * FROM dtSoBlup20130 WHERE ph = '8095550118'")
            Assert.Equal("TKN77", dtPaid.Rows(0)("INVOICE_ID").ToString)
            Assert.Equal("APPROVED", dtPaid.Rows(0)("Result").ToString)
            ' The link row is expected to carry the number of the order just sent, along with the
            ' token, the APPROVED result and the masked account read from the answer.
            Assert.Equal(OrderOf("8095550118").Rows(0)("IdOrd").ToString, dtPaid.Rows(0)("IdOrd").ToString)
            Assert.Equal("xxxxxxxxxxxx1111", dtPaid.Rows(0)("PAYMENT_ACCOUNT").ToString)
        End Using
    End Sub

    <Fact>
    Public Sub ThePaymentTypeChosenIsTheOneSavedWithTheOrder()
        Using bx As New AnsweredBoxes, frm As frmLanneRo = OrderScreen()
            ' The first order has card pressed and then cash. Cash is expected to uncheck card, so
            ' this order is saved as cash.
            TakeOrder(frm, "8095550113")
            frm.tsbCreditCard.PerformClick()
            frm.tsbCash.PerformClick()
            Assert.False(frm.tsbCreditCard.Checked)
            frm.tstbtnSend.PerformClick()
            ' The same phone takes a second order, paid by e-check. OrderOf returns both orders in
            ' id order.
            TakeOrder(frm, "8095550113")
            frm.tsbeCheck.PerformClick()
            frm.tstbtnSend.PerformClick()
            Dim dtOrder As DataTable = OrderOf("8095550113")
            ' Payment types as these tests expect them: cash saves 1, e-check 2, and card 0 in the
            ' approval test. After the send the e-check button is expected to be unchecked again.
            Assert.Equal(1, CInt(dtOrder.Rows(0)("PymtTp")))
            Assert.Equal(2, CInt(dtOrder.Rows(1)("PymtTp")))
            Assert.False(frm.tsbeCheck.Checked)
        End Using
    End Sub

#End Region

#Region "Save and send"

    <Fact>
    Public Sub SendSavesTheOrderAsASaleWithItsLinesAndClearsTheScreen()
        Using bx As New AnsweredBoxes, frm As frmLanneRo = OrderScreen()
            ' A plain sale is sent: a phone, a name, the first order type and store, and one P100.
            TakeOrder(frm, "8095550101")
            frm.tstbtnSend.PerformClick()
            Dim dtOrder As DataTable = OrderOf("8095550101")
            Assert.Equal(1, dtOrder.Rows.Count)
            Dim vstrOrderNo As String = dtOrder.Rows(0)("IdOrd").ToString
            ' A sale is expected to be saved with status NEW and idtrxTp 1, a GSt of 10.0, one
            ' P100 line in dtSoRtOd20108 and one row in dtShRtrp20108.
            Assert.Equal("NEW", dtOrder.Rows(0)("sttus").ToString)
            Assert.Equal(1L, CLng(dtOrder.Rows(0)("idtrxTp")))
            Assert.Equal(10.0, CDbl(dtOrder.Rows(0)("GSt")))
            Assert.Equal("P100", Rows("SELECT Itmcd FROM dtSoRtOd20108 WHERE IdOrd = ?", vstrOrderNo).Rows(0)(0).ToString)
            Assert.Equal(1, Rows("SELECT * FROM dtShRtrp20108 WHERE IdOrd = ?", vstrOrderNo).Rows.Count)
            ' Clearing the screen after the send empties the cart.
            Assert.Equal(0, frm.grdShoppingCar.Rows.Count)
        End Using
    End Sub

    <Fact>
    Public Sub DraftAndFutureOrdersKeepTheirStatusTypeAndDate()
        Using bx As New AnsweredBoxes, frm As frmLanneRo = OrderScreen()
            ' Two orders are sent for one phone: first a draft, then a future order.
            TakeOrder(frm, "8095550102")
            frm.rdbOrderModeDraft.Checked = True
            frm.tstbtnSend.PerformClick()
            TakeOrder(frm, "8095550102")
            frm.rdbOrderModeFuture.Checked = True
            ' The future date is two days ahead at 19:00. The saved dtftrd must equal it exactly,
            ' so both the day and the hour are kept.
            frm.dtpFutureOrderDate.Value = Today.AddDays(2).AddHours(19)
            frm.tstbtnSend.PerformClick()
            Dim dtOrder As DataTable = OrderOf("8095550102")
            Assert.Equal(2, dtOrder.Rows.Count)
            ' Expected status and type pairs: a draft is DRAFT with 2, a future order FUTURE with
            ' 3, and each gets its own order number.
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
        Using bx As New AnsweredBoxes, frm As frmLanneRo = OrderScreen()
            ' The first send has a phone but no lines. The second has lines, but the phone is
            ' cleared just before sending.
            frm.txtPhoneClient.Text = "8095550103"
            frm.tstbtnSend.PerformClick()
            TakeOrder(frm, "8095550103")
            frm.txtPhoneClient.Text = ""
            frm.tstbtnSend.PerformClick()
            ' Neither order may be saved, not even under an empty phone. Each refusal shows its
            ' own message, and the cart keeps the line added by TakeOrder.
            Assert.Equal(0, OrderOf("8095550103").Rows.Count)
            Assert.Equal(0, Rows("SELECT * FROM dtSoRtOh20109 WHERE Ph = ''").Rows.Count)
            Assert.Contains(bx.Texts, Function(s) s.Contains("add the items"))
            Assert.Contains(bx.Texts, Function(s) s.Contains("valid customer"))
            Assert.Equal(1, frm.grdShoppingCar.Rows.Count)
        End Using
    End Sub

    <Fact>
    Public Sub ASaleOnTheStoreInterfaceIsForwardedToItsStore()
        ' The store interface is set to 2 before the form is created and put back to 0 in the
        ' Finally block. It is a shared module variable, so other tests must not inherit it.
        EvviTixVariables.m_gvintPOSOnlineInterfaceInUse = 2
        Try
            Using bx As New AnsweredBoxes, frm As frmLanneRo = OrderScreen()
                TakeOrder(frm, "8095550119")
                frm.tstbtnSend.PerformClick()
            End Using
        Finally
            EvviTixVariables.m_gvintPOSOnlineInterfaceInUse = 0
        End Try
        ' The checks run after the form is disposed, because they read only the database. The
        ' forwarded row is found by the order number saved for the phone.
        Dim dtForward As DataTable = Rows("SELECT * FROM dtSoRtPx20215 WHERE sopnmbr = ?", OrderOf("8095550119").Rows(0)("IdOrd").ToString)
        Assert.Equal(1, dtForward.Rows.Count)
        Assert.Equal("8095550119", dtForward.Rows(0)("ph").ToString)
        Assert.Equal("NEW", dtForward.Rows(0)("sttus").ToString)
        ' The forward date is stored as yyyyMMdd text, so it is compared against today formatted
        ' the same way.
        Assert.Equal(Today.ToString("yyyyMMdd"), dtForward.Rows(0)("dt").ToString)
        Assert.Equal("001", dtForward.Rows(0)("lctnid").ToString)
        Assert.Equal("Main Store", dtForward.Rows(0)("lctnnm").ToString)
        Assert.Equal(1, CInt(dtForward.Rows(0)("lctnno")))
    End Sub

    ''' <summary>
    ''' A web service on this machine that keeps the path and body of each request it gets and
    ''' answers {}.
    ''' </summary>
    Private Class WebService
        Implements IDisposable
        ''' <summary>
        ''' The root address ends with a slash. Callers append a path, as in "print", to get the
        ''' address the form posts to.
        ''' </summary>
        Public ReadOnly Url As String
        ''' <summary>
        ''' A concurrent queue is used because requests are added on the listener's callback thread
        ''' and read on the test thread.
        ''' </summary>
        Public ReadOnly Requests As New Concurrent.ConcurrentQueue(Of String)
        Private ReadOnly lsnWeb As New Net.HttpListener

        Public Sub New()
            ' A TcpListener on port 0 is used only to learn a free port, and is stopped at once.
            ' The HttpListener then registers that port, since its prefix needs a port number.
            Dim lsnPort As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
            lsnPort.Start()
            Url = "http://127.0.0.1:" & CType(lsnPort.LocalEndpoint, Net.IPEndPoint).Port & "/"
            lsnPort.Stop()
            lsnWeb.Prefixes.Add(Url)
            lsnWeb.Start()
            ' Only one request is awaited at a time. Answer starts the next wait.
            lsnWeb.BeginGetContext(AddressOf Answer, Nothing)
        End Sub

        ''' <summary>
        ''' Answer runs on a callback thread for each request. Every request gets the body {},
        ''' whatever its path.
        ''' </summary>
        Private Sub Answer(ByVal ar As IAsyncResult)
            Try
                ' EndGetContext throws once the listener is closed by Dispose. The empty Catch
                ' drops that exception, along with any other, so no exception escapes the callback
                ' thread.
                Dim ctxRequest As Net.HttpListenerContext = lsnWeb.EndGetContext(ar)
                ' The next wait starts before this request is read, so a second request from the
                ' form is accepted while this one is being handled.
                lsnWeb.BeginGetContext(AddressOf Answer, Nothing)
                Using rdBody As New IO.StreamReader(ctxRequest.Request.InputStream)
                    ' The stored entry is the path, a space and the whole body, for example
                    ' "/print {...}". Tests cut the body out after the first space or the first
                    ' brace.
                    Requests.Enqueue(ctxRequest.Request.Url.AbsolutePath & " " & rdBody.ReadToEnd)
                End Using
                Dim vbytAnswer() As Byte = Text.Encoding.UTF8.GetBytes("{}")
                ctxRequest.Response.OutputStream.Write(vbytAnswer, 0, vbytAnswer.Length)
                ' Close sends the response and ends it. Without it the form's request would not
                ' finish.
                ctxRequest.Response.Close()
            Catch ex As Exception
            End Try
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            ' Closing the listener ends the pending wait and frees the port for later tests.
            lsnWeb.Close()
        End Sub
    End Class

    <Fact>
    Public Sub ASaleGoesToTheWebPrinterAsJson()
        ' The private printer address field is looked up once, before the form exists, and is set
        ' on each new form.
        Dim fldPrinterUrl As Reflection.FieldInfo = GetType(frmLanneRo).GetField("m_vstrWebPrinterURL", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
        Using web As New WebService, bx As New AnsweredBoxes, frm As frmLanneRo = OrderScreen()
            ' What Load reads from [WEBPRINTER] of EvviTix.ini.
            EvviTixVariables.m_vboolEnabledWebOrderPrinter = True
            ' The printer address is the root address plus "print", so the form's request arrives
            ' with the path /print.
            fldPrinterUrl.SetValue(frm, web.Url & "print")
            Try
                ' A new order: the boxes left empty show their hints.
                frm.tstbtnNew.PerformClick()
                TakeOrder(frm, "8095550114")
                frm.tsbCash.PerformClick()
                frm.tstbtnSend.PerformClick()
            Finally
                EvviTixVariables.m_vboolEnabledWebOrderPrinter = False
            End Try
            Dim vstrOrderNo As String = OrderOf("8095550114").Rows(0)("IdOrd").ToString
            ' Exactly one request is expected for one sale. The later check counts again to show
            ' that the refused order added none.
            Assert.Equal(1, web.Requests.Count)
            Dim vstrRequest As String = web.Requests.First
            Assert.StartsWith("/print {", vstrRequest)
            ' Substring(7) skips the seven characters of "/print " and leaves the JSON body.
            ' DeserializeObject gives a Dictionary(Of String, Object) for each JSON object and an
            ' Object() for each array.
            Dim dicOrder = CType(New Web.Script.Serialization.JavaScriptSerializer().DeserializeObject(vstrRequest.Substring(7)), Dictionary(Of String, Object))
            Dim dicData = CType(dicOrder("data"), Dictionary(Of String, Object))
            Assert.Equal(vstrOrderNo, dicData("Order_No"))
            Assert.Equal("8095550114", dicData("Customer_Phone"))
            Assert.Equal("CASH", dicData("Payment_Option"))
            ' The first entry of the Order array is the cheese pizza added by TakeOrder. The
            ' address and empty comments are the values expected for this caller.
            Assert.Equal("Cheese Pizza", CType(CType(dicData("Order"), Object())(0), Dictionary(Of String, Object))("Food_Name"))
            Assert.Equal("Main City", dicData("Customer_Address"))
            Assert.Equal("", dicData("customer_Comments"))
            ' A quantity mistyped in the cart stops the printer order with a message: no part of it is sent.
            EvviTixVariables.m_vboolEnabledWebOrderPrinter = True
            Try
                TakeOrder(frm, "8095550124")
                ' Cell 0 holds the quantity of the cart line. "2x" is not a number, so the printer
                ' order must stop with an error and post nothing.
                frm.grdShoppingCar.Rows(0).Cells(0).Value = "2x"
                frm.tstbtnSend.PerformClick()
            Finally
                EvviTixVariables.m_vboolEnabledWebOrderPrinter = False
            End Try
            Assert.Contains(bx.Texts, Function(t) t.StartsWith("Error 718020"))
            Assert.Equal(1, web.Requests.Count)
        End Using
    End Sub

    <Fact>
    Public Sub WithWebOrderingTheSaleIsPostedToTheWebOrderingService()
        ' The web ordering service knows its items by number.
        TestDb.Connect()
        ' A numbered item is added because the web ordering service knows items by number. It is
        ' deleted in the Finally block so the item list of other tests stays as it was.
        Rows("INSERT INTO dtRtLitm75101 (itmcd, ItmDs, ItmDsSH, KeyOpt, grp, sze, prc, tx1, txPymnt, CpnyID, shincld) VALUES ('1001', 'Web Pizza', 'Web Pizza', 'PIZZAS', 'MAIN', '', 12, 0, 0, 1, 1)")
        Try
            Using web As New WebService, bx As New AnsweredBoxes, frm As frmLanneRo = OrderScreen()
                UseWebOrdering(frm, web.Url & "api/c2k/members/purchases/orders")
                Try
                    frm.tstbtnNew.PerformClick()
                    WebMemberCalls(frm)
                    ' TakeOrder adds one item 1001 and AddPizza adds a second. The posted items
                    ' array therefore has two entries, and the second is the one whose addons are
                    ' counted.
                    TakeOrder(frm, "8095550115", "1001")
                    AddPizza(frm, "1001")
                    frm.tstbtnSend.PerformClick()
                Finally
                    UseWebOrdering(frm, "")
                End Try
                ' The address given has no trailing slash, yet the test expects exactly one post
                ' whose path ends in "orders/". Single fails if there is none or more than one.
                Dim vstrOrder As String = web.Requests.Single(Function(r) r.StartsWith("/api/c2k/members/purchases/orders/ {"))
                ' The JSON starts at the first brace, which skips the path and the space before
                ' it.
                Dim dicOrder = CType(New Web.Script.Serialization.JavaScriptSerializer().DeserializeObject(vstrOrder.Substring(vstrOrder.IndexOf("{"c))), Dictionary(Of String, Object))
                ' JSON integers that fit come back as Integer, so 15 and 1001 are compared as
                ' Integer values.
                Assert.Equal(15, dicOrder("member_id"))
                Assert.Equal(1001, CType(CType(dicOrder("items"), Object())(0), Dictionary(Of String, Object))("item_id"))
                Dim dicAddress = CType(dicOrder("user_address"), Dictionary(Of String, Object))
                ' Address, city, state and zip are compared as one array. The street comes from
                ' WebMemberCalls and the city from the caller's data, and state and zip are empty.
                Assert.Equal({"12 Main Street", "Main City", "", ""}, {dicAddress("address"), dicAddress("city"), dicAddress("state"), dicAddress("zip")})
                ' Each item carries its own addon alone.
                Assert.Single(CType(CType(dicOrder("items"), Object())(1), Dictionary(Of String, Object))("addons"))
                ' A quantity mistyped in the cart stops the web order with a message: no part of it is sent.
                UseWebOrdering(frm, web.Url & "api/c2k/members/purchases/orders")
                Try
                    WebMemberCalls(frm)
                    TakeOrder(frm, "8095550125", "1001")
                    ' The same mistyped quantity as in the printer test. Here a different error
                    ' number is expected, and the count of posts to the orders path stays at one.
                    frm.grdShoppingCar.Rows(0).Cells(0).Value = "2x"
                    frm.tstbtnSend.PerformClick()
                Finally
                    UseWebOrdering(frm, "")
                End Try
                Assert.Contains(bx.Texts, Function(t) t.StartsWith("Error 718021"))
                Assert.Single(web.Requests, Function(r) r.StartsWith("/api/c2k/members/purchases/orders/ "))
            End Using
        Finally
            Rows("DELETE FROM dtRtLitm75101 WHERE itmcd = '1001'")
        End Try
    End Sub

#End Region

#Region "Today's orders, last order, edit, complaint"

    <Fact>
    Public Sub TodaysOrdersShowTheOrderItsLastOrderPanelAndTakeAComplaint()
        Using bx As New AnsweredBoxes, frm As frmLanneRo = OrderScreen()
            TakeOrder(frm, "8095550104")
            frm.tstbtnSend.PerformClick()
            Dim vstrOrderNo As String = OrderOf("8095550104").Rows(0)("IdOrd").ToString
            ' Today's orders are listed, then the row of the new order is made current before the
            ' double-click. The double-click handler is private, so CallPrivate reaches it with
            ' column 0 and that row's index.
            RaiseClick(frm.cmdFilterCallsQV)
            Dim rowOrder As DataGridViewRow = frm.dgrdMyOrders.Rows.Cast(Of DataGridViewRow).First(Function(r) r.Cells("IdOrd").Value.ToString = vstrOrderNo)
            frm.dgrdMyOrders.CurrentCell = rowOrder.Cells("IdOrd")
            CallPrivate(frm, "dgrdMyOrders_CellDoubleClick", frm.dgrdMyOrders, New DataGridViewCellEventArgs(0, rowOrder.Index))
            ' VisibleSet is used because Visible is False for every control on a form that is not
            ' shown.
            Assert.True(VisibleSet(frm.tlpFN6LastOrderInfo))
            Assert.Equal(vstrOrderNo, frm.txtCPInfo46LOFOrderID.Text.Trim)
            Assert.Equal("NEW", frm.txtCPInfo51LOFStatus.Text.Trim)
            ' The complaint is picked by its text. btnMenu29SendToBranchOLF is expected to store
            ' it in dtSoCmplOrd20511 under the order number.
            frm.cmbCPInf11CustomerComplian.SelectedIndex = frm.cmbCPInf11CustomerComplian.Items.IndexOf("Late delivery")
            RaiseClick(frm.btnMenu29SendToBranchOLF)
            Assert.Equal("Late delivery", Rows("SELECT dsc FROM dtSoCmplOrd20511 WHERE IdOrd = ?", vstrOrderNo).Rows(0)(0).ToString)
        End Using
    End Sub

    <Fact>
    Public Sub AnEditedDraftSentAsASaleKeepsItsNumberAndItsLinesAreReplaced()
        Using bx As New AnsweredBoxes, frm As frmLanneRo = OrderScreen()
            ' A draft is saved and then opened again for editing. Editing restores the draft mode,
            ' the cart line and the phone.
            TakeOrder(frm, "8095550105")
            frm.rdbOrderModeDraft.Checked = True
            frm.tstbtnSend.PerformClick()
            Dim vstrOrderNo As String = OrderOf("8095550105").Rows(0)("IdOrd").ToString
            EditFromTodaysOrders(frm, vstrOrderNo)
            Assert.True(frm.rdbOrderModeDraft.Checked)
            Assert.Equal(1, frm.grdShoppingCar.Rows.Count)
            ' Trim is used because the phone box may hold padding when it is filled from a saved
            ' order.
            Assert.Equal("8095550105", frm.txtPhoneClient.Text.Trim)
            ' The line of the edited order is the cart's current row, as on screen.
            frm.grdShoppingCar.CurrentCell = frm.grdShoppingCar.Rows(0).Cells(2)
            AddPizza(frm)
            ' Switching to sales before sending turns the edited draft into a sale. It is expected
            ' to keep its number and status NEW, and to have its lines rewritten to the two now in
            ' the cart, with still one row in dtShRtrp20108.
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
        Using bx As New AnsweredBoxes, frm As frmLanneRo = OrderScreen()
            TakeOrder(frm, "8095550109")
            frm.tstbtnSend.PerformClick()
            Dim vstrOrderNo As String = OrderOf("8095550109").Rows(0)("IdOrd").ToString
            ' Without the update policy, resending an edited sale is expected to create a second
            ' order with a new number. The first order keeps its single line.
            EditFromTodaysOrders(frm, vstrOrderNo)
            frm.tstbtnSend.PerformClick()
            Dim dtOrder As DataTable = OrderOf("8095550109")
            Assert.Equal(2, dtOrder.Rows.Count)
            Assert.NotEqual(vstrOrderNo, dtOrder.Rows(1)("IdOrd").ToString)
            Assert.Equal(1, Rows("SELECT * FROM dtSoRtOd20108 WHERE IdOrd = ?", vstrOrderNo).Rows.Count)
            ' With the policy on, the third send is expected to update the first order in place.
            ' There are still two headers, and the first order now has two lines. The policy is a
            ' shared variable and is turned off in the Finally block.
            EvviTixVariables.vboolPolicyEnabledUpdateSalesOrder = True
            Try
                EditFromTodaysOrders(frm, vstrOrderNo)
                AddPizza(frm)
                frm.tstbtnSend.PerformClick()
            Finally
                EvviTixVariables.vboolPolicyEnabledUpdateSalesOrder = False
            End Try
            Assert.Equal(2, OrderOf("8095550109").Rows.Count)
            Assert.Equal(2, Rows("SELECT * FROM dtSoRtOd20108 WHERE IdOrd = ?", vstrOrderNo).Rows.Count)
        End Using
    End Sub

#End Region

#Region "New and cancel"

    <Fact>
    Public Sub NewOrderClearsTheOrderAndTheCaller()
        Using bx As New AnsweredBoxes, frm As frmLanneRo = OrderScreen()
            TakeOrder(frm, "8095550106")
            frm.tstbtnNew.PerformClick()
            Assert.Equal(0, frm.grdShoppingCar.Rows.Count)
            Assert.Equal("", frm.txtPhoneClient.Text)
            Assert.Equal("", frm.txtClientName.Text)
            ' Replace lets the total pass whether it is left empty or shown as 0.00.
            Assert.Equal("", frm.txtOrderGranTotal.Text.Replace("0.00", ""))
        End Using
    End Sub

    <Fact>
    Public Sub CancelAskedNoKeepsTheOrderAndYesDropsItButKeepsTheCaller()
        Using bx As New AnsweredBoxes, frm As frmLanneRo = OrderScreen()
            TakeOrder(frm, "8095550107")
            ' bx.Answer is read each time a box is answered, so changing it between clicks gives
            ' the first cancel question No and the second Yes.
            bx.Answer = DialogResult.No
            frm.tstbtnCancel.PerformClick()
            Assert.Equal(1, frm.grdShoppingCar.Rows.Count)
            bx.Answer = DialogResult.Yes
            frm.tstbtnCancel.PerformClick()
            Assert.Equal(0, frm.grdShoppingCar.Rows.Count)
            ' Cancel with Yes empties the cart but keeps the caller, and each cancel shows its own
            ' question, so two are counted.
            Assert.Equal("8095550107", frm.txtPhoneClient.Text)
            Assert.Equal(2, bx.Texts.Where(Function(s) s.Contains("cancel this order")).Count)
        End Using
    End Sub

#End Region

#Region "Reorder from a reference"

    <Fact>
    Public Sub AnOrderKeptAsReferenceIsRestoredAfterANewOrder()
        Using bx As New AnsweredBoxes, frm As frmLanneRo = OrderScreen()
            TakeOrder(frm, "8095550108")
            ' Keeping the order as a reference is expected to show the reference panel with the
            ' one cart line in grdItemsMod4, without saving the order.
            frm.tstbtnSendReference.PerformClick()
            Assert.True(VisibleSet(frm.tlpFN14LastOrderRef))
            Assert.Equal(1, frm.grdItemsMod4.Rows.Count)
            frm.tstbtnNew.PerformClick()
            ' After New has cleared the screen, restoring is expected to bring back the phone and
            ' the line. Cell 6 of the cart row holds the item code.
            RaiseClick(frm.btnMenu57RestoreOrderRef)
            Assert.Equal("8095550108", frm.txtPhoneClient.Text.Trim)
            Assert.Equal(1, frm.grdShoppingCar.Rows.Count)
            Assert.Equal("P100", frm.grdShoppingCar.Rows(0).Cells(6).Value.ToString.Trim)
        End Using
    End Sub

#End Region

#Region "Navigator and phone book"

    <Fact>
    Public Sub TheNavigatorListsTheAddressesShownToTheAgents()
        TestDb.Connect()
        ' The address is inserted with vwslsm 0 before the form is created, since the navigator
        ' list is expected to be filled during creation. Only the address already in the test data
        ' may be listed, not this one.
        Rows("INSERT INTO dtAgUrls25108 (Url, vwslsm) VALUES ('http://127.0.0.1/private/', 0)")
        Try
            Using bx As New AnsweredBoxes, frm As frmLanneRo = OrderScreen()
                Assert.Equal({"http://127.0.0.1/"}, frm.cboAddress.Items.Cast(Of Object).Select(Function(o) o.ToString).ToArray)
            End Using
        Finally
            ' Every row with vwslsm 0 is deleted, not only the one inserted here.
            Rows("DELETE FROM dtAgUrls25108 WHERE vwslsm = 0")
        End Try
    End Sub

    <Fact>
    Public Sub ThePhoneBookListsThePhonesOfTheCaller()
        Using bx As New AnsweredBoxes, frm As frmLanneRo = OrderScreen()
            frm.txtPhoneClient.Text = "8095550116"
            frm.txtMobilePhone.Text = "8295550116"
            ' The phone book is expected to list the phone and the mobile with their kinds. The
            ' grid's empty new row is skipped when the rows are read.
            RaiseClick(frm.btnMenu24PhoneBook)
            Assert.True(VisibleSet(frm.tlpFN15PhoneBook))
            Assert.Equal({"8095550116 Phone", "8295550116 Mobile"}, frm.dgvctListActivities1.Rows.Cast(Of DataGridViewRow).Where(Function(r) Not r.IsNewRow).Select(Function(r) r.Cells(0).Value.ToString & " " & r.Cells(1).Value.ToString).ToArray)
        End Using
    End Sub

#End Region

#Region "Exit"

    ''' <summary>
    ''' The main form is being closed by the agent: its FormClosing handlers run.
    ''' </summary>
    Private Shared Function Closing(ByVal frm As frmLanneRo) As FormClosingEventArgs
        ' The event args start with Cancel False. The FormClosing handlers set Cancel to keep the
        ' form open, and the args are returned so the test can read the result.
        Dim eClosing As New FormClosingEventArgs(CloseReason.UserClosing, False)
        ' OnFormClosing is raised directly, so the handlers run without the form being shown or
        ' actually closed, and the same form can be closed twice in one test.
        GetType(Form).GetMethod("OnFormClosing", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(frm, {eClosing})
        Return eClosing
    End Function

    Private Shared Function Station(ByVal pHost As String) As DataRow
        ' Rows(0) throws if no station row has that host name, so the station must be inserted
        ' first.
        Return Rows("SELECT * FROM dtLmSttn70101 WHERE hstnm = ?", pHost).Rows(0)
    End Function

    <Fact>
    Public Sub ExitAskedNoStaysAndYesTakesTheStationOffLineAndRecordsTheLoginTime()
        Using bx As New AnsweredBoxes, frm As frmLanneRo = OrderScreen()
            ' The station is inserted online and idle. The host name global tells the form which
            ' station row is its own, and it is cleared in the Finally block.
            Rows("INSERT INTO dtLmSttn70101 (hstnm, oln, sttus) VALUES ('ORDERS-PC', 1, 'Idle')")
            EvviTixVariables.varStrStationHostNameMonitoring = "ORDERS-PC"
            Try
                bx.Answer = DialogResult.No
                ' With No to the exit question the close is cancelled and the station stays
                ' online.
                Assert.True(Closing(frm).Cancel)
                Assert.Equal(1, CInt(Station("ORDERS-PC")("oln")))
                bx.Answer = DialogResult.Yes
                ' With Yes the close goes ahead, and the station is expected to be marked offline
                ' with status "Off line".
                Assert.False(Closing(frm).Cancel)
                Assert.Equal(0, CInt(Station("ORDERS-PC")("oln")))
                Assert.Equal("Off line", Station("ORDERS-PC")("sttus").ToString)
                Assert.Contains(bx.Texts, Function(s) s.StartsWith("Are you sure you want to exit?"))
                ' OnFormClosed is raised by hand because closing was only simulated. It is
                ' expected to write one In/out row for this host.
                GetType(Form).GetMethod("OnFormClosed", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(frm, {New FormClosedEventArgs(CloseReason.UserClosing)})
                Assert.Equal(1, Rows("SELECT * FROM dtLmLgTm70125 WHERE hstnm = 'ORDERS-PC' AND lgds = 'In/out'").Rows.Count)
            Finally
                EvviTixVariables.varStrStationHostNameMonitoring = ""
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub ExitWithAWebPaymentStartedSavesTheOrderAsADraft()
        Using web As New WebService, bx As New AnsweredBoxes, frm As frmLanneRo = OrderScreen()
            UseWebOrdering(frm, web.Url)
            Try
                WebMemberCalls(frm)
                TakeOrder(frm, "8095550117")
                ' The payment link was sent and the order is not saved yet.
                GetType(frmLanneRo).GetField("m_vboolBluePayPaymentProccessInitialized", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).SetValue(frm, True)
                ' With every box answered Yes, the exit is expected to go ahead after the payment
                ' message, with the order saved as a draft.
                Assert.False(Closing(frm).Cancel)
            Finally
                UseWebOrdering(frm, "")
            End Try
            Assert.Contains(bx.Texts, Function(s) s.StartsWith("Payment Proccess Initialized."))
            Dim dtOrder As DataTable = OrderOf("8095550117")
            Assert.Equal(1, dtOrder.Rows.Count)
            Assert.Equal("DRAFT", dtOrder.Rows(0)("sttus").ToString)
        End Using
    End Sub

#End Region

    <Fact>
    Public Sub AnAmountTypedWithItsCurrencySignIsRejectedWithAMessage()
        Using bx As New AnsweredBoxes, frm As frmLanneRo = OrderScreen()
            OpenPayment(frm, "8095553201")
            ' An amount with a currency sign in front must be refused with a message, and the
            ' terminal timer must not start.
            frm.txtPaymentAmount.Text = "RD$11.00"
            RaiseClick(frm.btnProccessPayment)
            Assert.Contains(bx.Texts, Function(s) s.StartsWith("Invalid amount"))
            Assert.False(frm.TimerEcri.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub AGatewayReplyInTwoPiecesStillApprovesThePayment()
        Dim lsnGateway As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        lsnGateway.Start()
        Dim thrGateway As New Threading.Thread(Sub()
                                                    Using cliPos As Net.Sockets.TcpClient = lsnGateway.AcceptTcpClient()
                                                        Dim vbytRequest(4095) As Byte
                                                        cliPos.GetStream.Read(vbytRequest, 0, vbytRequest.Length)
                                                        Dim vbytAnswer() As Byte = Text.Encoding.ASCII.GetBytes("<CRDRESPONSE><Result>APPROVED</Result><ApprovalNo>765432</ApprovalNo><Cardno>XXXXXXXXXXXX3333</Cardno><Messages>OK</Messages></CRDRESPONSE>")
                                                        ' The reply is written in two pieces: the first 40
                                                        ' bytes, then the rest half a second later. The
                                                        ' payment must wait for the whole reply to get the
                                                        ' approval number.
                                                        cliPos.GetStream.Write(vbytAnswer, 0, 40)
                                                        Threading.Thread.Sleep(500)
                                                        cliPos.GetStream.Write(vbytAnswer, 40, vbytAnswer.Length - 40)
                                                    End Using
                                                End Sub)
        thrGateway.Start()
        Try
            Using bx As New AnsweredBoxes, frm As frmLanneRo = OrderScreen()
                ' What Load reads from cardnet.ini.
                For Each vSetting As Object() In {New Object() {"mvboolInterfaceTCPIPCreditCardEnabled", True}, New Object() {"mvstrInterfaceTCPIPServerCreditCard", "127.0.0.1"}, New Object() {"mvintInterfaceTCPIPPortCreditCard", CType(lsnGateway.LocalEndpoint, Net.IPEndPoint).Port}}
                    GetType(frmLanneRo).GetField(CStr(vSetting(0)), Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).SetValue(frm, vSetting(1))
                Next
                OpenPayment(frm, "8095553202")
                RaiseClick(frm.btnProccessPayment)
                ' Join returns after at most five seconds, so a client that stopped reading after
                ' the first piece shows up as a missing approval number.
                thrGateway.Join(5000)
                Assert.Equal("765432", frm.txtApprovalNo.Text)
            End Using
        Finally
            lsnGateway.Stop()
        End Try
    End Sub

    <Fact>
    Public Sub TheCardSecurityCodeIsNotSavedWithTheOrder()
        Using bx As New AnsweredBoxes, frm As frmLanneRo = OrderScreen()
            TakeOrder(frm, "8095553203")
            frm.tsbCreditCard.PerformClick()
            ' A security code is typed on a card order. The saved order must have an empty cvv
            ' column.
            frm.txtCvvCode.Text = "737"
            frm.tstbtnSend.PerformClick()
            Dim dtOrder As DataTable = OrderOf("8095553203")
            Assert.Equal(1, dtOrder.Rows.Count)
            Assert.Equal("", dtOrder.Rows(0)("cvv").ToString)
        End Using
    End Sub

    ' No to leaving a started web payment unsaved keeps the form open; the next exit asks
    ' again and, answered Yes, saves the order as a draft.
    <Fact>
    Public Sub ExitRefusedWithAWebPaymentStartedAsksAgainAndSavesTheDraft()
        ' tmrAnswer ticks every 10 ms on the same thread as the box answering timer, and changes
        ' bx.Answer from the texts answered so far.
        Using web As New WebService, bx As New AnsweredBoxes, frm As frmLanneRo = OrderScreen(), tmrAnswer As New Timer With {.Interval = 10}
            ' Yes to exit and No to the payment the first time; Yes to both the second time.
            AddHandler tmrAnswer.Tick, Sub() bx.Answer = If(bx.Texts.Where(Function(s) s.StartsWith("Are you sure you want to exit?")).Count = 1 And Not bx.Texts.Any(Function(s) s.StartsWith("Payment Proccess Initialized.")), DialogResult.No, DialogResult.Yes)
            UseWebOrdering(frm, web.Url)
            Try
                WebMemberCalls(frm)
                TakeOrder(frm, "8095550120")
                GetType(frmLanneRo).GetField("m_vboolBluePayPaymentProccessInitialized", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).SetValue(frm, True)
                tmrAnswer.Start()
                Assert.True(Closing(frm).Cancel)
                Assert.False(Closing(frm).Cancel)
            Finally
                UseWebOrdering(frm, "")
            End Try
            ' Both closes ask about the payment, so its message is counted twice. Only the second
            ' close saves the draft.
            Assert.Equal(2, bx.Texts.Where(Function(s) s.StartsWith("Payment Proccess Initialized.")).Count)
            Assert.Equal("DRAFT", OrderOf("8095550120").Rows(0)("sttus").ToString)
        End Using
    End Sub

    ' With orders placed on the cloud database too, an order header that the local database does
    ' not take (it cannot be reached) is reported as not saved and stays on the screen, although
    ' the cloud copy was written.
    <Fact>
    Public Sub AnOrderTheLocalDatabaseDoesNotTakeIsNotSavedThoughTheCloudCopyIs()
        Using bx As New AnsweredBoxes, frm As frmLanneRo = OrderScreen()
            UseCloudOrdering(frm, True)
            ' The local connection is kept and replaced by one to a DSN that cannot be reached. It
            ' is put back in the Finally block, along with the cloud switches, so the other tests
            ' keep the working connection.
            Dim cnLocal As Odbc.OdbcConnection = ModuloConexion.sqlConncnConEvviTix7
            ModuloConexion.sqlConncnConEvviTix7 = New Odbc.OdbcConnection("DSN=EvviTixUnreachable;uid=evvitix;pwd=evvitix;")
            Try
                TakeOrder(frm, "8095553301")
                frm.tstbtnSend.PerformClick()
            Finally
                ModuloConexion.sqlConncnConEvviTix7 = cnLocal
                UseCloudOrdering(frm, False)
            End Try
            ' The order must be reported as not saved, and the cart keeps its line for another
            ' try.
            Assert.Contains(bx.Texts, Function(s) s.Contains("could not be saved"))
            Assert.Equal(1, frm.grdShoppingCar.Rows.Count)
        End Using
    End Sub

    ' With orders placed on the cloud database too, the caller's address kept there without an
    ' address id is updated by phone, store and street when the order is sent.
    <Fact>
    Public Sub SendingUpdatesTheCloudAddressThatHasNoAddressId()
        Using bx As New AnsweredBoxes, frm As frmLanneRo = OrderScreen()
            ' The caller's address is made fresh: one row for the phone, store "001" and street,
            ' with an empty IdAddr.
            Rows("DELETE FROM dtCtAddr10105 WHERE ph = '8095553302'")
            Rows("INSERT INTO dtCtAddr10105 (IdAddr, ph, rxcd, addr) VALUES ('', '8095553302', '001', '12 Main Street')")
            UseCloudOrdering(frm, True)
            Try
                ' The street and the store id list are set before TakeOrder, and the zip after it.
                ' TakeOrder selects only cmbStores, so cmbStoresId is set here.
                frm.cmbAddressClient.Text = "12 Main Street"
                frm.cmbStoresId.SelectedIndex = 0
                TakeOrder(frm, "8095553302")
                frm.txtCustomerProfileInf58ZpCd.Text = "10101"
                frm.tstbtnSend.PerformClick()
            Finally
                UseCloudOrdering(frm, False)
            End Try
            Assert.DoesNotContain(bx.Texts, Function(s) s.StartsWith("Error 9021235"))
            ' The send is expected to find the row by phone, store and street and to write the
            ' typed zip into it, with no box starting "Error 9021235".
            Assert.Equal("10101", Rows("SELECT zpcd FROM dtCtAddr10105 WHERE ph = '8095553302'").Rows(0)(0).ToString)
        End Using
    End Sub

End Class
