' Maintains which users belong to an ACD group. The form fills one tree with the groups and
' another with all users. Picking a group shows its record and its assigned users. In edit mode
' one assigned user, or all of them, can be removed. Each removal is written to the database at
' once through UpdateAgentGroups and DeleteUserQueue, and authorization log entries are written
' before and after it. Selecting an assigned user stores its key, salesman id and name in private
' fields, and the single-remove button depends on those fields. Save reloads the group from the
' database, while Cancel only leaves edit mode. The text boxes move focus with the Up, Down and
' Enter keys.
Imports System.Data.OleDb
Imports System.Data.Odbc
Imports System.Security.Cryptography
Imports System.Runtime.InteropServices
Imports AxVAXSIPUSERAGENTOCXLib

Partial Public Class frmAcdGroupUsers
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' TimerLogin_Tick has no Handles clause, so this timer's Tick runs that method only if it is
    ''' attached with AddHandler.
    ''' </summary>
    Friend WithEvents TimerLogin As System.Windows.Forms.Timer
    ''' <summary>
    ''' Lists the users assigned to the selected group under a root node. Each user node's Name is
    ''' "R" followed by the numeric record id, and the remove handlers read the id back from that
    ''' Name.
    ''' </summary>
    Friend WithEvents twAssignedUsers As System.Windows.Forms.TreeView

    ''' <summary>
    ''' Shared by the Load handler and TimerLogin_Tick so that StartLoadSection runs once, whichever
    ''' of them comes first.
    ''' </summary>
    Public vboolStartLoadSectionDone As Boolean
    ''' <summary>
    ''' These four fields hold the assigned user picked in twAssignedUsers. They are blanked at the
    ''' start of every selection, so a root node or a node that fails to parse leaves them empty,
    ''' and the single-remove handler then does nothing.
    ''' </summary>
    Private gvstrlSalesmanName As String
    Private gvstrlSalesmanID As String
    Private gvstrlUsrType As String
    Private gvstrlUsrID As String


    ''' <summary>
    ''' Removes the selected assigned user after confirmation. It logs the attempt, turns the node
    ''' key into an id, removes the user from the group and its queue in the database, removes the
    ''' tree node, and logs the result.
    ''' </summary>
    Private Sub cmdRemoveAgentGroups_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRemoveAgentGroups.Click

        Dim wBelongAgentName As String = ""
        Dim vUsrType As String = ""
        Dim wBelongAgent As String = ""
        Dim vusrid As Long
        Dim toto As Boolean
        Dim sValue As String = ""
        vusrid = 0
        Dim response As String = ""
        Dim vNodelIndex As Integer
        toto = False
        Try
            response = "Are you sure, you want to remove selected users? "
            ' MsgBox returns a MsgBoxResult, so comparing it with vbNo catches the No button;
            ' closing the box any other way falls through.
            If MsgBox(response, MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Removing user") = vbNo Then
                Exit Sub
            End If
            ' If no node is selected, SelectedNode is Nothing and reading Index throws. The outer
            ' Catch then only writes the log, with no message to the user.
            vNodelIndex = twAssignedUsers.SelectedNode.Index
            ' Or is not short-circuit, so every operand is evaluated. Blank salesman fields are
            ' the usual way out here, because twAssignedUsers_AfterSelect leaves them empty for
            ' root and "Users" nodes.
            If twAssignedUsers.Nodes.Count <= 0 Or vNodelIndex = -1 Or gvstrlSalesmanID.Trim = "" Or gvstrlSalesmanName.Trim = "" Then Exit Sub
            ' The attempt entry is written before any data change, so the authorization log
            ' records the try even when the removal below fails.
            vstrPathFile = EvviTixVariables.g_vStrPathToRecordCallToSaveLog & "\" & EvviTixVariables.gvstrTextMsgLogAuthorizationFileName.Trim

            'logs for Texting
            EvviTixVariables.g_vstrActionRequiringAuthorization = "Action: Trying to remove ACD user " & _
                                                                "| ACD: " & txtGroupName.Text.Trim & _
                                                                " | User Login : " & EvviTixVariables.varSalesmanName.Trim & _
                                                                " | Authorized by: " & EvviTixVariables.g_vstrUserWhoAutorizedTheAction.Trim
            'logs for Call Center
            Modgrl.WriteLogFilesAutho(vstrPathFile.Trim, "Host: " & EvviTixVariables.varStrStationHostNameMonitoring.Trim & _
                                                                " User: " & EvviTixVariables.g_vstrUserAgentAuthorized.Trim & _
                                                                " Date:" & Now.ToString.Trim & vbNewLine & _
                                                                " Action : " & EvviTixVariables.g_vstrActionRequiringAuthorization.Trim)


            ' And is not short-circuit, so both text tests always run. The "Users" root is skipped
            ' by its caption and other roots by their key below.
            If twAssignedUsers.SelectedNode.Text <> "" And twAssignedUsers.SelectedNode.Text.Trim <> "Users" Then
                ' Errors in this block are shown to the user and written to the Error 623004
                ' log.
                Try
                    ' "R0" is the key of a root node, which stands for no user record.
                    If twAssignedUsers.SelectedNode.Name.Trim <> "R0" Then
                        ' Drops the leading key character, so a Name of "R125" gives "125".
                        wBelongAgent = Microsoft.VisualBasic.Right(twAssignedUsers.SelectedNode.Name.Trim, twAssignedUsers.SelectedNode.Name.Trim.Length - 1)
                        ' A key whose remainder is not numeric makes CLng throw. The inner Catch
                        ' then reports it, and nothing has been changed yet.
                        vusrid = CLng(wBelongAgent)
                        sValue = FindSalesmanIdFromID(vusrid)
                        wBelongAgentName = twAssignedUsers.SelectedNode.Text
                        vUsrType = FindSalesmanUserTypeFromID(vusrid)
                        vboolUpdateRemoving = True
                        ' The data calls come before removing the tree node. If either one throws,
                        ' the inner Catch reports the error, the node stays visible and no
                        ' completion entry is logged.
                        UpdateAgentGroups(sValue.Trim, wBelongAgentName.Trim, "", "")
                        ' The group name is taken from txtGroupName, so that box must still show
                        ' the group whose users fill twAssignedUsers. TreeViewQueue is disabled in
                        ' edit mode so it stays that way.
                        DeleteUserQueue(sValue.Trim, txtGroupName.Text.Trim)
                        ' The selected node is removed from its own parent, whichever root it is under.
                        twAssignedUsers.SelectedNode.Remove()
                        'logs for Call Center
                        EvviTixVariables.g_vstrActionRequiringAuthorization = "Action: Removing ACD user " & _
                                                                            "| ACD: " & txtGroupName.Text.Trim & _
                                                                            "| User removed: " & wBelongAgentName.Trim & _
                                                                            " | User Login : " & EvviTixVariables.varSalesmanName.Trim & _
                                                                            " | Authorized by: " & EvviTixVariables.g_vstrUserWhoAutorizedTheAction.Trim
                        ' The completion entry is written only after both data calls succeed and
                        ' the node is gone.
                        Modgrl.WriteLogFilesAutho(vstrPathFile.Trim, "Host: " & EvviTixVariables.varStrStationHostNameMonitoring.Trim & _
                                                                            " User: " & EvviTixVariables.g_vstrUserAgentAuthorized.Trim & _
                                                                            " Date:" & Now.ToString.Trim & vbNewLine & _
                                                                            " Action : " & EvviTixVariables.g_vstrActionRequiringAuthorization.Trim)
                    End If
                Catch exError As Exception
                    ' The log file is placed in the current directory at the time of the error,
                    ' named Logfile.txt.
                    UpdateLog("Error 623004 " & exError.Message, CurDir.Trim & "\Logfile.txt")
                    MsgBox(exError.Message, MsgBoxStyle.Exclamation, "Removing user")
                End Try
            End If

        Catch ex As Exception
            UpdateLog("Error 623004 " & ex.Message, CurDir.Trim & "\Logfile.txt")
        End Try

    End Sub

    ''' <summary>
    ''' Removes every assigned user of the group after confirmation and an authorization dialog. It
    ''' walks every root's children with the same steps as the single remove, and writes log entries
    ''' before and after the whole run.
    ''' </summary>
    Private Sub cmdRemoveAllAgentGroups_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRemoveAllAgentGroups.Click
        Dim wBelongAgentName As String = ""
        Dim vUsrType As String = ""
        Dim wBelongAgent As String = ""
        Dim vusrid As Long
        vusrid = 0
        Dim response As String = ""
        Dim sValue As String = ""
        Dim vstrPathFileName As String = ""
        Dim vfrmAuthorization As frmAuthorization
        Try

            ' Nodes holds only the root nodes, so an empty tree ends the handler before any
            ' prompt.
            If twAssignedUsers.Nodes.Count <= 0 Then Exit Sub
            response = "Are you sure, you want to remove all the users ? "
            If MsgBox(response, MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Removing all users") = vbNo Then
                Exit Sub
            End If

            ' The level value is set and both flags are cleared before the dialog opens, so an
            ' authorization from an earlier action cannot carry over. Only a True found after the
            ' dialog closes lets the removal go ahead.
            boolVarLoginNivel = 16
            boolLoginNivelAutorizado = False
            vboolValidatingAuthorization = False
            vfrmAuthorization = New frmAuthorization()
            ' ShowDialog blocks until the authorization form closes, so the flag is read only
            ' after it is done.
            vfrmAuthorization.ShowDialog()
            If boolLoginNivelAutorizado = False Then
                Exit Sub
            End If

            ' Same folder and file as the single remove, kept in a local variable here.
            vstrPathFileName = EvviTixVariables.g_vStrPathToRecordCallToSaveLog & "\" & EvviTixVariables.gvstrTextMsgLogAuthorizationFileName.Trim
            'logs for Texting
            EvviTixVariables.g_vstrActionRequiringAuthorization = "Action: Trying to remove all users " & _
                                                                "| ACD: " & txtGroupName.Text.Trim & _
                                                                " | User Login : " & EvviTixVariables.varSalesmanName.Trim & _
                                                                " | Authorized by: " & EvviTixVariables.g_vstrUserWhoAutorizedTheAction.Trim
            'logs for Call Center
            Modgrl.WriteLogFilesAutho(vstrPathFileName.Trim, "Host: " & EvviTixVariables.varStrStationHostNameMonitoring.Trim & _
                                                                " User: " & EvviTixVariables.g_vstrUserAgentAuthorized.Trim & _
                                                                " Date:" & Now.ToString.Trim & vbNewLine & _
                                                                " Action : " & EvviTixVariables.g_vstrActionRequiringAuthorization.Trim)
            vboolUpdateRemoving = True
            Dim intParentIndex As Integer = 0
            For Each node As TreeNode In twAssignedUsers.Nodes
                ' The children are copied to a list first, because removing a node from the
                ' collection being enumerated would break a For Each over node.Nodes.
                For Each Childnode As TreeNode In node.Nodes.Cast(Of TreeNode)().ToList()
                    ' Children keyed "R0" carry no user id and are left in the tree.
                    If Childnode.Name.Trim <> "R0" Then
                        wBelongAgent = Microsoft.VisualBasic.Right(Childnode.Name.Trim, Childnode.Name.Trim.Length - 1)
                        ' If one key is not numeric, CLng throws and the whole run jumps to the
                        ' outer Catch. Users already handled stay removed, the rest stay assigned,
                        ' and no completion entry is written.
                        vusrid = CLng(wBelongAgent)
                        sValue = FindSalesmanIdFromID(vusrid)
                        wBelongAgentName = Childnode.Text.Trim
                        vUsrType = FindSalesmanUserTypeFromID(vusrid)
                        UpdateAgentGroups(sValue.Trim, wBelongAgentName.Trim, "", "")
                        DeleteUserQueue(sValue.Trim, txtGroupName.Text.Trim)
                        ' Each child is removed from its own parent, so every root is handled.
                        Childnode.Remove()
                    End If
                Next
            Next
            'logs for Call Center
            EvviTixVariables.g_vstrActionRequiringAuthorization = "Action: All users remove " & _
                                                                "| ACD :" & txtGroupName.Text.Trim & _
                                                                "  | User Login : " & EvviTixVariables.varSalesmanName.Trim & _
                                                                " | Authorized by: " & EvviTixVariables.g_vstrUserWhoAutorizedTheAction.Trim
            ' One summary entry covers the whole run. It names no single user, as the per-user
            ' entries do in the single remove.
            Modgrl.WriteLogFilesAutho(vstrPathFileName.Trim, "Host: " & EvviTixVariables.varStrStationHostNameMonitoring.Trim & _
                                                            " User: " & EvviTixVariables.g_vstrUserAgentAuthorized.Trim & _
                                                            " Date:" & Now.ToString.Trim & vbNewLine & _
                                                            " Action : " & EvviTixVariables.g_vstrActionRequiringAuthorization.Trim)
        Catch ex As Exception
            ' Errors here are only logged; the user sees no message box.
            UpdateLog("Error 623004 " & ex.Message, CurDir.Trim & "\Logfile.txt")
        End Try
    End Sub

    ''' <summary>
    ''' Turns Up, Down and Enter into focus moves, so the form can be walked from the keyboard like
    ''' a data entry screen.
    ''' </summary>
    Private Sub txtGroupName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtGroupName.KeyDown
        ' With no child controls there is nothing to move focus to.
        If Me.Controls.Count = 0 Then Return
        If Not (e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down Or e.KeyCode = Keys.Enter) Then Return
        Dim vobjCtrl As Control = Me.ActiveControl
        Dim blnDirect As Boolean = (e.KeyCode = Keys.Down)
        ' Down and Enter leave blnDirect True and move forward in tab order; Up moves back.
        If e.KeyCode = Keys.Enter Then blnDirect = True
        Do
            ' GetNextControl returns Nothing after the last control in tab order. The next pass
            ' with Nothing starts again from the first (or, going back, the last) control, so the
            ' search wraps. It stops at the first control that can take focus and is a tab stop,
            ' which at worst is this text box again.
            vobjCtrl = Me.GetNextControl(vobjCtrl, blnDirect)
            If vobjCtrl IsNot Nothing AndAlso vobjCtrl.CanFocus AndAlso vobjCtrl.TabStop Then
                vobjCtrl.Focus()
                Exit Do
            End If
        Loop While True
    End Sub

    Private Sub txtGroupName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtGroupName.TextChanged

    End Sub


    ''' <summary>
    ''' Same Up, Down and Enter focus movement as the other text boxes.
    ''' </summary>
    Private Sub txtExtension_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtExtension.KeyDown
        If Me.Controls.Count = 0 Then Return
        If Not (e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down Or e.KeyCode = Keys.Enter) Then Return
        Dim vobjCtrl As Control = Me.ActiveControl
        Dim blnDirect As Boolean = (e.KeyCode = Keys.Down)
        If e.KeyCode = Keys.Enter Then blnDirect = True
        Do
            vobjCtrl = Me.GetNextControl(vobjCtrl, blnDirect)
            If vobjCtrl IsNot Nothing AndAlso vobjCtrl.CanFocus AndAlso vobjCtrl.TabStop Then
                vobjCtrl.Focus()
                Exit Do
            End If
        Loop While True
    End Sub

    ''' <summary>
    ''' Lets through only digits, the period and control characters such as Backspace. For example
    ''' "5" and "." are typed, while "a" or "+" are dropped by setting Handled. Pasted text does not
    ''' pass through KeyPress.
    ''' </summary>
    Private Sub txtExtension_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtExtension.KeyPress
        Dim letter As Boolean = (Char.IsLetter(e.KeyChar) Or Char.IsSymbol(e.KeyChar)) And Not Char.IsControl(e.KeyChar)
        If Not Char.IsDigit(e.KeyChar) And Not e.KeyChar = "." And Not Char.IsControl(e.KeyChar) Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtExtension_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtExtension.TextChanged
    End Sub

    ''' <summary>
    ''' Same Up, Down and Enter focus movement as the other text boxes.
    ''' </summary>
    Private Sub txtQueueName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtQueueName.KeyDown
        If Me.Controls.Count = 0 Then Return
        If Not (e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down Or e.KeyCode = Keys.Enter) Then Return
        Dim vobjCtrl As Control = Me.ActiveControl
        Dim blnDirect As Boolean = (e.KeyCode = Keys.Down)
        If e.KeyCode = Keys.Enter Then blnDirect = True
        Do
            vobjCtrl = Me.GetNextControl(vobjCtrl, blnDirect)
            If vobjCtrl IsNot Nothing AndAlso vobjCtrl.CanFocus AndAlso vobjCtrl.TabStop Then
                vobjCtrl.Focus()
                Exit Do
            End If
        Loop While True
    End Sub

    Private Sub txtQueueName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtQueueName.TextChanged

    End Sub

    ''' <summary>
    ''' Same Up, Down and Enter focus movement as the other text boxes.
    ''' </summary>
    Private Sub txtQueueAdd_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtQueueAdd.KeyDown
        If Me.Controls.Count = 0 Then Return
        If Not (e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down Or e.KeyCode = Keys.Enter) Then Return
        Dim vobjCtrl As Control = Me.ActiveControl
        Dim blnDirect As Boolean = (e.KeyCode = Keys.Down)
        If e.KeyCode = Keys.Enter Then blnDirect = True
        Do
            vobjCtrl = Me.GetNextControl(vobjCtrl, blnDirect)
            If vobjCtrl IsNot Nothing AndAlso vobjCtrl.CanFocus AndAlso vobjCtrl.TabStop Then
                vobjCtrl.Focus()
                Exit Do
            End If
        Loop While True
    End Sub

    Private Sub txtQueueAdd_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtQueueAdd.TextChanged

    End Sub

    ''' <summary>
    ''' Same Up, Down and Enter focus movement as the other text boxes.
    ''' </summary>
    Private Sub txtQueueRemove_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtQueueRemove.KeyDown
        If Me.Controls.Count = 0 Then Return
        If Not (e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down Or e.KeyCode = Keys.Enter) Then Return
        Dim vobjCtrl As Control = Me.ActiveControl
        Dim blnDirect As Boolean = (e.KeyCode = Keys.Down)
        If e.KeyCode = Keys.Enter Then blnDirect = True
        Do
            vobjCtrl = Me.GetNextControl(vobjCtrl, blnDirect)
            If vobjCtrl IsNot Nothing AndAlso vobjCtrl.CanFocus AndAlso vobjCtrl.TabStop Then
                vobjCtrl.Focus()
                Exit Do
            End If
        Loop While True
    End Sub

    Private Sub txtQueueRemove_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtQueueRemove.TextChanged

    End Sub

    Private Sub grbMenuOpt_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles grbMenuOpt.Enter

    End Sub

    ''' <summary>
    ''' Keeps the description combo and the id combo on the same row by index. Setting the other
    ''' combo raises its handler, which sets this one to the index it already has, and an unchanged
    ''' SelectedIndex raises no further event, so the pair settles. An index the other list lacks
    ''' throws, and the error is ignored.
    ''' </summary>
    Private Sub cmbConceptDS_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbConceptDS.SelectedIndexChanged
        Try
            cmbConceptID.SelectedIndex = cmbConceptDS.SelectedIndex
        Catch ex As Exception
        End Try

    End Sub
    ''' <summary>
    ''' Mirror of the handler above in the other direction.
    ''' </summary>
    Private Sub cmbConceptID_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbConceptID.SelectedIndexChanged
        Try
            cmbConceptDS.SelectedIndex = cmbConceptID.SelectedIndex
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Shows the user picked in the full user list. Only the id boxes are cleared first, so
    ''' choosing a root leaves the name and type boxes with the previous user's values. Any error is
    ''' ignored without a log entry.
    ''' </summary>
    Private Sub twUsers_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles twUsers.AfterSelect
        Try
            txtUserID.Text = ""
            txtSlsmId.Text = ""
            Dim vRootid As Integer = 0
            Dim vusrid As Long = 0
            If e.Node.Text <> "" And e.Node.Text.Trim <> "Users" Then
                Try
                    If e.Node.Name.Trim <> "R0" Then
                        ' The node key "R" plus the record id gives the id, for example "R42"
                        ' gives "42".
                        txtUserID.Text = Microsoft.VisualBasic.Right(e.Node.Name.Trim, e.Node.Name.Trim.Length - 1)
                        If txtUserID.Text.Trim <> "" Then
                            vusrid = CLng(txtUserID.Text.Trim)
                            txtSlsmId.Text = FindSalesmanIdFromID(vusrid)
                            txtUserName.Text = e.Node.Text.Trim
                            txtUserType.Text = FindSalesmanUserTypeFromID(vusrid)
                        End If
                    End If
                Catch ex As Exception
                End Try
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Disables itself first so the login sequence runs once per start of the timer. If no user is
    ''' logged in, it shows the login form and then marks the user as logged in. It then runs
    ''' StartLoadSection if the Load handler has not already done so.
    ''' </summary>
    Private Sub TimerLogin_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs)

        TimerLogin.Enabled = False
        vstrActiveFormOnDialer = Me.Name
        vstrGeneralActiveForm = Me.Name
        If m_vintCallCenterDExProgramInitialized = True Then

            If boolLoginUser = False Then
                boolVarLoginNivel = 1
                boolVarLoginGarantizado = False
                Dim frmlogin As frmLoginModule
                frmlogin = New frmLoginModule
                frmlogin.ShowDialog()
                boolLoginUser = True
            End If

            If boolLoginUser = True Then
                WriteLogFilesCallCenter("Login successfull ")
                WriteLogFilesCallCenter("Reset Statistic. ")
                ' The same guard as in the Load handler keeps StartLoadSection from filling the
                ' trees twice.
                If Me.vboolStartLoadSectionDone = False Then
                    StartLoadSection()
                    Me.vboolStartLoadSectionDone = True
                End If
            End If

            ' This block runs once. It sets the menu and temp-list flags and clears the
            ' initialized flag, so later ticks skip the whole body.
            If boolLoginUserShowMenu = False And boolLoginUser = True Then
                boolLoginUserShowMenu = True
                If boolLoginUser = True And boolUploadedTempList = False Then
                    boolUploadedTempList = True
                    WriteLogFilesCallCenter("Loading temporal files.")
                    varStrStationIdHostName = varAgentStationAssigned
                    m_vintCallCenterDExProgramInitialized = False

                End If
                Exit Sub
            End If
        End If
    End Sub

    Private Sub grdSelectedDisplayAgentGroups_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdSelectedDisplayAgentGroups.CellContentClick

    End Sub

    ''' <summary>
    ''' Stores the picked assigned user in the private fields that cmdRemoveAgentGroups_Click
    ''' checks. Every field is blanked before parsing, so a root node, a non-numeric key or a failed
    ''' lookup leaves them empty, and any error is ignored.
    ''' </summary>
    Private Sub twAssignedUsers_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles twAssignedUsers.AfterSelect
        gvstrlSalesmanID = ""
        gvstrlUsrID = ""
        gvstrlSalesmanName = ""
        gvstrlUsrType = ""
        Try

            Dim vRootid As Integer = 0
            Dim vusrid As Long = 0
            If e.Node.Text <> "" And e.Node.Text.Trim <> "Users" Then
                Try
                    If e.Node.Name.Trim <> "R0" Then
                        ' For a key such as "R7", this keeps "7".
                        gvstrlUsrID = Microsoft.VisualBasic.Right(e.Node.Name.Trim, e.Node.Name.Trim.Length - 1)
                        If gvstrlUsrID.Trim <> "" Then
                            vusrid = CLng(gvstrlUsrID.Trim)
                            gvstrlSalesmanID = FindSalesmanIdFromID(vusrid)
                            gvstrlSalesmanName = e.Node.Text.Trim
                            gvstrlUsrType = FindSalesmanUserTypeFromID(vusrid)
                        End If
                    End If
                Catch ex As Exception
                End Try
            End If
        Catch ex As Exception
        End Try
    End Sub


    ''' <summary>
    ''' Either the Load handler or TimerLogin_Tick runs StartLoadSection, whichever comes first; the
    ''' shared flag stops the second one.
    ''' </summary>
    Private Sub frmAcdGroupUsers_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        If Me.vboolStartLoadSectionDone = False Then
            StartLoadSection()
            Me.vboolStartLoadSectionDone = True
        End If
    End Sub

    ''' <summary>
    ''' Lists the ACD groups in TreeViewQueue and every user in twUsers (node keys "R" plus the
    ''' record id, root "Users"), then shows the form in view mode.
    ''' </summary>
    Public Sub StartLoadSection()
        Dim clctrl As New ClassDataControles
        ' The authorization log of the users added to or removed from the groups is kept by day in
        ' the working folder, beside the program's other logs.
        If g_vStrPathToRecordCallToSaveLog.Trim = "" Then g_vStrPathToRecordCallToSaveLog = CurDir.Trim
        ' Both defaults are set only while blank, so the authorization log keeps the same folder
        ' and day-stamped name for the whole session once set.
        If gvstrTextMsgLogAuthorizationFileName.Trim = "" Then gvstrTextMsgLogAuthorizationFileName = "LogAuthorization" & Now.ToString("yyyyMMdd") & ".log"
        Try
            ' A value of 1 fills both trees from stored procedures over the existing ODBC
            ' connections. Any other value builds new OleDb connections from
            ' gStrConnectionStringDB1 and reads the tables directly, ordered by name.
            If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
                clctrl.FillTreeveiewSql(TreeViewQueue, "GrpNm", "spGetagntgrpspdtAcAGrp55106Lst", 2, "Groups", sqlConncnConEvviTix2)
                clctrl.FillTreeveiewSql(twUsers, "slsmn", "spGetSQLAgentAgSctylst", 2, "Users", sqlConncnConEvviTix3)
            Else
                ' New connection objects replace the shared ones each time, and fnDisplayGroupInfo
                ' replaces OledbConnEvviTix3 again in the same way.
                OledbConnEvviTix3 = New OleDb.OleDbConnection(gStrConnectionStringDB1)
                clctrl.FillTreeveiewOledb(TreeViewQueue, "GrpNm", "select * from dtAcAGrp55106 order by GrpNm", 1, "Groups", OledbConnEvviTix3)
                OledbConnEvviTix2 = New OleDb.OleDbConnection(gStrConnectionStringDB1)
                clctrl.FillTreeveiewOledb(twUsers, "slsmn", "select * from dtAgScty25100 order by slsmn", 1, "Users", OledbConnEvviTix2)
            End If
        Catch ex As Exception
            UpdateLog("Error 623005 " & ex.Message, CurDir.Trim & "\Logfile.txt")
        End Try
        ' No group is selected yet after a load, so the assigned list starts empty and the form
        ' starts in view mode.
        twAssignedUsers.Nodes.Clear()
        SetEditMode(False)
    End Sub

    ''' <summary>
    ''' In edit mode the group list is locked and the user buttons are open; in view mode it is the
    ''' other way round.
    ''' </summary>
    Private Sub SetEditMode(ByVal pEditing As Boolean)
        ' The group tree is locked while editing so the group cannot change mid-edit. The remove
        ' handlers rely on txtGroupName still naming the group whose users are shown.
        TreeViewQueue.Enabled = Not pEditing
        grbMenuOpt.Enabled = pEditing
        tstbEdit.Enabled = Not pEditing
        EditToolStripMenuItem.Enabled = Not pEditing
        tstbSave.Enabled = pEditing
        SaveToolStripMenuItem.Enabled = pEditing
        tstbCancel.Enabled = pEditing
        CancelToolStripMenuItem.Enabled = pEditing
    End Sub

    ''' <summary>
    ''' Shows the selected group: its fields, and its users in twAssignedUsers and the grid.
    ''' </summary>
    Private Sub TreeViewQueue_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeViewQueue.AfterSelect
        Try
            ' The root node (key "R0") is only the list title.
            If e.Node.Text <> "" And e.Node.Name.Trim <> "R0" Then
                txtGroupName.Text = e.Node.Text.Trim
                ' The group record is read first because it sets cmbConceptID.Text, which the next
                ' two calls take through Val. For example, CpnyID "3" gives 3, and a missing
                ' record leaves the text empty so Val gives 0.
                fnDisplayGroupInfo(txtGroupName.Text.Trim)
                fnDisplayAgentGroupsTreeview(txtGroupName.Text.Trim, twAssignedUsers, "Users", CInt(Val(cmbConceptID.Text)))
                fnDisplayAgentGroups(txtGroupName.Text.Trim, CInt(Val(cmbConceptID.Text)))
            End If
        Catch ex As Exception
            UpdateLog("Error 623005 " & ex.Message, CurDir.Trim & "\Logfile.txt")
        End Try
    End Sub

    ''' <summary>
    ''' Reads the group record (dtAcAGrp55106) into the group fields named in their tags.
    ''' </summary>
    Public Sub fnDisplayGroupInfo(ByVal dgiGroupName As String)
        ' The fields are cleared first, so a group with no record shows empty boxes and not the
        ' previous group's values.
        Dim rdrGroup As IDataReader
        txtExtension.Text = ""
        txtQueueName.Text = ""
        txtQueueAdd.Text = ""
        txtQueueRemove.Text = ""
        txtCodeID.Text = ""
        cmbConceptID.Text = ""
        Try
            Dim cmdGroup As IDbCommand
            If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
                ' The ODBC call escape passes the group name through the ? placeholder. ODBC and
                ' OleDb bind parameters by position, so the "@GrpNm" name does not match anything
                ' in the query.
                cmdGroup = New Odbc.OdbcCommand("{call spGetagntgrpspdtAcAGrp55106 (?)}", sqlConncnConEvviTix2)
                cmdGroup.CommandType = CommandType.StoredProcedure
                CType(cmdGroup, Odbc.OdbcCommand).Parameters.Add("@GrpNm", Odbc.OdbcType.NVarChar, 80).Value = dgiGroupName.Trim
            Else
                OledbConnEvviTix3 = New OleDb.OleDbConnection(gStrConnectionStringDB1)
                cmdGroup = New OleDb.OleDbCommand("select * from dtAcAGrp55106 where GrpNm = ?", OledbConnEvviTix3)
                CType(cmdGroup, OleDb.OleDbCommand).Parameters.AddWithValue("@GrpNm", dgiGroupName.Trim)
            End If
            Try
                cmdGroup.Connection.Open()
                rdrGroup = cmdGroup.ExecuteReader
                ' If more than one row matches, each row overwrites the fields, so the last row
                ' read is shown.
                Do While rdrGroup.Read()
                    txtExtension.Text = rdrGroup.Item("ExtNo").ToString.Trim
                    txtQueueName.Text = rdrGroup.Item("lqueuDs").ToString.Trim
                    txtQueueAdd.Text = rdrGroup.Item("lqueuOn").ToString.Trim
                    txtQueueRemove.Text = rdrGroup.Item("lqueuOff").ToString.Trim
                    txtCodeID.Text = rdrGroup.Item("CodeID").ToString.Trim
                    cmbConceptID.Text = rdrGroup.Item("CpnyID").ToString.Trim
                Loop
                rdrGroup.Close()
                cmdGroup.Connection.Close()
            Catch ex As Exception
                ' The connection is also closed when Open, the read or a field lookup fails.
                ' Closing a connection that is already closed does nothing.
                cmdGroup.Connection.Close()
                UpdateLog("Error 623005 " & ex.Message, CurDir.Trim & "\Logfile.txt")
            End Try
        Catch ex As Exception
            UpdateLog("Error 623005 " & ex.Message, CurDir.Trim & "\Logfile.txt")
        End Try
    End Sub

    Private Sub tstbEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tstbEdit.Click, EditToolStripMenuItem.Click
        ' Users are added to or removed from the selected group only.
        If txtGroupName.Text.Trim = "" Then Exit Sub
        ' Editing only unlocks the user buttons and Save/Cancel. Nothing is read or written on
        ' entry.
        SetEditMode(True)
    End Sub

    ''' <summary>
    ''' Each add or remove is written when it is made, so saving shows the group's users again as
    ''' the database now holds them and goes back to view mode.
    ''' </summary>
    Private Sub tstbSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tstbSave.Click, SaveToolStripMenuItem.Click
        ' A failed reload is only logged, and the form still returns to view mode below.
        Try
            If txtGroupName.Text.Trim <> "" Then
                ' The tree and grid are rebuilt from the database, so they show exactly what the
                ' removals already wrote.
                fnDisplayAgentGroupsTreeview(txtGroupName.Text.Trim, twAssignedUsers, "Users", CInt(Val(cmbConceptID.Text)))
                fnDisplayAgentGroups(txtGroupName.Text.Trim, CInt(Val(cmbConceptID.Text)))
            End If
        Catch ex As Exception
            UpdateLog("Error 623005 " & ex.Message, CurDir.Trim & "\Logfile.txt")
        End Try
        SetEditMode(False)
    End Sub

    ''' <summary>
    ''' Cancel only leaves edit mode. Removals made while editing have already been written and stay
    ''' in place, and the tree keeps showing them without the removed nodes.
    ''' </summary>
    Private Sub tstbCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tstbCancel.Click, CancelToolStripMenuItem.Click
        SetEditMode(False)
    End Sub

    Private Sub tstbExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tstbExit.Click, ExitToolStripMenuItem.Click, ExitToolStripMenuItem1.Click
        ' Closing the form runs no save step, because every change is written when it is made.
        Me.Close()
    End Sub

End Class
