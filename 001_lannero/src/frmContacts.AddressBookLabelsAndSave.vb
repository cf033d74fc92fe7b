Partial Public Class frmContacts
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The label whose caption the custom label panel is changing. Nothing while the panel is
    ''' closed.
    ''' </summary>
    Private vlblCustomLabelSelected As Label

#Region "Lists of the contact"

    ''' <summary>
    ''' Loads the store codes (rxcd) into cmbStoresId for the address book panel.
    ''' </summary>
    Public Sub FillStores()
        ' The flag m_gvintWorkingDatabaseType_SQLServer_Access chooses the back end. A value of 1
        ' fills the combo through a stored procedure on the ODBC connection. Any other value reads
        ' the warehouse table through OLE DB. Each method here that queries or writes the database
        ' branches on this same flag. A failure is logged with code 3901003, and the combo is left
        ' as the helper left it.
        Dim objFillCmbStores As New ClassDataControles
        Try
            If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
                objFillCmbStores.FillComboSqlSp(cmbStoresId, "rxcd", "spGetSQLSpdtIvWhse15111Lst3", 2, "", sqlConncnConEvviTix, 0)
            Else
                objFillCmbStores.FillComboSqlOledb(cmbStoresId, "rxcd", "select * from dtIvWhse15111", 1, OledbConnEvviTix3, 0)
            End If
        Catch ex As Exception
            UpdateLog("Error 3901003 " & ex.Message, CurDir().Trim & "\Logfile.txt")
        End Try
    End Sub

    ''' <summary>
    ''' Loads the delivery zones into ctCmbDeliveryZone and their ids into ctCmbDeliveryZoneID at
    ''' the same index. A blank store loads every zone; otherwise only the zones of that store
    ''' (rxcd).
    ''' </summary>
    Public Sub FillDeliveryZone(ByVal pstrStoreID As String)
        ' Both ODBC and OLE DB bind "?" by position, not by name, so the first parameter fills "?
        ' = ''" and the second fills "rxcd = ?". For example, store "" makes '' = '' true on every
        ' row, so all zones load. Store "S1" fails the first test, so only rows with rxcd = 'S1'
        ' load. The value is trimmed, so an all-space store acts as blank.
        Dim vstrSql As String = "select dzne, id from dtIvDlzn15112 where ? = '' or rxcd = ? order by dzne"
        Dim vReader As IDataReader
        ' Both lists are cleared together so they stay paired. If an error comes partway through
        ' the read, they keep the rows read so far, still index for index.
        ctCmbDeliveryZone.Items.Clear()
        ctCmbDeliveryZoneID.Items.Clear()
        Try
            If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
                Dim vcmdZones As New Odbc.OdbcCommand(vstrSql, sqlConncnConEvviTix)
                vcmdZones.Parameters.Add("@rxcd", Odbc.OdbcType.NVarChar, 20).Value = pstrStoreID.Trim
                vcmdZones.Parameters.Add("@rxcd2", Odbc.OdbcType.NVarChar, 20).Value = pstrStoreID.Trim
                ' The shared ODBC connection is closed after the Try block, so it is closed
                ' whether the query succeeds or fails.
                sqlConncnConEvviTix.Open()
                vReader = vcmdZones.ExecuteReader()
            Else
                ' The OLE DB branch builds a new connection from gStrConnectionStringDB1 on each
                ' call and stores it in OledbConnEvviTix3. Later calls on that field, such as in
                ' DisplayContactInfRemote, tstbDelete_Click and btnSaveNewLabel_Click, use
                ' whichever connection was stored last.
                OledbConnEvviTix3 = New OleDb.OleDbConnection(gStrConnectionStringDB1)
                Dim vcmdZones As New OleDb.OleDbCommand(vstrSql, OledbConnEvviTix3)
                vcmdZones.Parameters.AddWithValue("@rxcd", pstrStoreID.Trim)
                vcmdZones.Parameters.AddWithValue("@rxcd2", pstrStoreID.Trim)
                OledbConnEvviTix3.Open()
                vReader = vcmdZones.ExecuteReader()
            End If
            ' Both lists get one entry per row, so a zone and its id share the same index.
            While vReader.Read()
                ' A null zone name gives "" through ToString and is skipped together with its id,
                ' so the pairing holds. A name made only of spaces passes this test and is added
                ' as "" after Trim.
                If Not String.IsNullOrEmpty(vReader("dzne").ToString) Then
                    ctCmbDeliveryZone.Items.Add(vReader("dzne").ToString.Trim)
                    ctCmbDeliveryZoneID.Items.Add(vReader("id").ToString.Trim)
                End If
            End While
            ' The reader is closed before the connection is closed below.
            vReader.Close()
        Catch ex As Exception
            UpdateLog("Error 3901004 " & ex.Message, CurDir().Trim & "\Logfile.txt")
        End Try
        If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
            sqlConncnConEvviTix.Close()
        ElseIf Not OledbConnEvviTix3 Is Nothing Then
            OledbConnEvviTix3.Close()
        End If
    End Sub

    ''' <summary>
    ''' Loads into cmbIdAddress the address ids of the phone from the address book that
    ''' StartQueryContact put in the grid. With no book loaded the list stays empty.
    ''' </summary>
    Public Sub FillCustomerIdAdress(ByVal pstrPhone As String)
        cmbIdAddress.Items.Clear()
        Try
            ' StartQueryContact loads slot 0. Until it has run, the method leaves here with the
            ' list already cleared.
            If dtb(0) Is Nothing Then Exit Sub
            For Each vrowAddress As DataRow In dtb(0).Rows
                ' Phones are compared after Trim, so " 555" matches "555". Rows without an address
                ' id are skipped. Each matching row adds one entry, so a repeated id appears more
                ' than once.
                If vrowAddress("fPh").ToString.Trim = pstrPhone.Trim AndAlso vrowAddress("fIdAddr").ToString.Trim <> "" Then
                    cmbIdAddress.Items.Add(vrowAddress("fIdAddr").ToString.Trim)
                End If
            Next
        Catch ex As Exception
            UpdateLog("Error 3901005 " & ex.Message, CurDir().Trim & "\Logfile.txt")
        End Try
    End Sub

    ''' <summary>
    ''' Shows the orders of the phone in the History tab, newest order id last. A blank phone shows
    ''' no orders.
    ''' </summary>
    Public Sub StartQueryRecordedMyOrders(ByVal pstrPhone As String)
        Dim ClassDataControlesObject As New ClassDataControles
        ' A blank phone unbinds the grid, so no rows from an earlier contact remain. Slot 1 keeps
        ' its previous objects in that case.
        If pstrPhone.Trim = "" Then
            dgrdMyOrders.DataSource = Nothing
            Exit Sub
        End If
        ' Slot 1 holds the order history; slot 0 is the address book.
        strTabla(1) = "dtSoRtOh20109"
        strIndiceTabla(1) = "IdOrd"
        ' The lists match up by position: IdOrd is "Order" at width 90, dt is "Date" at 90, tm is
        ' "Time" at 70, idLcton is "Store" at 90, sttus is "Status" at 80 and PymtTp is "Payment"
        ' at 90. The five semicolons give six empty formats, one for each column. Only the select
        ' list has no trailing comma.
        strCamposTabla(1) = "IdOrd,dt,tm,idLcton,sttus,PymtTp,"
        strCamposTablaSelect(1) = "IdOrd,dt,tm,idLcton,sttus,PymtTp"
        strTitulosColumnasTabla(1) = "Order,Date,Time,Store,Status,Payment"
        strSizeColumnasTabla(1) = "90,90,70,90,80,90,"
        strFormatoColumnasTabla(1) = ";;;;;"

        ' Slot 1 gets a new DataSet, DataView and DataTable on each call before the helper fills
        ' them.
        ds(1) = New DataSet
        dv(1) = New DataView
        dtb(1) = New DataTable
        Try
            If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
                ' Both branches filter on column "ph" with the trimmed phone. The two helpers take
                ' the filter column and value at different places in their argument lists. The
                ' ODBC path uses sqlConncnConEvviTix3, and the OLE DB path uses
                ' OledbConnEvviTix4Query2.
                ClassDataControlesObject.FillGeneralQueryDataGridView(strTabla(1), strIndiceTabla(1), strCamposTabla(1), strCamposTablaSelect(1), strTitulosColumnasTabla(1), strSizeColumnasTabla(1), strFormatoColumnasTabla(1), ds(1), dtb(1), dv(1), dgrdMyOrders, True, pstrPhone.Trim, "ph", "", sqlConncnConEvviTix3)
            Else
                ClassDataControlesObject.FillQueryDataGridViewOledb(strTabla(1), strIndiceTabla(1), "ph", pstrPhone.Trim, strCamposTabla(1), strCamposTablaSelect(1), strTitulosColumnasTabla(1), strSizeColumnasTabla(1), strFormatoColumnasTabla(1), ds(1), dtb(1), dv(1), dgrdMyOrders, True, True, OledbConnEvviTix4Query2)
            End If
        Catch ex As Exception
            UpdateLog("Error 3901006 " & ex.Message, CurDir().Trim & "\Logfile.txt")
        End Try
    End Sub

    ''' <summary>
    ''' Shows the contact of the phone picked in the find dialog, the way Load shows the contact
    ''' passed in Tag, and leaves the record in browse mode.
    ''' </summary>
    Public Sub DisplayContactInfRemote(ByVal pstrPhone As String)
        Dim objDisplayContact As New ClassDataControles
        ' The controls are cleared first. The phone is then written back because every lookup
        ' below reads it from txtCustomerPhone.
        fnClearControlsTableRecursive(Me, "dtctMstr10101")
        txtCustomerPhone.Text = pstrPhone.Trim
        ' The stored procedure is used only when both flags are 1. SQL Server with procedures
        ' disabled, like any other combination, reads through OLE DB on OledbConnEvviTix3.
        If m_gvintWorkingStoreProc_SQLServer_Enabled = 1 And m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
            objDisplayContact.DisplayDataTableSpSemiAuto(Me, "dtctMstr10101", "ph", txtCustomerPhone.Text.Trim, "nvarchar", "spGetSQLSContactpdtctMstr10101", sqlConnEvviTixOdbcUpdate17)
        Else
            objDisplayContact.DisplayDataTableOledb(Me, "dtctMstr10101", "*", "ph", txtCustomerPhone.Text.Trim, OledbConnEvviTix3)
        End If
        ' Order matters here. StartQueryContact loads the address book into dtb(0), and
        ' FillCustomerIdAdress then reads that table. Calling them the other way round would fill
        ' the id list from the previous contact's book.
        StartQueryContact(txtCustomerPhone.Text.Trim)
        FillCustomerIdAdress(txtCustomerPhone.Text.Trim)
        StartQueryRecordedMyOrders(txtCustomerPhone.Text.Trim)

        ' The stored picture name is looked up in the data path, where lblAddPicture copies it.
        Try
            ' txtCustomerPhoto is set by the display helper above, so this check must come after
            ' it. The name is appended to varRutaDatos with no separator, so the data path must
            ' already end with one. Loading through a MemoryStream copy of the bytes means the
            ' image does not hold the file open.
            If txtCustomerPhoto.Text.Trim <> "" AndAlso System.IO.File.Exists(varRutaDatos & txtCustomerPhoto.Text.Trim) Then
                pictContactImg.Image = Image.FromStream(New System.IO.MemoryStream(System.IO.File.ReadAllBytes(varRutaDatos & txtCustomerPhoto.Text.Trim)))
            Else
                ' With no stored name, or no such file in the data path, the "Person" resource is
                ' shown. If reading or decoding fails, the empty Catch leaves the previous image
                ' on screen.
                pictContactImg.Image = My.Resources.ResourceManager.GetObject("Person")
            End If
            pictContactImg.Refresh()
        Catch ex As Exception
        End Try

        ' This sets browse mode. With vboolAddingContact False, txtCustomerPhone_Validating no
        ' longer checks for duplicates. The contact fields are disabled, but the phone stays
        ' enabled so another contact can be looked up.
        vboolAddingContact = False
        SetearToolBarPrincipal(Me.tstGeneral, "NEW;EDIT;DELETE;IMPORT;EXIT", 1)
        SetearMenuStripItems(Me.MenuStrip1, "CONTACT", "NEW;EDIT;DELETE;IMPORT;EXIT")
        fnSetEnabledDisableControlsTableRecursive(Me, False, "dtctMstr10101")
        txtCustomerPhone.Enabled = True
    End Sub

