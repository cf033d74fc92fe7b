''' <summary>
''' M1, the start: frmCMS is created as the program creates it, with the telephony control and the
''' boards of the console on it.
''' </summary>
Public Class StartTests

    <Fact>
    Public Sub ConsoleIsCreatedWithItsControls()
        Using frm As New frmCMS
            For Each strName As String In {"vsuao", "cmdOnOffLine", "cmbNumberToDial", "DialDirect", "cmdHangupCall", "pictImgLine1"}
                Assert.True(frm.Controls.Find(strName, True).Length = 1, strName)
            Next
        End Using
    End Sub

    <Fact>
    Public Sub LoadPastTheActivationCheckRunsWithoutErrors()
        MessageBoxes.Shown.Clear()
        Using frm As frmCMS = CmsForm.Create()
            Application.DoEvents()
            Assert.DoesNotContain(MessageBoxes.Shown, Function(m) m.Contains("Error"))
        End Using
    End Sub

End Class
