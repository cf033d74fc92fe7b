''' <summary>
''' Asks a supervisor for user name and password before an action that needs a higher level. The
''' caller sets boolVarLoginNivel and clears boolLoginNivelAutorizado before ShowDialog;
''' VerificaUsuarioClaveAutoriza sets boolLoginNivelAutorizado only for a valid user whose level is
''' at least boolVarLoginNivel. Cancel leaves it False.
''' </summary>
Public Class frmAuthorization

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        If txtUser.Text.Trim = "" Then
            txtUser.Focus()
            Exit Sub
        End If
        ' The check shows its own message when the user, the password or the level is not good,
        ' and the dialog then stays open for another try.
        If VerificaUsuarioClaveAutoriza(txtUser.Text.Trim, txtPassword.Text.Trim) Then
            g_vstrUserAgentAuthorized = txtUser.Text.Trim
            Me.Close()
        Else
            txtPassword.Text = ""
            txtPassword.Focus()
        End If
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        boolLoginNivelAutorizado = False
        Me.Close()
    End Sub

End Class
