' Handles the toolbar, menu and tree events of a form that edits SIP domain records in table
' dtSpSrvr92101. Each data action picks a SQL Server stored-procedure call when
' m_gvintWorkingDatabaseType_SQLServer_Access is 1, and an OleDb call otherwise. Selecting a tree
' node loads that record and offers edit and delete. Saving checks the required fields and the
' dial plan, then updates or inserts the record and returns the form to its NEW;EXIT state.
' Exiting copies vboolTempvExecutingChangeInSIPAccount into vboolExecutingChangeInSIPAccount
' before closing.
Option Explicit On
Imports System.Data.OleDb
Imports System.Data.SqlClient
Partial Public Class frmSipSettingslte
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs three steps in a fixed order: the required-field check, dial plan processing, then the
    ''' update or insert. A failure at either of the first two stops the save before anything is
    ''' written.
    ''' </summary>
    Private Sub tstbSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tstbSave.Click

        Dim vLnstrFrmAct As System.Windows.Forms.Control = Me
        ' A non-Nothing result means some required control is not ready, so the save stops here.
        If fnCheckIfCtrlReadyRecursive(vLnstrFrmAct) IsNot Nothing Then
            MsgBox("Please completed the required fields.")
            fnResetColorCtrlReadyRecursive(Me)
            Exit Sub
        End If

        clctrl = New ClassDataControles
        Dim vboolReturn As Boolean = False
        ' Both dial plan routines return a Boolean. A False result skips the whole save block and
        ' ends at the syntax-error message at the bottom.
        If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
            vboolReturn = ProcessDialPlan(True)
        Else
            vboolReturn = ProcessDialPlanOleDb(True)
        End If
        If vboolReturn Then
            ' An empty domain name takes the trimmed SIP proxy text before the record is written.
            If txtDomainName.Text = "" Then
                txtDomainName.Text = txtEditSIPProxy.Text.Trim
            End If
            'check if updating
            If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
                ' The update-or-insert test decides which stored procedure runs. Only the insert
                ' branch refills the tree, because only a new record adds a node.
                If clctrl.GetIfUpdateOrInsertDataTableSp(Me, "dtSpSrvr92101", "P", dsSpSrvr92101, "spGetCSQLTablesdtSpSrvr92101", sqlConncnConEvviTix2) Then
                    clctrl.UpdateInsertDataTableSp(Me, "dtSpSrvr92101", "P", dsSpSrvr92101, "SpUpdatespaccntsrvdtSpSrvr92101r2", sqlConncnConEvviTix3)
                Else
                    clctrl.UpdateInsertDataTableSp(Me, "dtSpSrvr92101", "P", dsSpSrvr92101, "SpInsertspaccntsrvdtSpSrvr92101r2", sqlConncnConEvviTix3)
                    FillTreeveiewComboSqlLocal(twSipAccount, "AccNm", "spGetSQLSpAccNmSrvr92101AllFlds", 2, "SIP Domain", sqlConncnConEvviTix, 0)
                End If
                ' Records that a save happened, which tstbExit_Click later publishes.
                vboolTempvExecutingChangeInSIPAccount = True
            Else
                'execute oledb connection
                If vboolReturn Then
                    'change to access persmanently
                    m_gvintWorkingDatabaseType_SQLServer_Access = 0
                    ' Any database type value other than 1 is forced to 0 here, and
                    ' SetConnectionString runs after that change.
                    SetConnectionString()
                    ' Looks for an existing row whose accnm equals the trimmed account name. A
                    ' match means update, otherwise insert.
                    If clctrl.GetIfUpdateOrInsertDataTableOledb("dtSpSrvr92101", "*", "accnm", txtSipAccount.Text.Trim, OledbConnEvviTix1) Then
                        clctrl.UpdateDataTableOledb(Me, "dtSpSrvr92101", "P", dsSpSrvr92101, OledbConnEvviTix2)
                    Else
                        clctrl.InsertDataTableOledb(Me, "dtSpSrvr92101", dsSpSrvr92101, OledbConnEvviTix2)
                        FillTreeveiewComboOledbLocal(twSipAccount, "AccNm", "select * from dtSpSrvr92101", 1, "SIP Domain", OledbConnEvviTix3, 0)
                    End If

                End If
                vboolTempvExecutingChangeInSIPAccount = True
            End If
            'end check if updating
            fnClearControlsTableRecursive(Me, "dtSpSrvr92101")
            ' After any successful save, the table's controls are cleared and disabled, leaving
            ' only the tree active.
            SetearToolBarPrincipal(tstGeneral, "NEW;EXIT", 1)
            SetearMenuStripItems(MenuStrip1, "SIP DOMAIN", "NEW;EXIT")
            fnSetEnabledDisableControlsTableRecursive(Me, False, "dtSpSrvr92101")
            twSipAccount.Enabled = True
            Exit Sub
        End If
        ' Reached only when dial plan processing returned False.
        MsgBox("Dial plan syntax error, please check your dial plan and try again.".Trim & vbCrLf & " Dial Plan Example : <1>(xxxxxxxxxx){9}|(xxx){0}", MsgBoxStyle.Critical)

    End Sub

    ''' <summary>
    ''' Loads the chosen account into the form and enables edit and delete.
    ''' </summary>
    Private Sub twSipAccount_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles twSipAccount.AfterSelect
        Try
            ' Blank nodes and the "SIP Domain" root node are ignored.
            If e.Node.Text <> "" And e.Node.Text.Trim <> "SIP Domain" Then

                Dim vLnstrFrmAct As System.Windows.Forms.Control = Me
                ' The fields are cleared first so values from the previous record do not remain.
                fnClearControlsTableRecursive(vLnstrFrmAct, "dtSpSrvr92101")
                ' Must be set before the OleDb display call, which looks up the row by accnm using
                ' this text.
                txtSipAccount.Text = e.Node.Text
                clctrl = New ClassDataControles
                If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
                    clctrl.DisplayDataTableSp(Me, "dtSpSrvr92101", "P", dsSpSrvr92101, "spGetCSQLTablesdtSpSrvr92101", sqlConncnConEvviTix)
                Else
                    clctrl.DisplayDataTableOledb(Me, "dtSpSrvr92101", "*", "accnm", txtSipAccount.Text.Trim, OledbConnEvviTix3)
                End If
                SetearToolBarPrincipal(tstGeneral, "NEW;EDIT;DELETE;EXIT", 1)
                SetearMenuStripItems(MenuStrip1, "SIP DOMAIN", "NEW;EDIT;DELETE;EXIT")
                ' Fills the dial plan box from EditDialPlan after the record is displayed.
                txtDialPlan.Text = EditDialPlan(txtSipAccount.Text)

            End If
        Catch ex As Exception
            ' Any failure is shown as a critical message, and the form stays as it was.
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub twSipAccount_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub tstbExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tstbExit.Click
        ' Passes the save flag to vboolExecutingChangeInSIPAccount so it can be read after the
        ' form closes.
        vboolExecutingChangeInSIPAccount = vboolTempvExecutingChangeInSIPAccount
        Me.Close()
    End Sub

    Private Sub tstbDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tstbDelete.Click
        ' Only an explicit No cancels, so any other answer goes on to delete.
        If MsgBox("Are you sure to delete the selected record. Please confirm. ", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Deleting record.") <> MsgBoxResult.No Then
            clctrl = New ClassDataControles
            If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
                clctrl.DeleteCtrlDataTableSp(Me, "dtSpSrvr92101", "P", dsSpSrvr92101, "SpDeleteSQLSpAccNmSrvr92101", sqlConncnConEvviTix2)
            Else
                clctrl.DeleteCtrlDataTableOledb("dtSpSrvr92101", "accnm", txtSipAccount.Text.Trim, OledbConnEvviTix3)
            End If
            Dim vLnstrFrmAct As System.Windows.Forms.Control = Me
            fnClearControlsTableRecursive(vLnstrFrmAct, "dtSpSrvr92101")
            SetearToolBarPrincipal(tstGeneral, "NEW;EXIT", 1)
            SetearMenuStripItems(MenuStrip1, "SIP DOMAIN", "NEW;EXIT")
            ' Rebuilds the tree with the same query the insert path uses, so the deleted account
            ' disappears.
            If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
                FillTreeveiewComboSqlLocal(twSipAccount, "AccNm", "spGetSQLSpAccNmSrvr92101AllFlds", 2, "SIP Domain", sqlConncnConEvviTix, 0)
            Else
                FillTreeveiewComboOledbLocal(twSipAccount, "AccNm", "select * from dtSpSrvr92101", 1, "SIP Domain", OledbConnEvviTix3, 0)
            End If
            ' Returns to the same disabled, NEW;EXIT state as after a save.
            fnSetEnabledDisableControlsTableRecursive(Me, False, "dtSpSrvr92101")
            twSipAccount.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Each menu item forwards to the matching toolbar handler, so both routes share one code path.
    ''' </summary>
    Private Sub NewToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NewToolStripMenuItem.Click
        tstbNew_Click(sender, e)
    End Sub

    Private Sub EditToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EditToolStripMenuItem.Click
        tstbEdit_Click(sender, e)
    End Sub

    Private Sub SaveToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveToolStripMenuItem.Click
        tstbSave_Click(sender, e)
    End Sub

    Private Sub CancelToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelToolStripMenuItem.Click
        tstbCancel_Click(sender, e)
    End Sub

    Private Sub DeleteToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteToolStripMenuItem.Click
        tstbDelete_Click(sender, e)
    End Sub

    Private Sub ExitToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem1.Click
        tstbExit_Click(sender, e)
    End Sub

    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        tstbExit_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Writes the current account as the default. The SQL path uses a stored procedure. The OleDb
    ''' path passes one-element arrays naming table spAccntDef and field accnm, with an empty
    ''' primary field.
    ''' </summary>
    Private Sub btnSetSipDefault_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSetSipDefault.Click
        clctrl = New ClassDataControles
        If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
            clctrl.UpdateAnyTableCtrlDataTableSp(Me, "dtSpSrvr92101", "P", dsSpSrvr92101, "SpUpdateSQLSetSpccNmDefdtCfCfgn35001", sqlConncnConEvviTix2)
        Else
            Dim vArrTables(0) As String
            Dim vArrFields(0) As String
            Dim vArrFieldsPrimary(0) As String
            vArrTables(0) = "spAccntDef"
            vArrFields(0) = "accnm"
            vArrFieldsPrimary(0) = ""
            clctrl.UpdateAnyTableCtrlDataTableFieldPrmOledb(Me, "dtSpSrvr92101", "dtCfCfgn35001", vArrTables, vArrFields, False, vArrFieldsPrimary, OledbConnEvviTix4)
        End If

    End Sub

    Private Sub btnEditDialPlan_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEditDialPlan.Click
        ' Unlocks the dial plan box and keeps its current text.
        txtDialPlan.Enabled = True
        txtDialPlan.Focus()
    End Sub

    Private Sub btnNewDialPlan_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNewDialPlan.Click
        ' Unlike edit, this sets vboolNewDialPlan and empties the box before giving it focus.
        vboolNewDialPlan = True
        txtDialPlan.Enabled = True
        txtDialPlan.Text = ""
        txtDialPlan.Focus()
    End Sub
End Class