#End Region

#Region "Toolbar and menu"

    ''' <summary>
    ''' Writes the contact under its phone: an update when dtctMstr10101 already has the phone,
    ''' otherwise an insert. The record then returns to browse mode.
    ''' </summary>
    Private Sub tstbSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tstbSave.Click, SaveToolStripMenuItem.Click
        ' The phone is the key that decides between update and insert, so nothing is written
        ' without it.
        If txtCustomerPhone.Text.Trim = "" Then
            MsgBox("Please enter the contact phone.")
            txtCustomerPhone.Focus()
            Exit Sub
        End If
        Dim vLnstrFrmAct As System.Windows.Forms.Control = Me
        ' If the recursive check returns any control, the save stops before anything is written.
        If fnCheckIfCtrlReadyRecursive(vLnstrFrmAct) IsNot Nothing Then
            MsgBox("Please completed the required fields.")
            fnResetColorCtrlReadyRecursive(Me)
            Exit Sub
        End If

        ' The phone lookup decides the write. With SQL Server, the check runs through the
        ' procedure on sqlConncnConEvviTix2, and the update or insert runs on
        ' sqlConncnConEvviTix3. With OLE DB, it looks up "ph" on OledbConnEvviTix1 and writes on
        ' OledbConnEvviTix2. For example, an existing 555 is updated and an unknown 556 is
        ' inserted. This branch tests only the database flag, not the stored-procedure flag.
        clctrl = New ClassDataControles
        Try
            If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
                If clctrl.GetIfUpdateOrInsertDataTableSp(Me, "dtctMstr10101", "P", dsCtMstr10101, "spGetSQLSContactpdtctMstr10101", sqlConncnConEvviTix2) Then
                    clctrl.UpdateInsertDataTableSp(Me, "dtctMstr10101", "P", dsCtMstr10101, "SpUpdateSQLContactdtctMstr10101", sqlConncnConEvviTix3)
                Else
                    clctrl.UpdateInsertDataTableSp(Me, "dtctMstr10101", "P", dsCtMstr10101, "SpInsertSQLContactdtctMstr10101", sqlConncnConEvviTix3)
                End If
            Else
                If clctrl.GetIfUpdateOrInsertDataTableOledb("dtctMstr10101", "*", "ph", txtCustomerPhone.Text.Trim, OledbConnEvviTix1) Then
                    clctrl.UpdateDataTableOledb(Me, "dtctMstr10101", "P", dsCtMstr10101, OledbConnEvviTix2)
                Else
                    clctrl.InsertDataTableOledb(Me, "dtctMstr10101", dsCtMstr10101, OledbConnEvviTix2)
                End If
            End If
        Catch ex As Exception
            UpdateLog("Error 3901007 " & ex.Message, CurDir().Trim & "\Logfile.txt")
        End Try

        ' These steps run after the Try block, so browse mode is restored even when the write
        ' failed and was only logged.
        vboolAddingContact = False
        SetearToolBarPrincipal(Me.tstGeneral, "NEW;EDIT;DELETE;IMPORT;EXIT", 1)
        SetearMenuStripItems(Me.MenuStrip1, "CONTACT", "NEW;EDIT;DELETE;IMPORT;EXIT")
        fnSetEnabledDisableControlsTableRecursive(Me, False, "dtctMstr10101")
        txtCustomerPhone.Enabled = True
    End Sub

    ''' <summary>
    ''' Deletes the contact of the phone on screen after a Yes, and clears the record.
    ''' </summary>
    Private Sub tstbDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tstbDelete.Click, DeleteToolStripMenuItem.Click
        If txtCustomerPhone.Text.Trim = "" Then Exit Sub
        ' The test is "<> No". In a Yes/No box that leaves only Yes to carry on.
        If MsgBox("Are you sure to delete the selected record. Please confirm. ", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Deleting record.") <> MsgBoxResult.No Then
            clctrl = New ClassDataControles
            If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
                ' The SQL path passes the form and dataset to the procedure helper. The OLE DB
                ' path deletes by "ph" on the field connection.
                clctrl.DeleteCtrlDataTableSp(Me, "dtctMstr10101", "P", dsCtMstr10101, "SpDeleteSQLContactdtctMstr10101", sqlConncnConEvviTix2)
            Else
                clctrl.DeleteCtrlDataTableOledb("dtctMstr10101", "ph", txtCustomerPhone.Text.Trim, OledbConnEvviTix3)
            End If
            fnClearControlsTableRecursive(Me, "dtctMstr10101")
            vboolAddingContact = False
            ' With no record on screen, the toolbar and menu drop EDIT and DELETE.
            SetearToolBarPrincipal(Me.tstGeneral, "NEW;IMPORT;EXIT", 1)
            SetearMenuStripItems(Me.MenuStrip1, "CONTACT", "NEW;IMPORT;EXIT")
            fnSetEnabledDisableControlsTableRecursive(Me, False, "dtctMstr10101")
            txtCustomerPhone.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' The toolbar button and both Exit menu items share this handler.
    ''' </summary>
    Private Sub tstbExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tstbExit.Click, ExitToolStripMenuItem.Click, ExitToolStripMenuItem1.Click
        Me.Close()
    End Sub

