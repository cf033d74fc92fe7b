' Loads and edits SIP domain account records, using stored procedures on sqlConncnConEvviTix when
' m_gvintWorkingDatabaseType_SQLServer_Access is 1 and OleDb queries on OledbConnEvviTix3
' otherwise. On load it fills the account tree, the backup-domain combo and the SIP user grid,
' then picks an account: the form's Tag if set, otherwise the stored default if that account still
' exists. With an account it shows the record in edit mode and locks the tree; without one it
' offers only New and Exit. The toolbar handlers move between these modes by setting matching
' toolbar and menu item lists and enabling or disabling the table's controls.
Imports System.Data.OleDb
Partial Public Class frmSipServerSettings
    Inherits System.Windows.Forms.Form

    Private Sub frmSipServerSettings_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' An empty path runs End, which stops the whole application, not just this form.
        varRutaDatos = vLoadRuta()
        If varRutaDatos = "" Then
            End
        End If

        ' This runs before any query below so that both the SQL Server and Access branches have a
        ' connection string to use.
        Call SetConnectionString()

        If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
            Call StartConEvviTixOdbc(m_gvSTRWorkingDatabase_SQLServer_DSNname, m_gvSTRWorkingDatabase_SQLServer_DSNuid,
                                   m_gvSTRWorkingDatabase_SQLServer_DSNpwd)
        End If

        '------------ Add default control --------------
        vCtrlTextboxtxtSipAccountDefault.Name = "vCtrlTextboxtxtSipAccountDefault"
        vCtrlTextboxtxtSipAccountDefault.Tag = "SNSNSNSXX.dtSpSrvr92101@SpAccntDef"
        ' The textbox is added to Me.Controls before the clear and display calls further down, so
        ' any helper that walks the form's controls also reaches it.
        Me.Controls.Add(vCtrlTextboxtxtSipAccountDefault)
        vCtrlTextboxtxtSipAccountDefault.Text = ""
        '------------ Add default control --------------

        dsSpSrvr92101 = New DataSet

        Dim objDataControles As New ClassDataControles
        If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
            ' -- Populate treeview
            objDataControles.FillTreeveiewSql(twSipAccount, "AccNm", "spGetSQLSpAccNmSrvr92101AllFlds", 2, "SIP Domain", sqlConncnConEvviTix, 0)
            ' -- End Populate treeview


            ' ---- Carga cmbs para vistas ----
            objDataControles.FillComboSqlSp(cmbDomainBackup, "AccNm", "spGetSQLSpAccNmSrvr92101AllFlds", 2, "", sqlConncnConEvviTix, 0)
        Else
            ' -- Populate treeview
            objDataControles.FillTreeveiewOledb(twSipAccount, "AccNm", "select * from dtSpSrvr92101", 1, "SIP Domain", OledbConnEvviTix3, 0)
            ' -- End Populate treeview

            ' ---- Carga cmbs para vistas ----
            objDataControles.FillComboSqlOledb(cmbDomainBackup, "AccNm", "select * from dtSpSrvr92101", 1, OledbConnEvviTix3, 0)
        End If

        ' StartQueryParams must come first because StartQuerySipUserDetails reads
        ' varComboIndicesReales(0).Text, which StartQueryParams creates and sets to "lgusr".
        StartQueryParams()
        StartQuerySipUserDetails("")

        vstrTempSelectedSipAccountServer = ""
        Try
            ' A Tag of Nothing makes ToString throw, and the empty Catch then leaves the selection
            ' empty, so the stored default is used.
            If Me.Tag.ToString.Trim <> "" Then
                vstrTempSelectedSipAccountServer = Me.Tag.ToString.Trim
            End If
        Catch ex As Exception
        End Try

        If vstrTempSelectedSipAccountServer.Trim = "" Then
            vstrSipServerAccountSelectedDefault = FindIdFieldValue("SpAccntDef")
            Try
                ' These are single-element arrays, so the check covers exactly one field/value
                ' pair: AccNm matched against the stored default.
                Dim arrFields(0) As String
                Dim arrValues(0) As Object

                arrFields(0) = "AccNm"
                arrValues(0) = vstrSipServerAccountSelectedDefault.Trim

                ' This check goes through the stored procedure and sqlConncnConEvviTix, or on Access
                ' through OledbConnEvviTix3; an exception on the stored procedure path leaves the
                ' default as read.
                If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
                    If objDataControles.FindIfExistFieldDataTableSp(arrFields, arrValues, "spGetCSQLTablesdtSpSrvr92101", sqlConncnConEvviTix) = False Then
                        vstrSipServerAccountSelectedDefault = ""
                    End If
                ElseIf objDataControles.FindIfExistFieldDataTableSpOledb(arrFields, arrValues, "dtSpSrvr92101", "*", OledbConnEvviTix3) = False Then
                    vstrSipServerAccountSelectedDefault = ""
                End If
            Catch ex As Exception
            End Try
        Else
            ' An account passed in through Tag is used as given, without the existence check
            ' applied to the stored default.
            vstrSipServerAccountSelectedDefault = vstrTempSelectedSipAccountServer.Trim
        End If
        If vstrSipServerAccountSelectedDefault.Trim <> "" Then
            ' The table's controls are cleared before txtSipAccount is set, because the Access
            ' display below reads that textbox as its accnm lookup value.
            Call fnClearControlsTableRecursive(Me, "dtSpSrvr92101")
            txtSipAccount.Text = vstrSipServerAccountSelectedDefault.Trim


            clctrl = New ClassDataControles
            If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
                clctrl.DisplayDataTableSp(Me, "dtSpSrvr92101", "P", dsSpSrvr92101, "spGetCSQLTablesdtSpSrvr92101", sqlConncnConEvviTix)
            Else
                clctrl.DisplayDataTableOledb(Me, "dtSpSrvr92101", "*", "accnm", txtSipAccount.Text.Trim, OledbConnEvviTix3)

            End If


            ' This runs after the display step, so the EditDialPlan result replaces any value the
            ' display wrote to txtDialPlan.
            txtDialPlan.Text = EditDialPlan(txtSipAccount.Text)


            Dim vobjCtrl As Control
            vobjCtrl = Me

            ' Edit mode: Delete is offered and the tree is disabled, so the user cannot pick
            ' another account until Save or Cancel changes the mode.
            Call SetearToolBarPrincipal(tstGeneral, "SAVE;CANCEL;EXIT;DELETE", 1)
            Call SetearMenuStripItems(MenuStrip1, "SIP DOMAIN", "SAVE;CANCEL;EXIT;DELETE")

            Call fnSetEnabledDisableControlsTableRecursive(vobjCtrl, True, "dtSpSrvr92101")
            twSipAccount.Enabled = False
        Else
            ' No usable account, either because Tag was empty and the default was missing or
            ' cleared, so only New and Exit are offered and the fields stay disabled.
            Call SetearToolBarPrincipal(tstGeneral, "NEW;EXIT", 1)
            Call SetearMenuStripItems(MenuStrip1, "SIP DOMAIN", "NEW;EXIT")

            Dim vobjCtrl As Control
            vobjCtrl = Me

            Call fnSetEnabledDisableControlsTableRecursive(vobjCtrl, False, "dtSpSrvr92101")
            twSipAccount.Enabled = True
        End If

        Dim MyToolTip1 As New System.Windows.Forms.ToolTip
        MyToolTip1.SetToolTip(Me.txtDialPlan, "Example: <1>(xxxxxxxxxx){9}|(xxx){0}")

        Dim MyToolTip2 As New System.Windows.Forms.ToolTip
        MyToolTip2.SetToolTip(Me.btnNewDialPlan, "Add new dial plan")

        Dim MyToolTip3 As New System.Windows.Forms.ToolTip
        MyToolTip3.SetToolTip(Me.btnEditDialPlan, "Edit dial plan")

        Dim MyToolTip4 As New System.Windows.Forms.ToolTip
        MyToolTip4.SetToolTip(Me.btnSetSipDefault, "Set as default")
    End Sub

    ''' <summary>
    ''' The visible search options and varComboIndicesReales(0) form parallel lists matched by
    ''' index. For example, "Host name" at index 1 maps to column "hstnm", so adding or reordering
    ''' one list means changing the other the same way. Any failure is logged as 3901002 to
    ''' Logfile.txt in the current directory.
    ''' </summary>
    Public Sub StartQueryParams()
        Try
            cmbSearchBy.Items.Add("User id")
            cmbSearchBy.Items.Add("Host name")
            cmbSearchBy.Items.Add("Agent name")
            cmbSearchBy.Items.Add("Agent id")
            cmbSearchBy.SelectedIndex = 0
            'Valores reales de los indices definidos en el combo, para que coincida con la llave primaria de la tabla
            varComboIndicesReales(0) = New ComboBox
            varComboIndicesReales(0).Items.Add("lgusr")
            varComboIndicesReales(0).Items.Add("hstnm")
            varComboIndicesReales(0).Items.Add("slsmn")
            varComboIndicesReales(0).Items.Add("slsmid")
            varComboIndicesReales(0).SelectedIndex = 0
            chkAutoSearch.CheckState = CheckState.Checked
        Catch ex As Exception
            Call UpdateLog("Error 3901002 " & ex.Message, CurDir().Trim & "\Logfile.txt")
        End Try
    End Sub
    ''' <summary>
    ''' Fills slot 0 of the shared query arrays and loads dgrdSipUsers. The search column is
    ''' whichever column varComboIndicesReales(0) currently holds.
    ''' </summary>
    Public Sub StartQuerySipUserDetails(ByVal pstrSearchString As String)
        Dim objDataControles As New ClassDataControles

        strTabla(0) = "dtLgnVopHstNm"
        strIndiceTabla(0) = "hstnm"

        ' The field, title, size and format lists line up by position, with 18 entries each. A new
        ' column needs an entry in every list, and each list's trailing delimiter should stay as
        ' it is.
        strCamposTabla(0) = "hstnm,lgusr,pwd,lgauth,vopdom,vopsppxy,vopspopxy,extnm,dplynm,tm,lndef,fwdon,fwdto,fwdbsy,slsmid,slsmn,cab,id,"
        strCamposTablaSelect(0) = "hstnm,lgusr,pwd,lgauth,vopdom,vopsppxy,vopspopxy,extnm,dplynm,tm,lndef,fwdon,fwdto,fwdbsy,slsmid,slsmn,cab,id"

        strTitulosColumnasTabla(0) = "Host name,User Id,Password,Auth Id,Domain,Proxy,Outbound Proxy,Server Account,Display,SIP Port,RPT Port,Enabled Forward,Forward To,Busy Forward To,Agent Id,Agent Name,Station,ID"
        strSizeColumnasTabla(0) = "100,120,100,100,120,120,120,90,100,80,80,100,100,100,80,200,90,60,"
        strFormatoColumnasTabla(0) = ";;;;;;;;;;;;;;;;;"

        ' New objects on every call mean a search does not build on the previous result's DataSet,
        ' DataTable or DataView.
        ds(0) = New DataSet
        dv(0) = New DataView
        dtb(0) = New DataTable

        Try
            If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
                ' The SQL Server path uses sqlConncnConEvviTix3 and passes the search column after
                ' the search text. The Access path uses OledbConnEvviTix4Query2, passes the column
                ' first and trims the text. The two helpers take their arguments in different
                ' orders.
                objDataControles.RellenarVistaConsultaSipUsers(strTabla(0), strIndiceTabla(0), "", "", "", _
                  strCamposTabla(0), strCamposTablaSelect(0), strTitulosColumnasTabla(0), strSizeColumnasTabla(0), _
                  strFormatoColumnasTabla(0), ds(0), dtb(0), dv(0), dgrdSipUsers, True, False, _
                  pstrSearchString, varComboIndicesReales(0).Text, sqlConncnConEvviTix3)
            Else
                objDataControles.FillQueryViewOledb(strTabla(0), strIndiceTabla(0), _
                   varComboIndicesReales(0).Text, pstrSearchString.Trim, _
                   strCamposTabla(0), strCamposTablaSelect(0), strTitulosColumnasTabla(0), strSizeColumnasTabla(0), _
                   strFormatoColumnasTabla(0), ds(0), dtb(0), dv(0), dgrdSipUsers, True, False, _
                   OledbConnEvviTix4Query2)
            End If
        Catch ex As Exception
            Call UpdateLog("Error 3901001 " & ex.Message, CurDir().Trim & "\Logfile.txt")
        End Try
    End Sub

    ''' <summary>
    ''' New mode enables and clears the table's controls, then fills in default ports (5060 for SIP,
    ''' 7000 for RTP). Delete is left out because there is no saved record yet.
    ''' </summary>
    Private Sub tstbNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tstbNew.Click, NewToolStripMenuItem.Click
        Call SetearToolBarPrincipal(tstGeneral, "SAVE;CANCEL;EXIT", 1)
        Call SetearMenuStripItems(MenuStrip1, "SIP DOMAIN", "SAVE;CANCEL;EXIT")

        Dim vobjCtrl As Control
        vobjCtrl = Me

        Call fnSetEnabledDisableControlsTableRecursive(vobjCtrl, True, "dtSpSrvr92101")
        Call fnClearControlsTableRecursive(vobjCtrl, "dtSpSrvr92101")

        txtSipAccount.Focus()
        txtSipPort.Text = "5060"
        txtRtpPort.Text = "7000"
        twSipAccount.Enabled = False
    End Sub

    ''' <summary>
    ''' Edit mode keeps the displayed values and only unlocks them, so Save works on the record
    ''' already shown.
    ''' </summary>
    Private Sub tstbEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tstbEdit.Click, EditToolStripMenuItem.Click
        Call SetearToolBarPrincipal(tstGeneral, "SAVE;CANCEL;EXIT;DELETE", 1)
        Call SetearMenuStripItems(MenuStrip1, "SIP DOMAIN", "SAVE;CANCEL;EXIT;DELETE")

        Dim vobjCtrl As Control
        vobjCtrl = Me


        Call fnSetEnabledDisableControlsTableRecursive(vobjCtrl, True, "dtSpSrvr92101")
        twSipAccount.Enabled = False
    End Sub

    Private Sub tstbCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tstbCancel.Click, CancelToolStripMenuItem.Click
        ' The flag is set before the mode change and is not cleared anywhere in this handler. The
        ' fields are disabled but keep their current values.
        vboolCancelingAction = True
        Call SetearToolBarPrincipal(tstGeneral, "NEW;EDIT;DELETE;EXIT", 1)
        Call SetearMenuStripItems(MenuStrip1, "SIP DOMAIN", "NEW;EDIT;DELETE;EXIT")
        Dim vobjCtrl As Control
        vobjCtrl = Me

        Call fnSetEnabledDisableControlsTableRecursive(vobjCtrl, False, "dtSpSrvr92101")
        twSipAccount.Enabled = True
    End Sub

    Private Sub GridRecordNavigationControl1_Click(sender As System.Object, e As System.EventArgs)

    End Sub

End Class
