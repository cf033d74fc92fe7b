''' <summary>
''' The start. As a user runs it, miroZa.exe in a working folder with the shipped settings reads
''' them, connects and stops at the activation of this station with its own form. Behind that
''' check, Load fills the console's lists and combos.
''' </summary>
Public Class StartTests

    Private Declare Function XOpenDisplay Lib "libX11.so.6" (ByVal name As IntPtr) As IntPtr
    Private Declare Function XDefaultRootWindow Lib "libX11.so.6" (ByVal display As IntPtr) As IntPtr
    Private Declare Function XQueryTree Lib "libX11.so.6" (ByVal display As IntPtr, ByVal w As IntPtr, ByRef root As IntPtr, ByRef parent As IntPtr, ByRef children As IntPtr, ByRef count As Integer) As Integer
    Private Declare Function XFetchName Lib "libX11.so.6" (ByVal display As IntPtr, ByVal w As IntPtr, ByRef name As IntPtr) As Integer
    Private Declare Function XFree Lib "libX11.so.6" (ByVal data As IntPtr) As Integer
    Private Declare Function XCloseDisplay Lib "libX11.so.6" (ByVal display As IntPtr) As Integer

    ''' <summary>The titles of the windows now on the X display of this test run.</summary>
    Private Shared Function WindowTitles() As List(Of String)
        ' Each title found is appended here in the order the walk below visits the windows.
        Dim lst As New List(Of String)
        ' A null name makes Xlib open the display named by the DISPLAY environment variable, which
        ' is the one the started program draws on.
        Dim display As IntPtr = XOpenDisplay(IntPtr.Zero)
        Dim stack As New Stack(Of IntPtr)
        ' A depth-first walk: the stack starts with the root window, and each popped window pushes
        ' all of its children, so every window in the tree is visited once.
        stack.Push(XDefaultRootWindow(display))
        Do While stack.Count > 0
            Dim w As IntPtr = stack.Pop()
            Dim pName As IntPtr
            ' XFetchName gives a pointer only for windows that carry a name. The string belongs to
            ' Xlib, so it is copied into a .NET string and freed at once.
            If XFetchName(display, w, pName) <> 0 AndAlso pName <> IntPtr.Zero Then
                lst.Add(Runtime.InteropServices.Marshal.PtrToStringAnsi(pName))
                XFree(pName)
            End If
            Dim root, parent, children As IntPtr
            Dim count As Integer
            If XQueryTree(display, w, root, parent, children, count) <> 0 AndAlso children <> IntPtr.Zero Then
                For i As Integer = 0 To count - 1
                    ' The children array holds one pointer-sized window id per child, so child i
                    ' is read at byte offset i * IntPtr.Size. For example, i = 2 is read at offset
                    ' 16 on a 64-bit run.
                    stack.Push(Runtime.InteropServices.Marshal.ReadIntPtr(children, i * IntPtr.Size))
                Next
                XFree(children)
            End If
        Loop
        XCloseDisplay(display)
        Return lst
    End Function

    <Fact>
    Public Sub ProgramStopsAtTheActivationOfThisStation()
        Dim strDir As String = Directory.GetCurrentDirectory
        Dim strLog As String = Path.Combine(strDir, "Logqccdex.txt")
        ' Removing the old log means the asserts at the end see only lines written by this run.
        If File.Exists(strLog) Then File.Delete(strLog)
        Dim psi As New ProcessStartInfo("mono", "miroZa.exe") With {.UseShellExecute = False, .WorkingDirectory = strDir}
        ' MONO_IOMAP=all makes Mono match file paths regardless of case and separator, so the
        ' program finds its files in the working folder.
        psi.EnvironmentVariables("MONO_IOMAP") = "all"
        Dim bFormShown As Boolean = False
        Using p As Process = Process.Start(psi)
            Try
                Dim dteEnd As Date = Now.AddSeconds(90)
                ' Polls every half second for up to 90 seconds, and stops early once the process
                ' exits or a window titled Activation Key appears.
                Do While Now < dteEnd And Not p.HasExited And Not bFormShown
                    Threading.Thread.Sleep(500)
                    bFormShown = WindowTitles().Contains("Activation Key")
                Loop
                ' The extra two seconds give a program that closes right after showing the form
                ' time to do so before HasExited is checked.
                Threading.Thread.Sleep(2000)
                Assert.True(bFormShown)
                Assert.False(p.HasExited)
            Finally
                ' The kill sits in Finally, so a failing assert still leaves no running program
                ' behind.
                If Not p.HasExited Then p.Kill()
            End Try
        End Using
        ' The log must hold the start of the security check but not its end, which places the stop
        ' at the activation form.
        Dim strText As String = File.ReadAllText(strLog)
        Assert.Contains("Validating Security", strText)
        Assert.DoesNotContain("Security Validation Done.", strText)
    End Sub

    <Fact>
    Public Sub LoadPastTheActivationCheckFillsTheListsAndCombos()
        MessageBoxes.Shown.Clear()
        Using frm As frmCMS = CmsForm.Create()
            Application.DoEvents()
            ' "ALL" must come first in the list, ahead of the companies read from the database.
            Assert.Equal("ALL", frm.cmbCompanySelected.Items(0))
            Assert.Contains("Main Company", frm.cmbCompanySelected.Items.Cast(Of String))
            Assert.Contains("Main Queue", frm.cmbQueueList.Items.Cast(Of String))
            Assert.Equal("Main Queue", frm.cmbQueueStatistics.Text)
            Assert.Equal("ALL", frm.cmbUserFilter.Text)
            Assert.DoesNotContain(MessageBoxes.Shown, Function(m) m.Contains("Error"))
        End Using
    End Sub

End Class
