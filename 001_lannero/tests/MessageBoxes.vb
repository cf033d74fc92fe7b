''' <summary>
''' Closes the program's message boxes while a test runs, so that a test is never left waiting on a
''' modal box under Xvfb, and keeps their text so a test can check what the user was told.
''' </summary>
Public Module MessageBoxes

    Public ReadOnly Shown As New List(Of String)
    Private m_tmrWatch As Threading.Timer

    Public Sub Watch()
        If m_tmrWatch IsNot Nothing Then Return
        m_tmrWatch = New Threading.Timer(AddressOf CloseOpenBoxes, Nothing, 200, 200)
    End Sub

    ''' <summary>Stops (or starts again) closing the boxes, while AnsweredBoxes answers them.</summary>
    Public Sub PauseWatch(ByVal pPause As Boolean)
        If m_tmrWatch Is Nothing Then Return
        m_tmrWatch.Change(If(pPause, Threading.Timeout.Infinite, 200), If(pPause, Threading.Timeout.Infinite, 200))
    End Sub

    Private Sub CloseOpenBoxes(ByVal state As Object)
        Try
            For Each frm As Form In Application.OpenForms.Cast(Of Form).ToList()
                If frm.GetType.Name = "MessageBoxForm" And frm.IsHandleCreated Then
                    frm.BeginInvoke(New MethodInvoker(Sub()
                                                          ' A box seen by two ticks is kept once.
                                                          If Not frm.Visible Then Return
                                                          SyncLock Shown
                                                              Shown.Add(String.Join(" ", frm.GetType.GetFields(Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Where(Function(f) f.FieldType Is GetType(String)).Select(Function(f) CStr(f.GetValue(frm)))))
                                                          End SyncLock
                                                          frm.Close()
                                                      End Sub))
                End If
            Next
        Catch ex As Exception
        End Try
    End Sub

End Module

''' <summary>
''' While it lives, answers the message boxes the code opens with the button named by Answer (Yes
''' unless told otherwise; the only button of an OK box) instead of closing them, and keeps their text.
''' </summary>
Public Class AnsweredBoxes
    Implements IDisposable
    Public ReadOnly Texts As New List(Of String)
    Public Answer As DialogResult = DialogResult.Yes
    Private WithEvents tmrBoxes As New Timer With {.Interval = 100}

    Public Sub New()
        ' The watch is started first, so that a form created later does not start it unpaused.
        MessageBoxes.Watch()
        MessageBoxes.PauseWatch(True)
        tmrBoxes.Start()
    End Sub

    Private Sub tmrBoxes_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tmrBoxes.Tick
        For Each frmBox As Form In Application.OpenForms.Cast(Of Form).ToList
            Dim fldText = frmBox.GetType.GetField("msgbox_text", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
            If fldText IsNot Nothing Then
                Texts.Add(CStr(fldText.GetValue(frmBox)))
                Dim btnAnswer As Button = frmBox.Controls.OfType(Of Button).FirstOrDefault(Function(b) b.Text = Answer.ToString)
                If btnAnswer Is Nothing Then btnAnswer = frmBox.Controls.OfType(Of Button).First
                btnAnswer.PerformClick()
            End If
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        tmrBoxes.Stop()
        tmrBoxes.Dispose()
        MessageBoxes.PauseWatch(False)
    End Sub
End Class
