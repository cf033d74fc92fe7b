''' <summary>
''' The binding rules of the tagged controls (ModuloControl, ClassDataControles) that the forms' jobs
''' rest on.
''' </summary>
Public Class DataControlTests

    <Fact>
    Public Sub SemicolonImportFileWithSemicolonHeaderIsWellFormed()
        MessageBoxes.Watch()
        Dim strFile As String = IO.Path.GetTempFileName()
        IO.File.WriteAllLines(strFile, {"Ana;555-0101;Centro", "Luis;555-0102;Norte"})
        Assert.False(CheckFileImportError(strFile, "Name;Phone;Zone", "Name;Phone;Zone", False))
        IO.File.Delete(strFile)
    End Sub

    <Fact>
    Public Sub MaskedTextBoxIsDisabledWithTheFormControls()
        Dim frm As New Form
        Dim pnl As New Panel
        Dim mskPhone As New MaskedTextBox With {.Name = "mskPhone"}
        Dim mskZip As New MaskedTextBox With {.Name = "mskZip"}
        frm.Controls.Add(mskPhone)
        pnl.Controls.Add(mskZip)
        frm.Controls.Add(pnl)

        SetearControles(False, frm)
        Assert.False(mskPhone.Enabled)
        Assert.False(mskZip.Enabled)
        fnSetEnabledDisableControlsRecursive(frm, True)
        Assert.True(mskZip.Enabled)
    End Sub

    ' A numeric combo keeps its zero once cleared, whichever clearing walks it.
    <Fact>
    Public Sub ClearedNumericComboShowsItsZero()
        Dim frm As New Form
        Dim cmbQty As New ComboBox With {.Name = "cmbQty", .Tag = "INSNSNSXX.dtctMstr10101@Qty"}
        cmbQty.Items.AddRange({"1", "2"})
        frm.Controls.Add(cmbQty)

        cmbQty.SelectedIndex = 1
        fnClearControlsRecursive(frm)
        Assert.Equal("0", cmbQty.Text)
        cmbQty.SelectedIndex = 1
        fnClearControlsTableRecursive(frm, "dtctMstr10101")
        Assert.Equal("0", cmbQty.Text)
        cmbQty.SelectedIndex = 1
        LimpiarControlesCampo(frm, "dtctMstr10101", "Qty")
        Assert.Equal("0", cmbQty.Text)
    End Sub

    <Fact>
    Public Sub RequiredFieldLeftEmptyIsReportedFromInsideItsContainer()
        Dim frm As New Form
        Dim pnl As New Panel
        Dim txtOptional As New TextBox With {.Name = "txtOptional", .Tag = "SNSNSNSXX.dtSpSrvr92101@DplyNm"}
        Dim txtRequired As New TextBox With {.Name = "txtRequired", .Tag = "SSSNSNSXX.dtSpSrvr92101@LgUsr"}
        pnl.Controls.Add(txtOptional)
        pnl.Controls.Add(txtRequired)
        frm.Controls.Add(pnl)

        Assert.Equal("txtRequired", fnCheckIfCtrlReadyRecursive(frm))
        txtRequired.Text = "0"
        Assert.Equal("txtRequired", fnCheckIfCtrlReadyRecursive(frm))
        txtRequired.Text = "1001"
        Assert.Null(fnCheckIfCtrlReadyRecursive(frm))
    End Sub

    ' A value holding a comma is kept in comma-separated text with the comma as «; the inserts turn
    ' it back with its spaces.
    <Fact>
    Public Sub CommaOfAValueComesBackWithItsSpaces()
        Dim objDataControles As New ClassDataControles
        Assert.Equal("Calle 5, apto 3", objDataControles.RetornarComaDatosCampos(objDataControles.RemoverComaDatosCampos("Calle 5, apto 3")))
    End Sub

    <Fact>
    Public Sub LoadedValueMissingFromTheComboListIsShown()
        Dim frm As New Form
        Dim cmbCountry As New ComboBox With {.Name = "cmbCountry", .Tag = "SNSNSNSXX.dtctMstr10101@Cntry"}
        cmbCountry.Items.Add("Chile")
        frm.Controls.Add(cmbCountry)

        LLenarControles(frm, "dtctMstr10101", "Cntry", "Peru")

        Assert.Equal("Peru", cmbCountry.Text)
    End Sub

End Class
