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

    Private Sub CloseOpenBoxes(ByVal state As Object)
        Try
            For Each frm As Form In Application.OpenForms.Cast(Of Form).ToList()
                If frm.GetType.Name = "MessageBoxForm" And frm.IsHandleCreated Then
                    frm.BeginInvoke(New MethodInvoker(Sub()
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
