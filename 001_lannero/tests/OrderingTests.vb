Public Class OrderingTests

    Private Class Boxes
        Implements IDisposable
        Public ReadOnly Texts As New List(Of String)
        Private WithEvents tmrBoxes As New Timer With {.Interval = 100}
        Public Sub New()
            tmrBoxes.Start()
        End Sub
        Private Sub tmrBoxes_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tmrBoxes.Tick
            For Each frmBox As Form In Application.OpenForms.Cast(Of Form).ToList
                Dim fldText = frmBox.GetType.GetField("msgbox_text", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
                If fldText IsNot Nothing Then
                    Texts.Add(CStr(fldText.GetValue(frmBox)))
                    frmBox.DialogResult = DialogResult.Yes
                End If
            Next
        End Sub
        Public Sub Dispose() Implements IDisposable.Dispose
            tmrBoxes.Stop()
            tmrBoxes.Dispose()
        End Sub
    End Class

    Private Shared Sub Dump(frm As frmLanneRo, boxes As Boxes)
        For Each r As DataGridViewRow In frm.grdShoppingCar.Rows
            Dim s As String = ""
            For i As Integer = 0 To 34
                s &= i & "=" & Convert.ToString(r.Cells(i).Value) & "|"
            Next
            Console.WriteLine("ROW " & s)
        Next
        Console.WriteLine("sub=" & frm.txtOrderGranSubTotal.Text & " tax=" & frm.txtOrderGranTotalTax.Text & " tot=" & frm.txtOrderGranTotal.Text & " disc=" & frm.txtOtherCharges1.Text)
        For Each it As ToolStripItem In frm.ctToolBarModifiers.Items
            Console.WriteLine("mod: " & it.Text & " tag=" & CStr(it.Tag))
        Next
        For Each t In boxes.Texts
            Console.WriteLine("BOX: " & t)
        Next
    End Sub

    Private Shared Sub Hist(frm As frmLanneRo, t As String)
        Dim f = frm.GetType.GetField("vstrLastKeyOptSelectedGoBack", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        Dim a As String() = f.GetValue(frm)
        Console.WriteLine(t & " HIST=" & If(a Is Nothing, "nothing", String.Join("|", a)))
    End Sub

    Private Shared Sub Cat(frm As frmLanneRo, key As String)
        For Each it As ToolStripItem In frm.ctToolBarTelephony.Items
            If CStr(it.Tag) = key Then it.PerformClick()
        Next
    End Sub

    <Fact>
    Public Sub Explore()
        Using boxes As New Boxes, frm As frmLanneRo = LanneroForm.Create()
            frm.txtPhoneClient.Text = "5550100001"
            frm.cmbOrderType.SelectedIndex = 0
            Console.WriteLine("stores=" & frm.cmbStores.Items.Count & " zones=" & frm.ctCmbDeliveryZone.Items.Count)
            LanneroForm.CallPrivate(frm, "btnRefreshZones_Click", frm.btnRefreshZones, EventArgs.Empty)
            Console.WriteLine("zones=" & frm.ctCmbDeliveryZone.Items.Count)
            frm.ctCmbDeliveryZone.SelectedIndex = 1
            LanneroForm.CallPrivate(frm, "ctCmbDeliveryZone_SelectionChangeCommitted", frm.ctCmbDeliveryZone, EventArgs.Empty)
            Console.WriteLine("store=" & frm.cmbStores.Text & " id=" & frm.cmbStoresId.Text & " zone=" & frm.ctCmbDeliveryZone.Text)
            frm.cmbStores.SelectedIndex = 0
            LanneroForm.CallPrivate(frm, "cmbStores_SelectionChangeCommitted", frm.cmbStores, EventArgs.Empty)
            Console.WriteLine("store=" & frm.cmbStores.Text & " id=" & frm.cmbStoresId.Text & " zones=" & frm.ctCmbDeliveryZone.Items.Count)
            Hist(frm, "start")
            Cat(frm, "DRINKS")
            Hist(frm, "drinks")
            Console.WriteLine("prd01=" & frm.btnPrd01.Text & " tag=" & CStr(frm.btnPrd01.Tag) & " prd02=" & frm.btnPrd02.Text)
            LanneroForm.CallPrivate(frm, "btnMenu16GoBack_Click", frm.btnMenu16GoBack, EventArgs.Empty)
            Hist(frm, "back")
            Console.WriteLine("back prd01=" & frm.btnPrd01.Text & " tag=" & CStr(frm.btnPrd01.Tag) & " prd02=" & frm.btnPrd02.Text)
            Cat(frm, "PIZZAS")
            LanneroForm.CallPrivate(frm, "btnPrd_Click", frm.btnPrd01, EventArgs.Empty)
            Console.WriteLine("MAX=" & If(vlngModifiersMaximumItem Is Nothing, "nothing", String.Join(",", vlngModifiersMaximumItem)) & " ids=" & If(vlngModifiersRequiredItemIdMax Is Nothing, "nothing", String.Join(",", vlngModifiersRequiredItemIdMax)))
            frm.ctToolBarModifiers.Items(0).PerformClick()
            Console.WriteLine("topping=" & CStr(frm.GetType.GetField("vboolRestaurantToppingOption", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(frm)))
            Console.WriteLine("prd01=" & frm.btnPrd01.Text & " prd02=" & frm.btnPrd02.Text & " prd03=" & frm.btnPrd03.Text)
            LanneroForm.CallPrivate(frm, "btnPrd_Click", frm.btnPrd01, EventArgs.Empty)
            LanneroForm.CallPrivate(frm, "btnPrd_Click", frm.btnPrd02, EventArgs.Empty)
            LanneroForm.CallPrivate(frm, "btnPrd_Click", frm.btnPrd03, EventArgs.Empty)
            Dump(frm, boxes)
            Cat(frm, "OFFERS")
            Console.WriteLine("offers=" & frm.ctToolBarOfertas.Items.Count)
            If frm.ctToolBarOfertas.Items.Count > 0 Then frm.ctToolBarOfertas.Items(0).PerformClick()
            Console.WriteLine("grid0=" & frm.grdItemsMod0.Rows.Count & " vis=" & frm.tlpFN6ModifiersGrid.Visible)
            LanneroForm.CallPrivate(frm, "btnMenu19OkModifierGrids_Click", frm.btnMenu19OkModifierGrids, EventArgs.Empty)
            Dump(frm, boxes)
            LanneroForm.CallPrivate(frm, "btnDiscountList_Click", frm.btnDiscountList, EventArgs.Empty)
            Console.WriteLine("coupons=" & frm.lstPaymentMethodPixel5.Items.Count)
            frm.lstPaymentMethodPixel5.SelectedIndex = 0
            LanneroForm.CallPrivate(frm, "btnApplyDiscountList44_Click", frm.btnApplyDiscountList44, EventArgs.Empty)
            frm.txtPropinaVoluntaria.Text = "2"
            Dump(frm, boxes)
        End Using
    End Sub

End Class
