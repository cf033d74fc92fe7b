' Builds an online order from the form's customer fields and its shopping-cart grid, either as
' JSON text or as the order object itself. Both functions take the same path: they split the
' client name, assemble the address, map the payment type, default blank amounts and set the
' delivery type. They then turn flagged grid rows into items, each with one addon whose options
' come from FindItemsModifierAppSuiteOrderParams. They read and write the same form controls, grid
' cells and EvviTixVariables globals, so calling either one changes what the form shows. They
' differ after an error: the JSON builder returns "", while the object builder returns the partly
' filled order.
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.ControlChars
Imports System.Drawing.Printing
Imports System.Text

Partial Public Class frmLanneRo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Its trimmed text becomes the order's member_id in both builders.
    ''' </summary>
    Public vTextBoxASMemberID As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Its trimmed text becomes user_payment.token in both builders.
    ''' </summary>
    Public vTextBoxMemberLastTokenNo As System.Windows.Forms.TextBox

    ''' <summary>
    ''' Its trimmed text becomes user_info.email; being WithEvents, handlers in the class can attach
    ''' to it with Handles.
    ''' </summary>
    Friend WithEvents txtSelectedEmail As System.Windows.Forms.TextBox

    ''' <summary>
    ''' Builds the order from the form fields and the cart grid and returns it as JSON text, or ""
    ''' after an error. It writes defaults back into the total, tip, tax and address-id boxes and
    ''' into grid cells.
    ''' </summary>
    Private Function InitializeAppSuiteOrderParams(pOrderSelId As String,
                                                   pTypeMultiCpny As Integer,
                                                   pCpnyID As Integer) As String
        Dim secId As Integer = 0
        ' A blank id becomes "0", so CLng gives -1. A non-numeric id makes CLng throw before any
        ' Try, so the exception reaches the caller instead of the error message.
        If pOrderSelId.Trim = "" Then
            pOrderSelId = "0"
        End If

        Dim vlngrecord As Long = CLng(pOrderSelId) - 1
        Dim vdblcount As Double = 0
        Dim vdblprice As Double = 0
        Dim vstritem_id As String = ""
        Dim vstrtitle As String = ""
        Dim vstrstatus As String = ""
        Dim vstrclientemail As String = ""
        Dim vstrclientaddress As String = ""
        Dim vstrclientphoneno As String = ""
        Dim vstrclientFName As String = ""
        Dim vstrclientLName As String = ""
        Dim vstrordermetodpayment As String = ""
        Dim vstrAddress As String = ""
        Dim vstrphone_code As String = ""
        Dim lstType As String = ""
        Dim vstrCommentItemShCrt As String = ""
        Dim vstrmodifiercode As String = ""
        Dim vlngopenelement As Integer = 0
        Dim vstrCommentTotalpriceItem As String = ""
        Dim vstrNotes As String = ""

        'create first name and last name
        Try
            Dim vintlengthname As Integer = 0
            ' InStr returns the 1-based position of the first space, or 0 when there is none. For
            ' "Ana Lopez" it gives 4, so Left takes "Ana " (trimmed later) and Right takes the
            ' last 9 - 4 = 5 characters, "Lopez". A one-word name gives 0, which leaves the first
            ' name empty and puts the whole name in the last name.
            vintlengthname = InStr(1, txtClientName.Text.Trim, " ", CompareMethod.Text)
            vstrclientFName = Microsoft.VisualBasic.Left(txtClientName.Text.Trim, vintlengthname)
            vstrclientLName = Microsoft.VisualBasic.Right(txtClientName.Text.Trim, Microsoft.VisualBasic.Len(txtClientName.Text.Trim) - vintlengthname)
        Catch ex As Exception
        End Try

        ' The first cart row flagged as a delivery fee sets this, so later fee rows are not
        ' marked.
        Dim vblnLinkFirstDeliveryFee As Boolean = False

        Dim lobjAppSuiteOrderParams As New DalbeNix_Order
        Dim lobjuserinfo As New User_Info
        Dim lobjuseraddress As New User_Address
        Dim lobjuserpayment As New User_Payment
        Dim lobjoffers As New offers
        Dim lobjgift_cards As New gift_cards
        Dim pstrTmpJsonString As String = ""

        Try
            lobjuserinfo.business_id = ""
            lobjuserinfo.email = txtSelectedEmail.Text.Trim
            lobjuserinfo.first_name = vstrclientFName.Trim
            lobjuserinfo.last_name = vstrclientLName.Trim
            lobjuserinfo.phone = txtPhoneClient.Text.Trim
            ' phone_code is fixed at 1, whatever the phone text holds.
            lobjuserinfo.phone_code = 1

            'create client address 
            Dim residencialAddress As New StringBuilder
            ' Each part is followed by one space and only the ends are trimmed. A blank middle
            ' part therefore leaves two spaces inside: "12 Main", "" and "North" give "12 Main
            ' North".
            residencialAddress.Append(TextWithoutHint(cmbAddressClient, TextBoxHintStreetL1) + Space(1))
            residencialAddress.Append(TextWithoutHint(txtAddressClient2, TextBoxHintStreetL2) + Space(1))
            residencialAddress.Append(ctCmbDeliveryZone.Text.Trim + Space(1))
            vstrAddress = residencialAddress.ToString().Trim()

            ' This is read before the blank-to-"0" default further down, so on the same call
            ' address_id can be "" while business_id becomes "0".
            lobjuseraddress.address_id = cmbIdAddress.Text.Trim()
            lobjuseraddress.address = vstrAddress.Trim
            lobjuseraddress.city = TextWithoutHint(cmbCityClient0, TextBoxHintCity)
            lobjuseraddress.state = TextWithoutHint(txtCustomerProfileInf59State, TextBoxHintState)
            lobjuseraddress.zip = TextWithoutHint(txtCustomerProfileInf58ZpCd, TextBoxHintZip)

            ' Any value other than 0, 1 or 2 leaves the method as "". That empty method is sent as
            ' is, and it also drops the Payment line from the notes below.
            If vPeymentType = 0 Then
                vstrordermetodpayment = "credit_card"
            ElseIf vPeymentType = 1 Then
                vstrordermetodpayment = "cash"
            ElseIf vPeymentType = 2 Then
                vstrordermetodpayment = "echeck"
            End If

            ' Blank amounts are written back to the form as "0.00", so the Single conversions
            ' below do not fail on empty text. Non-numeric text still throws and goes to the
            ' Catch.
            If txtOrderGranTotal.Text.Trim = "" Then
                txtOrderGranTotal.Text = "0.00"
            End If
            If txtPropinaVoluntaria.Text.Trim = "" Then
                txtPropinaVoluntaria.Text = "0.00"
            End If
            If txtOrderGranTotalTax.Text.Trim = "" Then
                txtOrderGranTotalTax.Text = "0.00"
            End If

            Dim voltype As Integer = 0
            'If data combox type is a delivery
            If cmbOrderType.Text.Trim.ToLower = "delivery" Then
                voltype = 1
            Else
                voltype = 0
            End If

            Try
                ' Copies the selection into the second combo and, when that combo shows text,
                ' converts the text to Integer through late binding. An index the combo cannot
                ' take, or non-numeric text, throws and is swallowed, which keeps the 1 or 0
                ' chosen above.
                cmbComboProfileinf1OrderTpDlvryTp.SelectedIndex = cmbOrderType.SelectedIndex

                If cmbComboProfileinf1OrderTpDlvryTp.Text <> "" Then
                    voltype = cmbComboProfileinf1OrderTpDlvryTp.Text
                End If

            Catch ex As Exception

            End Try

            lobjuserpayment.delivery = voltype
            ' The delivery charge comes from the shared EvviTixVariables total, not from the grid.
            lobjuserpayment.delivery_price = EvviTixVariables.m_vdblDeliveryChargeTotal
            lobjuserpayment.method = vstrordermetodpayment
            lobjuserpayment.token = vTextBoxMemberLastTokenNo.Text.Trim
            lobjuserpayment.total = CType(txtOrderGranTotal.Text, Single)
            lobjuserpayment.tip = CType(txtPropinaVoluntaria.Text, Single)
            lobjuserpayment.tax = CType(txtOrderGranTotalTax.Text, Single)

            lobjuserpayment.offers = lobjoffers
            lobjuserpayment.gift_cards = lobjgift_cards
            ' UTC and local time use the same format, so the two strings differ only by the
            ' machine's offset.
            lobjuserpayment.order_datetime_utc = Date.UtcNow.ToString("yyyy-MM-dd HH:mm:ss")
            lobjuserpayment.order_datetime = Now.ToString("yyyy-MM-dd HH:mm:ss")

            Dim lstSOPItem As New List(Of Addon)()
            Dim lstItems As New List(Of Item_as)()
            Dim ltsCombo As New StringBuilder()
            Dim lstOptions As New List(Of _Option)()

            Dim vItemAddon As New Addon
            Dim vItem As New Item_as

            ' Only rows with a title in column 2 are used. A checked cell holding Nothing makes
            ' ToString throw, which reaches the Catch with the last secId set.
            For Each dgvrowtoPrint As DataGridViewRow In grdShoppingCar.Rows
                If dgvrowtoPrint.Cells(2).Value <> "" Then
                    secId = 40
                    ' A blank or zero price cell is written back into the grid as 0.
                    If dgvrowtoPrint.Cells(3).Value.ToString.Trim = "" OrElse dgvrowtoPrint.Cells(3).Value = 0 Then
                        dgvrowtoPrint.Cells(3).Value = 0
                    End If

                    ' Column 4 replaces this value two steps below, so the price sent for an item
                    ' is column 4's; column 3 is only normalized.
                    vdblprice = CType(dgvrowtoPrint.Cells(3).Value, Double)

                    secId = 42

                    If dgvrowtoPrint.Cells(4).Value.ToString.Trim = "" OrElse dgvrowtoPrint.Cells(4).Value = 0 Then
                        dgvrowtoPrint.Cells(4).Value = 0
                    End If

                    vdblprice = CType(dgvrowtoPrint.Cells(4).Value, Double)
                    vstrtitle = dgvrowtoPrint.Cells(2).Value.ToString.Trim

                    ' Only rows with 1 in column 16 become items. Other titled rows just have
                    ' their price cells normalized.
                    If dgvrowtoPrint.Cells(16).Value = 1 Then
                        vItem = New Item_as

                        vItemAddon = New Addon
                        ' The list is cleared for each item, so each item's addons array holds
                        ' only this row's addon. ToArray copies the list, so clearing it does not
                        ' touch items already added.
                        lstSOPItem.Clear()

                        ' A blank or zero quantity is written back into the grid as 1.
                        If dgvrowtoPrint.Cells(0).Value.ToString.Trim = "" OrElse dgvrowtoPrint.Cells(0).Value = 0 Then
                            dgvrowtoPrint.Cells(0).Value = 1
                        End If
                        vdblcount = CType(dgvrowtoPrint.Cells(0).Value, Double)


                        ' Column 6 supplies both the item_id and the addon id. A value that is not
                        ' a whole number makes the Integer conversions throw into the Catch.
                        vstrmodifiercode = dgvrowtoPrint.Cells(6).Value.ToString.Trim
                        ' Column 27 goes, together with the column 6 code, into the option lookup.
                        Dim strItemLevelOrder As String = dgvrowtoPrint.Cells(27).Value.ToString.Trim

                        'Search matches modifier for Item SOP
                        vItem.item_id = CType(vstrmodifiercode, Integer)
                        ' CType from Double to Integer rounds half to even, so a count of 2.5
                        ' becomes 2 and 3.5 becomes 4.
                        vItem.count = CType(vdblcount, Integer)
                        vItem.price = CType(vdblprice, Single)
                        vItem.title = vstrtitle.Trim

                        'This code fixs a bug that links the same delivery fee to all items in an order
                        'only the first delivery processd had extras attached
                        If Not vblnLinkFirstDeliveryFee Then
                            'Delivery Fee Code
                            If dgvrowtoPrint.Cells(13).Value.ToString.Trim = "1" Then
                                ' Once this is set, later rows skip the block and keep Item_as's
                                ' default is_delivery_fee. For example, with two rows whose column
                                ' 13 is "1", only the first is marked True.
                                vblnLinkFirstDeliveryFee = True
                                vItem.is_delivery_fee = True
                            Else
                                vItem.is_delivery_fee = False
                            End If
                        End If

                        ' The item comment comes from column 15.
                        vItem.comment = dgvrowtoPrint.Cells(15).Value.ToString.Trim

                        vItemAddon.id = CType(vstrmodifiercode, Integer)

                        ' Options are looked up by the column 6 code and the column 27 value, with
                        ' -1 and 1 fixed as the last two arguments.
                        lstOptions = FindItemsModifierAppSuiteOrderParams(vstrmodifiercode.Trim, strItemLevelOrder.Trim, -1,
                                                                     1)
                        Try
                            ' If the lookup returns Nothing, ToArray throws and the addon is sent
                            ' with options set to Nothing.
                            vItemAddon.options = lstOptions.ToArray()
                        Catch ex As Exception
                            vItemAddon.options = Nothing
                        End Try

                        If Not lstSOPItem.Contains(vItemAddon) Then
                            lstSOPItem.Add(vItemAddon)
                        End If

                        vItem.addons = lstSOPItem.ToArray()

                        lstItems.Add(vItem)
                    End If
                    secId = 45
                End If
            Next

            ' Updates the shared EvviTixVariables date (yyyyMMdd) and time strings as a side
            ' effect of building the order.
            EvviTixVariables.m_gvstrTodayDate = Now.ToString("yyyyMMdd")
            EvviTixVariables.m_gvstrTodayTime = Now.ToString("HH:mm:ss")
            secId = 47
            ' The "0" default is written back into the combo, so the next build reads "0" for
            ' address_id too.
            If cmbIdAddress.Text.Trim = "" Then
                cmbIdAddress.Text = "0"
            End If
            lobjAppSuiteOrderParams.business_id = cmbIdAddress.Text.Trim
            lobjAppSuiteOrderParams.member_id = vTextBoxASMemberID.Text.Trim
            lobjAppSuiteOrderParams.user_info = lobjuserinfo
            lobjAppSuiteOrderParams.user_address = lobjuseraddress
            lobjAppSuiteOrderParams.user_payment = lobjuserpayment
            lobjAppSuiteOrderParams.items = lstItems.ToArray()
            secId = 48
            Dim strNotes As New StringBuilder
            If txtCustomerProfileInf64Addr3.Text.Trim <> "" Or Me.vstrSOPDeliveryNote.Trim <> "" Or Me.vstrSOPOrderNote.Trim <> "" Or vstrordermetodpayment.Trim <> "" Or txtDepartmentClient.Text.Trim <> "" Or txtClientExtension.Text.Trim <> "" Then
                strNotes.Append("Notes: %%")
                If txtCustomerProfileInf64Addr3.Text.Trim <> "" Then
                    strNotes.Append(txtCustomerProfileInf64Addr3.Text.Trim + "%%")
                End If
                secId = 49
                If Me.vstrSOPDeliveryNote.Trim <> "" Or Me.vstrSOPOrderNote.Trim <> "" Then
                    ' Delivery and order notes sit between two "/-" markers, each note ending in
                    ' "%%". A delivery note "Leave at door" alone gives "/-Leave at door%%/-".
                    strNotes.Append("/-")
                    If Me.vstrSOPDeliveryNote.Trim <> "" Then
                        strNotes.Append(Me.vstrSOPDeliveryNote.Trim + "%%")
                    End If

                    If Me.vstrSOPOrderNote.Trim <> "" Then
                        strNotes.Append(Me.vstrSOPOrderNote.Trim + "%%")
                    End If
                    strNotes.Append("/-")
                End If
                secId = 50
                If vstrordermetodpayment.Trim <> "" Then
                    strNotes.Append("Payment: " + vstrordermetodpayment.Trim + "%%")
                End If
                If txtDepartmentClient.Text.Trim <> "" Then
                    strNotes.Append("Dep: " + txtDepartmentClient.Text.Trim + "%%")
                End If
                secId = 51
                If txtClientExtension.Text.Trim <> "" Then
                    strNotes.Append("Ext: " + txtClientExtension.Text.Trim + "%%")
                End If
            Else
                strNotes.Append("")
            End If
            ' secId 52 marks that every step, the notes included, finished without error.
            secId = 52

        Catch ex As Exception
            ' The error is shown and "" is returned, so no partly built order goes out. secId is
            ' the last checkpoint passed. For example, 42 means a grid row failed at or after its
            ' column 4 price.
            MsgBox("Error 718021, " & Err.Description & ". Please contact your system manager. " & secId)
            Return ""
        End Try

        ' JavaScriptSerializer writes the order's public members, nested objects and arrays
        ' included, into one JSON string. This runs outside the Try, so a serialization failure
        ' reaches the caller.
        pstrTmpJsonString = New System.Web.Script.Serialization.JavaScriptSerializer().Serialize(lobjAppSuiteOrderParams)

        Return pstrTmpJsonString.Trim
    End Function


    ''' <summary>
    ''' Builds the same order as InitializeAppSuiteOrderParams, from the same controls and grid and
    ''' with the same write-backs, but returns the object. After an error it still returns the order
    ''' with only the members set before the failure. A failure inside the cart loop, for example,
    ''' leaves items, member_id and business_id unset.
    ''' </summary>
    Private Function GetAppSuiteOrderObject(pOrderSelId As String,
                                            pTypeMultiCpny As Integer,
                                            pCpnyID As Integer) As DalbeNix_Order

        Dim secId As Integer = 0

        ' A blank id becomes "0". A non-numeric id makes CLng throw before the Try and reach the
        ' caller.
        If pOrderSelId.Trim = "" Then
            pOrderSelId = "0"
        End If

        Dim vlngrecord As Long = CLng(pOrderSelId) - 1
        Dim vdblcount As Double = 0
        Dim vdblprice As Double = 0
        Dim vstritem_id As String = ""
        Dim vstrtitle As String = ""
        Dim vstrstatus As String = ""
        Dim vstrclientemail As String = ""
        Dim vstrclientaddress As String = ""
        Dim vstrclientphoneno As String = ""
        Dim vstrclientFName As String = ""
        Dim vstrclientLName As String = ""
        Dim vstrordermetodpayment As String = ""
        Dim vstrAddress As String = ""
        Dim vstrphone_code As String = ""
        Dim lstType As String = ""
        Dim vstrCommentItemShCrt As String = ""
        Dim vstrmodifiercode As String = ""
        Dim vlngopenelement As Integer = 0
        Dim vstrCommentTotalpriceItem As String = ""
        Dim vstrNotes As String = ""

        'create first name and last name
        Try
            Dim vintlengthname As Integer = 0
            ' The split works as in the JSON builder: "Ana Lopez" gives "Ana " and "Lopez", and a
            ' name with no space gives an empty first name and the whole name as the last name.
            vintlengthname = InStr(1, txtClientName.Text.Trim, " ", CompareMethod.Text)
            vstrclientFName = Microsoft.VisualBasic.Left(txtClientName.Text.Trim, vintlengthname)
            vstrclientLName = Microsoft.VisualBasic.Right(txtClientName.Text.Trim, Microsoft.VisualBasic.Len(txtClientName.Text.Trim) - vintlengthname)
        Catch ex As Exception
        End Try


        Dim vblnLinkFirstDeliveryFee As Boolean = False
        Dim lobjAppSuiteOrderParams As New DalbeNix_Order
        Dim lobjuserinfo As New User_Info
        Dim lobjuseraddress As New User_Address
        Dim lobjuserpayment As New User_Payment
        Dim lobjoffers As New offers
        Dim lobjgift_cards As New gift_cards
        Dim pstrTmpJsonString As String = ""

        Try
            lobjuserinfo.business_id = ""
            lobjuserinfo.email = txtSelectedEmail.Text.Trim
            lobjuserinfo.first_name = vstrclientFName.Trim
            lobjuserinfo.last_name = vstrclientLName.Trim
            lobjuserinfo.phone = txtPhoneClient.Text.Trim
            lobjuserinfo.phone_code = 1
            'create client address 
            Dim residencialAddress As New StringBuilder
            ' Only the ends are trimmed, so a blank second street line leaves two spaces between
            ' line one and the delivery zone.
            residencialAddress.Append(TextWithoutHint(cmbAddressClient, TextBoxHintStreetL1) + Space(1))
            residencialAddress.Append(TextWithoutHint(txtAddressClient2, TextBoxHintStreetL2) + Space(1))
            residencialAddress.Append(ctCmbDeliveryZone.Text.Trim + Space(1))
            vstrAddress = residencialAddress.ToString().Trim()

            ' This is read before the "0" default applied further down, so it can be "" while
            ' business_id becomes "0".
            lobjuseraddress.address_id = cmbIdAddress.Text.Trim()
            lobjuseraddress.address = vstrAddress.Trim
            lobjuseraddress.city = TextWithoutHint(cmbCityClient0, TextBoxHintCity)
            lobjuseraddress.state = TextWithoutHint(txtCustomerProfileInf59State, TextBoxHintState)
            lobjuseraddress.zip = TextWithoutHint(txtCustomerProfileInf58ZpCd, TextBoxHintZip)

            ' An unmapped payment type leaves the method "" and also suppresses the Payment note.
            If vPeymentType = 0 Then
                vstrordermetodpayment = "credit_card"
            ElseIf vPeymentType = 1 Then
                vstrordermetodpayment = "cash"
            ElseIf vPeymentType = 2 Then
                vstrordermetodpayment = "echeck"
            End If

            ' The "0.00" defaults are written back to the form before the Single conversions.
            If txtOrderGranTotal.Text.Trim = "" Then
                txtOrderGranTotal.Text = "0.00"
            End If
            If txtPropinaVoluntaria.Text.Trim = "" Then
                txtPropinaVoluntaria.Text = "0.00"
            End If
            If txtOrderGranTotalTax.Text.Trim = "" Then
                txtOrderGranTotalTax.Text = "0.00"
            End If

            Dim voltype As Integer = 0
            'If data combox type is a delivery
            If cmbOrderType.Text.Trim.ToLower = "delivery" Then
                voltype = 1
            Else
                voltype = 0
            End If

            Try
                ' A failed index copy or a non-numeric combo text is swallowed, and voltype keeps
                ' the value chosen from the order type text.
                cmbComboProfileinf1OrderTpDlvryTp.SelectedIndex = cmbOrderType.SelectedIndex

                If cmbComboProfileinf1OrderTpDlvryTp.Text <> "" Then
                    voltype = cmbComboProfileinf1OrderTpDlvryTp.Text
                End If

            Catch ex As Exception

            End Try

            lobjuserpayment.delivery = voltype
            lobjuserpayment.delivery_price = EvviTixVariables.m_vdblDeliveryChargeTotal
            lobjuserpayment.method = vstrordermetodpayment
            lobjuserpayment.token = vTextBoxMemberLastTokenNo.Text.Trim
            lobjuserpayment.total = CType(txtOrderGranTotal.Text, Single)
            lobjuserpayment.tip = CType(txtPropinaVoluntaria.Text, Single)
            lobjuserpayment.tax = CType(txtOrderGranTotalTax.Text, Single)

            lobjuserpayment.offers = lobjoffers
            lobjuserpayment.gift_cards = lobjgift_cards
            lobjuserpayment.order_datetime_utc = Date.UtcNow.ToString("yyyy-MM-dd HH:mm:ss")
            lobjuserpayment.order_datetime = Now.ToString("yyyy-MM-dd HH:mm:ss")

            Dim lstSOPItem As New List(Of Addon)()
            Dim lstItems As New List(Of Item_as)()
            Dim ltsCombo As New StringBuilder()
            Dim lstOptions As New List(Of _Option)()

            Dim vItemAddon As New Addon
            Dim vItem As New Item_as
            ' Declared outside the loop and overwritten on each item row, while the JSON builder
            ' uses a local inside the row block.
            Dim vstrItemLevelOrder As String = ""

            For Each dgvrowtoPrint As DataGridViewRow In grdShoppingCar.Rows
                ' Rows without a title in column 2 are skipped. A Nothing cell read with ToString
                ' throws into the Catch.
                If dgvrowtoPrint.Cells(2).Value <> "" Then
                    secId = 40
                    If dgvrowtoPrint.Cells(3).Value.ToString.Trim = "" OrElse dgvrowtoPrint.Cells(3).Value = 0 Then
                        dgvrowtoPrint.Cells(3).Value = 0
                    End If

                    ' Column 4 overwrites this two steps below, so only column 4's price reaches
                    ' the item.
                    vdblprice = CType(dgvrowtoPrint.Cells(3).Value, Double)

                    secId = 42

                    If dgvrowtoPrint.Cells(4).Value.ToString.Trim = "" OrElse dgvrowtoPrint.Cells(4).Value = 0 Then
                        dgvrowtoPrint.Cells(4).Value = 0
                    End If

                    vdblprice = CType(dgvrowtoPrint.Cells(4).Value, Double)

                    vstrtitle = dgvrowtoPrint.Cells(2).Value.ToString.Trim

                    ' Only rows with 1 in column 16 become items.
                    If dgvrowtoPrint.Cells(16).Value = 1 Then
                        vItem = New Item_as

                        vItemAddon = New Addon
                        ' Each item gets a fresh one-addon array, because ToArray copies the list
                        ' before the next clear.
                        lstSOPItem.Clear()

                        If dgvrowtoPrint.Cells(0).Value.ToString.Trim = "" OrElse dgvrowtoPrint.Cells(0).Value = 0 Then
                            dgvrowtoPrint.Cells(0).Value = 1
                        End If
                        vdblcount = CType(dgvrowtoPrint.Cells(0).Value, Double)


                        vstrmodifiercode = dgvrowtoPrint.Cells(6).Value.ToString.Trim
                        vstrItemLevelOrder = dgvrowtoPrint.Cells(27).Value.ToString.Trim
                        'Search matches modifier for Item SOP
                        vItem.item_id = CType(vstrmodifiercode, Integer)
                        ' Conversion to Integer rounds half to even, so 2.5 becomes 2.
                        vItem.count = CType(vdblcount, Integer)
                        vItem.price = CType(vdblprice, Single)
                        vItem.title = vstrtitle.Trim

                        'This code fixs a bug that links the same delivery fee to all items in an order
                        'only the first delivery processd had extras attached
                        If Not vblnLinkFirstDeliveryFee Then
                            'Delivery Fee Code
                            If dgvrowtoPrint.Cells(13).Value.ToString.Trim = "1" Then
                                ' Only the first fee row found is marked. Later rows skip this
                                ' block and keep the default is_delivery_fee.
                                vblnLinkFirstDeliveryFee = True
                                vItem.is_delivery_fee = True
                            Else
                                vItem.is_delivery_fee = False
                            End If
                        End If

                        vItem.comment = dgvrowtoPrint.Cells(15).Value.ToString.Trim

                        vItemAddon.id = CType(vstrmodifiercode, Integer)

                        ' This is the same lookup as in the JSON builder: the column 6 code, the
                        ' column 27 value, then -1 and 1.
                        lstOptions = FindItemsModifierAppSuiteOrderParams(vstrmodifiercode.Trim, vstrItemLevelOrder.Trim,
                                                                     -1, 1)
                        Try
                            ' A Nothing result from the lookup leaves the addon's options as
                            ' Nothing.
                            vItemAddon.options = lstOptions.ToArray()
                        Catch ex As Exception
                            vItemAddon.options = Nothing
                        End Try

                        If Not lstSOPItem.Contains(vItemAddon) Then
                            lstSOPItem.Add(vItemAddon)
                        End If

                        vItem.addons = lstSOPItem.ToArray()

                        lstItems.Add(vItem)
                    End If
                    secId = 45
                End If
            Next

            ' Building the object also refreshes the shared date and time strings.
            EvviTixVariables.m_gvstrTodayDate = Now.ToString("yyyyMMdd")
            EvviTixVariables.m_gvstrTodayTime = Now.ToString("HH:mm:ss")
            secId = 47
            ' The "0" default is written into the combo and used as business_id.
            If cmbIdAddress.Text.Trim = "" Then
                cmbIdAddress.Text = "0"
            End If
            lobjAppSuiteOrderParams.business_id = cmbIdAddress.Text.Trim
            lobjAppSuiteOrderParams.member_id = vTextBoxASMemberID.Text.Trim
            lobjAppSuiteOrderParams.user_info = lobjuserinfo
            lobjAppSuiteOrderParams.user_address = lobjuseraddress
            lobjAppSuiteOrderParams.user_payment = lobjuserpayment
            lobjAppSuiteOrderParams.items = lstItems.ToArray()
            secId = 48
            Dim strNotes As New StringBuilder
            ' The notes use the same format as the JSON builder, with "%%" separators and "/-"
            ' around delivery and order notes.
            If txtCustomerProfileInf64Addr3.Text.Trim <> "" Or Me.vstrSOPDeliveryNote.Trim <> "" Or Me.vstrSOPOrderNote.Trim <> "" Or vstrordermetodpayment.Trim <> "" Or txtDepartmentClient.Text.Trim <> "" Or txtClientExtension.Text.Trim <> "" Then
                strNotes.Append("Notes: %%")
                If txtCustomerProfileInf64Addr3.Text.Trim <> "" Then
                    strNotes.Append(txtCustomerProfileInf64Addr3.Text.Trim + "%%")
                End If
                secId = 49

                If Me.vstrSOPDeliveryNote.Trim <> "" Or Me.vstrSOPOrderNote.Trim <> "" Then
                    strNotes.Append("/-")
                    If Me.vstrSOPDeliveryNote.Trim <> "" Then
                        strNotes.Append(Me.vstrSOPDeliveryNote.Trim + "%%")
                    End If

                    If Me.vstrSOPOrderNote.Trim <> "" Then
                        strNotes.Append(Me.vstrSOPOrderNote.Trim + "%%")
                    End If
                    strNotes.Append("/-")
                End If

                secId = 50
                If vstrordermetodpayment.Trim <> "" Then
                    strNotes.Append("Payment: " + vstrordermetodpayment.Trim + "%%")
                End If
                If txtDepartmentClient.Text.Trim <> "" Then
                    strNotes.Append("Dep: " + txtDepartmentClient.Text.Trim + "%%")
                End If
                secId = 51
                If txtClientExtension.Text.Trim <> "" Then
                    strNotes.Append("Ext: " + txtClientExtension.Text.Trim + "%%")
                End If
            Else
                strNotes.Append("")
            End If
            ' Reaching 52 means the notes step also finished.
            secId = 52

        Catch ex As Exception
            ' Unlike the JSON builder, which then returns "", the partly filled order is still
            ' returned after this message.
            MsgBox("Error 719021, " & Err.Description & ". Please contact your system manager. " & secId)
        End Try


        Return lobjAppSuiteOrderParams
    End Function


End Class
