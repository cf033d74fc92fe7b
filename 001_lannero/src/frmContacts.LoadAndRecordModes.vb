' Prepares the contact form and switches it between browsing, adding and editing a contact.
' Loading checks the data path, picks SQL Server through ODBC stored procedures or Access through
' OLE DB from global flags, and fills fixed and database-driven lists and captions. If the form's
' Tag carries a phone number, that contact is displayed and the toolbar and menu offer save,
' cancel and delete. Otherwise only new and import are offered. The New, Edit and Cancel handlers
' swap toolbar and menu sets, enable or disable the controls tied to dtctMstr10101, and set the
' shared flags vboolAddingContact and vboolCancelingAction.
Imports System.Data
Imports System.Threading.Thread
Imports System.Data.OleDb
Imports System.IO.File 'Nuevo para copiar archivos

Partial Public Class frmContacts
    Inherits System.Windows.Forms.Form

    Public WithEvents GroupBox20 As System.Windows.Forms.GroupBox

    Private Sub frmContacts_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        'Inicializamos variables de ruta
        varRutaDatos = vLoadRuta()
        'Si la ruta está nula salimos
        If varRutaDatos = "" Then
            End
        End If

        SetConnectionString() 'Access
        ' The ODBC connection is only started here when both flags equal 1; the list filling below
        ' checks only the database type flag.
        If m_gvintWorkingStoreProc_SQLServer_Enabled = 1 And m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
            StartConEvviTixOdbc(m_gvSTRWorkingDatabase_SQLServer_DSNname, m_gvSTRWorkingDatabase_SQLServer_DSNuid, m_gvSTRWorkingDatabase_SQLServer_DSNpwd)
        End If 'End If m_gvintWorkingStoreProc_SQLServer_Enabled = 1 And m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then

        ' The three contact-method combos get the same four options in the same order, so a given
        ' index means the same option in each.
        Me.cmbContactFirst.Items.Add("None")
        Me.cmbContactFirst.Items.Add("Home")
        Me.cmbContactFirst.Items.Add("Office")
        Me.cmbContactFirst.Items.Add("Mobile")
        Me.cmbContactSecond.Items.Add("None")
        Me.cmbContactSecond.Items.Add("Home")
        Me.cmbContactSecond.Items.Add("Office")
        Me.cmbContactSecond.Items.Add("Mobile")
        Me.cmbContactThird.Items.Add("None")
        Me.cmbContactThird.Items.Add("Home")
        Me.cmbContactThird.Items.Add("Office")
        Me.cmbContactThird.Items.Add("Mobile")

        Me.cmbSalutation.Items.Add("Mr.")
        Me.cmbSalutation.Items.Add("Mrs.")
        Me.cmbSalutation.Items.Add("Dr.")

        Me.cmbSexPs.Items.Add("F")
        Me.cmbSexPs.Items.Add("M")

        ' The DataSet is filled only on the SQL Server path, with the rows whose ph is an empty
        ' string. On the Access path it stays an empty DataSet.
        dsCtMstr10101 = New DataSet
        Dim objFillCmbRests As New ClassDataControles

        If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
            objFillCmbRests.LlenarDataSetsOdbc(dsCtMstr10101, "dtctMstr10101", "select * from dtctMstr10101 where ph = '' ", sqlConncnConEvviTix)
        End If

        If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
            objFillCmbRests.FillComboSqlSp(cmbAcdGroup, "GrpNm", "spGetagntgrpspdtAcAGrp55106Lst", 2, "", sqlConncnConEvviTix, 0)
            objFillCmbRests.FillComboSqlSp(cmbAcdAgent, "slsmn", "spGetSQLAgentAgSctylst", 2, "", sqlConncnConEvviTix, 0)
            objFillCmbRests.FillComboSqlSp(cmbCountry, "nm", "SpGetSQLSpdtCrCtry60202Lst", 2, "", sqlConncnConEvviTix, 0)
            objFillCmbRests.FillComboSqlSp(cmbRegion, "nm", "SpGetSQLSpdtCrRgn060201Lst", 2, "", sqlConncnConEvviTix, 0)
            objFillCmbRests.FillComboSqlSp(cmbSalesRegion, "des", "SpGetSQLSpdtCrSrgn60205Lst", 2, "", sqlConncnConEvviTix, 0)
            objFillCmbRests.FillComboSqlSp(cmbGroupClient, "grpct", "spGetCstmrGrpdtCtGrCt10107", 2, "", sqlConncnConEvviTix, 0)
            objFillCmbRests.FillComboSqlSp(cmbTerritory, "dsc", "SpGetSQLSpdtCrZne060200Lst", 2, "", sqlConncnConEvviTix, 0)
            objFillCmbRests.FillComboSqlSp(cmbCustomerType, "des", "SpGetSQLSpdtCrTpCt60198Lst", 2, "", sqlConncnConEvviTix, 0)
            objFillCmbRests.FillComboSqlSp(cmbCategory, "des", "SpGetSQLSpdtCrCtgr60199Lst", 2, "", sqlConncnConEvviTix, 0)
            ' Fill2ComboSqlSp fills two combos at once: cmbPriorityID with the "Id" column and
            ' cmbPriority with "Dsc".
            objFillCmbRests.Fill2ComboSqlSp(cmbPriorityID, cmbPriority, "Id", "Dsc", "", "", "SpGetSQLSpdtAcSkll55116Lst", 2, "", sqlConncnConEvviTix, 0)
            objFillCmbRests.FillComboSqlSp(cmbCityClient0, "nm", "spGetSQLSpdtCrCty060203Lst", 2, "", sqlConncnConEvviTix, 0)
        Else
            objFillCmbRests.FillComboSqlOledb(cmbAcdAgent, "slsmn", "select * from dtAgScty25100", 1, OledbConnEvviTix3, 0)
            objFillCmbRests.FillComboSqlOledb(cmbAcdGroup, "GrpNm", "select * from dtAcAGrp55106", 1, OledbConnEvviTix3, 0)
            objFillCmbRests.FillComboSqlOledb(cmbCountry, "nm", "select * from dtCrCtry60202", 1, OledbConnEvviTix3, 0)
            objFillCmbRests.FillComboSqlOledb(cmbRegion, "nm", "select * from dtCrRgn060201", 1, OledbConnEvviTix3, 0)
            objFillCmbRests.FillComboSqlOledb(cmbSalesRegion, "des", "select * from dtCrSrgn60205", 1, OledbConnEvviTix3, 0)
            objFillCmbRests.FillComboSqlOledb(cmbGroupClient, "grpct", "select grpct from dtCtGrCt10107", 1, OledbConnEvviTix3, 0)
            objFillCmbRests.FillComboSqlOledb(cmbTerritory, "dsc", "select * from dtCrZne060200", 1, OledbConnEvviTix3, 0)
            objFillCmbRests.FillComboSqlOledb(cmbCustomerType, "des", "select * from dtCrTpCt60198", 1, OledbConnEvviTix3, 0)
            objFillCmbRests.FillComboSqlOledb(cmbCategory, "des", "select * from dtCrCtgr60199", 1, OledbConnEvviTix3, 0)
            ' Unlike the other OLE DB calls, this one passes a bare table name with mode 2. It
            ' also gives the two priority combos in the reverse order of the stored-procedure
            ' call.
            objFillCmbRests.Fill2ComboSqlOledb(cmbPriority, cmbPriorityID, "Id", "Dsc", "", "", "dtAcSkll55116", 2, OledbConnEvviTix3, 0)
            objFillCmbRests.FillComboSqlOledb(cmbCityClient0, "nm", "select * from dtCrCty060203 ", 1, OledbConnEvviTix3, 0)
        End If

        ' This puts the description combo on the same row as the ID combo. It only happens when
        ' IDs were loaded, so an empty list leaves cmbPriority untouched.
        If cmbPriorityID.Items.Count > 0 Then
            cmbPriority.SelectedIndex = cmbPriorityID.SelectedIndex
        End If


        ' A form opened with no Tag makes ToString throw on Nothing. The catch turns that into an
        ' empty query, which takes the no-contact branch below.
        Try
            vstrHostNameQuery = Me.Tag.ToString.Trim
        Catch ex As Exception
            If True Then
                vstrHostNameQuery = ""
            End If
        End Try

        ' A non-blank Tag is treated as a phone number. It is copied into txtCustomerPhone and
        ' used to look up the dtctMstr10101 row whose ph matches.
        If vstrHostNameQuery.Trim <> "" Then
            txtCustomerPhone.Text = vstrHostNameQuery.Trim

            If m_gvintWorkingStoreProc_SQLServer_Enabled = 1 And m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
                ' The stored-procedure path reads through sqlConnEvviTixOdbcUpdate17, not the
                ' connection used for the lists, and sends the phone as nvarchar.
                objFillCmbRests.DisplayDataTableSpSemiAuto(Me, "dtctMstr10101", "ph", txtCustomerPhone.Text.Trim, "nvarchar", "spGetSQLSContactpdtctMstr10101", sqlConnEvviTixOdbcUpdate17)
            Else
                objFillCmbRests.DisplayDataTableOledb(Me, "dtctMstr10101", "*", "ph", txtCustomerPhone.Text.Trim, OledbConnEvviTix3)
            End If

            StartQueryContact(txtCustomerPhone.Text.Trim)
            SetearToolBarPrincipal(Me.tstGeneral, "SAVE;CANCEL;EXIT;DELETE", 1)
            SetearMenuStripItems(Me.MenuStrip1, "CONTACT", "SAVE;CANCEL;EXIT;DELETE")
            ' The record is shown but its controls stay disabled even though Save is offered. The
            ' Edit handler is what enables them.
            fnSetEnabledDisableControlsTableRecursive(Me, False, "dtctMstr10101")
        Else
            SetearToolBarPrincipal(Me.tstGeneral, "NEW;IMPORT;EXIT", 1)
            SetearMenuStripItems(Me.MenuStrip1, "CONTACT", "NEW;IMPORT;EXIT")
            fnSetEnabledDisableControlsTableRecursive(Me, False, "dtctMstr10101")
        End If

        ' A missing "Person" resource is ignored, so the picture box just stays empty and the load
        ' goes on.
        Try
            pictContactImg.Image = My.Resources.ResourceManager.GetObject("Person")
            pictContactImg.Refresh()
        Catch ex As Exception

        End Try


        '----> Mapeamos las etiquetas y su valor
        If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
            ' Captions are looked up in dtDcMstr45101 by field name, with IdLngge "01" choosing
            ' the caption language.
            objFillCmbRests.DisplayLabelDataTableOdbc(Me, "dtDcMstr45101", "fldnm,dsc", "fldnm", "dsc", "IdLngge", "01", sqlConncnConEvviTix)
        Else
            objFillCmbRests.DisplayLabelDataTableOledb(Me, "dtDcMstr45101", "fldnm,dsc", "fldnm", "dsc", "IdLngge", "01", OledbConnEvviTix3)
        End If

        ' These run in both branches and get whatever txtCustomerPhone holds. With no Tag, that is
        ' the text box's starting content.
        FillStores()
        FillDeliveryZone("")
        FillCustomerIdAdress(txtCustomerPhone.Text)
        StartQueryRecordedMyOrders(txtCustomerPhone.Text)

        ' The phone box is left editable after loading in either mode.
        txtCustomerPhone.Enabled = True

    End Sub

    ''' <summary>
    ''' New clears and enables every control tied to dtctMstr10101 and marks the form as adding. It
    ''' then focuses the phone box so entry starts with the number.
    ''' </summary>
    Private Sub tstbNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tstbNew.Click, NewToolStripMenuItem.Click
        SetearToolBarPrincipal(Me.tstGeneral, "SAVE;CANCEL;EXIT", 1)
        SetearMenuStripItems(Me.MenuStrip1, "CONTACT", "SAVE;CANCEL;EXIT")
        fnSetEnabledDisableControlsTableRecursive(Me, True, "dtctMstr10101")
        fnClearControlsTableRecursive(Me, "dtctMstr10101")

        vboolAddingContact = True


        txtCustomerPhone.Enabled = True
        txtCustomerPhone.Focus()

    End Sub

    ''' <summary>
    ''' Edit enables the same controls without clearing them and sets vboolAddingContact to False.
    ''' The phone box is locked because the displayed record was found by its ph value.
    ''' </summary>
    Private Sub tstbEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tstbEdit.Click, EditToolStripMenuItem.Click
        SetearToolBarPrincipal(Me.tstGeneral, "SAVE;CANCEL;EXIT;DELETE", 1)
        SetearMenuStripItems(Me.MenuStrip1, "CONTACT", "SAVE;CANCEL;EXIT;DELETE")
        fnSetEnabledDisableControlsTableRecursive(Me, True, "dtctMstr10101")

        vboolAddingContact = False

        txtCustomerPhone.Enabled = False

    End Sub

    ''' <summary>
    ''' Cancel disables the controls and restores the browse toolbar and menu, but leaves the field
    ''' values as they are. vboolCancelingAction is set here and not cleared in this handler.
    ''' </summary>
    Private Sub tstbCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tstbCancel.Click, CancelToolStripMenuItem.Click

        vboolCancelingAction = True

        SetearToolBarPrincipal(Me.tstGeneral, "NEW;EDIT;DELETE;IMPORT;EXIT", 1)
        SetearMenuStripItems(Me.MenuStrip1, "CONTACT", "NEW;EDIT;DELETE;IMPORT;EXIT")

        fnSetEnabledDisableControlsTableRecursive(Me, False, "dtctMstr10101")

        vboolAddingContact = False
        txtCustomerPhone.Enabled = True

    End Sub

    Private Sub GridRecordNavigationControl1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

End Class
