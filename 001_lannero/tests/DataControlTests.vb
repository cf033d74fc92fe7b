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
        ' The file holds only data rows, three semicolon-separated fields each, and the same
        ' three-field header is passed as both header arguments; a False result means no import
        ' error was found.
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

        ' mskZip sits inside a panel, so this checks that disabling reaches controls nested in
        ' containers and not only those placed directly on the form.
        SetearControles(False, frm)
        Assert.False(mskPhone.Enabled)
        Assert.False(mskZip.Enabled)
        ' Re-enabling is checked only on the nested box, the case that needs the recursive walk.
        fnSetEnabledDisableControlsRecursive(frm, True)
        Assert.True(mskZip.Enabled)
    End Sub

    ' A numeric combo keeps its zero once cleared, whichever clearing walks it.
    <Fact>
    Public Sub ClearedNumericComboShowsItsZero()
        Dim frm As New Form
        ' The tag carries the table and field names that the clearing calls below use to find this
        ' combo.
        Dim cmbQty As New ComboBox With {.Name = "cmbQty", .Tag = "INSNSNSXX.dtctMstr10101@Qty"}
        cmbQty.Items.AddRange({"1", "2"})
        frm.Controls.Add(cmbQty)

        ' The selection is reset before each clearing so that every clearing starts from a
        ' non-zero value; "0" is not one of the items, yet each clearing must leave it as the
        ' text.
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
        ' These two tags differ only in their second letter, and that difference alone makes one
        ' box optional and the other required here.
        Dim txtOptional As New TextBox With {.Name = "txtOptional", .Tag = "SNSNSNSXX.dtSpSrvr92101@DplyNm"}
        Dim txtRequired As New TextBox With {.Name = "txtRequired", .Tag = "SSSNSNSXX.dtSpSrvr92101@LgUsr"}
        pnl.Controls.Add(txtOptional)
        pnl.Controls.Add(txtRequired)
        frm.Controls.Add(pnl)

        ' Both boxes are empty, but only the required one is reported, by its control name, even
        ' though it sits inside a panel.
        Assert.Equal("txtRequired", fnCheckIfCtrlReadyRecursive(frm))
        ' A text of "0" still counts as not filled.
        txtRequired.Text = "0"
        Assert.Equal("txtRequired", fnCheckIfCtrlReadyRecursive(frm))
        txtRequired.Text = "1001"
        ' Nothing comes back once every required control holds a real value.
        Assert.Null(fnCheckIfCtrlReadyRecursive(frm))
    End Sub

    ' A value holding a comma is kept in comma-separated text with the comma as «; the inserts turn
    ' it back with its spaces.
    <Fact>
    Public Sub CommaOfAValueComesBackWithItsSpaces()
        Dim objDataControles As New ClassDataControles
        ' The comma removed by RemoverComaDatosCampos must come back with the space after it, so
        ' the round trip returns the original text unchanged.
        Assert.Equal("Calle 5, apto 3", objDataControles.RetornarComaDatosCampos(objDataControles.RemoverComaDatosCampos("Calle 5, apto 3")))
    End Sub

    <Fact>
    Public Sub LoadedValueMissingFromTheComboListIsShown()
        Dim frm As New Form
        Dim cmbCountry As New ComboBox With {.Name = "cmbCountry", .Tag = "SNSNSNSXX.dtctMstr10101@Cntry"}
        cmbCountry.Items.Add("Chile")
        frm.Controls.Add(cmbCountry)

        ' "Peru" is not among the combo's items, yet the loaded value must still appear as its
        ' text.
        LLenarControles(frm, "dtctMstr10101", "Cntry", "Peru")

        Assert.Equal("Peru", cmbCountry.Text)
    End Sub

    ' The product and inventory tables that the item files fill, with the columns they write.
    Private Function ItemTables(ByVal pTable As String) As DataSet
        Dim ds As New DataSet
        ds.Tables.Add(pTable)
        For Each strColumn As String In ("itm,DscLga,dsccrta,Dsc,Localid,ItmCodAlt,Familia,Grupo,Clase,Ref,CstPrm,UltCst,CstFob,PrcLista,PrcMay,PrcMin,PrcCtd,UoM," &
                                         "CantCaja,SupPrim,CodSup,NomSup,VpartNo,SencMercado,PsoEnv,TaxCod,ComCob,ComCob2,ComCob3,ComCob4,Marca,CodDeptoInv,NomDeptoInv,QtyOnh,QtyOnhTotal").Split(","c)
            ' The columns are added in list order, so "itm" is the first column.
            ds.Tables(0).Columns.Add(strColumn)
        Next
        Return ds
    End Function

    ' An item-change file whose changes could not be saved stays in its folder, to be applied again.
    <Fact>
    Public Sub ItemChangeFileIsKeptWhenItsSaveFails()
        MessageBoxes.Watch()
        Dim strFile As String = Path.GetTempFileName()
        File.WriteAllText(strFile, "P01;Pizza grande" & vbCrLf)
        Dim objDataControles As New ClassDataControles
        ' The connection is never opened, so saving the changes cannot succeed; the call must then
        ' return -1 and leave the file in place.
        Dim intResult As Integer = objDataControles.ProcesaItemChange(Nothing, "", strFile, ItemTables("dtgprdmstr44101"), ItemTables("dtgivtmstr44100"), New DataTable, New StatusBar, 1, New SqlClient.SqlConnection())
        ' Existence is read before the cleanup delete, which removes the file either way.
        Dim blnKept As Boolean = File.Exists(strFile)
        File.Delete(strFile)
        Assert.True(blnKept)
        Assert.Equal(-1, intResult)
    End Sub

    ' Each line of a price file changes the product of its own code, wherever it stands in the table.
    <Fact>
    Public Sub PriceFileLineChangesTheProductOfItsCode()
        MessageBoxes.Watch()
        Dim cnDefault As SqlClient.SqlConnection = ModuloConexion.sqlConnDefault
        ' The shared default connection is replaced with an unopened one for this test and
        ' restored afterwards.
        ModuloConexion.sqlConnDefault = New SqlClient.SqlConnection()
        Dim strFile As String = Path.GetTempFileName()
        ' The supplier codes sit in the ninth field, and the file lists A01 before B02.
        File.WriteAllText(strFile, "A01;1;;;;;;;SUPA;;" & vbCrLf & "B02;1;;;;;;;SUPB;;" & vbCrLf)
        Dim dsPrd As DataSet = ItemTables("dtgprdmstr44101")
        ' Rows.Add fills the first column, itm, and the rows go in the opposite order to the file,
        ' so a match by position would give each product the other's supplier.
        dsPrd.Tables(0).Rows.Add("B02")
        dsPrd.Tables(0).Rows.Add("A01")
        Dim objDataControles As New ClassDataControles
        objDataControles.ProcesaItemLiq(Nothing, "", strFile, dsPrd, New DataTable, New StatusBar, 1, New SqlClient.SqlConnection())
        File.Delete(strFile)
        ModuloConexion.sqlConnDefault = cnDefault
        ' Rows keep their table order, and each row carries the supplier from its own code's line.
        Assert.Equal({"B02 SUPB", "A01 SUPA"}, dsPrd.Tables(0).Rows.Cast(Of DataRow).Select(Function(r) r("itm").ToString & " " & r("SupPrim").ToString))
    End Sub

End Class