#End Region

#Region "Custom labels"

    ''' <summary>
    ''' Opens the custom label panel for the clicked label. The label's Tag names the dictionary
    ''' field after "@", e.g. "SNSNSNSXX.dtDcMstr45101@UsrdfndFld1".
    ''' </summary>
    Private Sub LabelCustom_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label4.Click, Label4.DoubleClick, _
        Label40.Click, Label40.DoubleClick, Label74.Click, Label75.Click, Label75.DoubleClick, Label76.Click, Label76.DoubleClick, _
        Label77.Click, Label77.DoubleClick, Label78.Click, Label78.DoubleClick, Label79.Click, Label79.DoubleClick, _
        Label8.Click, Label8.DoubleClick, Label80.Click, Label80.DoubleClick, Label81.Click, Label82.Click, Label82.DoubleClick
        ' The label is kept in the field so btnSaveNewLabel_Click knows which one to rename.
        ' Label74 and Label81 respond only to Click; the rest also respond to DoubleClick. The
        ' panel is centred with integer division. For example, client width 801 and panel width
        ' 300 give (801 - 300) \ 2 = 250.
        vlblCustomLabelSelected = CType(sender, Label)
        txtCustomLabel.Text = vlblCustomLabelSelected.Text
        txtCustomNewLabel.Text = ""
        tlpSetNewLabel.BringToFront()
        tlpSetNewLabel.Top = 100
        tlpSetNewLabel.Left = (Me.ClientSize.Width - tlpSetNewLabel.Width) \ 2
        tlpSetNewLabel.Visible = True
        txtCustomNewLabel.Focus()
    End Sub

    ''' <summary>
    ''' Stores the new caption in the label dictionary dtDcMstr45101 for language "01", the one
    ''' Load reads, and shows it on the label.
    ''' </summary>
    Private Sub btnSaveNewLabel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveNewLabel.Click
        ' With no label selected (the panel was cancelled or already saved) or a blank caption,
        ' nothing happens, and on a blank caption the panel stays open.
        If vlblCustomLabelSelected Is Nothing OrElse txtCustomNewLabel.Text.Trim = "" Then Exit Sub
        Dim vstrLabelTag As String = vlblCustomLabelSelected.Tag.ToString
        ' InStr is 1-based and returns 0 when "@" is absent. For "X.dtDcMstr45101@UsrdfndFld1",
        ' Mid starts just after the "@" and returns "UsrdfndFld1". A tag with no "@" gives
        ' Mid(tag, 1), which is the whole tag.
        Dim vstrFieldName As String = Mid(vstrLabelTag, InStr(vstrLabelTag, "@") + 1).Trim
        Dim objLabelDictionary As New ClassDataControles
        If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
            objLabelDictionary.UpdateTableDictionaryOdbc(vstrFieldName, txtCustomNewLabel.Text.Trim, "01", "dtDcMstr45101", sqlConncnConEvviTix)
        Else
            objLabelDictionary.UpdateTableDictionaryOledb(vstrFieldName, txtCustomNewLabel.Text.Trim, "01", "dtDcMstr45101", OledbConnEvviTix3)
        End If
        ' The label changes only after the dictionary call returns. Clearing the selection makes
        ' any later save without a new label click stop at the guard.
        vlblCustomLabelSelected.Text = txtCustomNewLabel.Text.Trim
        vlblCustomLabelSelected = Nothing
        tlpSetNewLabel.Visible = False
    End Sub

    Private Sub btnCancelNewLabel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancelNewLabel.Click
        ' Cancel writes nothing. It only forgets the label and hides the panel.
        vlblCustomLabelSelected = Nothing
        tlpSetNewLabel.Visible = False
    End Sub

