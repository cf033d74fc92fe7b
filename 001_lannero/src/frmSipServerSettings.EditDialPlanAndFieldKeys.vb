Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System
Imports System.Data.OleDb
Imports MySql.Data.MySqlClient
Imports System.Net.Mail
Imports System.Security.Cryptography
Imports System.Data
Imports System.Data.Odbc

Partial Public Class frmSipServerSettings


    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Returns every non-empty dial plan entry stored for the account, trimmed and joined with "|",
    ''' with no trailing separator. The account looked up is the trimmed text of txtSipAccount.
    ''' Errors are logged and never raised, so the caller gets "" both when no rows exist and when
    ''' the query fails.
    ''' </summary>
    Public Function EditDialPlan(ByVal edpSipAccount As String) As String
        Dim vcomCommand As OleDbCommand
        Dim vcomCommand2 As Odbc.OdbcCommand
        Dim vdatReaderStatLib As OleDb.OleDbDataReader
        Dim vdatReaderStatLib2 As Odbc.OdbcDataReader
        Dim vstrSQL As String
        Dim vstrDialPlan As String
        Dim vstrReturnValue As String

        EditDialPlan = ""
        vstrSQL = ""
        vstrReturnValue = ""
        vstrDialPlan = ""
        Try
            ' A value of 1 sends the lookup through a stored procedure on sqlConncnConEvviTix over
            ' ODBC. Any other value reads the table directly over OleDb with a connection built
            ' from gStrConnectionStringDB1.
            If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then


                ' This is ODBC call-escape syntax. The single ? is the one positional parameter
                ' added below, so the text and the parameter count must change together.
                vstrSQL = "{call spGetSQLdtSpDpln92001 (?)}"


                vcomCommand2 = New Odbc.OdbcCommand(vstrSQL, sqlConncnConEvviTix)
                ' With ODBC, CommandType.StoredProcedure still needs the {call ...} form above; a
                ' bare procedure name is not enough.
                vcomCommand2.CommandType = CommandType.StoredProcedure
                Try
                    ' ODBC binds parameters by position, not by the "@AccNm" name, so only the
                    ' order of Add calls matters. The parameter is declared as 60 characters.
                    vcomCommand2.Parameters.Add("@AccNm", Odbc.OdbcType.NVarChar, 60).Value = Me.txtSipAccount.Text.Trim
                Catch ex As Exception
                    vcomCommand2.Dispose()
                End Try

                Try
                    ' The connection is opened here and closed again below, so it must be closed
                    ' when this runs. If it is already open, Open throws, and the handler then
                    ' closes it and logs the error.
                    sqlConncnConEvviTix.Open()
                    vdatReaderStatLib2 = vcomCommand2.ExecuteReader()

                    If vdatReaderStatLib2.HasRows Then
                        While vdatReaderStatLib2.Read()
                            ' A database null becomes "" through ToString and is skipped. A value
                            ' of only spaces passes this test and adds an empty entry, for example
                            ' "9||0034".
                            If Not String.IsNullOrEmpty(vdatReaderStatLib2("dpln").ToString) Then
                                ' Each entry is followed by "|". Rows "9", null and "0034" build
                                ' "9|0034|", and the trailing "|" is removed further down.
                                vstrDialPlan = VB.Trim(vstrDialPlan) & vdatReaderStatLib2("dpln").ToString.Trim & "|"
                            End If
                        End While
                    End If
                    sqlConncnConEvviTix.Close()
                Catch ex As Exception

                    sqlConncnConEvviTix.Close()
                    ' The code 840009 marks a failure in the ODBC branch. The log goes to
                    ' Logfile.txt in the process's current directory at the time of the call,
                    ' which is not necessarily the program's own folder.
                    UpdateLog("Error 840009 " & ex.Message, VB.CurDir.Trim & "\Logfile.txt")
                End Try

            Else
                ' OleDb placeholders are positional ? marks; named parameters are not supported in
                ' the command text.
                vstrSQL = "Select * from dtSpDpln92001 where AccNm = ?"

                Try
                    ' A new connection object is created on every call, replacing whatever
                    ' OledbConnEvviTix1 held before.
                    OledbConnEvviTix1 = New OleDb.OleDbConnection(gStrConnectionStringDB1)
                Catch exOleDb As Exception

                End Try
                vcomCommand = New OleDb.OleDbCommand(vstrSQL, OledbConnEvviTix1)
                vcomCommand.CommandType = CommandType.Text
                ' The name given to AddWithValue does not affect binding under OleDb. The value
                ' fills the ? marks in the order the parameters are added.
                vcomCommand.Parameters.AddWithValue("@AccNm", txtSipAccount.Text.Trim)
                Try
                    OledbConnEvviTix1.Open()
                    vdatReaderStatLib = vcomCommand.ExecuteReader()
                    If vdatReaderStatLib.HasRows Then
                        While vdatReaderStatLib.Read()
                            If Not String.IsNullOrEmpty(vdatReaderStatLib("dpln").ToString) Then
                                vstrDialPlan = VB.Trim(vstrDialPlan) & vdatReaderStatLib("dpln").ToString.Trim & "|"
                            End If
                        End While
                    End If
                    OledbConnEvviTix1.Close()
                    vdatReaderStatLib.Close()
                Catch ex As Exception

                    OledbConnEvviTix1.Close()
                    ' The code 840010 marks a failure in the OleDb branch, so the log shows which
                    ' database path failed.
                    UpdateLog("Error 840010 " & ex.Message, VB.CurDir.Trim & "\Logfile.txt")
                End Try

            End If

        Catch ex As Exception

            ' This outer handler catches failures outside the two inner Try blocks, such as
            ' building the ODBC command.
            UpdateLog("Error 811022 " & ex.Message, VB.CurDir.Trim & "\Logfile.txt")
        End Try
        ' Only one trailing "|" is removed. An empty result stays "", because VB.Right of ""
        ' returns "" and never equals "|".
        If VB.Right(VB.Trim(vstrDialPlan), 1) = "|" Then
            vstrReturnValue = VB.Left(vstrDialPlan.Trim, vstrDialPlan.Trim.Length - 1)
        Else
            vstrReturnValue = vstrDialPlan.Trim
        End If

        ' If a read fails partway through, the entries collected before the failure are still
        ' returned, so the result can be a partial list.
        Return vstrReturnValue
    End Function
    ''' <summary>
    ''' Cancelling the dialog leaves the current path unchanged.
    ''' </summary>
    Private Sub btnSelectPathRec_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelectPathRec.Click
        If FolderBrowserDialog1.ShowDialog = DialogResult.OK Then
            ' The stored path always ends with a backslash, so a file name can be appended
            ' directly. A drive root such as "C:\" already ends with one and becomes "C:\\".
            txtCallRecordPath.Text = FolderBrowserDialog1.SelectedPath & "\"
        End If

    End Sub
    ''' <summary>
    ''' A details window is opened for the account in column 0 of the current grid row. A blank cell
    ''' opens it with an empty Tag, just as btnNewSipUser_Click does for a new account.
    ''' </summary>
    Private Sub dgrdSipUsers_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgrdSipUsers.DoubleClick

        ' The flags and the timer are set before Show, because Show is modeless and returns at
        ' once. Nothing after it waits for the details window to close.
        vboolRefreshAfterSipUserEdit = True
        vboolRetorningRefreshAfterSipUserEdit = False
        TimerRefresh.Enabled = True
        Dim vstrSipAccount As String
        vstrSipAccount = ""
        If dgrdSipUsers.CurrentRowIndex >= 0 AndAlso Not String.IsNullOrEmpty(Convert.ToString(dgrdSipUsers.Item(dgrdSipUsers.CurrentRowIndex, 0))) Then
            vstrSipAccount = Convert.ToString(dgrdSipUsers.Item(dgrdSipUsers.CurrentRowIndex, 0))
        Else
            vstrSipAccount = ""
        End If
        Dim vfrmDialogSettingsOfSipAccount As New frmSipUserDetails
        ' Tag carries the account name into frmSipUserDetails, trimmed so spaces in the grid cell
        ' do not change the key.
        vfrmDialogSettingsOfSipAccount.Tag = vstrSipAccount.Trim
        vfrmDialogSettingsOfSipAccount.Show()

    End Sub

    Private Sub dgrdSipUsers_Navigate(ByVal sender As Object, ByVal ne As System.Windows.Forms.NavigateEventArgs)

    End Sub
    ''' <summary>
    ''' Opens an empty details window. The empty Tag is what distinguishes a new account from one
    ''' opened from the grid.
    ''' </summary>
    Private Sub btnNewSipUser_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnNewSipUser.Click

        vboolRefreshAfterSipUserEdit = True
        vboolRetorningRefreshAfterSipUserEdit = False
        TimerRefresh.Enabled = True

        Dim vfrmDialogSettingsOfSipAccount As New frmSipUserDetails
        vfrmDialogSettingsOfSipAccount.Tag = ""
        vfrmDialogSettingsOfSipAccount.Show()

    End Sub

    ''' <summary>
    ''' Enter and Down move focus to the next tab stop, Up to the previous one. Me.Controls.Count
    ''' And (...) works bitwise under Option Strict Off, with True as -1. With 12 controls and a
    ''' matching key, 12 And -1 = 12, which is nonzero and counts as True. With no match,
    ''' 12 And 0 = 0.
    ''' </summary>
    Private Sub txtEditSIPProxy_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtEditSIPProxy.KeyDown
        'Si pulsamos ENTER, FLECHA ARRIBA o FLECHA ABAJO
        If Me.Controls.Count And (e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down Or e.KeyCode = Keys.Enter) Then
            'El control actual será
            Dim vctrControl As Control = Me.ActiveControl
            '¿Pulsaron flecha hacia abajo?
            Dim vboolSentido As Boolean = e.KeyCode = Keys.Down
            '¿Pulsaron ENTER?
            If e.KeyCode = Keys.Enter Then
                vboolSentido = True
            End If
            'Buscar el siguiente un control que acepte el foco
            Do
                ' Reaching the end of the tab order returns Nothing, and the next pass starts
                ' again from the first control, so focus wraps around. The loop stops only on a
                ' control that can take focus and has TabStop set. If no such control exists, the
                ' loop does not end.
                vctrControl = Me.GetNextControl(vctrControl, vboolSentido)
            Loop Until Not vctrControl Is Nothing AndAlso vctrControl.CanFocus AndAlso vctrControl.TabStop
            'Establecemos el foco sobre el control buscado
            vctrControl.Focus()
        End If
    End Sub
    Private Sub txtEditSIPProxy_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtEditSIPProxy.KeyPress
        If (Not (char.IsDigit(e.KeyChar) Or e.KeyChar = ".") And Not char.IsControl(e.KeyChar)) Then


            ' Setting Handled drops the typed character. Text that arrives by pasting does not
            ' come through this handler.
            e.Handled = True
        End If
    End Sub
    Private Sub txtEditSIPProxy_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtEditSIPProxy.TextChanged


    End Sub
    ''' <summary>
    ''' Same Enter/Up/Down focus move as txtEditSIPProxy_KeyDown.
    ''' </summary>
    Private Sub txtSipAccount_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtSipAccount.KeyDown
        'Si pulsamos ENTER, FLECHA ARRIBA o FLECHA ABAJO
        If Me.Controls.Count And (e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down Or e.KeyCode = Keys.Enter) Then
            'El control actual será
            Dim vctrControl As Control = Me.ActiveControl
            '¿Pulsaron flecha hacia abajo?
            Dim vboolSentido As Boolean = e.KeyCode = Keys.Down
            '¿Pulsaron ENTER?
            If e.KeyCode = Keys.Enter Then
                vboolSentido = True
            End If
            'Buscar el siguiente un control que acepte el foco
            Do
                vctrControl = Me.GetNextControl(vctrControl, vboolSentido)
            Loop Until Not vctrControl Is Nothing AndAlso vctrControl.CanFocus AndAlso vctrControl.TabStop
            'Establecemos el foco sobre el control buscado
            vctrControl.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Every change is copied to vCtrlTextboxtxtSipAccountDefault, including changes made from
    ''' code.
    ''' </summary>
    Private Sub txtSipAccount_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSipAccount.TextChanged
        vCtrlTextboxtxtSipAccountDefault.Text = txtSipAccount.Text
    End Sub
    ''' <summary>
    ''' Same Enter/Up/Down focus move as txtEditSIPProxy_KeyDown.
    ''' </summary>
    Private Sub txtDialPlan_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtDialPlan.KeyDown
        'Si pulsamos ENTER, FLECHA ARRIBA o FLECHA ABAJO
        If Me.Controls.Count And (e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down Or e.KeyCode = Keys.Enter) Then
            'El control actual será
            Dim vctrControl As Control = Me.ActiveControl
            '¿Pulsaron flecha hacia abajo?
            Dim vboolSentido As Boolean = e.KeyCode = Keys.Down
            '¿Pulsaron ENTER?
            If e.KeyCode = Keys.Enter Then
                vboolSentido = True
            End If
            'Buscar el siguiente un control que acepte el foco
            Do
                vctrControl = Me.GetNextControl(vctrControl, vboolSentido)
            Loop Until Not vctrControl Is Nothing AndAlso vctrControl.CanFocus AndAlso vctrControl.TabStop
            'Establecemos el foco sobre el control buscado
            vctrControl.Focus()
        End If
    End Sub
    Private Sub txtDialPlan_TextChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDialPlan.TextChanged

    End Sub

    Private Sub chkPbxEnabled_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkPbxEnabled.CheckedChanged

    End Sub
    ''' <summary>
    ''' Same Enter/Up/Down focus move as txtEditSIPProxy_KeyDown.
    ''' </summary>
    Private Sub chkPbxEnabled_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles chkPbxEnabled.KeyDown
        'Si pulsamos ENTER, FLECHA ARRIBA o FLECHA ABAJO
        If Me.Controls.Count And (e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down Or e.KeyCode = Keys.Enter) Then
            'El control actual será
            Dim vctrControl As Control = Me.ActiveControl
            '¿Pulsaron flecha hacia abajo?
            Dim vboolSentido As Boolean = e.KeyCode = Keys.Down
            '¿Pulsaron ENTER?
            If e.KeyCode = Keys.Enter Then
                vboolSentido = True
            End If
            'Buscar el siguiente un control que acepte el foco
            Do
                vctrControl = Me.GetNextControl(vctrControl, vboolSentido)
            Loop Until Not vctrControl Is Nothing AndAlso vctrControl.CanFocus AndAlso vctrControl.TabStop
            'Establecemos el foco sobre el control buscado
            vctrControl.Focus()
        End If
    End Sub
    Private Sub chkEnabledHangupByRings_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkEnabledHangupByRings.CheckedChanged

    End Sub
    ''' <summary>
    ''' Same Enter/Up/Down focus move as txtEditSIPProxy_KeyDown.
    ''' </summary>
    Private Sub chkEnabledHangupByRings_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles chkEnabledHangupByRings.KeyDown
        'Si pulsamos ENTER, FLECHA ARRIBA o FLECHA ABAJO
        If Me.Controls.Count And (e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down Or e.KeyCode = Keys.Enter) Then
            'El control actual será
            Dim vctrControl As Control = Me.ActiveControl
            '¿Pulsaron flecha hacia abajo?
            Dim vboolSentido As Boolean = e.KeyCode = Keys.Down
            '¿Pulsaron ENTER?
            If e.KeyCode = Keys.Enter Then
                vboolSentido = True
            End If
            'Buscar el siguiente un control que acepte el foco
            Do
                vctrControl = Me.GetNextControl(vctrControl, vboolSentido)
            Loop Until Not vctrControl Is Nothing AndAlso vctrControl.CanFocus AndAlso vctrControl.TabStop
            'Establecemos el foco sobre el control buscado
            vctrControl.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Same Enter/Up/Down focus move as txtEditSIPProxy_KeyDown.
    ''' </summary>
    Private Sub txtTotalLines_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtTotalLines.KeyDown
        'Si pulsamos ENTER, FLECHA ARRIBA o FLECHA ABAJO
        If Me.Controls.Count And (e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down Or e.KeyCode = Keys.Enter) Then
            'El control actual será
            Dim vctrControl As Control = Me.ActiveControl
            '¿Pulsaron flecha hacia abajo?
            Dim vboolSentido As Boolean = e.KeyCode = Keys.Down
            '¿Pulsaron ENTER?
            If e.KeyCode = Keys.Enter Then
                vboolSentido = True
            End If
            'Buscar el siguiente un control que acepte el foco
            Do
                vctrControl = Me.GetNextControl(vctrControl, vboolSentido)
            Loop Until Not vctrControl Is Nothing AndAlso vctrControl.CanFocus AndAlso vctrControl.TabStop
            'Establecemos el foco sobre el control buscado
            vctrControl.Focus()
        End If
    End Sub
    ''' <summary>
    ''' This uses the same digit-and-dot filter as txtEditSIPProxy, so a value like "2.5" can be
    ''' typed into a line count.
    ''' </summary>
    Private Sub txtTotalLines_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtTotalLines.KeyPress
        If (Not (char.IsDigit(e.KeyChar) Or e.KeyChar = ".") And Not char.IsControl(e.KeyChar)) Then


            e.Handled = True
        End If
    End Sub
    Private Sub txtTotalLines_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtTotalLines.TextChanged
    End Sub
    ''' <summary>
    ''' Same Enter/Up/Down focus move as txtEditSIPProxy_KeyDown.
    ''' </summary>
    Private Sub txtTotalRingsToHangupOutb_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtTotalRingsToHangupOutb.KeyDown
        'Si pulsamos ENTER, FLECHA ARRIBA o FLECHA ABAJO
        If Me.Controls.Count And (e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down Or e.KeyCode = Keys.Enter) Then
            'El control actual será
            Dim vctrControl As Control = Me.ActiveControl
            '¿Pulsaron flecha hacia abajo?
            Dim vboolSentido As Boolean = e.KeyCode = Keys.Down
            '¿Pulsaron ENTER?
            If e.KeyCode = Keys.Enter Then
                vboolSentido = True
            End If
            'Buscar el siguiente un control que acepte el foco
            Do
                vctrControl = Me.GetNextControl(vctrControl, vboolSentido)
            Loop Until Not vctrControl Is Nothing AndAlso vctrControl.CanFocus AndAlso vctrControl.TabStop
            'Establecemos el foco sobre el control buscado
            vctrControl.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Same digit-and-dot filter as txtEditSIPProxy_KeyPress.
    ''' </summary>
    Private Sub txtTotalRingsToHangupOutb_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtTotalRingsToHangupOutb.KeyPress
        If (Not (char.IsDigit(e.KeyChar) Or e.KeyChar = ".") And Not char.IsControl(e.KeyChar)) Then

            e.Handled = True
        End If
    End Sub

    Private Sub txtTotalRingsToHangupOutb_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtTotalRingsToHangupOutb.TextChanged

    End Sub


    Private Sub chkHangupOnDisconnect_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkHangupOnDisconnect.CheckedChanged

    End Sub
    ''' <summary>
    ''' Same Enter/Up/Down focus move as txtEditSIPProxy_KeyDown.
    ''' </summary>
    Private Sub chkHangupOnDisconnect_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles chkHangupOnDisconnect.KeyDown
        'Si pulsamos ENTER, FLECHA ARRIBA o FLECHA ABAJO
        If Me.Controls.Count And (e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down Or e.KeyCode = Keys.Enter) Then
            'El control actual será
            Dim vctrControl As Control = Me.ActiveControl
            '¿Pulsaron flecha hacia abajo?
            Dim vboolSentido As Boolean = e.KeyCode = Keys.Down
            '¿Pulsaron ENTER?
            If e.KeyCode = Keys.Enter Then
                vboolSentido = True
            End If
            'Buscar el siguiente un control que acepte el foco
            Do
                vctrControl = Me.GetNextControl(vctrControl, vboolSentido)
            Loop Until Not vctrControl Is Nothing AndAlso vctrControl.CanFocus AndAlso vctrControl.TabStop
            'Establecemos el foco sobre el control buscado
            vctrControl.Focus()
        End If
    End Sub
    Private Sub chkAnswerMachineOn_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAnswerMachineOn.CheckedChanged

    End Sub
    ''' <summary>
    ''' Same Enter/Up/Down focus move as txtEditSIPProxy_KeyDown.
    ''' </summary>
    Private Sub chkAnswerMachineOn_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles chkAnswerMachineOn.KeyDown
        'Si pulsamos ENTER, FLECHA ARRIBA o FLECHA ABAJO
        If Me.Controls.Count And (e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down Or e.KeyCode = Keys.Enter) Then
            'El control actual será
            Dim vctrControl As Control = Me.ActiveControl
            '¿Pulsaron flecha hacia abajo?
            Dim vboolSentido As Boolean = e.KeyCode = Keys.Down
            '¿Pulsaron ENTER?
            If e.KeyCode = Keys.Enter Then
                vboolSentido = True
            End If
            'Buscar el siguiente un control que acepte el foco
            Do
                vctrControl = Me.GetNextControl(vctrControl, vboolSentido)
            Loop Until Not vctrControl Is Nothing AndAlso vctrControl.CanFocus AndAlso vctrControl.TabStop
            'Establecemos el foco sobre el control buscado
            vctrControl.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Same Enter/Up/Down focus move as txtEditSIPProxy_KeyDown.
    ''' </summary>
    Private Sub txtEditOutBoundProxy_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtEditOutBoundProxy.KeyDown
        'Si pulsamos ENTER, FLECHA ARRIBA o FLECHA ABAJO
        If Me.Controls.Count And (e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down Or e.KeyCode = Keys.Enter) Then
            'El control actual será
            Dim vctrControl As Control = Me.ActiveControl
            '¿Pulsaron flecha hacia abajo?
            Dim vboolSentido As Boolean = e.KeyCode = Keys.Down
            '¿Pulsaron ENTER?
            If e.KeyCode = Keys.Enter Then
                vboolSentido = True
            End If
            'Buscar el siguiente un control que acepte el foco
            Do
                vctrControl = Me.GetNextControl(vctrControl, vboolSentido)
            Loop Until Not vctrControl Is Nothing AndAlso vctrControl.CanFocus AndAlso vctrControl.TabStop
            'Establecemos el foco sobre el control buscado
            vctrControl.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Same digit-and-dot filter as txtEditSIPProxy_KeyPress, so only a dotted numeric address can
    ''' be typed.
    ''' </summary>
    Private Sub txtEditOutBoundProxy_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtEditOutBoundProxy.KeyPress
        If (Not (char.IsDigit(e.KeyChar) Or e.KeyChar = ".") And Not char.IsControl(e.KeyChar)) Then
            e.Handled = True
        End If
    End Sub
    Private Sub txtEditOutBoundProxy_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtEditOutBoundProxy.TextChanged
    End Sub
    Private Sub chkCheckRegisterToProxy_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkCheckRegisterToProxy.CheckedChanged

    End Sub
    ''' <summary>
    ''' Same Enter/Up/Down focus move as txtEditSIPProxy_KeyDown.
    ''' </summary>
    Private Sub chkCheckRegisterToProxy_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles chkCheckRegisterToProxy.KeyDown
        'Si pulsamos ENTER, FLECHA ARRIBA o FLECHA ABAJO
        If Me.Controls.Count And (e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down Or e.KeyCode = Keys.Enter) Then
            'El control actual será
            Dim vctrControl As Control = Me.ActiveControl
            '¿Pulsaron flecha hacia abajo?
            Dim vboolSentido As Boolean = e.KeyCode = Keys.Down
            '¿Pulsaron ENTER?
            If e.KeyCode = Keys.Enter Then
                vboolSentido = True
            End If
            'Buscar el siguiente un control que acepte el foco
            Do
                vctrControl = Me.GetNextControl(vctrControl, vboolSentido)
            Loop Until Not vctrControl Is Nothing AndAlso vctrControl.CanFocus AndAlso vctrControl.TabStop
            'Establecemos el foco sobre el control buscado
            vctrControl.Focus()
        End If
    End Sub
    Private Sub chkUseGeneralSipProxy_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkUseGeneralSipProxy.CheckedChanged

    End Sub

    ''' <summary>
    ''' Same Enter/Up/Down focus move as txtEditSIPProxy_KeyDown.
    ''' </summary>
    Private Sub chkUseGeneralSipProxy_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles chkUseGeneralSipProxy.KeyDown
        'Si pulsamos ENTER, FLECHA ARRIBA o FLECHA ABAJO
        If Me.Controls.Count And (e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down Or e.KeyCode = Keys.Enter) Then
            'El control actual será
            Dim vctrControl As Control = Me.ActiveControl
            '¿Pulsaron flecha hacia abajo?
            Dim vboolSentido As Boolean = e.KeyCode = Keys.Down
            '¿Pulsaron ENTER?
            If e.KeyCode = Keys.Enter Then
                vboolSentido = True
            End If
            'Buscar el siguiente un control que acepte el foco
            Do
                vctrControl = Me.GetNextControl(vctrControl, vboolSentido)
            Loop Until Not vctrControl Is Nothing AndAlso vctrControl.CanFocus AndAlso vctrControl.TabStop
            'Establecemos el foco sobre el control buscado
            vctrControl.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Only Enter moves focus here, so Up and Down keep their normal combo box behaviour of
    ''' changing the selection.
    ''' </summary>
    Private Sub cmbDomainBackup_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbDomainBackup.KeyDown
        'Si pulsamos ENTER, FLECHA ARRIBA o FLECHA ABAJO
        If Me.Controls.Count And (e.KeyCode = Keys.Enter) Then
            'El control actual será
            Dim vctrControl As Control = Me.ActiveControl
            '¿Pulsaron flecha hacia abajo?
            Dim vboolSentido As Boolean = e.KeyCode = Keys.Down
            '¿Pulsaron ENTER o flecha hacia arriba?
            If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Up Then
                ' Only Enter reaches this point, so the direction is always forward.
                vboolSentido = True
            End If
            'Buscar el siguiente un control que acepte el foco
            Do
                vctrControl = Me.GetNextControl(vctrControl, vboolSentido)
            Loop Until Not vctrControl Is Nothing AndAlso vctrControl.CanFocus AndAlso vctrControl.TabStop
            'Establecemos el foco sobre el control buscado
            vctrControl.Focus()
        End If
    End Sub

    Private Sub cmbDomainBackup_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbDomainBackup.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Same Enter/Up/Down focus move as txtEditSIPProxy_KeyDown.
    ''' </summary>
    Private Sub txtEditLoginId_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtEditLoginId.KeyDown
        'Si pulsamos ENTER, FLECHA ARRIBA o FLECHA ABAJO
        If Me.Controls.Count And (e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down Or e.KeyCode = Keys.Enter) Then
            'El control actual será
            Dim vctrControl As Control = Me.ActiveControl
            '¿Pulsaron flecha hacia abajo?
            Dim vboolSentido As Boolean = e.KeyCode = Keys.Down
            '¿Pulsaron ENTER?
            If e.KeyCode = Keys.Enter Then
                vboolSentido = True
            End If
            'Buscar el siguiente un control que acepte el foco
            Do
                vctrControl = Me.GetNextControl(vctrControl, vboolSentido)
            Loop Until Not vctrControl Is Nothing AndAlso vctrControl.CanFocus AndAlso vctrControl.TabStop
            'Establecemos el foco sobre el control buscado
            vctrControl.Focus()
        End If
    End Sub

    Private Sub txtEditLoginId_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtEditLoginId.TextChanged

    End Sub
    ''' <summary>
    ''' Same Enter/Up/Down focus move as txtEditSIPProxy_KeyDown.
    ''' </summary>
    Private Sub txtEditLoginPwd_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtEditLoginPwd.KeyDown
        'Si pulsamos ENTER, FLECHA ARRIBA o FLECHA ABAJO
        If Me.Controls.Count And (e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down Or e.KeyCode = Keys.Enter) Then
            'El control actual será
            Dim vctrControl As Control = Me.ActiveControl
            '¿Pulsaron flecha hacia abajo?
            Dim vboolSentido As Boolean = e.KeyCode = Keys.Down
            '¿Pulsaron ENTER?
            If e.KeyCode = Keys.Enter Then
                vboolSentido = True
            End If
            'Buscar el siguiente un control que acepte el foco
            Do
                vctrControl = Me.GetNextControl(vctrControl, vboolSentido)
            Loop Until Not vctrControl Is Nothing AndAlso vctrControl.CanFocus AndAlso vctrControl.TabStop
            'Establecemos el foco sobre el control buscado
            vctrControl.Focus()
        End If
    End Sub

    Private Sub txtEditLoginPwd_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtEditLoginPwd.TextChanged

    End Sub
    ''' <summary>
    ''' Same Enter/Up/Down focus move as txtEditSIPProxy_KeyDown.
    ''' </summary>
    Private Sub txtEditDisplayName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtEditDisplayName.KeyDown
        'Si pulsamos ENTER, FLECHA ARRIBA o FLECHA ABAJO
        If Me.Controls.Count And (e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down Or e.KeyCode = Keys.Enter) Then
            'El control actual será
            Dim vctrControl As Control = Me.ActiveControl
            '¿Pulsaron flecha hacia abajo?
            Dim vboolSentido As Boolean = e.KeyCode = Keys.Down
            '¿Pulsaron ENTER?
            If e.KeyCode = Keys.Enter Then
                vboolSentido = True
            End If
            'Buscar el siguiente un control que acepte el foco
            Do
                vctrControl = Me.GetNextControl(vctrControl, vboolSentido)
            Loop Until Not vctrControl Is Nothing AndAlso vctrControl.CanFocus AndAlso vctrControl.TabStop
            'Establecemos el foco sobre el control buscado
            vctrControl.Focus()
        End If
    End Sub

    Private Sub txtEditDisplayName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtEditDisplayName.TextChanged

    End Sub
    ''' <summary>
    ''' Same Enter/Up/Down focus move as txtEditSIPProxy_KeyDown.
    ''' </summary>
    Private Sub txtAuthenticateID_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtAuthenticateID.KeyDown
        'Si pulsamos ENTER, FLECHA ARRIBA o FLECHA ABAJO
        If Me.Controls.Count And (e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down Or e.KeyCode = Keys.Enter) Then
            'El control actual será
            Dim vctrControl As Control = Me.ActiveControl
            '¿Pulsaron flecha hacia abajo?
            Dim vboolSentido As Boolean = e.KeyCode = Keys.Down
            '¿Pulsaron ENTER?
            If e.KeyCode = Keys.Enter Then
                vboolSentido = True
            End If
            'Buscar el siguiente un control que acepte el foco
            Do
                vctrControl = Me.GetNextControl(vctrControl, vboolSentido)
            Loop Until Not vctrControl Is Nothing AndAlso vctrControl.CanFocus AndAlso vctrControl.TabStop
            'Establecemos el foco sobre el control buscado
            vctrControl.Focus()
        End If
    End Sub

    Private Sub txtAuthenticateID_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtAuthenticateID.TextChanged

    End Sub
    Private Sub chkUseGeneralSipInfo_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkUseGeneralSipInfo.CheckedChanged

    End Sub

    ''' <summary>
    ''' Same Enter/Up/Down focus move as txtEditSIPProxy_KeyDown.
    ''' </summary>
    Private Sub chkUseGeneralSipInfo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles chkUseGeneralSipInfo.KeyDown
        'Si pulsamos ENTER, FLECHA ARRIBA o FLECHA ABAJO
        If Me.Controls.Count And (e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down Or e.KeyCode = Keys.Enter) Then
            'El control actual será
            Dim vctrControl As Control = Me.ActiveControl
            '¿Pulsaron flecha hacia abajo?
            Dim vboolSentido As Boolean = e.KeyCode = Keys.Down
            '¿Pulsaron ENTER?
            If e.KeyCode = Keys.Enter Then
                vboolSentido = True
            End If
            'Buscar el siguiente un control que acepte el foco
            Do
                vctrControl = Me.GetNextControl(vctrControl, vboolSentido)
            Loop Until Not vctrControl Is Nothing AndAlso vctrControl.CanFocus AndAlso vctrControl.TabStop
            'Establecemos el foco sobre el control buscado
            vctrControl.Focus()
        End If
    End Sub
    Private Sub chkUseGeneralDisplayName_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkUseGeneralDisplayName.CheckedChanged

    End Sub

    ''' <summary>
    ''' Same Enter/Up/Down focus move as txtEditSIPProxy_KeyDown.
    ''' </summary>
    Private Sub chkUseGeneralDisplayName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles chkUseGeneralDisplayName.KeyDown
        'Si pulsamos ENTER, FLECHA ARRIBA o FLECHA ABAJO
        If Me.Controls.Count And (e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down Or e.KeyCode = Keys.Enter) Then
            'El control actual será
            Dim vctrControl As Control = Me.ActiveControl
            '¿Pulsaron flecha hacia abajo?
            Dim vboolSentido As Boolean = e.KeyCode = Keys.Down
            '¿Pulsaron ENTER?
            If e.KeyCode = Keys.Enter Then
                vboolSentido = True
            End If
            'Buscar el siguiente un control que acepte el foco
            Do
                vctrControl = Me.GetNextControl(vctrControl, vboolSentido)
            Loop Until Not vctrControl Is Nothing AndAlso vctrControl.CanFocus AndAlso vctrControl.TabStop
            'Establecemos el foco sobre el control buscado
            vctrControl.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Same Enter/Up/Down focus move as txtEditSIPProxy_KeyDown.
    ''' </summary>
    Private Sub txtCallRecordPath_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCallRecordPath.KeyDown
        'Si pulsamos ENTER, FLECHA ARRIBA o FLECHA ABAJO
        If Me.Controls.Count And (e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down Or e.KeyCode = Keys.Enter) Then
            'El control actual será
            Dim vctrControl As Control = Me.ActiveControl
            '¿Pulsaron flecha hacia abajo?
            Dim vboolSentido As Boolean = e.KeyCode = Keys.Down
            '¿Pulsaron ENTER?
            If e.KeyCode = Keys.Enter Then
                vboolSentido = True
            End If
            'Buscar el siguiente un control que acepte el foco
            Do
                vctrControl = Me.GetNextControl(vctrControl, vboolSentido)
            Loop Until Not vctrControl Is Nothing AndAlso vctrControl.CanFocus AndAlso vctrControl.TabStop
            'Establecemos el foco sobre el control buscado
            vctrControl.Focus()
        End If
    End Sub

    Private Sub txtCallRecordPath_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCallRecordPath.TextChanged

    End Sub
    ''' <summary>
    ''' Same Enter/Up/Down focus move as txtEditSIPProxy_KeyDown.
    ''' </summary>
    Private Sub txtEditLoginIdPre_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtEditLoginIdPre.KeyDown
        'Si pulsamos ENTER, FLECHA ARRIBA o FLECHA ABAJO
        If Me.Controls.Count And (e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down Or e.KeyCode = Keys.Enter) Then
            'El control actual será
            Dim vctrControl As Control = Me.ActiveControl
            '¿Pulsaron flecha hacia abajo?
            Dim vboolSentido As Boolean = e.KeyCode = Keys.Down
            '¿Pulsaron ENTER?
            If e.KeyCode = Keys.Enter Then
                vboolSentido = True
            End If
            'Buscar el siguiente un control que acepte el foco
            Do
                vctrControl = Me.GetNextControl(vctrControl, vboolSentido)
            Loop Until Not vctrControl Is Nothing AndAlso vctrControl.CanFocus AndAlso vctrControl.TabStop
            'Establecemos el foco sobre el control buscado
            vctrControl.Focus()
        End If
    End Sub
    Private Sub txtEditLoginIdPre_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtEditLoginIdPre.TextChanged

    End Sub
    ''' <summary>
    ''' Same Enter/Up/Down focus move as txtEditSIPProxy_KeyDown.
    ''' </summary>
    Private Sub txtEditLoginPwdPre_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtEditLoginPwdPre.KeyDown
        'Si pulsamos ENTER, FLECHA ARRIBA o FLECHA ABAJO
        If Me.Controls.Count And (e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down Or e.KeyCode = Keys.Enter) Then
            'El control actual será
            Dim vctrControl As Control = Me.ActiveControl
            '¿Pulsaron flecha hacia abajo?
            Dim vboolSentido As Boolean = e.KeyCode = Keys.Down
            '¿Pulsaron ENTER?
            If e.KeyCode = Keys.Enter Then
                vboolSentido = True
            End If
            'Buscar el siguiente un control que acepte el foco
            Do
                vctrControl = Me.GetNextControl(vctrControl, vboolSentido)
            Loop Until Not vctrControl Is Nothing AndAlso vctrControl.CanFocus AndAlso vctrControl.TabStop
            'Establecemos el foco sobre el control buscado
            vctrControl.Focus()
        End If
    End Sub

    Private Sub txtEditLoginPwdPre_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtEditLoginPwdPre.TextChanged

    End Sub
    ''' <summary>
    ''' Same Enter/Up/Down focus move as txtEditSIPProxy_KeyDown.
    ''' </summary>
    Private Sub txtTotalLinesPre_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtTotalLinesPre.KeyDown
        'Si pulsamos ENTER, FLECHA ARRIBA o FLECHA ABAJO
        If Me.Controls.Count And (e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down Or e.KeyCode = Keys.Enter) Then
            'El control actual será
            Dim vctrControl As Control = Me.ActiveControl
            '¿Pulsaron flecha hacia abajo?
            Dim vboolSentido As Boolean = e.KeyCode = Keys.Down
            '¿Pulsaron ENTER?
            If e.KeyCode = Keys.Enter Then
                vboolSentido = True
            End If
            'Buscar el siguiente un control que acepte el foco
            Do
                vctrControl = Me.GetNextControl(vctrControl, vboolSentido)
            Loop Until Not vctrControl Is Nothing AndAlso vctrControl.CanFocus AndAlso vctrControl.TabStop
            'Establecemos el foco sobre el control buscado
            vctrControl.Focus()
        End If
    End Sub

    Private Sub txtTotalLinesPre_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtTotalLinesPre.TextChanged

    End Sub
    ''' <summary>
    ''' Same Enter/Up/Down focus move as txtEditSIPProxy_KeyDown.
    ''' </summary>
    Private Sub txtEditLoginIdBro_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtEditLoginIdBro.KeyDown
        'Si pulsamos ENTER, FLECHA ARRIBA o FLECHA ABAJO
        If Me.Controls.Count And (e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down Or e.KeyCode = Keys.Enter) Then
            'El control actual será
            Dim vctrControl As Control = Me.ActiveControl
            '¿Pulsaron flecha hacia abajo?
            Dim vboolSentido As Boolean = e.KeyCode = Keys.Down
            '¿Pulsaron ENTER?
            If e.KeyCode = Keys.Enter Then
                vboolSentido = True
            End If
            'Buscar el siguiente un control que acepte el foco
            Do
                vctrControl = Me.GetNextControl(vctrControl, vboolSentido)
            Loop Until Not vctrControl Is Nothing AndAlso vctrControl.CanFocus AndAlso vctrControl.TabStop
            'Establecemos el foco sobre el control buscado
            vctrControl.Focus()
        End If
    End Sub

    Private Sub txtEditLoginIdBro_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtEditLoginIdBro.TextChanged

    End Sub
    ''' <summary>
    ''' Same Enter/Up/Down focus move as txtEditSIPProxy_KeyDown.
    ''' </summary>
    Private Sub txtTotalLinesBro_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtTotalLinesBro.KeyDown
        'Si pulsamos ENTER, FLECHA ARRIBA o FLECHA ABAJO
        If Me.Controls.Count And (e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down Or e.KeyCode = Keys.Enter) Then
            'El control actual será
            Dim vctrControl As Control = Me.ActiveControl
            '¿Pulsaron flecha hacia abajo?
            Dim vboolSentido As Boolean = e.KeyCode = Keys.Down
            '¿Pulsaron ENTER?
            If e.KeyCode = Keys.Enter Then
                vboolSentido = True
            End If
            'Buscar el siguiente un control que acepte el foco
            Do
                vctrControl = Me.GetNextControl(vctrControl, vboolSentido)
            Loop Until Not vctrControl Is Nothing AndAlso vctrControl.CanFocus AndAlso vctrControl.TabStop
            'Establecemos el foco sobre el control buscado
            vctrControl.Focus()
        End If
    End Sub

    Private Sub txtTotalLinesBro_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtTotalLinesBro.TextChanged

    End Sub
    ''' <summary>
    ''' Same Enter/Up/Down focus move as txtEditSIPProxy_KeyDown.
    ''' </summary>
    Private Sub txtEditLoginIdAcd_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtEditLoginIdAcd.KeyDown
        'Si pulsamos ENTER, FLECHA ARRIBA o FLECHA ABAJO
        If Me.Controls.Count And (e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down Or e.KeyCode = Keys.Enter) Then
            'El control actual será
            Dim vctrControl As Control = Me.ActiveControl
            '¿Pulsaron flecha hacia abajo?
            Dim vboolSentido As Boolean = e.KeyCode = Keys.Down
            '¿Pulsaron ENTER?
            If e.KeyCode = Keys.Enter Then
                vboolSentido = True
            End If
            'Buscar el siguiente un control que acepte el foco
            Do
                vctrControl = Me.GetNextControl(vctrControl, vboolSentido)
            Loop Until Not vctrControl Is Nothing AndAlso vctrControl.CanFocus AndAlso vctrControl.TabStop
            'Establecemos el foco sobre el control buscado
            vctrControl.Focus()
        End If
    End Sub

    Private Sub txtEditLoginIdAcd_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtEditLoginIdAcd.TextChanged

    End Sub

End Class
