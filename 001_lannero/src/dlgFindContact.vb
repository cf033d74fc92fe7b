''' <summary>
''' Customer search. It opens with the name in Tag, lists the customers whose name or phone holds
''' the text typed, and hands the chosen customer's phone back through m_gvstrcustomernameselected
''' and vboolExecutingQueryReturnClient, which the caller's TimerQuery reads.
''' </summary>
Public Class dlgFindContact

    Private Sub dlgFindContact_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        If Me.Tag IsNot Nothing Then txtFindValue.Text = Me.Tag.ToString.Trim
        If txtFindValue.Text.Trim <> "" Then btnFind_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Lists the customers (dtCtMstr10101) whose name or phone contains the text typed.
    ''' </summary>
    Private Sub btnFind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFind.Click
        Dim vstrPattern As String = "%" & txtFindValue.Text.Trim & "%"
        dgrdContacts.DataSource = FindDataRowsSpOledb(Nothing, "{call spGetSQLSContactpdtctMstr10101SrcNm (?,?)}", _
            "SELECT ph, nm, addr, cty FROM dtCtMstr10101 WHERE nm LIKE ? OR ph LIKE ? ORDER BY nm", vstrPattern, vstrPattern)
    End Sub

    ''' <summary>
    ''' Hands the phone of the chosen customer to the caller and closes.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        If dgrdContacts.CurrentRow Is Nothing OrElse Not dgrdContacts.Columns.Contains("ph") Then Exit Sub
        m_gvstrcustomernameselected = dgrdContacts.CurrentRow.Cells("ph").FormattedValue.ToString.Trim
        vboolExecutingQueryReturnClient = True
        Me.Close()
    End Sub

    Private Sub dgrdContacts_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgrdContacts.CellDoubleClick
        If e.RowIndex >= 0 Then btnOK_Click(sender, e)
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

End Class