#End Region

#Region "Add territory, customer type, category and priority"

    ''' <summary>
    ''' Opens the add-value panel for the list of the clicked button. The codes are those of
    ''' AddNewValueField: 1 territory, 2 customer type, 3 category, 4 priority (skill).
    ''' </summary>
    Private Sub btnAddTerritory_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddTerritory.Click, btnAddCustomerType.Click, btnAddCategory.Click, btnAddskillPriority.Click
        ' vintAddnewValueTypeField stays set for the save of the panel. The Else branch means any
        ' other sender, here btnAddskillPriority, gets 4.
        If sender Is btnAddTerritory Then
            vintAddnewValueTypeField = 1
        ElseIf sender Is btnAddCustomerType Then
            vintAddnewValueTypeField = 2
        ElseIf sender Is btnAddCategory Then
            vintAddnewValueTypeField = 3
        Else
            vintAddnewValueTypeField = 4
        End If
        ' The button's Tag gives the prompt. For example, Tag "Territory" shows "Territory:".
        lblAddnew.Text = CType(sender, Button).Tag.ToString & ":"
        txtAddValueField.Text = ""
        tlpAddNewValue.BringToFront()
        tlpAddNewValue.Top = 100
        tlpAddNewValue.Left = (Me.ClientSize.Width - tlpAddNewValue.Width) \ 2
        tlpAddNewValue.Visible = True
        txtAddValueField.Focus()
    End Sub

