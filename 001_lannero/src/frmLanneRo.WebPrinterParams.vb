' Builds the data a web order printer receives from the order form's shopping cart grid and
' customer fields. InitializeWebPrinterParams fills a WebPrnString object and, in parallel, a
' delimited text string that it stores in EvviTixVariables. It then returns login plus object as
' JSON, or "" when any step fails. FindItemsModifierAppSuiteOrderParams walks the same grid to
' collect the modifier rows of one parent item as _Option objects. Both read fixed column indexes
' (2 name, 3 quantity, 4 price, 16 row kind, 6 parent, 21 modifier quantity) and write zeros back
' into empty cells.
Imports System.Math
Imports System.Text
Imports System.Security.Permissions
Imports System.Data.OleDb
Imports System.Configuration.ConfigurationSettings

Partial Public Class frmLanneRo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Holds the payment buttons; the Tag of the checked button becomes vPeymentType.
    ''' </summary>
    Friend WithEvents tstoptPeymentType As System.Windows.Forms.ToolStrip
    Friend WithEvents Quantity As System.Windows.Forms.DataGridViewTextBoxColumn



#Region "Web Printers Parameters"
    ''' <summary>
    ''' The text of a box, or "" while the box shows its hint (a box whose text is its hint is empty).
    ''' </summary>
    Private Function TextWithoutHint(ByVal pBox As Control, ByVal pHint As String) As String
        ' Comparison is on trimmed text, so a box showing "  City " with hint "City" yields "".
        Return If(pBox.Text.Trim = pHint, "", pBox.Text.Trim)
    End Function

    ''' <summary>
    ''' Returns the JSON of a WebOrder, or "" on error. As a side effect it stores the header and
    ''' the full delimited string, plus today's date and time, in EvviTixVariables.
    ''' </summary>
    Private Function InitializeWebPrinterParams(ByVal pOrderSelId As String, _
            ByVal pTypeMultiCpny As Integer, _
            ByVal pCpnyID As Integer) _
            As String
        ' Progress marker raised as the item loop advances and shown in the error message, so a
        ' failure can be placed within the loop.
        Dim lobjError As Integer = 0

        ' A blank order id becomes "0", so the header and Order_No always carry a value.
        If pOrderSelId.Trim = "" Then
            pOrderSelId = "0"
        End If
        Dim n_previous_order As Long = 0
        Dim ldbl_QTY_Ordered As Double = 0
        Dim ldbl_Unit_Price As Double = 0
        Dim lstr_foodString As String = ""
        Dim lstr_AddressString As String = ""
        Dim lstr_Customer_Comments As String = ""
        Dim lstr_Payment_Option As String = ""
        Dim ld_RequestTime As Date = Now

        Try
            ' Keeps both merchant lists on the same index as the store list. Any exception here is
            ' swallowed and the earlier merchant selection stays.
            cmbStoreMerchantID.SelectedIndex = cmbStores.SelectedIndex
            cmbStoreMerchantNo.SelectedIndex = cmbStores.SelectedIndex
        Catch merchantException As Exception
        End Try


        Dim LobjWebPrnString As WebPrnString = New WebPrnString
        Dim LobjWebPrnOrder As WebPrnOrder = New WebPrnOrder
        Dim LobjWebLogin As WebOrderLogin = New WebOrderLogin
        Dim LobjWebOrder As WebOrder = New WebOrder
        ' Count of entries placed in vobjWebPrnItems; the array is resized to match it.
        Dim vintWebPrnItems As Integer = 0
        Dim vobjWebPrnItems() As WebPrnItems
        Try
            LobjWebLogin.userid = "kitchen"
            LobjWebLogin.pass = "<PASSWORD>"
            Dim vsbTemp As New StringBuilder
            vsbTemp.Append(TextWithoutHint(cmbAddressClient, TextBoxHintStreetL1) & Space(1))
            vsbTemp.Append(TextWithoutHint(txtAddressClient2, TextBoxHintStreetL2) & Space(1))
            vsbTemp.Append(ctCmbDeliveryZone.Text.Trim & Space(1))
            vsbTemp.Append(TextWithoutHint(cmbCityClient0, TextBoxHintCity) & Space(1))
            vsbTemp.Append(TextWithoutHint(txtCustomerProfileInf59State, TextBoxHintState) & Space(1))
            lstr_AddressString = vsbTemp.ToString.Trim
            LobjWebPrnString.Customer_Address = lstr_AddressString.Trim

            Dim lstrHeader As New StringBuilder()
            ' The header begins "#<merchant id>*", falling back to 13 when no merchant id is
            ' selected.
            If cmbStoreMerchantID.Text.Trim <> "" Then
                lstrHeader.Append("#" & cmbStoreMerchantID.Text.Trim & "*")
                LobjWebPrnString.Rest_id = cmbStoreMerchantID.Text.Trim
            Else
                lstrHeader.Append("#13*")
                LobjWebPrnString.Rest_id = "13"
            End If
            ' Delivery maps to code 1 and every other order type to 2. Request time is now plus
            ' the matching ready minutes: a takeout ready time of 20 at 12:00:00 gives 12:20:00.
            If cmbOrderType.Text.Trim.ToUpper = "DELIVERY" Then
                lstrHeader.Append("1*")
                LobjWebPrnString.Order_Type = "1"
                ld_RequestTime = DateAdd("n", vdblBranchLocationReadyTime, Now)
            Else
                lstrHeader.Append("2*")
                LobjWebPrnString.Order_Type = "2"
                ld_RequestTime = DateAdd("n", vdblTakeoutReadyTime, Now)
            End If

            lstrHeader.Append(pOrderSelId.Trim & "*")
            LobjWebPrnString.Order_No = pOrderSelId.Trim

            ' For example, takeout with no merchant and order 0 stores "#13*2*0*".
            EvviTixVariables.m_vstrWebPrinterOrderHeader = lstrHeader.ToString.Trim

            Dim lstrOrderItems As New StringBuilder()

            ' The item list is enclosed in double quotes and followed by "*".
            lstrOrderItems.Append(Chr(34))
            For Each selectedRow As DataGridViewRow In grdShoppingCar.Rows()
                If selectedRow.Cells(2).Value <> "" Then
                    Dim LobjWebPrnItems As New WebPrnItems()
                    lobjError = 40
                    ' An empty or zero cell is rewritten as 0 in the grid itself before
                    ' conversion.
                    If selectedRow.Cells(3).Value.ToString.Trim = "" OrElse selectedRow.Cells(3).Value = 0 Then
                        selectedRow.Cells(3).Value = 0
                    End If
                    Dim ldblFoodOrdQty As Double = CDbl(selectedRow.Cells(3).Value)

                    lobjError = 42
                    If selectedRow.Cells(4).Value.ToString.Trim = "" OrElse selectedRow.Cells(4).Value = 0 Then
                        selectedRow.Cells(4).Value = 0
                    End If
                    Dim ldblFoodvalue As Double = CDbl(selectedRow.Cells(4).Value)

                    lstr_foodString = selectedRow.Cells(2).Value.ToString.Trim
                    ' Kind 1 is an item whose quantity comes from column 0, defaulting to 1, e.g.
                    ' "2;Pizza;12.5;". Kind 2 is a modifier with an empty quantity field, e.g.
                    ' "Cheese;;1.5;". Other kinds add no text.
                    If selectedRow.Cells(16).Value = 1 Then
                        If selectedRow.Cells(0).Value.ToString.Trim = "" OrElse selectedRow.Cells(0).Value = 0 Then
                            selectedRow.Cells(0).Value = 1
                        End If
                        ldbl_QTY_Ordered = CDbl(selectedRow.Cells(0).Value)

                        lstrOrderItems.Append(ldbl_QTY_Ordered.ToString.Trim & ";" & lstr_foodString.Trim & ";" & ldblFoodvalue.ToString.Trim & ";")
                        LobjWebPrnItems.Food_Name = lstr_foodString.Trim
                        LobjWebPrnItems.Quantity = CStr(ldbl_QTY_Ordered)
                        LobjWebPrnItems.Amount = CStr(ldblFoodvalue)
                    ElseIf selectedRow.Cells(16).Value = 2 Then  'Modifiers
                        If selectedRow.Cells(21).Value.ToString.Trim = "" OrElse selectedRow.Cells(21).Value = 0 Then
                            selectedRow.Cells(21).Value = 0
                        End If
                        Dim ldblModifierQTY As Double = CDbl(selectedRow.Cells(21).Value)

                        ldbl_QTY_Ordered = CDbl(selectedRow.Cells(21).Value) 'QTy

                        lstrOrderItems.Append(lstr_foodString.Trim & ";" & ";" & ldblFoodvalue.ToString.Trim & ";")
                        LobjWebPrnItems.Food_Name = lstr_foodString.Trim
                        LobjWebPrnItems.Quantity = ""
                        LobjWebPrnItems.Amount = CStr(ldblFoodvalue)
                    End If

                    ' Any row with a name is added here, whatever its kind. A row of another kind
                    ' therefore adds an entry whose quantity and amount are unset.
                    If lstr_foodString.Trim <> "" Then
                        vintWebPrnItems = vintWebPrnItems + 1
                        Try
                            ' The array grows by one slot per entry. If no row qualifies, the
                            ' array stays Nothing and Order is set to Nothing.
                            ReDim Preserve vobjWebPrnItems(vintWebPrnItems - 1)
                            vobjWebPrnItems(vintWebPrnItems - 1) = LobjWebPrnItems
                        Catch ex As Exception

                        End Try
                    End If
                    lobjError = 45
                End If
            Next selectedRow
            lstrOrderItems.Append(Chr(34))
            lstrOrderItems.Append("*")
            LobjWebPrnString.Order = vobjWebPrnItems
            EvviTixVariables.m_gvstrTodayDate = Now.ToString("yyyyMMdd")
            EvviTixVariables.m_gvstrTodayTime = Now.ToString("HH:mm:ss")
            lobjError = 47
            ' If several buttons are checked, the last one wins. If none is checked, vPeymentType
            ' keeps its earlier value.
            For Each ctrl As ToolStripItem In tstoptPeymentType.Items
                If TypeOf ctrl Is ToolStripButton Then
                    Dim tsb As ToolStripButton = CType(ctrl, ToolStripButton)
                    If tsb.Checked Then
                        vPeymentType = tsb.Tag
                    End If
                End If
            Next ctrl
            ' Only 0, 1 and 2 are mapped; any other type leaves the payment option empty.
            If vPeymentType = 0 Then
                lstr_Payment_Option = "CreditCard"
            ElseIf vPeymentType = 1 Then
                lstr_Payment_Option = "CASH"
            ElseIf vPeymentType = 2 Then
                lstr_Payment_Option = "eCHECK"
            End If
            ' The trailer starts with the delivery charge and "*", then the remaining fields end
            ' with ";".
            Dim LstrHeaderOrder As New StringBuilder()
            LstrHeaderOrder.Append(EvviTixVariables.m_vdblDeliveryChargeTotal.ToString.Trim)
            LstrHeaderOrder.Append("*")
            LobjWebPrnString.Delivery_Charge = EvviTixVariables.m_vdblDeliveryChargeTotal.ToString.Trim

            LstrHeaderOrder.Append(EvviTixVariables.m_vdblHandsFeetCharge.ToString.Trim & ";")
            LobjWebPrnString.Handeling_fees = EvviTixVariables.m_vdblHandsFeetCharge.ToString.Trim


            LstrHeaderOrder.Append(txtOrderGranTotal.Text.Trim & ";")
            LobjWebPrnString.Total_Cost = txtOrderGranTotal.Text.Trim


            LstrHeaderOrder.Append("4" & ";")
            LobjWebPrnString.Customer_Type = "4"
            LstrHeaderOrder.Append(txtClientName.Text.Trim & ";")
            LobjWebPrnString.Customer_Name = txtClientName.Text.Trim


            LstrHeaderOrder.Append(lstr_AddressString.Trim & ";")
            LobjWebPrnString.Customer_Address = lstr_AddressString.Trim

            LstrHeaderOrder.Append(ld_RequestTime.ToString("HH:mm:ss") & ";")
            LobjWebPrnString.Request_Time = ld_RequestTime.ToString("HH:mm:ss")
            ' n_previous_order is never changed here, so Last_Order is always "0".
            LstrHeaderOrder.Append(n_previous_order.ToString.Trim & ";")
            LobjWebPrnString.Last_Order = n_previous_order.ToString.Trim

            LstrHeaderOrder.Append("7" & ";")
            LobjWebPrnString.Payment_Status = "7"
            LstrHeaderOrder.Append(lstr_Payment_Option.Trim & ";")
            LobjWebPrnString.Payment_Option = lstr_Payment_Option.Trim

            LstrHeaderOrder.Append(txtPhoneClient.Text.Trim & ";")
            LobjWebPrnString.Customer_Phone = txtPhoneClient.Text.Trim

            Dim vsbTempCusComm As New StringBuilder
            If (txtCustomerProfileInf64Addr3.Text.Trim <> "" Or _
                    vstrSOPDeliveryNote.Trim <> "" Or _
                    vstrSOPOrderNote.Trim <> "" Or _
                    lstr_Payment_Option.Trim <> "" Or _
                    txtDepartmentClient.Text.Trim <> "" Or _
                    txtClientExtension.Text.Trim <> "") Then
                If txtCustomerProfileInf64Addr3.Text.Trim <> "" Then

                End If
                ' Notes are wrapped in "/-" markers, each followed by "%%". A delivery note "Ring
                ' bell" with no order note gives "/-Ring bell%%/-".
                If vstrSOPDeliveryNote.Trim <> "" Or vstrSOPOrderNote.Trim <> "" Then
                    vsbTempCusComm.Append("/-")
                    If vstrSOPDeliveryNote.Trim <> "" Then vsbTempCusComm.Append(vstrSOPDeliveryNote.Trim & "%%")
                    If vstrSOPOrderNote.Trim <> "" Then vsbTempCusComm.Append(vstrSOPOrderNote.Trim & "%%")
                    vsbTempCusComm.Append("/-")
                End If
                If lstr_Payment_Option.Trim <> "" Then

                End If
                If TextWithoutHint(txtDepartmentClient, TextBoxHintDepartment) <> "" Then vsbTempCusComm.Append("Dep: " & txtDepartmentClient.Text.Trim & "%%")
                If TextWithoutHint(txtClientExtension, TextBoxHintExtension) <> "" Then vsbTempCusComm.Append("Ext: " & txtClientExtension.Text.Trim & "%%")
            Else
                vsbTempCusComm.Append("") 'N/D
            End If
            lstr_Customer_Comments = vsbTempCusComm.ToString.Trim

            LobjWebPrnString.customer_Comments = lstr_Customer_Comments
            ' The comments follow a "*", and the whole string is closed by "#".
            LstrHeaderOrder.Append("*")
            LstrHeaderOrder.Append(lstr_Customer_Comments.Trim & ";")
            LstrHeaderOrder.Append("#")

            ' The final string is the header, then the quoted items, then the trailer.
            EvviTixVariables.m_vStrWebPrinterOrderString = lstrHeader.ToString.Trim & lstrOrderItems.ToString.Trim & LstrHeaderOrder.ToString.Trim
        Catch LobjEx As Exception
            ' The error message shows the progress marker. Returning "" lets the caller detect the
            ' failure, and no JSON is built.
            MsgBox("Error 718020, " & Err.Description & ". Please contact your system manager. " & lobjError)
            Return ""
        End Try

        ' Reached only when the try block succeeds.
        LobjWebOrder.login = LobjWebLogin
        LobjWebOrder.data = LobjWebPrnString
        Dim json As String = (New System.Web.Script.Serialization.JavaScriptSerializer).Serialize(LobjWebOrder)
        Return json.Trim
    End Function

    ''' <summary>
    ''' Depends on row order. A kind-1 row whose column 6 equals pParentItem sets the current parent
    ''' name. Only later kind-2 rows with the same column 6 value and with column 27 equal to
    ''' pRNDDoc become options. Modifiers listed before their parent row are not picked up.
    ''' </summary>
    Private Function FindItemsModifierAppSuiteOrderParams(ByVal pParentItem As String, ByVal pRNDDoc As String,
                ByVal pTypeMultiCpny As Integer,
                ByVal pCpnyID As Integer) As List(Of _Option)
        Dim lobjError As Integer = 0
        Dim ldblModifierQTY As Double = 0
        Dim ldblModifierValue As Double = 0
        Dim ldblModifierPrice As Double = 0
        Dim lstrModifierName As String = ""
        Dim lstrParentModifierName As String = ""
        Dim lstrModifierCode As String = ""
        Dim options As New List(Of _Option)
        Try
            For Each selectedRow As DataGridViewRow In grdShoppingCar.Rows()
                If selectedRow.Cells(2).Value <> "" Then
                    Dim LobjWebPrnItems As New WebPrnItems()
                    lobjError = 40
                    If selectedRow.Cells(3).Value.ToString.Trim = "" OrElse selectedRow.Cells(3).Value = 0 Then
                        selectedRow.Cells(3).Value = 0
                    End If
                    ldblModifierQTY = CDbl(selectedRow.Cells(3).Value)
                    lobjError = 42
                    If selectedRow.Cells(4).Value.ToString.Trim = "" OrElse selectedRow.Cells(4).Value = 0 Then
                        selectedRow.Cells(4).Value = 0
                    End If
                    ' This row price becomes the option value through CInt, which rounds half to
                    ' even: 1.5 gives 2 and 2.5 gives 2.
                    ldblModifierPrice = CDbl(selectedRow.Cells(4).Value)

                    lstrModifierName = selectedRow.Cells(2).Value.ToString.Trim
                    lobjError = 43

                    lobjError = 44
                    If selectedRow.Cells(16).Value = 1 _
                                And selectedRow.Cells(6).Value.ToString.Trim = pParentItem.Trim Then
                        lobjError = 45
                        lstrParentModifierName = selectedRow.Cells(6).Value.ToString.Trim
                    ElseIf selectedRow.Cells(16).Value = 2 Then  'Modifiers
                        'RNDDoc = 27
                        lobjError = 46
                        If selectedRow.Cells(6).Value.ToString.Trim = lstrParentModifierName.Trim _
                             And selectedRow.Cells(27).Value.ToString.Trim = pRNDDoc.Trim Then
                            lobjError = 47
                            Dim newOption As _Option = New _Option()
                            lobjError = 48
                            If selectedRow.Cells(21).Value.ToString.Trim = "" OrElse selectedRow.Cells(21).Value = 0 Then
                                selectedRow.Cells(21).Value = 0
                            End If
                            lobjError = 49
                            ldblModifierValue = CDbl(selectedRow.Cells(21).Value)
                            lobjError = 50
                            ' For modifiers the quantity comes from column 21, replacing the
                            ' column 3 value read above.
                            ldblModifierQTY = CDbl(selectedRow.Cells(21).Value)
                            lobjError = 51
                            lstrModifierCode = selectedRow.Cells(20).Value.ToString.Trim
                            lobjError = 52
                            ' A blank code becomes 0. A non-numeric code throws at CInt, and the
                            ' catch below ends the scan.
                            If lstrModifierCode.Trim = "" Then
                                lstrModifierCode = "0"
                            End If

                            newOption.id = CInt(lstrModifierCode)
                            lobjError = 53
                            newOption.quantity = CInt(ldblModifierQTY)
                            lobjError = 54
                            newOption.value = CInt(ldblModifierPrice)
                            lobjError = 55
                            ' Duplicates are filtered by the equality that _Option defines.
                            If Not (options.Contains(newOption)) Then
                                options.Add(newOption)
                            End If
                        End If
                    End If
                End If
            Next selectedRow
        Catch ex As Exception
            ' After an error, the options collected so far are still returned.
            MsgBox("Error 718021, " & Err.Description & ". Please contact your system manager. " & lobjError)
        End Try
        Return options
    End Function
#End Region

End Class
