''' <summary>
''' Shows a call message to the agent: the text given in Tag, read-only, until OK is pressed.
''' </summary>
Public Class dlgShowCallMsg

    Private Sub dlgShowCallMsg_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        If Me.Tag IsNot Nothing Then txtCallMsg.Text = Me.Tag.ToString.Trim
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Me.Close()
    End Sub

End Class
