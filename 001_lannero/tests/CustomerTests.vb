''' <summary>
''' The customer jobs of the order screen: find a customer, save the profile, address and phones,
''' map and address autocomplete, web members, tax id and fiscal document type, and contact
''' management in frmContacts.
''' </summary>
Public Class CustomerTests

    ''' <summary>
    ''' Any row for the phone is deleted first, so calling this twice with the same phone still
    ''' leaves one customer row. The "?" markers are filled in order by the arguments after the SQL,
    ''' and Crtetm takes the database's current time.
    ''' </summary>
    Private Shared Sub AddCustomer(ByVal pPhone As String, ByVal pName As String, ByVal pAddress As String, ByVal pCity As String)
        Rows("DELETE FROM dtCtMstr10101 WHERE ph = ?", pPhone)
        Rows("INSERT INTO dtCtMstr10101 (ph, nm, addr, cty, Crtetm) VALUES (?, ?, ?, ?, NOW())", pPhone, pName, pAddress, pCity)
    End Sub

    ''' <summary>
    ''' Sets a form field the way MainForm_Load sets it from the settings file.
    ''' </summary>
    Private Shared Sub SetSetting(ByVal frm As frmLanneRo, ByVal pField As String, ByVal pValue As Object)
        ' Only non-public instance fields are searched. A misspelled or public field name makes
        ' GetField return Nothing, and the SetValue call then fails with a null reference instead
        ' of being silently ignored.
        GetType(frmLanneRo).GetField(pField, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).SetValue(frm, pValue)
    End Sub

    ''' <summary>
    ''' The city is always "Main City" and the first store and store id are selected. Both store
    ''' combos must already hold at least one item, or setting SelectedIndex to 0 throws.
    ''' </summary>
    Private Shared Sub TypeCustomer(ByVal frm As frmLanneRo, ByVal pPhone As String, ByVal pName As String, ByVal pAddress As String)
        frm.txtPhoneClient.Text = pPhone
        frm.txtClientName.Text = pName
        frm.cmbAddressClient.Text = pAddress
        frm.cmbCityClient0.Text = "Main City"
        frm.cmbStores.SelectedIndex = 0
        frm.cmbStoresId.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' A web service on this machine (127.0.0.1) that keeps every request it gets and answers each
    ''' with the text of pAnswer for its method and address.
    ''' </summary>
    Private Class LocalWebService
        Implements IDisposable
        ''' <summary>
        ''' Each entry holds three strings: the HTTP method, the path with its query, and the
        ''' request body. Tests read the entries by those positions, for example r(1) for the path.
        ''' </summary>
        Public ReadOnly Requests As New List(Of String())
        Public ReadOnly Url As String
        ''' <summary>
        ''' One listener per instance. It is opened in the constructor and closed by Dispose, and
        ''' that close is what ends the serving thread.
        ''' </summary>
        Private ReadOnly lsnService As New System.Net.HttpListener
        ''' <summary>
        ''' Takes the method and the path with its query and returns the response body. It is called
        ''' once per request on the serving thread.
        ''' </summary>
        Private ReadOnly fnAnswer As Func(Of String, String, String)

        ''' <summary>
        ''' Binding a TcpListener to port 0 makes the system pick a free port. The listener is
        ''' stopped so HttpListener can register a prefix on that port. The trailing "/" in Url is
        ''' required, because HttpListener prefixes must end with a slash.
        ''' </summary>
        Public Sub New(ByVal pAnswer As Func(Of String, String, String))
            Dim tcpFree As New System.Net.Sockets.TcpListener(System.Net.IPAddress.Loopback, 0)
            tcpFree.Start()
            Url = "http://127.0.0.1:" & CType(tcpFree.LocalEndpoint, System.Net.IPEndPoint).Port & "/"
            tcpFree.Stop()
            fnAnswer = pAnswer
            lsnService.Prefixes.Add(Url)
            lsnService.Start()
            ' A background thread does not keep the test process alive if the listener is never
            ' disposed.
            Dim thrService As New Threading.Thread(AddressOf Serve)
            thrService.IsBackground = True
            thrService.Start()
        End Sub

        ''' <summary>
        ''' Handles one request at a time. GetContext blocks until a request arrives. When Dispose
        ''' closes the listener, GetContext throws, and the empty Catch ends the loop and the thread
        ''' without failing the test.
        ''' </summary>
        Private Sub Serve()
            Try
                Do
                    Dim ctxRequest As System.Net.HttpListenerContext = lsnService.GetContext()
                    ' The body is read in full and recorded before the answer is built, so a test
                    ' that checks Requests after the call returns sees the body that was posted.
                    Dim strBody As String = New IO.StreamReader(ctxRequest.Request.InputStream).ReadToEnd()
                    ' The lock is needed because tests read Requests on their own thread while
                    ' this thread adds to it.
                    SyncLock Requests
                        Requests.Add({ctxRequest.Request.HttpMethod, ctxRequest.Request.Url.PathAndQuery, strBody})
                    End SyncLock
                    ' The answer depends only on the method and path. The same function serves
                    ' every request, so one service can play several endpoints, as the web member
                    ' test does with GET and the two POSTs.
                    Dim bytAnswer() As Byte = System.Text.Encoding.UTF8.GetBytes(fnAnswer(ctxRequest.Request.HttpMethod, ctxRequest.Request.Url.PathAndQuery))
                    ctxRequest.Response.ContentType = "application/json"
                    ctxRequest.Response.OutputStream.Write(bytAnswer, 0, bytAnswer.Length)
                    ' Closing the response sends it and frees the caller waiting on it.
                    ctxRequest.Response.Close()
                Loop
            Catch ex As Exception
            End Try
        End Sub

        ''' <summary>
        ''' Closing the listener makes the blocked GetContext throw, which stops Serve.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
            lsnService.Close()
        End Sub
    End Class

    ''' <summary>
    ''' Leaves out the placeholder new row that a DataGridView shows when users may add rows. For
    ''' example, one data row plus the placeholder counts as 1.
    ''' </summary>
    Private Shared Function GridRows(ByVal pGrid As DataGridView) As Integer
        Return pGrid.Rows.Cast(Of DataGridViewRow).Count(Function(r) Not r.IsNewRow)
    End Function

    ''' <summary>
    ''' Returns the first open form of type T, or Nothing when none is open. The tests use it to
    ''' reach dialogs and forms opened by button handlers.
    ''' </summary>
    Private Shared Function OpenForm(Of T As Form)() As T
        Return Application.OpenForms.OfType(Of T).FirstOrDefault
    End Function

    ' The name typed goes to the find dialog, the customer picked there comes back through
    ' TimerQuery and fills the call screen.
    <Fact>
    Public Sub FindCustomerByNameFillsTheCallScreen()
        ' The form is created before the customer row is added, so the lookup must read the
        ' database when Find is clicked, not when the form loads.
        Using frm As frmLanneRo = LanneroForm.Create()
            ' The message box log is cleared so the final Assert.Empty sees only boxes raised by
            ' this test.
            MessageBoxes.Shown.Clear()
            AddCustomer("5550101201", "Greta Findley", "14 Elm Road", "Main City")
            frm.txtClientName.Text = "Findley"
            ' CallPrivate runs the private handler by name with the given sender and arguments, as
            ' a real click would.
            CallPrivate(frm, "btnFindCustomer_Click", frm.btnFindCustomer, EventArgs.Empty)
            Dim dlg As dlgFindContact = OpenForm(Of dlgFindContact)()
            ' Only "Greta Findley" matches "Findley". The raw Rows.Count is used, so the grid must
            ' show no new-row placeholder for this count to be 1.
            Assert.Equal(1, dlg.dgrdContacts.Rows.Count)
            dlg.btnOK.PerformClick()
            ' The timer's tick is run directly, so the test does not wait for the timer's
            ' interval.
            CallPrivate(frm, "TimerQuery_Tick", frm.TimerQuery, EventArgs.Empty)
            Assert.Equal("5550101201", frm.txtPhoneClient.Text)
            Assert.Equal("Greta Findley", frm.txtClientName.Text)
            Assert.Equal("14 Elm Road", frm.cmbAddressClient.Text)
            Assert.Empty(MessageBoxes.Shown)
        End Using
    End Sub

    ' The phone box takes digits, "." and editing keys only.
    <Fact>
    Public Sub PhoneBoxTakesDigitsOnly()
        Using frm As New frmLanneRo
            Dim lstRefused As New List(Of Char)
            ' The keys tried are '5', '.', backspace (ChrW(8)), 'a', '+' and a space. The first
            ' three must pass and the last three must be refused.
            For Each chrKey As Char In {"5"c, "."c, ChrW(8), "a"c, "+"c, " "c}
                Dim evKey As New KeyPressEventArgs(chrKey)
                CallPrivate(frm, "txtPhoneClient_KeyPress", frm.txtPhoneClient, evKey)
                ' Handled set to True is how the handler refuses a key, so only refused keys are
                ' collected.
                If evKey.Handled Then lstRefused.Add(chrKey)
            Next
            ' The order of the expected array follows the order of the keys tried above.
            Assert.Equal({"a"c, "+"c, " "c}, lstRefused.ToArray)
        End Using
    End Sub

    ' The address of a caller not yet known is saved with the customer, under a new address id.
    <Fact>
    Public Sub SaveAddressOfANewCustomerWritesCustomerAndAddress()
        Using frm As frmLanneRo = LanneroForm.Create()
            ' Both the customer table and the address table are cleared, so the save sees a caller
            ' with no row yet.
            Rows("DELETE FROM dtCtMstr10101 WHERE ph = ?", "5550101401")
            Rows("DELETE FROM dtCtAddr10105 WHERE ph = ?", "5550101401")
            TypeCustomer(frm, "5550101401", "Sam Saver", "9 Quay Street")
            ' The log is cleared after typing, so only boxes raised by the save are counted below.
            MessageBoxes.Shown.Clear()
            CallPrivate(frm, "cmdSaveAddress_Click", frm.cmdSaveAddress, EventArgs.Empty)
            Dim dtCustomer As DataTable = Rows("SELECT nm, IdAddr FROM dtCtMstr10101 WHERE ph = ?", "5550101401")
            Dim dtAddress As DataTable = Rows("SELECT IdAddr, addr, cty, rxcd FROM dtCtAddr10105 WHERE ph = ?", "5550101401")
            Assert.Equal("Sam Saver", dtCustomer.Rows(0)("nm"))
            Assert.Equal("9 Quay Street", dtAddress.Rows(0)("addr"))
            Assert.Equal("001", dtAddress.Rows(0)("rxcd"))
            Assert.NotEqual("", frm.cmbIdAddress.Text)
            ' The new address id shown in cmbIdAddress must be the same in the address row and in
            ' the customer row. That link is what ties the customer to the address.
            Assert.Equal(frm.cmbIdAddress.Text, dtAddress.Rows(0)("IdAddr"))
            Assert.Equal(frm.cmbIdAddress.Text, dtCustomer.Rows(0)("IdAddr"))
            ' Exactly one message box is expected, and it must contain "Done.".
            Assert.Equal(1, MessageBoxes.Shown.Count)
            Assert.Contains("Done.", MessageBoxes.Shown(0))
        End Using
    End Sub

    ' Saving the same caller again updates the one customer row; the same address keeps its row
    ' and id, another address gets a row and an id of its own.
    <Fact>
    Public Sub SavingAgainUpdatesTheCustomerAndAddsOnlyANewAddress()
        Using frm As frmLanneRo = LanneroForm.Create()
            Rows("DELETE FROM dtCtMstr10101 WHERE ph = ?", "5550101402")
            Rows("DELETE FROM dtCtAddr10105 WHERE ph = ?", "5550101402")
            TypeCustomer(frm, "5550101402", "Rita Repeat", "1 First Street")
            CallPrivate(frm, "cmdSaveAddress_Click", frm.cmdSaveAddress, EventArgs.Empty)
            ' The id given to the first address is kept for the checks below.
            Dim strFirstId As String = frm.cmbIdAddress.Text
            frm.txtClientName.Text = "Rita Renamed"
            CallPrivate(frm, "cmdSaveAddress_Click", frm.cmdSaveAddress, EventArgs.Empty)
            ' A second save with the same address and a new name must keep the same address id.
            Assert.Equal(strFirstId, frm.cmbIdAddress.Text)
            frm.cmbAddressClient.Text = "2 Second Street"
            CallPrivate(frm, "cmdSaveAddress_Click", frm.cmdSaveAddress, EventArgs.Empty)

            ' Three saves for one phone still leave a single customer row, which carries the
            ' latest name.
            Dim dtCustomer As DataTable = Rows("SELECT nm, addr FROM dtCtMstr10101 WHERE ph = ?", "5550101402")
            Assert.Equal(1, dtCustomer.Rows.Count)
            Assert.Equal("Rita Renamed", dtCustomer.Rows(0)("nm"))
            ' Ordering by id puts the rows in insertion order. Row 0 is the first address and row
            ' 1 is the one added by the third save.
            Dim dtAddress As DataTable = Rows("SELECT IdAddr, addr FROM dtCtAddr10105 WHERE ph = ? ORDER BY id", "5550101402")
            Assert.Equal(2, dtAddress.Rows.Count)
            Assert.Equal(strFirstId, dtAddress.Rows(0)("IdAddr"))
            Assert.Equal("2 Second Street", dtAddress.Rows(1)("addr"))
            Assert.Equal(frm.cmbIdAddress.Text, dtAddress.Rows(1)("IdAddr"))
            ' The third save, with a different address, moves the combo to a new id.
            Assert.NotEqual(strFirstId, frm.cmbIdAddress.Text)
        End Using
    End Sub

    ' An unknown caller's number is offered as a related phone; the phones are saved
    ' (btnSavePhones) once the caller is a customer, and a second lookup shows them.
    <Fact>
    Public Sub PhonesOfANewCallerAreSavedOnTheCustomer()
        Using frm As frmLanneRo = LanneroForm.Create()
            ' Turns on the private setting that offers related phones for a caller who is not yet
            ' a customer.
            SetSetting(frm, "vboolShowRelatedContactPhonesOnNew", True)
            Rows("DELETE FROM dtCtMstr10101 WHERE ph = ?", "5550101403")
            Rows("DELETE FROM dtCtAddr10105 WHERE ph = ?", "5550101403")
            ' Looks up a phone with no customer row. The number is copied into the residential
            ' phone box and the phones panel is shown, but Save Phones stays disabled because
            ' there is no row to save to.
            frm.FindClientDataFields("5550101403")
            Assert.Equal("5550101403", frm.txtResidentialPhone.Text)
            Assert.True(VisibleSet(frm.tlpContactPhone))
            Assert.False(frm.btnSavePhones.Enabled)

            TypeCustomer(frm, "5550101403", "Pia Phones", "5 Bell Road")
            ' The customer is saved first, so btnSavePhones has a row to update.
            CallPrivate(frm, "cmdSaveAddress_Click", frm.cmdSaveAddress, EventArgs.Empty)
            frm.txtMobilePhone.Text = "5550109403"
            CallPrivate(frm, "btnSavePhones_Click", frm.btnSavePhones, EventArgs.Empty)
            Dim dtPhones As DataTable = Rows("SELECT Rsdtlph, celPh FROM dtCtMstr10101 WHERE ph = ?", "5550101403")
            Assert.Equal("5550101403", dtPhones.Rows(0)("Rsdtlph"))
            Assert.Equal("5550109403", dtPhones.Rows(0)("celPh"))
            ' After the phones are saved, the phones panel is hidden again.
            Assert.False(VisibleSet(frm.tlpContactPhone))

            ' A second lookup now finds the customer, which fills the name and enables Save
            ' Phones.
            frm.FindClientDataFields("5550101403")
            Assert.Equal("Pia Phones", frm.txtClientName.Text)
            Assert.True(frm.btnSavePhones.Enabled)
            ' The sender is Nothing, so the handler cannot depend on it. The mobile number is
            ' expected to come back from the stored row.
            CallPrivate(frm, "btnAddnewPhone_Click", Nothing, EventArgs.Empty)
            Assert.Equal("5550109403", frm.txtMobilePhone.Text)
        End Using
    End Sub

    ' A known caller's last branch is listed and selected when the store list is empty.
    <Fact>
    Public Sub LastBranchOfAKnownCallerIsSelectedWithAnEmptyStoreList()
        ' The customer and its last branch are written before the form is created, so the form's
        ' lookup reads them.
        AddCustomer("5550101404", "Lea Branch", "7 Oak Road", "Main City")
        Rows("UPDATE dtCtMstr10101 SET lstrxNm = 'North Store' WHERE ph = ?", "5550101404")
        Using frm As frmLanneRo = LanneroForm.Create()
            ' With the store list emptied, "North Store" can only come from the customer row. The
            ' lookup is expected to add it and select it.
            frm.cmbStores.Items.Clear()
            frm.FindClientDataFields("5550101404")
            Assert.Equal("North Store", frm.cmbStores.Text)
        End Using
    End Sub

    ' The address typed is offered the suggestions of the maps service (autocomplete timer),
    ' asked with the default city when the policy says so; the text typed stays. Fewer than three
    ' letters ask for nothing.
    <Fact>
    Public Sub TypedAddressGetsTheSuggestionsOfTheMapsService()
        ' The fake maps service answers every request with the same two predictions, whatever is
        ' asked.
        Using frm As frmLanneRo = LanneroForm.Create(), svcMaps As New LocalWebService(Function(m, u) "{""predictions"":[{""description"":""12 Harbour Street, Main City""},{""description"":""12 Harbour Lane, Main City""}]}")
            ' The private setting is pointed at the fake service, so the autocomplete request goes
            ' to this machine.
            SetSetting(frm, "m_vstrGoogleMapsDefaultAddress", svcMaps.Url)
            SetSetting(frm, "M_vboolEnabledGoogleAddressAutoComplete", True)
            ' The shared policy values are saved here and restored in Finally, so later tests see
            ' the values they had before.
            Dim vboolDefaultCityBefore As Boolean = m_vboolPolicyEnabledUseDefaultCityOnGoogleAutoComplete
            Dim strDefaultCityBefore As String = m_vstrDefaulCitySelected
            m_vboolPolicyEnabledUseDefaultCityOnGoogleAutoComplete = True
            m_vstrDefaulCitySelected = "Main City"
            Try
                ' "12" has only two characters, below the three-letter minimum, so the tick must
                ' send no request (checked below).
                frm.cmbAddressClient.Text = "12"
                CallPrivate(frm, "cmbAddressClient_TextUpdate", frm.cmbAddressClient, EventArgs.Empty)
                CallPrivate(frm, "TimerGoogleComplete_Tick", frm.TimerGoogleComplete, EventArgs.Empty)
                Assert.Empty(svcMaps.Requests)
                ' "12 Harb" has seven characters, so this tick asks the service.
                frm.cmbAddressClient.Text = "12 Harb"
                CallPrivate(frm, "cmbAddressClient_TextUpdate", frm.cmbAddressClient, EventArgs.Empty)
                CallPrivate(frm, "TimerGoogleComplete_Tick", frm.TimerGoogleComplete, EventArgs.Empty)
                Assert.Equal(2, frm.cmbAddressClient.Items.Count)
                Assert.Equal("12 Harbour Street, Main City", frm.cmbAddressClient.Items(0).ToString)
                ' The two suggestions fill the list, but the typed text must not be replaced by a
                ' suggestion.
                Assert.Equal("12 Harb", frm.cmbAddressClient.Text)
                ' The default city is appended to the input and spaces are encoded, so "12 Harb"
                ' becomes "12%20Harb%20Main%20City". Single() also checks that exactly one request
                ' was sent in total.
                Assert.StartsWith("/maps/api/place/autocomplete/json?input=12%20Harb%20Main%20City&", svcMaps.Requests.Single()(1))
            Finally
                m_vboolPolicyEnabledUseDefaultCityOnGoogleAutoComplete = vboolDefaultCityBefore
                m_vstrDefaulCitySelected = strDefaultCityBefore
            End Try
        End Using
    End Sub

    ' Under the web ordering integration, saving a caller who is no web member yet creates the
    ' member (new-member JSON) and registers the new address on it (address JSON), at the address of
    ' the settings ([GeneralSettings] WebOrderingIntegrationPostUrl).
    <Fact>
    Public Sub SavingACallerUnderWebOrderingCreatesTheWebMember()
        ' GET answers an empty list, meaning no member has this phone. A POST to a path ending in
        ' "/addresses" answers id 1, and any other POST answers id 4711, which becomes the new
        ' member id.
        Using frm As frmLanneRo = LanneroForm.Create(), svcWeb As New LocalWebService(Function(m, u) If(m = "GET", "[]", If(u.EndsWith("/addresses"), "{""id"":1}", "{""id"":4711}")))
            ' The setting holds the orders address. The member requests expected below use the
            ' "/api/c2k/members" part of the same base.
            SetSetting(frm, "m_vstrWebOrderIntegrationURL", svcWeb.Url & "api/c2k/members/purchases/orders")
            Dim intInterfaceBefore As Integer = m_gvintPOSOnlineInterfaceInUse
            Dim vboolWebBefore As Boolean = m_vboolPolicyEnabledSubPosOptionWebIntegreation
            Dim intWebInterfaceBefore As Integer = m_gvintPolicyWebIPOSOnlineInterfaceInUse
            ' The three shared values are set for this test and restored in Finally.
            m_gvintPOSOnlineInterfaceInUse = 4
            m_vboolPolicyEnabledSubPosOptionWebIntegreation = True
            m_gvintPolicyWebIPOSOnlineInterfaceInUse = 9
            Try
                Rows("DELETE FROM dtCtMstr10101 WHERE ph = ?", "5550101501")
                Rows("DELETE FROM dtCtAddr10105 WHERE ph = ?", "5550101501")
                TypeCustomer(frm, "5550101501", "Wendy Webmember", "8 Web Street")
                frm.txtSelectedEmail.Text = "wendy@example.com"
                CallPrivate(frm, "cmdSaveAddress_Click", frm.cmdSaveAddress, EventArgs.Empty)

                ' Three requests are expected in this order: look the phone up, create the member,
                ' then add the address under the id 4711 returned by the create call.
                Assert.Equal({"GET /api/c2k/members?phone=5550101501", "POST /api/c2k/members", "POST /api/c2k/members/4711/addresses"}, svcWeb.Requests.Select(Function(r) r(0) & " " & r(1)).ToArray)
                Dim dicMember As Dictionary(Of String, Object) = New Web.Script.Serialization.JavaScriptSerializer().DeserializeObject(svcWeb.Requests(1)(2))
                ' "Wendy Webmember" is split at the space into first name "Wendy" and last name
                ' "Webmember".
                Assert.Equal("Wendy", dicMember("first_name"))
                Assert.Equal("Webmember", dicMember("last_name"))
                Assert.Equal("wendy@example.com", dicMember("email"))
                Assert.Equal("5550101501", dicMember("phone"))
                Dim dicAddress As Dictionary(Of String, Object) = New Web.Script.Serialization.JavaScriptSerializer().DeserializeObject(svcWeb.Requests(2)(2))
                Assert.Equal("HOME", dicAddress("label"))
                Assert.Equal("8 Web Street", dicAddress("address"))
                ' The local address id created by the save is sent as c2k_address_id, which links
                ' the web address to the local row.
                Assert.Equal(frm.cmbIdAddress.Text, dicAddress("c2k_address_id"))
                ' The member id returned by the service is stored on the customer row in LyltyID.
                Assert.Equal("4711", Rows("SELECT LyltyID FROM dtCtMstr10101 WHERE ph = ?", "5550101501").Rows(0)(0))
                ' The label shows the id with a leading space.
                Assert.Equal(" 4711", frm.lblWebMemberID.Text)
            Finally
                m_gvintPOSOnlineInterfaceInUse = intInterfaceBefore
                m_vboolPolicyEnabledSubPosOptionWebIntegreation = vboolWebBefore
                m_gvintPolicyWebIPOSOnlineInterfaceInUse = intWebInterfaceBefore
            End Try
        End Using
    End Sub

    ' The member search asks by phone, email or member id, as chosen, and the member taken from
    ' the list becomes the caller's member.
    <Fact>
    Public Sub MemberSearchAsksByTheChosenKindAndTakesTheMember()
        ' Every request gets the same answer: a list with one member, id 12.
        Using frm As frmLanneRo = LanneroForm.Create(), svcWeb As New LocalWebService(Function(m, u) "{""objects"":[{""id"":12,""first_name"":""Ann"",""last_name"":""Lee"",""phone"":""5550101502"",""email"":""ann@example.com""}]}")
            SetSetting(frm, "m_vstrWebOrderIntegrationURL", svcWeb.Url & "api/c2k/members/purchases/orders")
            frm.txtPhoneClient.Text = "5550101502"
            frm.txtSelectedEmail.Text = "ann@example.com"
            frm.vTextBoxASMemberID.Text = "12"
            CallPrivate(frm, "btnFindASMemberList_Click", frm.btnFindASMemberList, EventArgs.Empty)
            ' Each search kind is checked in turn and searched once. The kind is chosen only by
            ' which radio button is checked.
            For Each rdbKind As RadioButton In {frm.rdbSrcAsPhone, frm.rdbSrcAsEmail, frm.rdbSrcAsMemberID}
                rdbKind.Checked = True
                CallPrivate(frm, "btnSearchASMembers_Click", frm.btnSearchASMembers, EventArgs.Empty)
            Next
            ' A phone search and an email search put the value in the query, with "@" encoded as
            ' %40. A member id search puts the id in the path.
            Assert.Equal({"/api/c2k/members?phone=5550101502", "/api/c2k/members?email=ann%40example.com", "/api/c2k/members/12"}, svcWeb.Requests.Select(Function(r) r(1)).ToArray)

            ' The grid holds the one member from the last answer.
            Assert.Equal(1, frm.dgrdListQueueTime.Rows.Count)
            ' The member id and email are cleared so the assertions below prove that the selection
            ' fills them.
            frm.vTextBoxASMemberID.Text = ""
            frm.txtSelectedEmail.Text = ""
            frm.dgrdListQueueTime.CurrentCell = frm.dgrdListQueueTime.Rows(0).Cells(0)
            CallPrivate(frm, "btnSelectAsSrc_Click", frm.btnSelectAsSrc, EventArgs.Empty)
            Assert.Equal("12", frm.vTextBoxASMemberID.Text)
            Assert.Equal("ann@example.com", frm.txtSelectedEmail.Text)
            ' The caller's name is the first and last name joined by a space.
            Assert.Equal("Ann Lee", frm.txtClientName.Text)
        End Using
    End Sub

    ' The tokens button lists the payment tokens saved for the caller's phone and name and takes
    ' the newest.
    <Fact>
    Public Sub ShowTokensListsTheCallersTokensAndTakesTheNewest()
        Using frm As frmLanneRo = LanneroForm.Create()
            Rows("DELETE FROM dtSoBlup20130 WHERE ph = ?", "5550101503")
            ' Both tokens belong to the same phone and name. TK-NEW has the later dt, so it is the
            ' newest.
            Rows("INSERT INTO dtSoBlup20130 (IdOrd, INVOICE_ID, PAYMENT_ACCOUNT, ph, nm, dt) VALUES ('A1', 'TK-OLD', 'xxxx1111', ?, 'Tom Token', '2026-01-01'), ('A2', 'TK-NEW', 'xxxx2222', ?, 'Tom Token', '2026-02-01')", "5550101503", "5550101503")
            frm.txtPhoneClient.Text = "5550101503"
            frm.txtClientName.Text = "Tom Token"
            CallPrivate(frm, "tstBtnShowTokens_Click", frm.tstBtnShowTokens, EventArgs.Empty)
            ' Both tokens are listed, and the newest one is copied into the last token box.
            Assert.Equal(2, GridRows(frm.dgrdMemberTokenList))
            Assert.Equal("TK-NEW", frm.vTextBoxMemberLastTokenNo.Text)
        End Using
    End Sub

    ' With the fiscal documents policy, the types of FiscalDocs.txt are offered in the tax id
    ' panel that the tax id box opens, and the id follows the type chosen. A line with a blank type is
    ' left out of both lists, so they stay side by side.
    <Fact>
    Public Sub TaxIdBoxOffersTheFiscalDocumentTypesOfTheFile()
        Dim strFile As String = IO.Path.Combine(IO.Directory.GetCurrentDirectory, "FiscalDocs.txt")
        ' The file is written before the form is created, so it is read when the form starts. The
        ' middle line "02, " has a blank type and is skipped, so type index 1 maps to "14", not
        ' "02".
        IO.File.WriteAllLines(strFile, {"01,Consumer Invoice", "02, ", "14,Tax Credit Invoice"})
        Dim vboolFiscalBefore As Boolean = m_vboolPolicyEnabledFiscalDocuments
        ' The fiscal documents policy is shared, so it is switched on here and restored in
        ' Finally.
        m_vboolPolicyEnabledFiscalDocuments = True
        Try
            Using frm As frmLanneRo = LanneroForm.Create()
                Assert.Equal({"Consumer Invoice", "Tax Credit Invoice"}, frm.lstFiscalDocTypes.Items.Cast(Of Object).Select(Function(o) o.ToString).ToArray)
                frm.chkUseTaxID.Checked = True
                ' Checked is set first because calling the Click handler directly does not toggle
                ' the box.
                CallPrivate(frm, "chkUseTaxID_Click", frm.chkUseTaxID, EventArgs.Empty)
                Assert.True(VisibleSet(frm.tlpPanelTaxIDInfo))
                ' Picking "Tax Credit Invoice" at index 1 must show id "14". That works only
                ' because the blank "02" line was left out of both lists.
                frm.lstFiscalDocTypes.SelectedIndex = 1
                Assert.Equal("14", frm.lstFiscalDocTypeID.Text)
            End Using
        Finally
            m_vboolPolicyEnabledFiscalDocuments = vboolFiscalBefore
            ' The file is removed, so later tests create their forms without it.
            IO.File.Delete(strFile)
        End Try
    End Sub

    ''' <summary>
    ''' The test database is connected before the form opens. Tag carries the phone, and an empty
    ''' Tag opens a blank contact. DoEvents runs the pending Load and paint messages before the form
    ''' is handed to the test.
    ''' </summary>
    Private Shared Function ShowContact(ByVal pPhone As String) As frmContacts
        TestDb.Connect()
        Dim frm As New frmContacts
        frm.Tag = pPhone
        MessageBoxes.Shown.Clear()
        frm.Show()
        Application.DoEvents()
        Return frm
    End Function

    ' The profile button opens frmContacts with the caller's phone in Tag; it shows the record,
    ' its lookups, its address book and its order history.
    <Fact>
    Public Sub ClientProfileOpensTheContactWithItsRecordAndBooks()
        Using frmMain As frmLanneRo = LanneroForm.Create()
            AddCustomer("5550101301", "Carl Contact", "3 Oak Lane", "Main City")
            Rows("DELETE FROM dtCtAddr10105 WHERE ph = ?", "5550101301")
            ' A single address with id 900301 is stored, so it must be the first item in the
            ' form's address id list.
            Rows("INSERT INTO dtCtAddr10105 (IdAddr, ph, addr, cty) VALUES ('900301', ?, '3 Oak Lane', 'Main City')", "5550101301")
            Rows("DELETE FROM dtSoRtOh20109 WHERE Ph = ?", "5550101301")
            ' One draft order for the phone fills the order history grid.
            Rows("INSERT INTO dtSoRtOh20109 (IdOrd, sttus, dt, Ph) VALUES ('900301', 'DRAFT', NOW(), ?)", "5550101301")
            frmMain.txtPhoneClient.Text = "5550101301"
            MessageBoxes.Shown.Clear()
            ' The profile button is expected to open frmContacts for the phone typed on the order
            ' screen.
            CallPrivate(frmMain, "btnClientProfile_Click", frmMain.btnClientProfile, EventArgs.Empty)
            ' The form is taken from the open forms and disposed by Using when the test ends.
            Using frm As frmContacts = OpenForm(Of frmContacts)()
                Application.DoEvents()
                Assert.Equal("Carl Contact", frm.txtCustomerName.Text)
                ' A disabled name box shows that the record opened in browse mode, not in edit
                ' mode.
                Assert.False(frm.txtCustomerName.Enabled)
                Assert.Contains("Main City", frm.cmbCityClient0.Items.Cast(Of Object).Select(Function(o) o.ToString))
                Assert.Equal(1, GridRows(frm.dgvGridQuery))
                Assert.Equal("900301", frm.cmbIdAddress.Items(0).ToString)
                Assert.Equal(1, GridRows(frm.dgrdMyOrders))
                Assert.Empty(MessageBoxes.Shown)
            End Using
        End Using
    End Sub

    ' The order picked in the contact's history is handed back to the order screen, whose
    ' TimerQuery opens it for editing.
    <Fact>
    Public Sub OrderCopiedFromTheHistoryOpensOnTheOrderScreen()
        Using frmMain As frmLanneRo = LanneroForm.Create()
            AddCustomer("5550101304", "Olga Order", "4 Oak Lane", "Main City")
            Rows("DELETE FROM dtSoRtOh20109 WHERE Ph = ?", "5550101304")
            Rows("INSERT INTO dtSoRtOh20109 (IdOrd, sttus, dt, Ph) VALUES ('900304', 'DRAFT', NOW(), ?)", "5550101304")
            frmMain.txtPhoneClient.Text = "5550101304"
            ' Sales mode is set first, so the switch to draft mode after the copy can be seen.
            frmMain.rdbOrderModeSales.Checked = True
            CallPrivate(frmMain, "btnClientProfile_Click", frmMain.btnClientProfile, EventArgs.Empty)
            Dim frm As frmContacts = OpenForm(Of frmContacts)()
            Application.DoEvents()
            ' Setting the current cell selects the only order as the one to copy.
            frm.dgrdMyOrders.CurrentCell = frm.dgrdMyOrders.Rows(0).Cells(0)
            CallPrivate(frm, "btnCopyOrder_Click", frm.btnCopyOrder, EventArgs.Empty)
            ' Copying hands the order back and closes the contact form.
            Assert.True(frm.IsDisposed)
            CallPrivate(frmMain, "TimerQuery_Tick", frmMain.TimerQuery, EventArgs.Empty)
            Assert.True(frmMain.rdbOrderModeDraft.Checked)
            ' The timer is expected to turn itself off after opening the order, so it does not
            ' open it again.
            Assert.False(frmMain.TimerQuery.Enabled)
        End Using
    End Sub

    ' A new contact is saved, then edited and saved again (an edit cancelled is not), then
    ' deleted.
    <Fact>
    Public Sub NewContactIsSavedEditedAndDeleted()
        ' Connected before the cleanup, since ShowContact is called only after the Delete
        ' statement.
        TestDb.Connect()
        Rows("DELETE FROM dtCtMstr10101 WHERE ph = ?", "5550101302")
        Using frm As frmContacts = ShowContact("")
            frm.tstbNew.PerformClick()
            frm.txtCustomerPhone.Text = "5550101302"
            frm.txtCustomerName.Text = "Nora Newcontact"
            frm.txtEmail.Text = "nora@example.com"
            ' The first save inserts the new contact.
            frm.tstbSave.PerformClick()
            Assert.Equal("Nora Newcontact", Rows("SELECT nm FROM dtCtMstr10101 WHERE ph = ?", "5550101302").Rows(0)(0))

            frm.tstbEdit.PerformClick()
            frm.txtCustomerName.Text = "Nora Cancelled"
            ' Cancel must lock the fields and leave the stored name unchanged.
            frm.tstbCancel.PerformClick()
            Assert.False(frm.txtCustomerName.Enabled)
            Assert.Equal("Nora Newcontact", Rows("SELECT nm FROM dtCtMstr10101 WHERE ph = ?", "5550101302").Rows(0)(0))

            frm.tstbEdit.PerformClick()
            frm.txtCustomerName.Text = "Nora Edited"
            frm.tstbSave.PerformClick()
            Dim dtSaved As DataTable = Rows("SELECT nm, eml FROM dtCtMstr10101 WHERE ph = ?", "5550101302")
            ' Still one row after the second save, so editing updates the existing row instead of
            ' inserting a new one.
            Assert.Equal(1, dtSaved.Rows.Count)
            Assert.Equal("Nora Edited", dtSaved.Rows(0)("nm"))
            ' Fields that were not edited, such as the email, keep their saved values.
            Assert.Equal("nora@example.com", dtSaved.Rows(0)("eml"))

            frm.tstbDelete.PerformClick()
            Assert.Equal(0, Rows("SELECT nm FROM dtCtMstr10101 WHERE ph = ?", "5550101302").Rows.Count)
            Assert.Equal("", frm.txtCustomerName.Text)
            ' Exactly one message box is expected across the whole sequence, counted from the
            ' clear in ShowContact.
            Assert.Equal(1, MessageBoxes.Shown.Count)
        End Using
    End Sub

    ' An address added to the contact's address book is listed under a new address id and can be
    ' removed again.
    <Fact>
    Public Sub AddressBookAddsAndRemovesAnAddress()
        TestDb.Connect()
        ' The customer starts with a blank address and city, and its address book is emptied
        ' below.
        AddCustomer("5550101303", "Ada Addressbook", "", "")
        Rows("DELETE FROM dtCtAddr10105 WHERE ph = ?", "5550101303")
        Using frm As frmContacts = ShowContact("5550101303")
            ' Opens the new-address entry before the address and city are typed.
            CallPrivate(frm, "btnAddNewAddress_Click", frm.btnAddNewAddress, EventArgs.Empty)
            frm.txtAddressClientNew.Text = "77 Harbour Street"
            frm.cmbCityClient0.Text = "Main City"
            CallPrivate(frm, "cmdSaveAddress_Click", frm.cmdSaveAddress, EventArgs.Empty)
            Dim dtBook As DataTable = Rows("SELECT IdAddr, addr, cty FROM dtCtAddr10105 WHERE ph = ?", "5550101303")
            Assert.Equal(1, dtBook.Rows.Count)
            Assert.Equal("77 Harbour Street", dtBook.Rows(0)("addr"))
            Assert.Equal(1, GridRows(frm.dgvGridQuery))
            ' The id stored for the new row is listed first in the form's address id combo.
            Assert.Equal(dtBook.Rows(0)("IdAddr").ToString, frm.cmbIdAddress.Items(0).ToString)

            ' Selecting the row tells the delete button which address to remove.
            frm.dgvGridQuery.CurrentCell = frm.dgvGridQuery.Rows(0).Cells(0)
            CallPrivate(frm, "btnDeleteAddressBook_Click", frm.btnDeleteAddressBook, EventArgs.Empty)
            Assert.Equal(0, Rows("SELECT IdAddr FROM dtCtAddr10105 WHERE ph = ?", "5550101303").Rows.Count)
            Assert.Equal(0, GridRows(frm.dgvGridQuery))
        End Using
    End Sub

    ' A territory, customer type, category or priority typed in the add panel joins its list
    ' once, however often it is added.
    <Fact>
    Public Sub NewListValuesJoinTheirListsOnce()
        TestDb.Connect()
        Using frm As frmContacts = ShowContact("")
            ' Each entry holds the add button, its combo, its table and its description column.
            ' The column name differs by table ("dsc", "des", "Dsc").
            For Each objList As Object() In {New Object() {frm.btnAddTerritory, frm.cmbTerritory, "dtCrZne060200", "dsc"}, New Object() {frm.btnAddCustomerType, frm.cmbCustomerType, "dtCrTpCt60198", "des"},
                                            New Object() {frm.btnAddCategory, frm.cmbCategory, "dtCrCtgr60199", "des"}, New Object() {frm.btnAddskillPriority, frm.cmbPriority, "dtAcSkll55116", "Dsc"}}
                ' Any value left by an earlier run is removed, so the count below starts from
                ' zero.
                Rows("DELETE FROM " & objList(2).ToString & " WHERE " & objList(3).ToString & " = 'Riverside North'")
                ' The same value is added twice to check that a duplicate is not stored a second
                ' time.
                For intTimes As Integer = 1 To 2
                    ' The same handler is called for all four lists and only the sender changes,
                    ' so it is expected to choose the list from the button that raised it.
                    CallPrivate(frm, "btnAddTerritory_Click", objList(0), EventArgs.Empty)
                    frm.txtAddValueField.Text = "Riverside North"
                    CallPrivate(frm, "btnSaveNew_Click", frm.btnSaveNew, EventArgs.Empty)
                Next
                ' Exactly one row after two adds of the same value.
                Assert.Equal(1, Rows("SELECT * FROM " & objList(2).ToString & " WHERE " & objList(3).ToString & " = 'Riverside North'").Rows.Count)
                Assert.Contains("Riverside North", CType(objList(1), ComboBox).Items.Cast(Of Object).Select(Function(o) o.ToString))
            Next
            ' After the saves, the add panel is hidden again.
            Assert.False(frm.tlpAddNewValue.Visible)
            Assert.Empty(MessageBoxes.Shown)
        End Using
    End Sub

    ' The find button of the contact form shows the contact picked in the find dialog.
    <Fact>
    Public Sub ContactFoundByNameIsShown()
        TestDb.Connect()
        AddCustomer("5550101305", "Fiona Findme", "6 Oak Lane", "Main City")
        Using frm As frmContacts = ShowContact("")
            frm.txtCustomerName.Text = "Findme"
            ' Find opens the contact dialog, and the pick comes back through TimerQuery, as on the
            ' order screen.
            CallPrivate(frm, "btnFind_Click", frm.btnFind, EventArgs.Empty)
            Dim dlg As dlgFindContact = OpenForm(Of dlgFindContact)()
            dlg.btnOK.PerformClick()
            CallPrivate(frm, "TimerQuery_Tick", frm.TimerQuery, EventArgs.Empty)
            Assert.Equal("5550101305", frm.txtCustomerPhone.Text)
            Assert.Equal("Fiona Findme", frm.txtCustomerName.Text)
        End Using
    End Sub

    ' A custom label caption is kept in the label dictionary and shown the next time the form
    ' opens.
    <Fact>
    Public Sub CustomLabelIsKeptForTheNextOpening()
        Using frm As frmContacts = ShowContact("")
            ' Label79 is passed as the sender, so the custom caption is stored for that label.
            CallPrivate(frm, "LabelCustom_Click", frm.Label79, EventArgs.Empty)
            frm.txtCustomNewLabel.Text = "Allergies:"
            CallPrivate(frm, "btnSaveNewLabel_Click", frm.btnSaveNewLabel, EventArgs.Empty)
        End Using
        ' A second form is opened to show that the caption is read back from storage, not kept
        ' only in memory.
        Using frm As frmContacts = ShowContact("")
            Assert.Equal("Allergies:", frm.Label79.Text)
        End Using
        ' Puts the stored caption for UsrdfndFld4 in language "01" back to "User Defined:", so the
        ' next run starts from the same caption.
        Rows("UPDATE dtDcMstr45101 SET dsc = 'User Defined:' WHERE fldnm = 'UsrdfndFld4' AND IdLngge = '01'")
    End Sub

    ''' <summary>
    ''' Answers the next file dialog with pFile: its name typed in the dialog and Open clicked.
    ''' </summary>
    Private Shared Sub AnswerFileDialog(ByVal pFile As String)
        ' The dialog opens on the user's desktop folder, which a machine with no desktop lacks.
        IO.Directory.CreateDirectory(Environment.GetFolderPath(Environment.SpecialFolder.Desktop))
        ' A timer is used because the dialog is modal and the caller is blocked until it closes.
        ' The timer ticks on the message loop that the dialog keeps running.
        Dim tmrDialog As New Timer With {.Interval = 100}
        AddHandler tmrDialog.Tick, Sub()
                                       ' The dialog is found by its "Open" caption. Until it
                                       ' appears, each tick does nothing.
                                       Dim frmDialog As Form = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) f.Text = "Open")
                                       If frmDialog Is Nothing Then Return
                                       ' The timer is disposed on the first tick that finds the
                                       ' dialog, so only one dialog is answered.
                                       tmrDialog.Dispose()
                                       ' The file name box is taken to be the first ComboBox whose
                                       ' text is empty.
                                       frmDialog.Controls.OfType(Of ComboBox).First(Function(c) c.Text = "").Text = pFile
                                       ' Clicking Open closes the dialog with the file typed
                                       ' above.
                                       frmDialog.Controls.OfType(Of Button).First(Function(b) b.Text = "Open").PerformClick()
                                   End Sub
        tmrDialog.Start()
    End Sub

    ' The picture added to a contact is copied into the data folder and shown, and it is shown
    ' again when the contact is found.
    <Fact>
    Public Sub ContactPictureIsShownWhenAddedAndWhenFound()
        TestDb.Connect()
        AddCustomer("5550101306", "Pia Picture", "7 Oak Lane", "Main City")
        Dim strPicture As String = IO.Path.Combine(IO.Path.GetTempPath, "pia306.png")
        ' A 3 by 2 bitmap is used so the size shown on the form proves it is this picture.
        Using bmpPicture As New Drawing.Bitmap(3, 2)
            bmpPicture.Save(strPicture, Drawing.Imaging.ImageFormat.Png)
        End Using
        Try
            Using frm As frmContacts = ShowContact("5550101306")
                ' Edit mode is entered first, so the picture can be added and then saved.
                frm.tstbEdit.PerformClick()
                ' The answer is set up before the click, because the click does not return until
                ' the dialog closes.
                AnswerFileDialog(strPicture)
                RaiseClick(frm.lblAddPicture)
                ' The picture must show right after it is added, before the save.
                Assert.Equal(New Drawing.Size(3, 2), frm.pictContactImg.Image.Size)
                frm.tstbSave.PerformClick()
            End Using
            Using frm As frmContacts = ShowContact("")
                frm.txtCustomerName.Text = "Pia Picture"
                RaiseClick(frm.btnFind)
                OpenForm(Of dlgFindContact)().btnOK.PerformClick()
                RaiseTick(frm.TimerQuery)
                ' Only the file name is stored on the contact, and the picture is loaded again
                ' from the copy in the data folder.
                Assert.Equal("pia306.png", frm.txtCustomerPhoto.Text)
                Assert.Equal(New Drawing.Size(3, 2), frm.pictContactImg.Image.Size)
            End Using
        Finally
            IO.File.Delete(strPicture)
            ' Removes the copy made in the current folder as well as the temporary original.
            IO.File.Delete(IO.Path.Combine(IO.Directory.GetCurrentDirectory, "pia306.png"))
        End Try
    End Sub

End Class
