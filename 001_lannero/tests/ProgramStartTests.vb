''' <summary>
''' The start as a user runs it: lannero.exe in a working folder with the shipped settings, against the
''' project's MariaDB. With no security file it reads its settings and the database and then stops at
''' the security check, with its own message.
''' </summary>
Public Class ProgramStartTests

    <Fact>
    Public Sub StartRunsItsLoadUpToTheSecurityCheckAndStopsThere()
        Dim strDir As String = System.IO.Directory.GetCurrentDirectory
        Dim strLog As String = System.IO.Path.Combine(strDir, "LogFailed.txt")
        If System.IO.File.Exists(strLog) Then System.IO.File.Delete(strLog)
        Dim psi As New ProcessStartInfo("mono", "lannero.exe") With {.UseShellExecute = False, .WorkingDirectory = strDir}
        psi.EnvironmentVariables("MONO_IOMAP") = "all"
        Dim strText As String = ""
        Using p As Process = Process.Start(psi)
            Try
                Dim dteEnd As Date = Now.AddSeconds(90)
                Do While Now < dteEnd And Not p.HasExited
                    Threading.Thread.Sleep(500)
                    If System.IO.File.Exists(strLog) Then
                        strText = System.IO.File.ReadAllText(strLog)
                        If strText.Contains("Security Key Server File not found.") Then Exit Do
                    End If
                Loop
            Finally
                If Not p.HasExited Then p.Kill()
            End Try
        End Using
        Assert.Contains("Load path done.", strText)
        Assert.Contains("Set connection string done.", strText)
        Assert.Contains("Security Key Server File not found.", strText)
    End Sub

End Class
