' Lets the user move through the settings form with Up, Down and Enter as well as Tab, and loads
' rows from a database into a tree view and the backup-domain combo box. Each navigation handler
' repeats the same routine. Starting from the active control, it steps through the tab order,
' forward for Down and Enter and backward for Up, until it reaches a control that can take focus
' and is a tab stop. The two fill routines, one over ODBC and one over OLE DB, share one shape:
' clear the tree and the combo, add a root node keyed R0, run the query, then add one child node
' and one combo item for each row whose display field is not empty. The CheckedChanged and
' TextChanged handlers have empty bodies and do nothing.
Imports System.Data.OleDb
Imports System.Data.Odbc

Partial Public Class frmSipSettingslte
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shared by the eight path and message text boxes. Any other key is left alone, so normal
    ''' typing and editing keep working.
    ''' </summary>
    Private Sub txtCallMessagePath_KeyDown(sender As Object, e As KeyEventArgs) Handles txtCallMessagePath.KeyDown, _
        txtCallRecordPath.KeyDown, txtDeletemsg.KeyDown, txtEdPlayBackFile.KeyDown, txtNextmsg.KeyDown, _
        txtPickupMessages.KeyDown, txtPlaymsg.KeyDown, txtRepeatmsg.KeyDown
        'Mueve el foco
        If Not Me.Controls.Count = 0 AndAlso (e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down Or e.KeyCode = Keys.Enter) Then
            ' The search starts from the form's active control, which may be a nested control
            ' rather than the box that raised the event.
            Dim ctrl As Control = Me.ActiveControl
            ' Down moves forward in the tab order. Up leaves goDown False, so GetNextControl
            ' searches backward.
            Dim goDown As Boolean = e.KeyCode = Keys.Down
            ' Enter acts like Down, so pressing Enter in a field moves on to the next field.
            If e.KeyCode = Keys.Enter Then goDown = True
            ' The loop repeats until it finds a usable control. For example, a disabled checkbox
            ' or a control with TabStop False is skipped, and the search continues from it.
            Do
                ' At the end of the tab order GetNextControl returns Nothing. The next pass is
                ' then made from Nothing, which restarts the search at the start (forward) or the
                ' end (backward) of the form's order.
                ctrl = Me.GetNextControl(ctrl, goDown)
            Loop While ctrl Is Nothing OrElse Not ctrl.CanFocus OrElse Not ctrl.TabStop
            ctrl.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Raised by the same eight boxes as the KeyDown handler above, but it performs no action.
    ''' </summary>
    Private Sub txtCallMessagePath_TextChanged(sender As Object, e As EventArgs) Handles txtCallMessagePath.TextChanged, _
        txtCallRecordPath.TextChanged, txtDeletemsg.TextChanged, txtEdPlayBackFile.TextChanged, txtNextmsg.TextChanged, _
        txtPickupMessages.TextChanged, txtPlaymsg.TextChanged, txtRepeatmsg.TextChanged

    End Sub

    Private Sub chkCheckGSM610_CheckedChanged(sender As Object, e As EventArgs) Handles chkCheckGSM610.CheckedChanged

    End Sub

    ''' <summary>
    ''' Same focus routine as the text boxes. Only Up, Down and Enter are intercepted, so Space
    ''' still toggles this checkbox while Enter moves on to the next field.
    ''' </summary>
    Private Sub chkCheckGSM610_KeyDown(sender As Object, e As KeyEventArgs) Handles chkCheckGSM610.KeyDown
        'Mueve el foco
        If Not Me.Controls.Count = 0 AndAlso (e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down Or e.KeyCode = Keys.Enter) Then
            Dim ctrl As Control = Me.ActiveControl
            Dim goDown As Boolean = e.KeyCode = Keys.Down
            If e.KeyCode = Keys.Enter Then goDown = True
            Do
                ctrl = Me.GetNextControl(ctrl, goDown)
            Loop While ctrl Is Nothing OrElse Not ctrl.CanFocus OrElse Not ctrl.TabStop
            ctrl.Focus()
        End If
    End Sub

    Private Sub chkCheckiLBC_CheckedChanged(sender As Object, e As EventArgs) Handles chkCheckiLBC.CheckedChanged

    End Sub

    ''' <summary>
    ''' Same Up/Down/Enter focus movement as the handlers above.
    ''' </summary>
    Private Sub chkCheckiLBC_KeyDown(sender As Object, e As KeyEventArgs) Handles chkCheckiLBC.KeyDown
        'Mueve el foco
        If Not Me.Controls.Count = 0 AndAlso (e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down Or e.KeyCode = Keys.Enter) Then
            Dim ctrl As Control = Me.ActiveControl
            Dim goDown As Boolean = e.KeyCode = Keys.Down
            If e.KeyCode = Keys.Enter Then goDown = True
            Do
                ctrl = Me.GetNextControl(ctrl, goDown)
            Loop While ctrl Is Nothing OrElse Not ctrl.CanFocus OrElse Not ctrl.TabStop
            ctrl.Focus()
        End If
    End Sub

    Private Sub chkCheckG711A_CheckedChanged(sender As Object, e As EventArgs) Handles chkCheckG711A.CheckedChanged

    End Sub

    ''' <summary>
    ''' Same focus routine. Up from here reaches the previous focusable tab stop, not necessarily
    ''' the control drawn above it.
    ''' </summary>
    Private Sub chkCheckG711A_KeyDown(sender As Object, e As KeyEventArgs) Handles chkCheckG711A.KeyDown
        'Mueve el foco
        If Not Me.Controls.Count = 0 AndAlso (e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down Or e.KeyCode = Keys.Enter) Then
            Dim ctrl As Control = Me.ActiveControl
            Dim goDown As Boolean = e.KeyCode = Keys.Down
            If e.KeyCode = Keys.Enter Then goDown = True
            Do
                ctrl = Me.GetNextControl(ctrl, goDown)
            Loop While ctrl Is Nothing OrElse Not ctrl.CanFocus OrElse Not ctrl.TabStop
            ctrl.Focus()
        End If
    End Sub

    Private Sub chkCheckG711U_CheckedChanged(sender As Object, e As EventArgs) Handles chkCheckG711U.CheckedChanged

    End Sub

    ''' <summary>
    ''' Same Up/Down/Enter focus movement.
    ''' </summary>
    Private Sub chkCheckG711U_KeyDown(sender As Object, e As KeyEventArgs) Handles chkCheckG711U.KeyDown
        'Mueve el foco
        If Not Me.Controls.Count = 0 AndAlso (e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down Or e.KeyCode = Keys.Enter) Then
            Dim ctrl As Control = Me.ActiveControl
            Dim goDown As Boolean = e.KeyCode = Keys.Down
            If e.KeyCode = Keys.Enter Then goDown = True
            Do
                ctrl = Me.GetNextControl(ctrl, goDown)
            Loop While ctrl Is Nothing OrElse Not ctrl.CanFocus OrElse Not ctrl.TabStop
            ctrl.Focus()
        End If
    End Sub

    Private Sub chkCheckEchoCancel_CheckedChanged(sender As Object, e As EventArgs) Handles chkCheckEchoCancel.CheckedChanged

    End Sub

    ''' <summary>
    ''' Same focus routine, and the same skipping of controls that are disabled or not tab stops.
    ''' </summary>
    Private Sub chkCheckEchoCancel_KeyDown(sender As Object, e As KeyEventArgs) Handles chkCheckEchoCancel.KeyDown
        'Mueve el foco
        If Not Me.Controls.Count = 0 AndAlso (e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down Or e.KeyCode = Keys.Enter) Then
            Dim ctrl As Control = Me.ActiveControl
            Dim goDown As Boolean = e.KeyCode = Keys.Down
            If e.KeyCode = Keys.Enter Then goDown = True
            Do
                ctrl = Me.GetNextControl(ctrl, goDown)
            Loop While ctrl Is Nothing OrElse Not ctrl.CanFocus OrElse Not ctrl.TabStop
            ctrl.Focus()
        End If
    End Sub

    Private Sub chkCheckAGC_CheckedChanged(sender As Object, e As EventArgs) Handles chkCheckAGC.CheckedChanged

    End Sub

    ''' <summary>
    ''' Same Up/Down/Enter focus movement.
    ''' </summary>
    Private Sub chkCheckAGC_KeyDown(sender As Object, e As KeyEventArgs) Handles chkCheckAGC.KeyDown
        'Mueve el foco
        If Not Me.Controls.Count = 0 AndAlso (e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down Or e.KeyCode = Keys.Enter) Then
            Dim ctrl As Control = Me.ActiveControl
            Dim goDown As Boolean = e.KeyCode = Keys.Down
            If e.KeyCode = Keys.Enter Then goDown = True
            Do
                ctrl = Me.GetNextControl(ctrl, goDown)
            Loop While ctrl Is Nothing OrElse Not ctrl.CanFocus OrElse Not ctrl.TabStop
            ctrl.Focus()
        End If
    End Sub

    Private Sub chkCheckMicBoost_CheckedChanged(sender As Object, e As EventArgs) Handles chkCheckMicBoost.CheckedChanged

    End Sub

    ''' <summary>
    ''' Same focus routine as the other checkboxes.
    ''' </summary>
    Private Sub chkCheckMicBoost_KeyDown(sender As Object, e As KeyEventArgs) Handles chkCheckMicBoost.KeyDown
        'Mueve el foco
        If Not Me.Controls.Count = 0 AndAlso (e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down Or e.KeyCode = Keys.Enter) Then
            Dim ctrl As Control = Me.ActiveControl
            Dim goDown As Boolean = e.KeyCode = Keys.Down
            If e.KeyCode = Keys.Enter Then goDown = True
            Do
                ctrl = Me.GetNextControl(ctrl, goDown)
            Loop While ctrl Is Nothing OrElse Not ctrl.CanFocus OrElse Not ctrl.TabStop
            ctrl.Focus()
        End If
    End Sub

    Private Sub chkDisalowMultipleCallsInbound_CheckedChanged(sender As Object, e As EventArgs) Handles chkDisalowMultipleCallsInbound.CheckedChanged

    End Sub

    ''' <summary>
    ''' Same Up/Down/Enter focus movement.
    ''' </summary>
    Private Sub chkDisalowMultipleCallsInbound_KeyDown(sender As Object, e As KeyEventArgs) Handles chkDisalowMultipleCallsInbound.KeyDown
        'Mueve el foco
        If Not Me.Controls.Count = 0 AndAlso (e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down Or e.KeyCode = Keys.Enter) Then
            Dim ctrl As Control = Me.ActiveControl
            Dim goDown As Boolean = e.KeyCode = Keys.Down
            If e.KeyCode = Keys.Enter Then goDown = True
            Do
                ctrl = Me.GetNextControl(ctrl, goDown)
            Loop While ctrl Is Nothing OrElse Not ctrl.CanFocus OrElse Not ctrl.TabStop
            ctrl.Focus()
        End If
    End Sub

    Private Sub optDisalowMultipleCallsActions_CheckedChanged(sender As Object, e As EventArgs) Handles optDisalowMultipleCallsActions.CheckedChanged

    End Sub

    ''' <summary>
    ''' Same focus routine for the first option button of this set.
    ''' </summary>
    Private Sub optDisalowMultipleCallsActions_KeyDown(sender As Object, e As KeyEventArgs) Handles optDisalowMultipleCallsActions.KeyDown
        'Mueve el foco
        If Not Me.Controls.Count = 0 AndAlso (e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down Or e.KeyCode = Keys.Enter) Then
            Dim ctrl As Control = Me.ActiveControl
            Dim goDown As Boolean = e.KeyCode = Keys.Down
            If e.KeyCode = Keys.Enter Then goDown = True
            Do
                ctrl = Me.GetNextControl(ctrl, goDown)
            Loop While ctrl Is Nothing OrElse Not ctrl.CanFocus OrElse Not ctrl.TabStop
            ctrl.Focus()
        End If
    End Sub

    Private Sub optDisalowMultipleCallsActions2_CheckedChanged(sender As Object, e As EventArgs) Handles optDisalowMultipleCallsActions2.CheckedChanged

    End Sub

    ''' <summary>
    ''' Same focus routine for the second option button.
    ''' </summary>
    Private Sub optDisalowMultipleCallsActions2_KeyDown(sender As Object, e As KeyEventArgs) Handles optDisalowMultipleCallsActions2.KeyDown
        'Mueve el foco
        If Not Me.Controls.Count = 0 AndAlso (e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down Or e.KeyCode = Keys.Enter) Then
            Dim ctrl As Control = Me.ActiveControl
            Dim goDown As Boolean = e.KeyCode = Keys.Down
            If e.KeyCode = Keys.Enter Then goDown = True
            Do
                ctrl = Me.GetNextControl(ctrl, goDown)
            Loop While ctrl Is Nothing OrElse Not ctrl.CanFocus OrElse Not ctrl.TabStop
            ctrl.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Same focus routine. The box is handled separately from the eight path boxes, but with
    ''' identical code.
    ''' </summary>
    Private Sub txtForwardOnBusyAgentsTo_KeyDown(sender As Object, e As KeyEventArgs) Handles txtForwardOnBusyAgentsTo.KeyDown
        'Mueve el foco
        If Not Me.Controls.Count = 0 AndAlso (e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down Or e.KeyCode = Keys.Enter) Then
            Dim ctrl As Control = Me.ActiveControl
            Dim goDown As Boolean = e.KeyCode = Keys.Down
            If e.KeyCode = Keys.Enter Then goDown = True
            Do
                ctrl = Me.GetNextControl(ctrl, goDown)
            Loop While ctrl Is Nothing OrElse Not ctrl.CanFocus OrElse Not ctrl.TabStop
            ctrl.Focus()
        End If
    End Sub

    Private Sub txtForwardOnBusyAgentsTo_TextChanged(sender As Object, e As EventArgs) Handles txtForwardOnBusyAgentsTo.TextChanged

    End Sub

    Private Sub optDisalowMultipleCallsActions3_CheckedChanged(sender As Object, e As EventArgs) Handles optDisalowMultipleCallsActions3.CheckedChanged

    End Sub

    ''' <summary>
    ''' Same focus routine for the third option button.
    ''' </summary>
    Private Sub optDisalowMultipleCallsActions3_KeyDown(sender As Object, e As KeyEventArgs) Handles optDisalowMultipleCallsActions3.KeyDown
        'Mueve el foco
        If Not Me.Controls.Count = 0 AndAlso (e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down Or e.KeyCode = Keys.Enter) Then
            Dim ctrl As Control = Me.ActiveControl
            Dim goDown As Boolean = e.KeyCode = Keys.Down
            If e.KeyCode = Keys.Enter Then goDown = True
            Do
                ctrl = Me.GetNextControl(ctrl, goDown)
            Loop While ctrl Is Nothing OrElse Not ctrl.CanFocus OrElse Not ctrl.TabStop
            ctrl.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Fills pTreeview and the form's cmbDomainBackup combo from an ODBC query. rcstrNombreCampo
    ''' names the column shown as text, and the result must also contain an id column. The
    ''' connection must be closed on entry, because the method opens it and closes it again on both
    ''' the success path and the error path.
    ''' </summary>
    Public Sub FillTreeveiewComboSqlLocal(ByVal pTreeview As TreeView, ByVal rcstrNombreCampo As String, _
                                        ByVal pSqlQuery As String, ByVal psqlType As Integer, ByVal pNodeName As String, _
                                        ByVal rgStrConexion As OdbcConnection, Optional ByVal pImgType As Integer = 0)
        ' Limpiamos Treview y ComboBox
        pTreeview.Nodes.Clear()
        ' The combo is always this form's cmbDomainBackup, whatever tree is passed in, so every
        ' call replaces its contents.
        cmbDomainBackup.Items.Clear()
        ' HideSelection False keeps the selected node highlighted when the tree loses focus.
        ' LabelEdit False stops the user renaming nodes in place.
        pTreeview.HideSelection = False
        pTreeview.LabelEdit = False

        Dim pNode As TreeNode
        ' An image index is set only when pImgType is above zero, so the default 0 leaves the root
        ' using the tree's default image.
        If pImgType > 0 Then
            ' The root always gets key R0, and every row becomes a direct child of it.
            pNode = pTreeview.Nodes.Add("R0", pNodeName, pImgType)
        Else
            pNode = pTreeview.Nodes.Add("R0", pNodeName)
        End If

        Dim lIdLista As String

        Dim myCmd As New OdbcCommand(pSqlQuery, rgStrConexion)

        ' psqlType 1 runs pSqlQuery as plain SQL. Any other value treats it as a procedure name
        ' and wraps it in the ODBC call escape, so a name of " spList " becomes {call spList}.
        If psqlType = 1 Then
            myCmd.CommandType = CommandType.Text
        Else
            myCmd.CommandText = "{call " & pSqlQuery.Trim & "}"
            myCmd.CommandType = CommandType.StoredProcedure
        End If

        Try
            rgStrConexion.Open()
            ' Rows are read forward once. Indexing by a column name that is not in the result
            ' throws, and that lands in the Catch below.
            Dim myReader As OdbcDataReader = myCmd.ExecuteReader
            While myReader.Read()
                ' A NULL value becomes an empty string through ToString. NULL and empty display
                ' values are therefore both skipped and produce neither a node nor a combo item.
                If Not String.IsNullOrEmpty(myReader(rcstrNombreCampo.Trim()).ToString()) Then
                    ' Node keys are R plus the trimmed id, so an id of " 42" gives R42. A row with
                    ' a NULL id gets R0, the same key as the root. Tree node collections accept
                    ' repeated keys, so duplicate ids raise no error.
                    If Not String.IsNullOrEmpty(myReader("id").ToString()) Then
                        lIdLista = "R" + myReader("id").ToString().Trim
                    Else
                        lIdLista = "R0"
                    End If
                    If Not String.IsNullOrEmpty(myReader(rcstrNombreCampo.Trim()).ToString()) Then
                        myReader(rcstrNombreCampo.Trim()).ToString().Trim()
                    End If
                    ' The node text is the field value converted to String as stored. The combo
                    ' receives the field object itself, so each row appears once in each control.
                    pNode.Nodes.Add(lIdLista, (CType(myReader(rcstrNombreCampo.Trim()), String)))
                    cmbDomainBackup.Items.Add(myReader(rcstrNombreCampo.Trim()))
                End If
            End While
            ' The reader and connection are closed only after all rows are read. ExpandAll then
            ' opens every level so the children under the root are visible.
            myReader.Close()
            rgStrConexion.Close()
            pTreeview.ExpandAll()
        Catch Exc As Exception
            ' On any failure the connection is closed and the error is reported twice, once
            ' through the VB Err object and once with the exception message. Nodes and items added
            ' before the failure stay in place.
            rgStrConexion.Close()
            MsgBox(Err.Description)
            MessageBox.Show("Error: Llenando combos :" + Exc.Message)
        End Try
    End Sub

    ''' <summary>
    ''' OLE DB counterpart of the ODBC routine, with the same tree, combo and key rules. psqlType is
    ''' accepted but not read: the query always runs as plain SQL.
    ''' </summary>
    Public Sub FillTreeveiewComboOledbLocal(ByVal pTreeview As TreeView, ByVal rcstrNombreCampo As String, ByVal pSqlQuery As String, ByVal psqlType As Integer, ByVal pNodeName As String, ByVal rgStrConexion As OleDbConnection, Optional ByVal pImgType As Integer = 0)
        ' Limpiamos Treview y ComboBox
        pTreeview.Nodes.Clear()
        cmbDomainBackup.Items.Clear()
        pTreeview.HideSelection = False
        pTreeview.LabelEdit = False

        Dim pNode As TreeNode
        If pImgType > 0 Then
            pNode = pTreeview.Nodes.Add("R0", pNodeName, pImgType)
        Else
            pNode = pTreeview.Nodes.Add("R0", pNodeName)
        End If

        Dim lIdLista As String

        Try
            ' The connection argument is replaced by a new connection built from
            ' gStrConnectionStringDB1, so the caller's connection object is not the one opened.
            ' Because the parameter is ByVal, the caller's variable keeps its own object. If
            ' construction throws, the message is shown and execution continues with the
            ' connection that was passed in.
            rgStrConexion = New OleDbConnection(gStrConnectionStringDB1)
        Catch ex As Exception
            MessageBox.Show("Error al crear la conexión:" & vbCrLf _
                            & ex.Message)
        End Try

        Dim myCmd As New OleDbCommand(pSqlQuery, rgStrConexion)

        myCmd.CommandType = CommandType.Text


        'preparamos Datareader y ejecutamos consultas

        Try
            ' Opening, reading, adding nodes and closing follow the same order as in the ODBC
            ' routine. A row is kept only when its display field is neither NULL nor empty.
            rgStrConexion.Open()
            Dim myReader As OleDbDataReader = myCmd.ExecuteReader
            While myReader.Read()
                If Not String.IsNullOrEmpty(myReader(rcstrNombreCampo.Trim()).ToString()) Then
                    If Not String.IsNullOrEmpty(myReader("id").ToString()) Then
                        lIdLista = "R" + myReader("id").ToString().Trim
                    Else
                        lIdLista = "R0"
                    End If
                    If Not String.IsNullOrEmpty(myReader(rcstrNombreCampo.Trim()).ToString()) Then
                        myReader(rcstrNombreCampo.Trim()).ToString().Trim()
                    End If
                    ' As in the ODBC routine, a row with id 7 becomes a child node keyed R7 and
                    ' adds one more combo entry.
                    pNode.Nodes.Add(lIdLista, (CType(myReader(rcstrNombreCampo.Trim()), String)))
                    cmbDomainBackup.Items.Add(myReader(rcstrNombreCampo.Trim()))
                End If


            End While
            myReader.Close()
            rgStrConexion.Close()
            pTreeview.ExpandAll()

        Catch Exc As Exception
            ' The connection in use is closed here too. Partial results remain in the tree and
            ' combo.
            rgStrConexion.Close()
            MsgBox(Err.Description)
            MessageBox.Show("Error: Llenando combos :" + Exc.Message)
        End Try

    End Sub

End Class
