''' <summary>
''' The binding rules of the tagged controls (ModuloControl, ClassDataControles) that the forms' jobs
''' rest on.
''' </summary>
Public Class DataControlTests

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
