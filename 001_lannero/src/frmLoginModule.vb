''' <summary>
''' Dialer login. The caller sets boolVarLoginNivel and clears boolVarLoginGarantizado before
''' ShowDialog; VerificaUsuarioDialer checks the user and password, shows its own message when they
''' are not good, and on success fills the logged-in user's globals. Cancel closes without a login.
''' </summary>
Public Class frmLoginModule

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        If txtUser.Text.Trim = "" Then
            txtUser.Focus()
            Exit Sub
        End If
        If VerificaUsuarioDialer(txtUser.Text.Trim, txtPassword.Text.Trim) Then
            Me.Close()
        Else
            txtPassword.Text = ""
            txtPassword.Focus()
        End If
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

End Class