#End Region

#Region "Address book, history and picture"

    ''' <summary>
    ''' Opens the empty address panel for the contact on screen.
    ''' </summary>
    Private Sub btnAddNewAddress_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddNewAddress.Click
        ' The new address is stored under this phone, so a phone is required before the panel
        ' opens.
        If txtCustomerPhone.Text.Trim = "" Then
            MsgBox("Please enter the contact phone.")
            Exit Sub
        End If
        txtAddressClientNew.Text = ""
        txtAddressClient2.Text = ""
        txtCustomerProfileInf64Addr3.Text = ""
        cmbCityClient0.Text = ""
        txtCustomerProfileInf59State.Text = ""
        txtCustomerProfileInf58ZpCd.Text = ""
        tlpAddNewAddress.BringToFront()
        tlpAddNewAddress.Top = 100
        tlpAddNewAddress.Left = (Me.ClientSize.Width - tlpAddNewAddress.Width) \ 2
        tlpAddNewAddress.Visible = True
        txtAddressClientNew.Focus()
    End Sub

    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        tlpAddNewAddress.Visible = False
    End Sub

    ''' <summary>
    ''' Adds the address of the panel to the contact's address book (dtCtAddr10105) under a new
    ''' address id, with the same fourteen values the order screen sends for a new address.
    ''' </summary>
    Private Sub cmdSaveAddress_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSaveAddress.Click
        ' Only the first address line is required. Every other field may be saved blank.
        If txtAddressClientNew.Text.Trim = "" Then
            MsgBox("Please enter the address.")
            Exit Sub
        End If
        ' The id is taken once, before the branch, and used in whichever insert runs.
        Dim vstrIdAddr As String = FindNextIdNumber("idaddr", 6)
        Try
            If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
                ' In ODBC call syntax, the fourteen "?" are bound by position. The Add calls must
                ' therefore follow the procedure's parameter order, and the names are labels only.
                ' OthrPh repeats the phone, mpAddr repeats the first address line, lstdtOrd is
                ' today as eight digits (year, month, day) and AddrNo is empty. Store and zone are
                ' whatever text the two combos show now.
                Dim cmdInsertAddress As New Odbc.OdbcCommand("{call SpInsertspContactOrderdtCtAddr10105NR3 (?,?,?,?,?,?,?,?,?,?,?,?,?,?)}", sqlConncnConEvviTix5)
                cmdInsertAddress.CommandType = CommandType.StoredProcedure
                cmdInsertAddress.Parameters.Add("@IdAddr", Odbc.OdbcType.NVarChar, 6).Value = vstrIdAddr.Trim
                cmdInsertAddress.Parameters.Add("@ph", Odbc.OdbcType.NVarChar, 30).Value = txtCustomerPhone.Text.Trim
                cmdInsertAddress.Parameters.Add("@OthrPh", Odbc.OdbcType.NVarChar, 30).Value = txtCustomerPhone.Text.Trim
                cmdInsertAddress.Parameters.Add("@addr", Odbc.OdbcType.NVarChar, 180).Value = txtAddressClientNew.Text.Trim
                cmdInsertAddress.Parameters.Add("@addr2", Odbc.OdbcType.NVarChar, 180).Value = txtAddressClient2.Text.Trim
                cmdInsertAddress.Parameters.Add("@addr3", Odbc.OdbcType.NVarChar, 180).Value = txtCustomerProfileInf64Addr3.Text.Trim
                cmdInsertAddress.Parameters.Add("@mpAddr", Odbc.OdbcType.NVarChar, 250).Value = txtAddressClientNew.Text.Trim
                cmdInsertAddress.Parameters.Add("@zpcd", Odbc.OdbcType.NVarChar, 15).Value = txtCustomerProfileInf58ZpCd.Text.Trim
                cmdInsertAddress.Parameters.Add("@cty", Odbc.OdbcType.NVarChar, 100).Value = cmbCityClient0.Text.Trim
                cmdInsertAddress.Parameters.Add("@st", Odbc.OdbcType.NVarChar, 60).Value = txtCustomerProfileInf59State.Text.Trim
                cmdInsertAddress.Parameters.Add("@lstdtOrd", Odbc.OdbcType.NVarChar, 8).Value = Now.ToString("yyyyMMdd")
                cmdInsertAddress.Parameters.Add("@rxcd", Odbc.OdbcType.NVarChar, 20).Value = cmbStoresId.Text.Trim
                cmdInsertAddress.Parameters.Add("@zne", Odbc.OdbcType.NVarChar, 40).Value = ctCmbDeliveryZone.Text.Trim
                cmdInsertAddress.Parameters.Add("@AddrNo", Odbc.OdbcType.NVarChar, 6).Value = ""
                sqlConncnConEvviTix5.Open()
                cmdInsertAddress.ExecuteNonQuery()
                sqlConncnConEvviTix5.Close()
            Else
                OledbConnEvviTix3 = New OleDb.OleDbConnection(gStrConnectionStringDB1)
                ' OLE DB also binds "?" by position. The AddWithValue calls must follow the column
                ' list: IdAddr first, AddrNo last.
                Dim cmdInsertAddress As New OleDb.OleDbCommand("Insert into dtCtAddr10105 (IdAddr,ph,OthrPh,addr,addr2,addr3,mpAddr,zpcd,cty,st,lstdtOrd,rxcd,zne,AddrNo) values (?,?,?,?,?,?,?,?,?,?,?,?,?,?)", OledbConnEvviTix3)
                cmdInsertAddress.Parameters.AddWithValue("@IdAddr", vstrIdAddr.Trim)
                cmdInsertAddress.Parameters.AddWithValue("@ph", txtCustomerPhone.Text.Trim)
                cmdInsertAddress.Parameters.AddWithValue("@OthrPh", txtCustomerPhone.Text.Trim)
                cmdInsertAddress.Parameters.AddWithValue("@addr", txtAddressClientNew.Text.Trim)
                cmdInsertAddress.Parameters.AddWithValue("@addr2", txtAddressClient2.Text.Trim)
                cmdInsertAddress.Parameters.AddWithValue("@addr3", txtCustomerProfileInf64Addr3.Text.Trim)
                cmdInsertAddress.Parameters.AddWithValue("@mpAddr", txtAddressClientNew.Text.Trim)
                cmdInsertAddress.Parameters.AddWithValue("@zpcd", txtCustomerProfileInf58ZpCd.Text.Trim)
                cmdInsertAddress.Parameters.AddWithValue("@cty", cmbCityClient0.Text.Trim)
                cmdInsertAddress.Parameters.AddWithValue("@st", txtCustomerProfileInf59State.Text.Trim)
                cmdInsertAddress.Parameters.AddWithValue("@lstdtOrd", Now.ToString("yyyyMMdd"))
                cmdInsertAddress.Parameters.AddWithValue("@rxcd", cmbStoresId.Text.Trim)
                cmdInsertAddress.Parameters.AddWithValue("@zne", ctCmbDeliveryZone.Text.Trim)
                cmdInsertAddress.Parameters.AddWithValue("@AddrNo", "")
                OledbConnEvviTix3.Open()
                cmdInsertAddress.ExecuteNonQuery()
                OledbConnEvviTix3.Close()
            End If
        Catch ex As Exception
            ' On failure, the connection of the chosen branch is closed and the method stops. The
            ' panel stays open with the typed values for another try, and the book is not
            ' reloaded.
            If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
                sqlConncnConEvviTix5.Close()
            Else
                OledbConnEvviTix3.Close()
            End If
            MsgBox("Error 3901008, " & ex.Message & ". Please contact your system manager.")
            Exit Sub
        End Try
        ' On success, the address book is reloaded first, and then the id list is rebuilt from it,
        ' as in DisplayContactInfRemote.
        tlpAddNewAddress.Visible = False
        StartQueryContact(txtCustomerPhone.Text.Trim)
        FillCustomerIdAdress(txtCustomerPhone.Text.Trim)
    End Sub

    ''' <summary>
    ''' Removes the address of the selected row (its fIdAddr, column 0) from the contact's address
    ''' book after a Yes.
    ''' </summary>
    Private Sub btnDeleteAddressBook_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDeleteAddressBook.Click
        ' Without a current row or with a blank id, nothing is asked or deleted.
        If dgvGridQuery.CurrentRow Is Nothing Then Exit Sub
        Dim vstrIdAddr As String = dgvGridQuery.CurrentRow.Cells(0).Value.ToString.Trim
        If vstrIdAddr = "" Then Exit Sub
        ' Only an explicit No cancels, as in tstbDelete_Click.
        If MsgBox("Are you sure to delete the selected address. Please confirm. ", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Deleting address.") = MsgBoxResult.No Then Exit Sub
        Try
            If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
                ' The delete matches both the id and the phone, so only this contact's row with
                ' that id is removed. Parameters are bound by position in the same order as the
                ' "?".
                Dim cmdDeleteAddress As New Odbc.OdbcCommand("{call SpDeleteSQLContactdtCtAddr10105 (?,?)}", sqlConncnConEvviTix5)
                cmdDeleteAddress.CommandType = CommandType.StoredProcedure
                cmdDeleteAddress.Parameters.Add("@IdAddr", Odbc.OdbcType.NVarChar, 6).Value = vstrIdAddr
                cmdDeleteAddress.Parameters.Add("@ph", Odbc.OdbcType.NVarChar, 30).Value = txtCustomerPhone.Text.Trim
                sqlConncnConEvviTix5.Open()
                cmdDeleteAddress.ExecuteNonQuery()
                sqlConncnConEvviTix5.Close()
            Else
                OledbConnEvviTix3 = New OleDb.OleDbConnection(gStrConnectionStringDB1)
                Dim cmdDeleteAddress As New OleDb.OleDbCommand("Delete from dtCtAddr10105 where IdAddr = ? and ph = ?", OledbConnEvviTix3)
                cmdDeleteAddress.Parameters.AddWithValue("@IdAddr", vstrIdAddr)
                cmdDeleteAddress.Parameters.AddWithValue("@ph", txtCustomerPhone.Text.Trim)
                OledbConnEvviTix3.Open()
                cmdDeleteAddress.ExecuteNonQuery()
                OledbConnEvviTix3.Close()
            End If
        Catch ex As Exception
            ' Unlike the save, a failure here is only logged, and the book below is reloaded
            ' anyway.
            If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
                sqlConncnConEvviTix5.Close()
            Else
                OledbConnEvviTix3.Close()
            End If
            UpdateLog("Error 3901009 " & ex.Message, CurDir().Trim & "\Logfile.txt")
        End Try
        StartQueryContact(txtCustomerPhone.Text.Trim)
        FillCustomerIdAdress(txtCustomerPhone.Text.Trim)
    End Sub

    ''' <summary>
    ''' Hands the order of the selected history row (column 0, IdOrd) back to the order screen,
    ''' whose TimerQuery opens it for editing, and closes the contact.
    ''' </summary>
    Private Sub btnCopyOrder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCopyOrder.Click
        ' Column 0 is IdOrd, the first field in strCamposTablaSelect(1). With no row or a blank
        ' number, nothing is handed back.
        If dgrdMyOrders.CurrentRow Is Nothing Then Exit Sub
        Dim vstrOrderNo As String = dgrdMyOrders.CurrentRow.Cells(0).Value.ToString.Trim
        If vstrOrderNo = "" Then Exit Sub
        ' All three globals are set before Close, so they are already in place when the form
        ' closes.
        m_gvstrSelectedOrderNoFromCustomerHistory = vstrOrderNo
        m_gvboolSelectedOrderCopyFromCustomerHistory = True
        m_gvboolFindingOrderCopyFromCustomerHistory = True
        Me.Close()
    End Sub

    ''' <summary>
    ''' Opens the contact search. The phone picked there comes back through TimerQuery, which
    ''' shows that contact.
    ''' </summary>
    Private Sub btnFind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFind.Click
        ' The shared search globals are reset before the timer starts, so TimerQuery does not act
        ' on a name left by an earlier search. Show is modeless and returns at once, so the picked
        ' contact reaches this form only through the timer. The current name goes to the dialog in
        ' its Tag.
        vboolExecutingQueryReturnClient = False
        m_gvintfindingcustomernameselectedFrom = 0
        m_gvstrcustomernameselected = ""
        TimerQuery.Enabled = True
        Dim vfrm As New dlgFindContact
        vfrm.Tag = txtCustomerName.Text.Trim
        vfrm.Show()
    End Sub

    ''' <summary>
    ''' Takes a picture file for the contact, copies it into the data path and keeps its file name
    ''' in the photo field, which is saved with the contact.
    ''' </summary>
    Private Sub lblAddPicture_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblAddPicture.Click
        OpenFileDialog1.Filter = "Pictures|*.jpg;*.jpeg;*.png;*.bmp;*.gif"
        OpenFileDialog1.FileName = ""
        ' Cancelling the dialog leaves the picture and the photo field unchanged.
        If OpenFileDialog1.ShowDialog() <> DialogResult.OK Then Exit Sub
        Try
            Dim vstrPictureName As String = System.IO.Path.GetFileName(OpenFileDialog1.FileName)
            ' Only the file name is kept. For example, "...\Pics\a.jpg" becomes "a.jpg". If a file
            ' with that name already exists in the data path, it is not overwritten, and that
            ' existing file is the one shown and saved.
            If Not System.IO.File.Exists(varRutaDatos & vstrPictureName) Then
                System.IO.File.Copy(OpenFileDialog1.FileName, varRutaDatos & vstrPictureName)
            End If
            pictContactImg.Image = Image.FromStream(New System.IO.MemoryStream(System.IO.File.ReadAllBytes(varRutaDatos & vstrPictureName)))
            pictContactImg.Refresh()
            ' The name is set last, so a failed copy or load keeps the old name.
            ' DisplayContactInfRemote later finds the picture by putting varRutaDatos before this
            ' name.
            txtCustomerPhoto.Text = vstrPictureName
        Catch ex As Exception
            UpdateLog("Error 3901010 " & ex.Message, CurDir().Trim & "\Logfile.txt")
        End Try
    End Sub

    ''' <summary>
    ''' While a new contact is being added, a phone that already has a contact is refused and the
    ''' focus stays in the box.
    ''' </summary>
    Private Sub txtCustomerPhone_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtCustomerPhone.Validating
        ' The check runs only in add mode and only for a non-blank phone. Editing an existing
        ' contact is never refused here.
        If Not vboolAddingContact OrElse txtCustomerPhone.Text.Trim = "" Then Exit Sub
        ' The lookup key has a single field, "ph", with the trimmed phone as its value.
        Dim arrFields(0) As String
        Dim arrValues(0) As Object
        ' The flag starts False and lookup errors are swallowed, so a failed lookup lets the phone
        ' through.
        Dim vboolPhoneFound As Boolean = False
        arrFields(0) = "ph"
        arrValues(0) = txtCustomerPhone.Text.Trim
        Dim objFindContact As New ClassDataControles
        Try
            If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
                vboolPhoneFound = objFindContact.FindIfExistFieldDataTableSp(arrFields, arrValues, "spGetSQLSContactpdtctMstr10101", sqlConncnConEvviTix)
            Else
                vboolPhoneFound = objFindContact.FindIfExistFieldDataTableSpOledb(arrFields, arrValues, "dtctMstr10101", "*", OledbConnEvviTix3)
            End If
        Catch ex As Exception
        End Try
        If vboolPhoneFound Then
            MsgBox("This phone already belongs to a contact.")
            ' Setting e.Cancel stops validation, so focus stays in the phone box until the phone
            ' is changed.
            e.Cancel = True
        End If
    End Sub

#End Region

End Class
