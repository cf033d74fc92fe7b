''' <summary>
''' frmLanneRo is created as the program creates it (the constructor runs InitializeComponent), with
''' the controls of each job area on it.
''' </summary>
Public Class MainFormTests

    <Fact>
    Public Sub MainFormIsCreatedWithTheControlsOfEachJobArea()
        Using frm As New frmLanneRo
            For Each strName As String In {"btnPrd01", "btnPrd31", "btnPrd61", "grdShoppingCar", "BtnDialPad0", "BtnDialPad9", "pictImgLine1", "pictImgLine8", "ctToolBarImport", "tstoptPeymentType", "cmbNumberToDial", "txtPhoneClient", "vsuao"}
                Assert.True(frm.Controls.Find(strName, True).Length = 1, strName)
            Next
        End Using
    End Sub

    <Fact>
    Public Sub LoadPastTheLicenceChecksFillsTheStoresAndCompanies()
        MessageBoxes.Shown.Clear()
        Using frm As frmLanneRo = LanneroForm.Create()
            Application.DoEvents()
            Assert.DoesNotContain(MessageBoxes.Shown, Function(m) m.Contains("Error"))
            Assert.True(frm.cmbOrderBranch.Items.Count > 0)
            Assert.True(frm.cmbCompanySelected.Items.Count > 0)
        End Using
    End Sub

End Class
