''' <summary>
''' The customer jobs of the order screen: find a customer (L12), save the profile, address and phones
''' (L13), map and address autocomplete (L14), web members (L15), tax id and fiscal document type (L16),
''' and contact management in frmContacts (L33).
''' </summary>
Public Class CustomerTests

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

    Private Shared Sub AddCustomer(ByVal pPhone As String, ByVal pName As String, ByVal pAddress As String, ByVal pCity As String)
        Rows("DELETE FROM dtCtMstr10101 WHERE ph = ?", pPhone)
        Rows("INSERT INTO dtCtMstr10101 (ph, nm, addr, cty, Crtetm) VALUES (?, ?, ?, ?, NOW())", pPhone, pName, pAddress, pCity)
    End Sub

    ''' <summary>
    ''' Sets a form field the way MainForm_Load sets it from the settings file.
    ''' </summary>
    Private Shared Sub SetSetting(ByVal frm As frmLanneRo, ByVal pField As String, ByVal pValue As Object)
        GetType(frmLanneRo).GetField(pField, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).SetValue(frm, pValue)
    End Sub

    Private Shared Sub TypeCustomer(ByVal frm As frmLanneRo, ByVal pPhone As String, ByVal pName As String, ByVal pAddress As String)
        frm.txtPhoneClient.Text = pPhone
        frm.txtClientName.Text = pName
        frm.cmbAddressClient.Text = pAddress
        frm.cmbCityClient0.Text = "Main City"
        frm.cmbStores.SelectedIndex = 0
        frm.cmbStoresId.SelectedIndex = 0
    End Sub

    Private Shared Function GridRows(ByVal pGrid As DataGridView) As Integer
        Return pGrid.Rows.Cast(Of DataGridViewRow).Count(Function(r) Not r.IsNewRow)
    End Function

    Private Shared Function OpenForm(Of T As Form)() As T
        Return Application.OpenForms.OfType(Of T).FirstOrDefault
    End Function

    ' L12: the name typed goes to the find dialog, the customer picked there comes back through
    ' TimerQuery and fills the call screen.
    <Fact>
    Public Sub FindCustomerByNameFillsTheCallScreen()
        Using frm As frmLanneRo = LanneroForm.Create()
            MessageBoxes.Shown.Clear()
            AddCustomer("5550101201", "Greta Findley", "14 Elm Road", "Main City")
            frm.txtClientName.Text = "Findley"
            LanneroForm.CallPrivate(frm, "btnFindCustomer_Click", frm.btnFindCustomer, EventArgs.Empty)
            Dim dlg As dlgFindContact = OpenForm(Of dlgFindContact)()
            Assert.Equal(1, dlg.dgrdContacts.Rows.Count)
            dlg.btnOK.PerformClick()
            LanneroForm.CallPrivate(frm, "TimerQuery_Tick", frm.TimerQuery, EventArgs.Empty)
            Assert.Equal("5550101201", frm.txtPhoneClient.Text)
            Assert.Equal("Greta Findley", frm.txtClientName.Text)
            Assert.Equal("14 Elm Road", frm.cmbAddressClient.Text)
            Assert.Empty(MessageBoxes.Shown)
        End Using
    End Sub

    ' L13: the address of a caller not yet known is saved with the customer, under a new address id.
    <Fact>
    Public Sub SaveAddressOfANewCustomerWritesCustomerAndAddress()
        Using frm As frmLanneRo = LanneroForm.Create()
            Rows("DELETE FROM dtCtMstr10101 WHERE ph = ?", "5550101401")
            Rows("DELETE FROM dtCtAddr10105 WHERE ph = ?", "5550101401")
            TypeCustomer(frm, "5550101401", "Sam Saver", "9 Quay Street")
            MessageBoxes.Shown.Clear()
            LanneroForm.CallPrivate(frm, "cmdSaveAddress_Click", frm.cmdSaveAddress, EventArgs.Empty)
            Dim dtCustomer As DataTable = Rows("SELECT nm, IdAddr FROM dtCtMstr10101 WHERE ph = ?", "5550101401")
            Dim dtAddress As DataTable = Rows("SELECT IdAddr, addr, cty, rxcd FROM dtCtAddr10105 WHERE ph = ?", "5550101401")
            Assert.Equal("Sam Saver", dtCustomer.Rows(0)("nm"))
            Assert.Equal("9 Quay Street", dtAddress.Rows(0)("addr"))
            Assert.Equal("001", dtAddress.Rows(0)("rxcd"))
            Assert.NotEqual("", frm.cmbIdAddress.Text)
            Assert.Equal(frm.cmbIdAddress.Text, dtAddress.Rows(0)("IdAddr"))
            Assert.Equal(frm.cmbIdAddress.Text, dtCustomer.Rows(0)("IdAddr"))
            Assert.Equal(1, MessageBoxes.Shown.Count)
            Assert.Contains("Done.", MessageBoxes.Shown(0))
        End Using
    End Sub

    ' L13: saving the same caller again updates the one customer row; the same address keeps its row
    ' and id, another address gets a row and an id of its own.
    <Fact>
    Public Sub SavingAgainUpdatesTheCustomerAndAddsOnlyANewAddress()
        Using frm As frmLanneRo = LanneroForm.Create()
            Rows("DELETE FROM dtCtMstr10101 WHERE ph = ?", "5550101402")
            Rows("DELETE FROM dtCtAddr10105 WHERE ph = ?", "5550101402")
            TypeCustomer(frm, "5550101402", "Rita Repeat", "1 First Street")
            LanneroForm.CallPrivate(frm, "cmdSaveAddress_Click", frm.cmdSaveAddress, EventArgs.Empty)
            Dim strFirstId As String = frm.cmbIdAddress.Text
            frm.txtClientName.Text = "Rita Renamed"
            LanneroForm.CallPrivate(frm, "cmdSaveAddress_Click", frm.cmdSaveAddress, EventArgs.Empty)
            Assert.Equal(strFirstId, frm.cmbIdAddress.Text)
            frm.cmbAddressClient.Text = "2 Second Street"
            LanneroForm.CallPrivate(frm, "cmdSaveAddress_Click", frm.cmdSaveAddress, EventArgs.Empty)

            Dim dtCustomer As DataTable = Rows("SELECT nm, addr FROM dtCtMstr10101 WHERE ph = ?", "5550101402")
            Assert.Equal(1, dtCustomer.Rows.Count)
            Assert.Equal("Rita Renamed", dtCustomer.Rows(0)("nm"))
            Dim dtAddress As DataTable = Rows("SELECT IdAddr, addr FROM dtCtAddr10105 WHERE ph = ? ORDER BY id", "5550101402")
            Assert.Equal(2, dtAddress.Rows.Count)
            Assert.Equal(strFirstId, dtAddress.Rows(0)("IdAddr"))
            Assert.Equal("2 Second Street", dtAddress.Rows(1)("addr"))
            Assert.Equal(frm.cmbIdAddress.Text, dtAddress.Rows(1)("IdAddr"))
            Assert.NotEqual(strFirstId, frm.cmbIdAddress.Text)
        End Using
    End Sub

    ' L12 and L13: an unknown caller's number is offered as a related phone; the phones are saved
    ' (btnSavePhones) once the caller is a customer, and a second lookup shows them.
    <Fact>
    Public Sub PhonesOfANewCallerAreSavedOnTheCustomer()
        Using frm As frmLanneRo = LanneroForm.Create()
            SetSetting(frm, "vboolShowRelatedContactPhonesOnNew", True)
            Rows("DELETE FROM dtCtMstr10101 WHERE ph = ?", "5550101403")
            Rows("DELETE FROM dtCtAddr10105 WHERE ph = ?", "5550101403")
            frm.FindClientDataFields("5550101403")
            Assert.Equal("5550101403", frm.txtResidentialPhone.Text)
            Assert.True(frm.tlpContactPhone.Visible)
            Assert.False(frm.btnSavePhones.Enabled)

            TypeCustomer(frm, "5550101403", "Pia Phones", "5 Bell Road")
            LanneroForm.CallPrivate(frm, "cmdSaveAddress_Click", frm.cmdSaveAddress, EventArgs.Empty)
            frm.txtMobilePhone.Text = "5550109403"
            LanneroForm.CallPrivate(frm, "btnSavePhones_Click", frm.btnSavePhones, EventArgs.Empty)
            Dim dtPhones As DataTable = Rows("SELECT Rsdtlph, celPh FROM dtCtMstr10101 WHERE ph = ?", "5550101403")
            Assert.Equal("5550101403", dtPhones.Rows(0)("Rsdtlph"))
            Assert.Equal("5550109403", dtPhones.Rows(0)("celPh"))
            Assert.False(frm.tlpContactPhone.Visible)

            frm.FindClientDataFields("5550101403")
            Assert.Equal("Pia Phones", frm.txtClientName.Text)
            Assert.True(frm.btnSavePhones.Enabled)
            LanneroForm.CallPrivate(frm, "btnAddnewPhone_Click", Nothing, EventArgs.Empty)
            Assert.Equal("5550109403", frm.txtMobilePhone.Text)
        End Using
    End Sub

    Private Shared Function ShowContact(ByVal pPhone As String) As frmContacts
        TestDb.Connect()
        Dim frm As New frmContacts
        frm.Tag = pPhone
        MessageBoxes.Shown.Clear()
        frm.Show()
        Application.DoEvents()
        Return frm
    End Function

    ' L33: frmContacts opened with the phone in Tag shows the record, its lookups, its address
    ' book and its order history.
    <Fact>
    Public Sub ContactOpenedWithPhoneShowsTheRecordAndItsBooks()
        TestDb.Connect()
        AddCustomer("5550101301", "Carl Contact", "3 Oak Lane", "Main City")
        Rows("DELETE FROM dtCtAddr10105 WHERE ph = ?", "5550101301")
        Rows("INSERT INTO dtCtAddr10105 (IdAddr, ph, addr, cty) VALUES ('900301', ?, '3 Oak Lane', 'Main City')", "5550101301")
        Using frm As frmContacts = ShowContact("5550101301")
            Assert.Equal("Carl Contact", frm.txtCustomerName.Text)
            Assert.Contains("Main City", frm.cmbCityClient0.Items.Cast(Of Object).Select(Function(o) o.ToString))
            Assert.Equal(1, GridRows(frm.dgvGridQuery))
            Assert.Equal("900301", frm.cmbIdAddress.Items(0).ToString)
            Assert.False(frm.txtCustomerName.Enabled)
            Assert.Empty(MessageBoxes.Shown)
        End Using
    End Sub

    ' L33: a new contact is saved, then edited and saved again, then deleted.
    <Fact>
    Public Sub NewContactIsSavedEditedAndDeleted()
        TestDb.Connect()
        Rows("DELETE FROM dtCtMstr10101 WHERE ph = ?", "5550101302")
        Using frm As frmContacts = ShowContact("")
            frm.tstbNew.PerformClick()
            frm.txtCustomerPhone.Text = "5550101302"
            frm.txtCustomerName.Text = "Nora Newcontact"
            frm.txtEmail.Text = "nora@example.com"
            frm.tstbSave.PerformClick()
            Assert.Equal("Nora Newcontact", Rows("SELECT nm FROM dtCtMstr10101 WHERE ph = ?", "5550101302").Rows(0)(0))

            frm.tstbEdit.PerformClick()
            frm.txtCustomerName.Text = "Nora Edited"
            frm.tstbSave.PerformClick()
            Dim dtSaved As DataTable = Rows("SELECT nm, eml FROM dtCtMstr10101 WHERE ph = ?", "5550101302")
            Assert.Equal(1, dtSaved.Rows.Count)
            Assert.Equal("Nora Edited", dtSaved.Rows(0)("nm"))
            Assert.Equal("nora@example.com", dtSaved.Rows(0)("eml"))

            frm.tstbDelete.PerformClick()
            Assert.Equal(0, Rows("SELECT nm FROM dtCtMstr10101 WHERE ph = ?", "5550101302").Rows.Count)
            Assert.Equal("", frm.txtCustomerName.Text)
            Assert.Equal(1, MessageBoxes.Shown.Count)
        End Using
    End Sub

    ' L33: an address added to the contact's address book is listed under a new address id and can be
    ' removed again.
    <Fact>
    Public Sub AddressBookAddsAndRemovesAnAddress()
        TestDb.Connect()
        AddCustomer("5550101303", "Ada Addressbook", "", "")
        Rows("DELETE FROM dtCtAddr10105 WHERE ph = ?", "5550101303")
        Using frm As frmContacts = ShowContact("5550101303")
            LanneroForm.CallPrivate(frm, "btnAddNewAddress_Click", frm.btnAddNewAddress, EventArgs.Empty)
            frm.txtAddressClientNew.Text = "77 Harbour Street"
            frm.cmbCityClient0.Text = "Main City"
            LanneroForm.CallPrivate(frm, "cmdSaveAddress_Click", frm.cmdSaveAddress, EventArgs.Empty)
            Dim dtBook As DataTable = Rows("SELECT IdAddr, addr, cty FROM dtCtAddr10105 WHERE ph = ?", "5550101303")
            Assert.Equal(1, dtBook.Rows.Count)
            Assert.Equal("77 Harbour Street", dtBook.Rows(0)("addr"))
            Assert.Equal(1, GridRows(frm.dgvGridQuery))
            Assert.Equal(dtBook.Rows(0)("IdAddr").ToString, frm.cmbIdAddress.Items(0).ToString)

            frm.dgvGridQuery.CurrentCell = frm.dgvGridQuery.Rows(0).Cells(0)
            LanneroForm.CallPrivate(frm, "btnDeleteAddressBook_Click", frm.btnDeleteAddressBook, EventArgs.Empty)
            Assert.Equal(0, Rows("SELECT IdAddr FROM dtCtAddr10105 WHERE ph = ?", "5550101303").Rows.Count)
            Assert.Equal(0, GridRows(frm.dgvGridQuery))
        End Using
    End Sub

    ' L33: a territory typed in the add panel joins its list once, however often it is added.
    <Fact>
    Public Sub NewTerritoryJoinsTheListOnce()
        TestDb.Connect()
        Rows("DELETE FROM dtCrZne060200 WHERE dsc = 'Riverside North'")
        Using frm As frmContacts = ShowContact("")
            For intTimes As Integer = 1 To 2
                LanneroForm.CallPrivate(frm, "btnAddTerritory_Click", frm.btnAddTerritory, EventArgs.Empty)
                frm.txtAddValueField.Text = "Riverside North"
                LanneroForm.CallPrivate(frm, "btnSaveNew_Click", frm.btnSaveNew, EventArgs.Empty)
            Next
            Assert.Equal(1, Rows("SELECT cd FROM dtCrZne060200 WHERE dsc = 'Riverside North'").Rows.Count)
            Assert.Contains("Riverside North", frm.cmbTerritory.Items.Cast(Of Object).Select(Function(o) o.ToString))
            Assert.False(frm.tlpAddNewValue.Visible)
        End Using
    End Sub

    ' L33: a custom label caption is kept in the label dictionary and shown the next time the form
    ' opens.
    <Fact>
    Public Sub CustomLabelIsKeptForTheNextOpening()
        Using frm As frmContacts = ShowContact("")
            LanneroForm.CallPrivate(frm, "LabelCustom_Click", frm.Label79, EventArgs.Empty)
            frm.txtCustomNewLabel.Text = "Allergies:"
            LanneroForm.CallPrivate(frm, "btnSaveNewLabel_Click", frm.btnSaveNewLabel, EventArgs.Empty)
        End Using
        Using frm As frmContacts = ShowContact("")
            Assert.Equal("Allergies:", frm.Label79.Text)
        End Using
        Rows("UPDATE dtDcMstr45101 SET dsc = 'User Defined:' WHERE fldnm = 'UsrdfndFld4' AND IdLngge = '01'")
    End Sub

End Class
