Partial Public Class frmLanneRo
    Inherits System.Windows.Forms.Form

#Region "Data lookups"

#End Region

#Region "Customer and order history"

    ''' <summary>
    ''' Turns a formatted amount such as "1,234.50" into 1234.5. A blank or unreadable text gives 0.
    ''' </summary>
    Public Function ClearTexboxCommaValue(ByVal pValueText As String) As Double
        Dim vdblValue As Double = 0
        Double.TryParse(pValueText.Replace(",", "").Trim, Globalization.NumberStyles.Any, Globalization.CultureInfo.InvariantCulture, vdblValue)
        Return vdblValue
    End Function

    ''' <summary>
    ''' Returns "name|extension|department" of the customer name record, "||" when none is found.
    ''' The V2 procedure is tried first and the older one only when it gives no row.
    ''' </summary>
    Public Function FindCustomerNameInfoFields(ByVal fcID As Long) As String
        Dim dtFoundRows As DataTable = FindDataRowsSpOledb(Nothing, "{call spGetSQLTablesQuerydtCtMstr10119SrcIDV2 (?)}", "SELECT * FROM dtCtMstr10119 WHERE id = ?", CInt(fcID))
        If dtFoundRows.Rows.Count = 0 AndAlso m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
            dtFoundRows = FindDataRowsSpOledb(Nothing, "{call spGetSQLTablesQuerydtCtMstr10119SrcID (?)}", "", CInt(fcID))
        End If
        If dtFoundRows.Rows.Count = 0 Then Return "||"
        Dim rowFound As DataRow = dtFoundRows.Rows(dtFoundRows.Rows.Count - 1)
        Return RowText(rowFound, "nm") & "|" & RowText(rowFound, "ExtNo") & "|" & RowText(rowFound, "Dpto")
    End Function

    ''' <summary>
    ''' Returns seven pipe-terminated address fields: zpcd, addr, addr2, addr3, cty, st, AddrNo.
    ''' With no match every field is empty, so callers can still index 0 to 6.
    ''' </summary>
    Public Function FindCustomerAddressInfo(ByVal fcIDAddr As String) As String
        Dim dtFoundRows As DataTable = FindDataRowsSpOledb(Nothing, "{call spGetSQLSContactpdtCtAddr10105Src3 (?)}", "SELECT * FROM dtCtAddr10105 WHERE IdAddr = ?", fcIDAddr.Trim)
        Dim vstrAddress As String = ""
        If dtFoundRows.Rows.Count = 0 Then Return "|||||||"
        For Each vstrField As String In New String() {"zpcd", "addr", "addr2", "addr3", "cty", "st", "AddrNo"}
            vstrAddress = vstrAddress & RowText(dtFoundRows.Rows(dtFoundRows.Rows.Count - 1), vstrField) & "|"
        Next
        Return vstrAddress
    End Function

    ''' <summary>
    ''' Returns "department|extension|customer type|" of the customer with this phone number.
    ''' </summary>
    Public Function FindCustomerOthersInfo(ByVal fcPhoneNo As String) As String
        Dim dtFoundRows As DataTable = FindDataRowsSpOledb(Nothing, "{call spGetSQLTablesOrderCustomerDetailsv2 (?)}", "SELECT * FROM dtCtMstr10101 WHERE ph = ?", fcPhoneNo.Trim)
        If dtFoundRows.Rows.Count = 0 Then Return "|||"
        Dim rowFound As DataRow = dtFoundRows.Rows(dtFoundRows.Rows.Count - 1)
        Return RowText(rowFound, "CmpnyDpto") & "|" & RowText(rowFound, "ExtNo") & "|" & RowText(rowFound, "tpct") & "|"
    End Function

    ''' <summary>
    ''' Returns column fcsField (rxcd, rxnm, geocode...) of the store (location) with this id.
    ''' </summary>
    Public Function FindCustomerLocationInfo(ByVal idLocation As Long, ByVal fcsField As String, ByVal pTypeMultiCpny As Integer, ByVal pCpnyID As Integer) As String
        If pTypeMultiCpny = 1 Then
            Return FindFieldSpOledb(fcsField, "{call spGetSQLSpdtIvWhse15111src3IDv2Cpny (?,?)}", "SELECT * FROM dtIvWhse15111 WHERE id = ? AND CpnyID = ?", CInt(idLocation), pCpnyID)
        End If
        Return FindFieldSpOledb(fcsField, "{call spGetSQLSpdtIvWhse15111src3IDv2 (?)}", "SELECT * FROM dtIvWhse15111 WHERE id = ?", CInt(idLocation))
    End Function

    ''' <summary>
    ''' Returns the name of the delivery order type with this id.
    ''' </summary>
    Public Function FindDeliveryOrderTypeByID(ByVal pID As Integer, ByVal pTypeMultiCpny As Integer, ByVal pCpnyID As Integer) As String
        If pTypeMultiCpny = 1 Then
            Return FindFieldSpOledb("DlvryNm", "{call spGetSQLSpdtCfSdlv35150SrcIDCpny (?,?)}", "SELECT * FROM dtCfSdlv35150 WHERE id = ? AND CpnyID = ?", pID, pCpnyID)
        End If
        Return FindDeliveryOrderTypeByIDv2(pID)
    End Function

    ''' <summary>
    ''' Returns the name (dzne) of the delivery zone whose unique code id is pZoneID.
    ''' </summary>
    Public Function FindDeliveryZoneByID(ByVal pZoneID As Integer, ByVal pTypeMultiCpny As Integer, ByVal pCpnyID As Integer) As String
        If pTypeMultiCpny = 1 Then
            Return FindFieldSpOledb("dzne", "{call spGetSQLSpdtIvDlzn15112srcCodeIDCpny (?,?)}", "SELECT * FROM dtIvDlzn15112 WHERE CodeID = ? AND CpnyID = ?", pZoneID, pCpnyID)
        End If
        Return FindFieldSpOledb("dzne", "{call spGetSQLSpdtIvDlzn15112srcCodeID (?)}", "SELECT * FROM dtIvDlzn15112 WHERE CodeID = ?", pZoneID)
    End Function

    ''' <summary>
    ''' Returns "driver name|driver geocode" for the driver id.
    ''' </summary>
    Public Function FindDriverNameInfo(ByVal apDriverId As Long, ByVal pEnabledCompany As Boolean, ByVal pCpnyID As Integer) As String
        Dim dtFoundRows As DataTable
        If pEnabledCompany Then
            dtFoundRows = FindDataRowsSpOledb(Nothing, "{call spGetdtcfDrvr25209Cpny(?,?)}", "SELECT * FROM dtcfDrvr25209 WHERE drvrId = ? AND CpnyID = ?", apDriverId, pCpnyID)
        Else
            dtFoundRows = FindDataRowsSpOledb(Nothing, "{call spGetdtcfDrvr25209(?)}", "SELECT * FROM dtcfDrvr25209 WHERE drvrId = ?", apDriverId)
        End If
        If dtFoundRows.Rows.Count = 0 Then Return ""
        Dim rowFound As DataRow = dtFoundRows.Rows(dtFoundRows.Rows.Count - 1)
        Return RowText(rowFound, "drvrnm") & "|" & RowText(rowFound, "geocode")
    End Function

    ''' <summary>
    ''' Returns the item code of the product whose reference code is apiRefCode.
    ''' </summary>
    Public Function FindItemsCodeId(ByVal apiRefCode As String) As String
        Return FindFieldSpOledb("itmcd", "{call spGetSQLdtRtlitm75101srcInf4rf(?)}", "SELECT itmcd, rfcde FROM dtRtLitm75101 WHERE rfcde = ? ORDER BY itmcd", apiRefCode.Trim)
    End Function

    ''' <summary>
    ''' Returns the reference code of the product with item code apiItemId.
    ''' </summary>
    Public Function FindItemsRefCode(ByVal apiItemId As String) As String
        Return FindFieldSpOledb("rfcde", "{call spGetSQLdtRtlitm75101srcInf2(?)}", "SELECT itmcd, rfcde FROM dtRtLitm75101 WHERE itmcd = ? ORDER BY itmcd", apiItemId.Trim)
    End Function

    ''' <summary>
    ''' Returns column apiField (ItmDs, ItmDsSh...) of the product with item code apiItemId.
    ''' </summary>
    Public Function FindItemsOrderInfo(ByVal apiItemId As String, ByVal apiField As String) As String
        Return FindFieldSpOledb(apiField, "{call spGetSQLdtRtlitm75101srcInfID (?)}", "SELECT * FROM dtRtLitm75101 WHERE itmcd = ?", apiItemId.Trim)
    End Function

    ''' <summary>
    ''' Returns the name of a coupon or discount from the cached coupon/discount list, or from the
    ''' database when the list does not hold it.
    ''' </summary>
    Public Function FindCouponDiscountName(ByVal pCouponCode As String) As String
        Try
            Dim rowsFound() As DataRow = dtCfpxGr35006CouponDiscountList_DT.Select("itmcd = '" & pCouponCode.Trim.Replace("'", "''") & "'")
            If rowsFound.Length > 0 Then Return RowText(rowsFound(0), "ItmDs")
        Catch ex As Exception
        End Try
        Return FindFieldSpOledb("ItmDs", "{call spGetSQLSpdtCfpxGr35006srcItmCd (?)}", "SELECT * FROM dtCfpxGr35006 WHERE itmcd = ?", pCouponCode.Trim)
    End Function

    ''' <summary>
    ''' For a Micros order line, turns the modifier group number stored with the sold modifier into
    ''' the modifier group code the grid keeps in column 19. The group is looked up in the cached
    ''' modifier list by id; when it is not there the number itself is returned.
    ''' </summary>
    Public Function FindModifierUseMinMaxSold(ByVal pModGroupNo As Integer, ByVal pItemCode As String, ByVal pOrderId As String) As String
        Try
            Dim rowsFound() As DataRow = dtRtModL75106ModifierList_DT.Select("id = " & pModGroupNo)
            If rowsFound.Length > 0 Then Return RowText(rowsFound(0), "MdId")
        Catch ex As Exception
        End Try
        Dim vstrGroupCode As String = FindFieldSpOledb("MdId", "{call spGetSQLSpdtRtModL75106srcID (?)}", "SELECT * FROM dtRtModL75106 WHERE id = ?", pModGroupNo)
        If vstrGroupCode.Trim = "" Then vstrGroupCode = pModGroupNo.ToString
        Return vstrGroupCode
    End Function

    ''' <summary>
    ''' Reads the fiscal sales type kept on the customer record (user field 5 holds its number and
    ''' field 6 its name). A customer without one keeps the sales type already selected.
    ''' </summary>
    Public Sub FindCustomerOrderSalesTypeInfo(ByVal pCustomerPhone As String)
        Dim dtFoundRows As DataTable = FindDataRowsSpOledb(Nothing, "{call spGetSQLSContactpdtctMstr10101 (?)}", "SELECT * FROM dtCtMstr10101 WHERE ph = ?", pCustomerPhone.Trim)
        strVarFindSalesType = lblSalesNcfTypePixel.Text.Trim
        If dtFoundRows.Rows.Count = 0 Then Exit Sub
        Dim rowFound As DataRow = dtFoundRows.Rows(dtFoundRows.Rows.Count - 1)
        If IsNumeric(RowText(rowFound, "usrdfndfld5")) Then
            intVarFindSalesType = CInt(RowText(rowFound, "usrdfndfld5"))
            strVarFindSalesType = RowText(rowFound, "usrdfndfld6")
        End If
    End Sub

    ''' <summary>
    ''' Totals the lines of the last-order grid: column 4 is the line total and column 5 its tax.
    ''' Other charges and the tip shown for that order are added to the total.
    ''' </summary>
    Public Sub RecalculateGranTotalLastOrder()
        Dim vdblSubTotal As Double = 0
        Dim vdblTax As Double = 0
        For Each rowLine As DataGridViewRow In grdItemsMod2.Rows
            vdblSubTotal = vdblSubTotal + ClearTexboxCommaValue(rowLine.Cells(4).FormattedValue.ToString)
            vdblTax = vdblTax + ClearTexboxCommaValue(rowLine.Cells(5).FormattedValue.ToString)
        Next
        txtLastSubTotal.Text = vdblSubTotal.ToString("#,##0.00")
        txtLastTax.Text = vdblTax.ToString("#,##0.00")
        txtLastTotal.Text = (vdblSubTotal + vdblTax + ClearTexboxCommaValue(txtLastOtherCharges.Text) + ClearTexboxCommaValue(txtLastOrderTip.Text)).ToString("#,##0.00")
    End Sub

    ''' <summary>
    ''' Saves the caller's name record (phone, name, extension, department and SMS phone) under the
    ''' client id pOrderIdClient.
    ''' </summary>
    Private Sub SaveCustomerOrderName(ByVal pOrderIdClient As String, ByVal pCodeID As Integer, ByVal sqlConnParam1 As Odbc.OdbcConnection, ByVal sqlConnParam2 As Odbc.OdbcConnection)
        SaveCustomerOrderNameParams(txtPhoneClient.Text.Trim, txtClientName.Text.Trim, txtClientExtension.Text.Trim, txtDepartmentClient.Text.Trim, _
                                    txtSMSCelPhone.Text.Trim, chkSendSMS.Checked, pOrderIdClient.Trim, pCodeID, sqlConnParam1, sqlConnParam2)
    End Sub

#End Region

#Region "Web ordering members and BluePay payment link"

    ''' <summary>
    ''' Sends one request to the web ordering service: the integration URL from the settings
    ''' (the address orders are posted to) for an empty pCommand, otherwise the service address
    ''' before its m_vstrWebOrderCommandURL joined with pCommand. pJsonBody, when given, is posted
    ''' as JSON; otherwise the request is a GET. Returns the answer text, or "" when the call
    ''' fails; the failure text is kept in m_vStrCancelSendingNewOrderByNoMemberASReasons.
    ''' </summary>
    Private Function SendWebOrderingRequest(ByVal pCommand As String, ByVal pJsonBody As String) As String
        Try
            Using wcWebOrdering As New System.Net.WebClient
                wcWebOrdering.Encoding = System.Text.Encoding.UTF8
                wcWebOrdering.Headers.Add("Content-Type", "application/json")
                If m_vstrWebOrderIntegrationUserToken.Trim <> "" Then
                    wcWebOrdering.Headers.Add("Authorization", "Token " & m_vstrWebOrderIntegrationUserToken.Trim)
                End If
                If m_vstrWebOrderIntegrationUserID.Trim <> "" Then
                    wcWebOrdering.Credentials = New System.Net.NetworkCredential(m_vstrWebOrderIntegrationUserID.Trim, m_vstrWebOrderIntegrationUserPWD.Trim)
                End If
                Dim vstrService As String = m_vstrWebOrderIntegrationURL.Trim.TrimEnd("/"c)
                If pCommand.Trim <> "" AndAlso vstrService.EndsWith("/" & m_vstrWebOrderCommandURL.Trim.Trim("/"c), StringComparison.OrdinalIgnoreCase) Then
                    vstrService = vstrService.Substring(0, vstrService.Length - m_vstrWebOrderCommandURL.Trim.Trim("/"c).Length - 1)
                End If
                Dim vstrUrl As String = vstrService & "/" & pCommand.Trim.TrimStart("/"c)
                If pJsonBody.Trim = "" Then
                    Return wcWebOrdering.DownloadString(vstrUrl)
                End If
                Return wcWebOrdering.UploadString(vstrUrl, "POST", pJsonBody.Trim)
            End Using
        Catch ex As Exception
            m_vStrCancelSendingNewOrderByNoMemberASReasons = ex.Message
            UpdateLog("Error #1000201 " & ex.Message & " " & pCommand, CurDir.Trim & "\Logfile.txt")
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Reads the members in a web ordering answer: a list of members, an object holding the list
    ''' in "objects" or "results", or a single member.
    ''' </summary>
    Private Function WebMembersFromAnswer(ByVal pAnswer As String) As List(Of Dictionary(Of String, Object))
        Dim lstMembers As New List(Of Dictionary(Of String, Object))
        Try
            Dim objAnswer As Object = New System.Web.Script.Serialization.JavaScriptSerializer().DeserializeObject(pAnswer)
            If TypeOf objAnswer Is Dictionary(Of String, Object) Then
                Dim dicAnswer As Dictionary(Of String, Object) = objAnswer
                If dicAnswer.ContainsKey("objects") Then
                    objAnswer = dicAnswer("objects")
                ElseIf dicAnswer.ContainsKey("results") Then
                    objAnswer = dicAnswer("results")
                ElseIf dicAnswer.ContainsKey("id") Then
                    lstMembers.Add(dicAnswer)
                End If
            End If
            If TypeOf objAnswer Is Object() Then
                For Each objMember As Object In CType(objAnswer, Object())
                    If TypeOf objMember Is Dictionary(Of String, Object) Then lstMembers.Add(objMember)
                Next
            End If
        Catch ex As Exception
        End Try
        Return lstMembers
    End Function

    ''' <summary>
    ''' Returns the text of one field of a web member, "" when it is missing or null.
    ''' </summary>
    Private Function WebMemberField(ByVal pMember As Dictionary(Of String, Object), ByVal pField As String) As String
        If pMember.ContainsKey(pField) AndAlso pMember(pField) IsNot Nothing Then Return pMember(pField).ToString.Trim
        Return ""
    End Function

    ''' <summary>
    ''' Returns the web member id of the first member with this phone number, "" when none.
    ''' </summary>
    Public Function ProccessFindWebMemberIDByPhone(ByVal pPhone As String) As String
        If pPhone.Trim = "" Then Return ""
        Dim lstMembers As List(Of Dictionary(Of String, Object)) = WebMembersFromAnswer(SendWebOrderingRequest(m_vstrSearchWebMemberCommandByPhoneURL & Uri.EscapeDataString(pPhone.Trim), ""))
        If lstMembers.Count = 0 Then Return ""
        Return WebMemberField(lstMembers(0), "id")
    End Function

    ''' <summary>
    ''' Creates the caller as a web member (name, birth date, email and phone of the form) and
    ''' returns the new member id, "" when the service does not give one.
    ''' </summary>
    Public Function GetNewMemberIdASWebOrdering() As String
        Dim vstrMemberJson As String = InitializeAppSuiteNewMemberParams(txtClientName.Text.Trim, dtpDateCustomer1.Value, Now, txtEmailClient.Text.Trim, 1, txtPhoneClient.Text.Trim, "")
        If vstrMemberJson Is Nothing OrElse vstrMemberJson.Trim = "" Then Return ""
        Dim lstMembers As List(Of Dictionary(Of String, Object)) = WebMembersFromAnswer(SendWebOrderingRequest(m_vstrWebMembersCommandURL, vstrMemberJson))
        If lstMembers.Count = 0 Then Return ""
        Return WebMemberField(lstMembers(0), "id")
    End Function

    ''' <summary>
    ''' Registers one address (with its local address id) on the web member pMemberID.
    ''' </summary>
    Public Sub ProccessNewWebMemberAddress(ByVal pMemberID As String, ByVal pAddressLabel As String, ByVal pFullAddress As String, ByVal pAddressCity As String, ByVal pState As String, ByVal pZipCode As String, ByVal pAddressID As String)
        Dim vstrAddressJson As String = InitializeAppSuiteMemberAddress(pAddressLabel, pFullAddress, pAddressCity, pState, pZipCode, pAddressID)
        If vstrAddressJson.Trim = "" Then Exit Sub
        SendWebOrderingRequest(m_vstrSearchWebListMemberAddressCommandURL & pMemberID.Trim & m_vstrWebListMemberAddressCommandComplementURL, vstrAddressJson)
    End Sub

    ''' <summary>
    ''' Asks the web ordering service to send the customer the payment link for reference
    ''' pReferenceNo and amount pAmount. Returns True when the service took the request.
    ''' </summary>
    Public Function ProccessPaymentLinkingNotification(ByVal pReferenceNo As String, ByVal pEmail As String, ByVal pIsOrderPayment As Boolean, ByVal pAmount As Double) As Boolean
        Dim vstrNotificationJson As String = InitializeAppSuitePaymentNotificationParams(pReferenceNo, "Payment " & pReferenceNo.Trim, pIsOrderPayment, pAmount, pEmail, vintSelectedDefaultCpnyID)
        If vstrNotificationJson.Trim = "" Then Return False
        m_vStrCancelSendingNewOrderByNoMemberASReasons = ""
        SendWebOrderingRequest(m_vstrWebOrderPaymentLinkURL, vstrNotificationJson)
        Return m_vStrCancelSendingNewOrderByNoMemberASReasons.Trim = ""
    End Function

    ''' <summary>
    ''' Opens the local BluePay payment page in the web navigator. Returns False when it cannot
    ''' be opened.
    ''' </summary>
    Public Function ExecuteBluepayLocalUrl(ByVal pUrl As String) As Boolean
        Try
            tsttxtUrlAddress.Text = pUrl.Trim
            WebBrowserStatus.Navigate(pUrl.Trim)
            Return True
        Catch ex As Exception
            UpdateLog("Error #1000202 " & ex.Message, CurDir.Trim & "\Logfile.txt")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns the payment account BluePay gave for the order and token (invoice id).
    ''' </summary>
    Public Function FindBluePayLinkPaymentAccount(ByVal pOrderNo As String, ByVal pToken As String, ByVal pOdbcConnection As Odbc.OdbcConnection) As String
        Dim dtFoundRows As DataTable = FindDataRowsSpOledb(pOdbcConnection, "{call spGetSQLTablesQrydtSoBlup20130SrcAcct(?,?)}", "SELECT * FROM dtSoBlup20130 WHERE IdOrd = ? AND INVOICE_ID = ?", pOrderNo.Trim, pToken.Trim)
        If dtFoundRows.Rows.Count = 0 Then Return ""
        Return RowText(dtFoundRows.Rows(dtFoundRows.Rows.Count - 1), "PAYMENT_ACCOUNT")
    End Function

    ''' <summary>
    ''' Makes pToken the payment token of the order on screen, with its payment account.
    ''' </summary>
    Private Sub SetBluePayTokenSelected(ByVal pToken As String, ByVal pPaymentAccount As String)
        m_vstrBluePayLinkingProccessLinkNo = pToken.Trim
        vTextBoxMemberLastTokenNo.Text = pToken.Trim
        tstLbl4PaymentToken.Text = "Token: " & pToken.Trim
        tstLabelBPToken.Text = "Token: " & pToken.Trim
        m_vstrBluePayPaymentToken = pToken.Trim
        m_vstrBluePayLinkingPayment_Account = pPaymentAccount.Trim
        m_gvboolTokenSelectedFromCustomerList = pToken.Trim <> ""
    End Sub

    ''' <summary>
    ''' Lists the BluePay tokens saved for this phone and name in the member token list, and makes
    ''' the newest one the token of the order. Without a token the token fields are cleared.
    ''' </summary>
    Public Sub DisplayTokenNumberBluePayByPhoneAndName(ByVal pPhone As String, ByVal pName As String, ByVal pOdbcConnection As Odbc.OdbcConnection)
        Dim dtFoundRows As DataTable = FindDataRowsSpOledb(pOdbcConnection, "{call spGetSQLTablesQrydtSoBlup20130SrcPhNm(?,?)}", "SELECT * FROM dtSoBlup20130 WHERE ph = ? AND nm = ? ORDER BY dt", pPhone.Trim, pName.Trim)
        Dim vstrToken As String = ""
        Dim vstrAccount As String = ""
        dgrdMemberTokenList.Rows.Clear()
        For Each rowToken As DataRow In dtFoundRows.Rows
            If RowText(rowToken, "INVOICE_ID") <> "" Then
                vstrToken = RowText(rowToken, "INVOICE_ID")
                vstrAccount = RowText(rowToken, "PAYMENT_ACCOUNT")
                dgrdMemberTokenList.Rows.Add(vstrToken, RowText(rowToken, "MmbrID"), RowText(rowToken, "nm"), vstrAccount, RowText(rowToken, "ph"), RowText(rowToken, "IdOrd"))
            End If
        Next
        SetBluePayTokenSelected(vstrToken, vstrAccount)
    End Sub

    Private Sub tstBtnShowTokens_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tstBtnShowTokens.Click
        DisplayTokenNumberBluePayByPhoneAndName(txtPhoneClient.Text.Trim, txtClientName.Text.Trim, sqlConnEvviTixOdbcUpdate19_4)
        tlpMemberTokenList.BringToFront()
        tlpMemberTokenList.Visible = True
    End Sub

    Private Sub btnSelectMemberTokenLst_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelectMemberTokenLst.Click
        If dgrdMemberTokenList.CurrentRow IsNot Nothing Then
            SetBluePayTokenSelected(dgrdMemberTokenList.CurrentRow.Cells(0).FormattedValue.ToString, dgrdMemberTokenList.CurrentRow.Cells(3).FormattedValue.ToString)
        End If
        tlpMemberTokenList.Visible = False
    End Sub

    Private Sub btnCloseMemberTokenLst_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCloseMemberTokenLst.Click
        tlpMemberTokenList.Visible = False
    End Sub

    Private Sub btnFindASMemberList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFindASMemberList.Click
        rdbSrcAs_CheckedChanged(sender, e)
        tlpAppSSearch.BringToFront()
        tlpAppSSearch.Visible = True
    End Sub

    ''' <summary>
    ''' The search value starts with the caller's phone, email or member id, as the kind chosen.
    ''' </summary>
    Private Sub rdbSrcAs_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdbSrcAsPhone.CheckedChanged, rdbSrcAsEmail.CheckedChanged, rdbSrcAsMemberID.CheckedChanged
        If rdbSrcAsPhone.Checked Then
            txtSearchValueAS.Text = txtPhoneClient.Text.Trim
        ElseIf rdbSrcAsEmail.Checked Then
            txtSearchValueAS.Text = txtSelectedEmail.Text.Trim
        Else
            txtSearchValueAS.Text = vTextBoxASMemberID.Text.Trim
        End If
    End Sub

    ''' <summary>
    ''' Looks the web members up by phone, email or member id and lists them.
    ''' </summary>
    Private Sub btnSearchASMembers_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearchASMembers.Click
        Dim vstrCommand As String
        If txtSearchValueAS.Text.Trim = "" Then Exit Sub
        If rdbSrcAsPhone.Checked Then
            vstrCommand = m_vstrSearchWebMemberCommandByPhoneURL & Uri.EscapeDataString(txtSearchValueAS.Text.Trim)
        ElseIf rdbSrcAsEmail.Checked Then
            vstrCommand = m_vstrSearchWebMemberCommandByEmailURL & Uri.EscapeDataString(txtSearchValueAS.Text.Trim)
        Else
            vstrCommand = m_vstrWebMembersCommandURL & "/" & Uri.EscapeDataString(txtSearchValueAS.Text.Trim)
        End If
        dgrdListQueueTime.Rows.Clear()
        For Each dicMember As Dictionary(Of String, Object) In WebMembersFromAnswer(SendWebOrderingRequest(vstrCommand, ""))
            dgrdListQueueTime.Rows.Add(WebMemberField(dicMember, "id"), WebMemberField(dicMember, "first_name"), WebMemberField(dicMember, "last_name"), _
                                       WebMemberField(dicMember, "phone"), WebMemberField(dicMember, "email"), WebMemberField(dicMember, "loyalty_cards_numbers"), _
                                       WebMemberField(dicMember, "gift_card_number"), WebMemberField(dicMember, "id"))
        Next
    End Sub

    ''' <summary>
    ''' Takes the chosen web member as the member of the caller: id, email and, when the name box
    ''' is empty, the name.
    ''' </summary>
    Private Sub btnSelectAsSrc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelectAsSrc.Click
        If dgrdListQueueTime.CurrentRow IsNot Nothing Then
            vTextBoxASMemberID.Text = dgrdListQueueTime.CurrentRow.Cells(0).FormattedValue.ToString.Trim
            lblWebMemberID.Text = " " & vTextBoxASMemberID.Text.Trim
            If dgrdListQueueTime.CurrentRow.Cells(4).FormattedValue.ToString.Trim <> "" Then
                txtSelectedEmail.Text = dgrdListQueueTime.CurrentRow.Cells(4).FormattedValue.ToString.Trim
                txtEmailClient.Text = txtSelectedEmail.Text
            End If
            If txtClientName.Text.Trim = "" Then
                txtClientName.Text = (dgrdListQueueTime.CurrentRow.Cells(1).FormattedValue.ToString.Trim & " " & dgrdListQueueTime.CurrentRow.Cells(2).FormattedValue.ToString.Trim).Trim
            End If
        End If
        tlpAppSSearch.Visible = False
    End Sub

    Private Sub btnCloseAsSrc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCloseAsSrc.Click
        tlpAppSSearch.Visible = False
    End Sub

#End Region

#Region "Payment"

    ''' <summary>
    ''' The payment type buttons act as one choice: the one clicked stays checked.
    ''' </summary>
    Private Sub tsbPaymentType_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbCreditCard.Click, tsbCash.Click, tsbeCheck.Click
        tsbCreditCard.Checked = sender Is tsbCreditCard
        tsbCash.Checked = sender Is tsbCash
        tsbeCheck.Checked = sender Is tsbeCheck
    End Sub

    ''' <summary>
    ''' Opens the card payment frame for the order total.
    ''' </summary>
    Private Sub btnMenu1Payment_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMenu1Payment.Click
        txtPaymentAmount.Text = ClearTexboxCommaValue(txtOrderGranTotal.Text).ToString("0.00")
        tlpFramePayment.Enabled = True
        tlpFramePayment.BringToFront()
        tlpFramePayment.Visible = True
    End Sub

    ''' <summary>
    ''' Starts the card payment: through the TCP gateway of cardnet.ini when it is enabled,
    ''' otherwise through BluePay or the local card terminal.
    ''' </summary>
    Private Sub btnProccessPayment_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnProccessPayment.Click
        If mvboolInterfaceTCPIPCreditCardEnabled Then
            btnProccessPaymentTCP()
        Else
            fnProccessPaymentBluePay()
        End If
    End Sub

    Private Sub btnMenu9OKCrdCardPymnt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMenu9OKCrdCardPymnt.Click
        tlpFramePayment.Visible = False
    End Sub

    Private Sub btnCloseBpToken_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCloseBpToken.Click
        tlpBluePayToken.Visible = False
    End Sub

#End Region

#Region "Menus, offers and allowed modifiers"

    ''' <summary>
    ''' Reads the menu option pKeyOpt of the menu in use (dtRtOpGr75103). Returns True when it is a
    ''' topping option (tppng set), and sets vboolOfferMenuOptionSelected when it is the offers
    ''' option (ofrs set).
    ''' </summary>
    Public Function FindMenuOptionsType(ByVal pKeyOpt As String, ByVal pTypeMultiCpny As Integer, ByVal pCpnyID As Integer) As Boolean
        Dim vdrOptions() As DataRow
        Dim vstrFilter As String = "keyopt = '" & pKeyOpt.Trim.Replace("'", "''") & "' and grp = '" & vMenuGrp.Trim.Replace("'", "''") & "'"
        If pTypeMultiCpny = 1 Then vstrFilter = vstrFilter & " and CpnyID = " & CStr(pCpnyID)
        vboolOfferMenuOptionSelected = False
        vdrOptions = FindRowsListTable(dtRtOpGr75103MenuOptions_DT, vstrFilter, "select * from dtRtOpGr75103 where keyopt = ?", pKeyOpt.Trim)
        If vdrOptions.Length = 0 Then Return False
        vboolOfferMenuOptionSelected = RowText(vdrOptions(0), "ofrs") = "1" Or RowText(vdrOptions(0), "ofrs").ToUpper = "TRUE"
        Return RowText(vdrOptions(0), "tppng") = "1" Or RowText(vdrOptions(0), "tppng").ToUpper = "TRUE"
    End Function

    ''' <summary>
    ''' Gives the buttons of menu option pKeyOpt of menu pMenuGrp their colours.
    ''' </summary>
    Public Sub FindColorsMenuIdOptions(ByVal pMenuGrp As String, ByVal pKeyOpt As String)
        If m_vboolEnabledCompanyID Then
            FindGeneralMenuIdOptionsv2(pKeyOpt, pMenuGrp, 1, vintSelectedCallCpnyID)
        Else
            FindGeneralMenuIdOptionsv2(pKeyOpt, pMenuGrp, 0, 0)
        End If
    End Sub

    ''' <summary>
    ''' Returns the modifier group code of menu option number fmoId of menu fmoMenuGroup, "" for 0.
    ''' </summary>
    Public Function FindModifierCodeIdOptions(ByVal fmoId As Integer, ByVal fmoMenuGroup As String) As String
        If fmoId = 0 Then Return ""
        FindModifierMenuIdOptions(fmoId, fmoMenuGroup)
        Return m_vstrOptionModifierGroupIdSelected
    End Function

    ''' <summary>
    ''' Returns the short name of the modifier group pModGroupId (dtRtModL75106).
    ''' </summary>
    Public Function fFindModifierNameMaster(ByVal pModGroupId As String) As String
        Dim vdrGroups() As DataRow = FindRowsListTable(dtRtModL75106ModifierList_DT, "MdId = '" & pModGroupId.Trim.Replace("'", "''") & "'", "select * from dtRtModL75106 where MdId = ?", pModGroupId.Trim)
        If vdrGroups.Length = 0 Then Return ""
        Return RowText(vdrGroups(0), "mdshnm")
    End Function

    ''' <summary>
    ''' Size rows (dtRtMSze75104) of menu option pKeyOpt of the menu in use; for the offers option
    ''' these are its offer categories.
    ''' </summary>
    Private Function FindMenuSizeRows(ByVal pFilter As String, ByVal pOledbText As String, ByVal pOledbValue As Object) As DataRow()
        Return FindRowsListTable(dtRtMSze75104SizeMenuList_DT, pFilter, pOledbText, pOledbValue)
    End Function

    ''' <summary>
    ''' Shows the offer categories of the offers option pKeyOpt on the offers tool bar, each button
    ''' tagged with its category id.
    ''' </summary>
    Public Sub DisplayMenuCategories(ByVal pKeyOpt As String)
        Dim vstrFilter As String = "grp = '" & vMenuGrp.Trim.Replace("'", "''") & "' and keyopt = '" & pKeyOpt.Trim.Replace("'", "''") & "'"
        If m_vboolEnabledCompanyID Then vstrFilter = vstrFilter & " and CpnyID = " & CStr(vintSelectedCallCpnyID)
        Try
            ctToolBarOfertas.Items.Clear()
            For Each vdrCategory As DataRow In FindMenuSizeRows(vstrFilter, "select * from dtRtMSze75104 where keyopt = ?", pKeyOpt.Trim)
                Dim vButton As New ToolStripButton(RowText(vdrCategory, "sze"))
                vButton.Tag = CInt(vdrCategory("id"))
                AddHandler vButton.Click, AddressOf ToolStripButtonBarOfertas_Click
                ctToolBarOfertas.Items.Add(vButton)
            Next
        Catch ex As Exception
            UpdateLog("Error #1000301 " & ex.Message, CurDir.Trim & "\Logfile.txt")
        End Try
    End Sub

    ''' <summary>
    ''' Returns the category (size code) of offer category pCategoryId, and leaves its sale option
    ''' in vstrCategorySalesIdOptions ("2" shows the offer's details first).
    ''' </summary>
    Public Function FindCategoryMenuIdOptions(ByVal pCategoryId As Integer) As String
        Dim vdrCategories() As DataRow = FindMenuSizeRows("id = " & pCategoryId, "select * from dtRtMSze75104 where id = ?", pCategoryId)
        vstrCategorySalesIdOptions = ""
        If vdrCategories.Length = 0 Then Return ""
        vstrCategorySalesIdOptions = RowText(vdrCategories(0), "slsopt")
        Return RowText(vdrCategories(0), "sze")
    End Function

    ''' <summary>
    ''' Reads entry Option(pMenuId) of an allowed-conditions XML file and returns its option key,
    ''' "" when the file or the entry is missing.
    ''' </summary>
    Public Function GetMenuCondOptionsGrlDisplayed(ByVal pMenuId As Integer, ByVal pXMLFileName As String) As String
        Try
            Dim vxmlDoc As New System.Xml.XmlDocument
            If IO.File.Exists(IO.Directory.GetCurrentDirectory + "\" + pXMLFileName.Trim) Then
                vxmlDoc.Load(IO.Directory.GetCurrentDirectory + "\" + pXMLFileName.Trim)
                Dim vxmlNode As System.Xml.XmlNode = vxmlDoc.SelectSingleNode("//Option" & pMenuId.ToString.Trim & "/keyopt")
                If vxmlNode IsNot Nothing Then Return vxmlNode.InnerText.Trim
            End If
        Catch ex As Exception
        End Try
        Return ""
    End Function

    ''' <summary>
    ''' Option key of choice pIdMnu of the allowed-conditions menu in use.
    ''' </summary>
    Public Function FindAllowedMenuIdModifierOptions(ByVal pIdMnu As Integer) As String
        If m_vboolEnabledCompanyID Then
            Return FindGeneralMenuIdOptions(pIdMnu, mgvstrMenuCondsAllowed.Trim, 1, vintSelectedCallCpnyID)
        End If
        Return FindGeneralMenuIdOptions(pIdMnu, mgvstrMenuCondsAllowed.Trim, 0, 0)
    End Function

    ''' <summary>
    ''' Item code (itmcd) of choice pIdMnu of the allowed-conditions menu in use.
    ''' </summary>
    Public Function FindAllowedMenuIdModifierOptionItm(ByVal pIdMnu As Integer) As String
        Dim vstrFilter As String = "IdMnu = " & pIdMnu & " and grp = '" & mgvstrMenuCondsAllowed.Trim.Replace("'", "''") & "'"
        If m_vboolEnabledCompanyID Then vstrFilter = vstrFilter & " and CpnyID = " & CStr(vintSelectedCallCpnyID)
        Dim vdrOptions() As DataRow = FindRowsListTable(dtRtOpGr75103MenuOptions_DT, vstrFilter, "select * from dtRtOpGr75103 where IdMnu = ?", pIdMnu)
        If vdrOptions.Length = 0 Then Return ""
        Return RowText(vdrOptions(0), "itmcd")
    End Function

    ''' <summary>
    ''' An allowed-modifier group (entry pAllowedId of modallow.xml) becomes the allowed-conditions
    ''' menu in use, and its choices are shown.
    ''' </summary>
    Public Sub ClickAllowedModifiers(ByVal pAllowedId As Integer)
        Dim vstrAllowedGroup As String = GetMenuModifierItemDisplayed(pAllowedId, "modallow.xml")
        If vstrAllowedGroup.Trim = "" Then Exit Sub
        mgvstrMenuCondsAllowed = vstrAllowedGroup.Trim
        If m_vboolEnabledCompanyID Then
            DisplaySubMenuCondimentsMicsFix(1, vintSelectedCallCpnyID)
        Else
            DisplaySubMenuCondimentsMicsFix(0, 0)
        End If
        ctToolBarGral5.Visible = True
    End Sub

    ''' <summary>
    ''' Reads the Pixel report category of an item: whether it uses the item category
    ''' (vintUseItemCategoryPixel) and its report number (vstrReportNoItemCatPixel).
    ''' </summary>
    Public Sub FindItemCatReportModifierPixel(ByVal pItemCode As String)
        Dim dtFoundRows As DataTable = FindDataRowsSpOledb(Nothing, "{call spGetSQLdtRtlitm75101srcInfID (?)}", "SELECT * FROM dtRtLitm75101 WHERE itmcd = ?", pItemCode.Trim)
        vintUseItemCategoryPixel = 0
        vstrReportNoItemCatPixel = ""
        If dtFoundRows.Rows.Count = 0 Then Exit Sub
        vintUseItemCategoryPixel = If(RowText(dtFoundRows.Rows(0), "UseItmCat") = "True", 1, CInt(Val(RowText(dtFoundRows.Rows(0), "UseItmCat"))))
        vstrReportNoItemCatPixel = RowText(dtFoundRows.Rows(0), "RprtNo")
    End Sub

    ''' <summary>
    ''' Returns the allowed-modifier requirement id (MdreqAllwd) of an item.
    ''' </summary>
    Public Function FindItemsAllwedInfo(ByVal pItemCode As String) As String
        Return FindItemsOrderInfo(pItemCode, "MdreqAllwd")
    End Function

    ''' <summary>
    ''' Shows the name of the product under the mouse in the option display.
    ''' </summary>
    Private Sub FindItemMouseOver(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim vButton As Button = DirectCast(sender, Button)
            If vButton.Tag Is Nothing OrElse vButton.Tag.ToString.Trim = "" Then Exit Sub
            lblHInfo17OptDisplay.Text = ">> " & FindItemNameInfo2(vButton.Tag.ToString.Trim)
        Catch ex As Exception
        End Try
    End Sub

#End Region

#Region "Forced questions"

    ''' <summary>
    ''' Answer rows (dtRtFcCh75208) of forced question pQuestionId.
    ''' </summary>
    Private Function FindForceQuestionAnswerRows(ByVal pQuestionId As String, ByVal pTypeMultiCpny As Integer, ByVal pCpnyID As Integer) As DataRow()
        Dim vstrFilter As String = "QstnId = '" & pQuestionId.Trim.Replace("'", "''") & "'"
        If pTypeMultiCpny = 1 Then vstrFilter = vstrFilter & " and CpnyID = " & CStr(pCpnyID)
        Return FindRowsListTable(dtRtFcCh75208ForceChoiceItemList_DT, vstrFilter, "select * from dtRtFcCh75208 where QstnId = ? order by id", pQuestionId.Trim)
    End Function

    ''' <summary>
    ''' True when forced question pQuestionId has answers to choose from.
    ''' </summary>
    Public Function ValidateCycleItemHasForceQuestion(ByVal pQuestionId As String, ByVal pTypeMultiCpny As Integer, ByVal pCpnyID As Integer) As Boolean
        If pQuestionId.Trim = "" Or pQuestionId.Trim = "0" Then Return False
        Return FindForceQuestionAnswerRows(pQuestionId, pTypeMultiCpny, pCpnyID).Length > 0
    End Function

    ''' <summary>
    ''' Loads the definition of forced question pQuestionId (dtRtQstn75209): its name,
    ''' description, number of choices, free choices and default choice.
    ''' </summary>
    Public Sub FindQuestionDefName(ByVal pQuestionId As String, ByVal pTypeMultiCpny As Integer, ByVal pCpnyID As Integer, ByVal pOdbcConnection As Odbc.OdbcConnection)
        Dim vdrQuestion As DataRow
        Dim dtFoundRows As DataTable
        If pTypeMultiCpny = 1 Then
            dtFoundRows = FindDataRowsSpOledb(pOdbcConnection, "{call spGetSQLItmFChdtRtQstn75209SrcCpny (?,?)}", "SELECT * FROM dtRtQstn75209 WHERE QstnId = ? AND CpnyID = ?", pQuestionId.Trim, pCpnyID)
        Else
            dtFoundRows = FindDataRowsSpOledb(pOdbcConnection, "{call spGetSQLItmFChdtRtQstn75209Src (?)}", "SELECT * FROM dtRtQstn75209 WHERE QstnId = ?", pQuestionId.Trim)
        End If
        If dtFoundRows.Rows.Count = 0 Then Exit Sub
        vdrQuestion = dtFoundRows.Rows(0)
        m_vSTRNameForceQuestion = RowText(vdrQuestion, "QstnNm")
        m_vstrDescriptionForceQuestion = RowText(vdrQuestion, "QstnDs")
        m_vintNumberChoiceForceQuestion = CInt(Val(RowText(vdrQuestion, "NmbrChc")))
        m_vintFreeChoiceForceQuestion = CInt(Val(RowText(vdrQuestion, "FrChc")))
        m_vintDefaultChoiceForceQuestion = CInt(Val(RowText(vdrQuestion, "DfltChc")))
    End Sub

    ''' <summary>
    ''' Shows forced question pQuestionId of item pParentId in the forced choice frame: its name
    ''' and counters in the header and its answers on the btnPrdFC buttons (answer item code as
    ''' tag).
    ''' </summary>
    Public Sub CycleItemHasForceQuestion(ByVal pQuestionId As String, ByVal pPriceMode As Double, ByVal pParentId As String, ByVal pTypeMultiCpny As Integer, ByVal pCpnyID As Integer)
        Dim ObjDataControl As New ClassDataControles
        Dim vintButton As Integer = 1
        Try
            FindQuestionDefName(pQuestionId, pTypeMultiCpny, pCpnyID, Nothing)
            vSTRItemIDForceQuestion = pQuestionId.Trim
            vDBLItemPriceModeForceQuestion = pPriceMode
            vstrCurrentQuestionNoProccessing = pQuestionId.Trim
            vstrCurrentQuestionItemProccessing = pParentId.Trim
            For vintButton = 1 To vintTotalProductButtonList
                ObjDataControl.fnDisplayControlsInfoRecursive(Me, "btnPrdFC" & PADL(vintButton.ToString, "0", 2), "", "", "", ctrlToolTipPrdFC, vNewMenuOptionsButtonBackColor, vNewMenuOptionsButtonForeColor)
            Next
            vintButton = 1
            For Each vdrAnswer As DataRow In FindForceQuestionAnswerRows(pQuestionId, pTypeMultiCpny, pCpnyID)
                If vintButton > vintTotalProductButtonList Then Exit For
                Dim vstrAnswerName As String = FindItemNameInfo2(RowText(vdrAnswer, "itmcd"))
                ObjDataControl.fnDisplayControlsInfoRecursive(Me, "btnPrdFC" & PADL(vintButton.ToString, "0", 2), vstrAnswerName, RowText(vdrAnswer, "itmcd"), vstrAnswerName, ctrlToolTipPrdFC, vNewMenuOptionsButtonBackColor, vNewMenuOptionsButtonForeColor)
                vintButton = vintButton + 1
            Next
            grpCtFrame24FC.Visible = True
            lblHInfo18ForceQuestion.Text = m_vSTRNameForceQuestion
            lblHInfo19ForceQuestion.Text = m_vstrDescriptionForceQuestion
            lblLabe268FCQuestionHdr.Text = "Question:  ( " & (vintForceQuestionQty + 1) & " From " & m_vintForceQtyForceQuestion & " )" & "  Choice ( " & vintNumberChoiceForceQuestionCounter & " From " & m_vintNumberChoiceForceQuestion & " )"
        Catch ex As Exception
            MsgBox("Error #1000401, " & Err.Description & ". Please contact your system manager. " & vintButton)
        End Try
    End Sub

    ''' <summary>
    ''' The forced question frame for the new POS interface, shown the same way.
    ''' </summary>
    Public Sub CycleItemHasForceQuestionNewPOS(ByVal pQuestionId As String, ByVal pPriceMode As Double, ByVal pParentId As String, ByVal pTypeMultiCpny As Integer, ByVal pCpnyID As Integer)
        CycleItemHasForceQuestion(pQuestionId, pPriceMode, pParentId, pTypeMultiCpny, pCpnyID)
    End Sub

#End Region

#Region "Notes"

    ''' <summary>
    ''' Adds a comment (item pCommentId with the text pCommentText) as its own line of the order,
    ''' through the item entry of the interface in use.
    ''' </summary>
    Private Sub AddNewItemOrderPixelNote(ByVal pCommentId As String, ByVal pCommentText As String)
        Dim vintRowsBefore As Integer = grdShoppingCar.Rows.Count
        vstrItemCommentid = pCommentId.Trim
        vstrItemCommentText = pCommentText.Trim
        vboolItemisComment = True
        Dim vboolToppingOption As Boolean = vboolRestaurantToppingOption
        Dim rowCurrent As DataGridViewRow = grdShoppingCar.CurrentRow
        ' A comment goes in as a line of its own, not as a topping of the item whose modifiers are
        ' shown; the toppings that follow still go to that item.
        vboolRestaurantToppingOption = False
        Select Case m_gvintPOSOnlineInterfaceInUse
            Case 1
                AddNewItemOrderMicros(pCommentId.Trim)
            Case 2
                AddNewItemOrderPixel(pCommentId.Trim)
            Case 3
                AddNewItemOrderNewPOS(pCommentId.Trim)
            Case Else
                AddNewItemOrder(pCommentId.Trim)
        End Select
        vboolItemisComment = False
        If grdShoppingCar.Rows.Count > vintRowsBefore Then
            grdShoppingCar.Rows(grdShoppingCar.Rows.Count - 1).Cells(2).Value = pCommentText.Trim
            grdShoppingCar.Rows(grdShoppingCar.Rows.Count - 1).Cells(15).Value = pCommentText.Trim
        End If
        vboolRestaurantToppingOption = vboolToppingOption
        If vboolToppingOption Then grdShoppingCar.CurrentCell = rowCurrent.Cells(2)
    End Sub

    ''' <summary>
    ''' Adds a fixed or custom comment to the order as its own line.
    ''' </summary>
    Private Sub ProccessFixedComments(ByVal pCommentId As String, ByVal pCommentText As String)
        AddNewItemOrderPixelNote(pCommentId, pCommentText)
    End Sub

    ''' <summary>
    ''' Micros: adds a fixed or custom comment as a note (modifier) of the selected item.
    ''' </summary>
    Private Sub ProccessFixedCommentsMicrosMod(ByVal pCommentId As String, ByVal pCommentText As String)
        AddNewItemOrderMicrosNote(pCommentId.Trim, pCommentText.Trim)
    End Sub

#End Region

#Region "Customer address, map and fiscal documents"

    ''' <summary>
    ''' Puts the hint text back, in gray, in every hint box left empty.
    ''' </summary>
    Private Sub SetHintVariablesToControls()
        Dim vHintControls() As Control = {cmbAddressClient, txtAddressClient2, txtCustomerProfileInf64Addr3, txtAddressNo, cmbCityClient0, txtCustomerProfileInf59State, txtCustomerProfileInf58ZpCd, _
                                          txtSelAprovalNo, txtSelCard, cmbCustomerType, txtDepartmentClient, txtClientExtension, txtPrice, txtDescription, txtProductInfo}
        Dim vstrHints() As String = {TextBoxHintStreetL1, TextBoxHintStreetL2, TextBoxHintStreetL3, TextBoxHintStreetLNo, TextBoxHintCity, TextBoxHintState, TextBoxHintZip, _
                                     TextBoxHintAproval, TextBoxHintCreditCard, TextBoxHintCustomerType, TextBoxHintDepartment, TextBoxHintExtension, TextBoxHintItemPrice, TextBoxHintItemDescription, TextBoxHintItemInfo}
        For vintHint As Integer = 0 To vHintControls.Length - 1
            If vHintControls(vintHint).Text.Trim = "" Then
                vHintControls(vintHint).ForeColor = Color.Gray
                vHintControls(vintHint).Text = vstrHints(vintHint)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Makes an address text fit a map query: "12 Main St" gives "12+Main+St".
    ''' </summary>
    Public Function ReverseGeoLoc(ByVal pAddressText As String) As String
        Return Uri.EscapeDataString(pAddressText.Trim).Replace("%20", "+")
    End Function

    ''' <summary>
    ''' Shows the map of an address query in the map browser, from the maps address of the
    ''' settings ([MapSettings] GoogleMapsDefaultAddress) and the company's map key.
    ''' </summary>
    Public Sub showmapaddress4(ByVal pSearchText As String)
        Try
            WebBrowserMap.Navigate(m_vstrGoogleMapsDefaultAddress.Trim.TrimEnd("/"c) & "/maps/api/staticmap?size=640x480&markers=" & pSearchText.Trim & "&key=" & m_gvstrGoogleApiKey.Trim)
        Catch ex As Exception
            UpdateLog("Error #1000501 " & ex.Message, CurDir.Trim & "\Logfile.txt")
        End Try
    End Sub

    ''' <summary>
    ''' Offers the address suggestions of the maps service for the text typed in the address box
    ''' (m_vstrTextToGoogleAutoSearch), with the default city when the policy asks for it.
    ''' </summary>
    Public Sub GAddressAutoComplete()
        Dim vstrInput As String = m_vstrTextToGoogleAutoSearch.Trim
        Dim vstrTyped As String = cmbAddressClient.Text
        If m_vboolPolicyEnabledUseDefaultCityOnGoogleAutoComplete And m_vstrDefaulCitySelected.Trim <> "" Then
            vstrInput = vstrInput & " " & m_vstrDefaulCitySelected.Trim
        End If
        Try
            Dim vstrAnswer As String
            Using wcMaps As New System.Net.WebClient
                wcMaps.Encoding = System.Text.Encoding.UTF8
                vstrAnswer = wcMaps.DownloadString(m_vstrGoogleMapsDefaultAddress.Trim.TrimEnd("/"c) & "/maps/api/place/autocomplete/json?input=" & Uri.EscapeDataString(vstrInput) & _
                                                   "&language=" & m_vstrGoogleAddressAutoCompleteLanguage.Trim & "&key=" & m_gvstrGoogleApiKey.Trim)
            End Using
            Dim dicAnswer As Dictionary(Of String, Object) = New System.Web.Script.Serialization.JavaScriptSerializer().DeserializeObject(vstrAnswer)
            If Not dicAnswer.ContainsKey("predictions") Then Exit Sub
            cmbAddressClient.Items.Clear()
            For Each objPrediction As Object In CType(dicAnswer("predictions"), Object())
                cmbAddressClient.Items.Add(CType(objPrediction, Dictionary(Of String, Object))("description").ToString)
            Next
            ' Dropping the list down selects the first suggestion that starts with the text, so
            ' the typed text is put back after it.
            cmbAddressClient.DroppedDown = cmbAddressClient.Items.Count > 0
            cmbAddressClient.Text = vstrTyped
            cmbAddressClient.SelectionStart = vstrTyped.Length
        Catch ex As Exception
            UpdateLog("Error #1000502 " & ex.Message, CurDir.Trim & "\Logfile.txt")
        End Try
    End Sub

    ''' <summary>
    ''' Typing in the address box asks for suggestions on the next autocomplete timer tick.
    ''' </summary>
    Private Sub cmbAddressClient_TextUpdate(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbAddressClient.TextUpdate
        If Not M_vboolEnabledGoogleAddressAutoComplete Then Exit Sub
        m_vstrTextToGoogleAutoSearch = cmbAddressClient.Text
        m_vboolEnabledExsecuteGoogleAutoSearch = True
        TimerGoogleComplete.Enabled = True
    End Sub

    ''' <summary>
    ''' Opens the tax id panel with the fiscal document types.
    ''' </summary>
    Public Sub ShowNewPOSFiscalDocType()
        tlpPanelTaxIDInfo.BringToFront()
        tlpPanelTaxIDInfo.Visible = True
    End Sub

    Private Sub chkUseTaxID_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkUseTaxID.Click
        If chkUseTaxID.Checked Then ShowNewPOSFiscalDocType()
    End Sub

    Private Sub btnCloseTaxIDInf_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCloseTaxIDInf.Click
        tlpPanelTaxIDInfo.Visible = False
    End Sub

    ''' <summary>
    ''' The id list follows the fiscal document type chosen; the two lists are parallel.
    ''' </summary>
    Private Sub lstFiscalDocTypes_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstFiscalDocTypes.SelectedIndexChanged
        If lstFiscalDocTypes.SelectedIndex < lstFiscalDocTypeID.Items.Count Then lstFiscalDocTypeID.SelectedIndex = lstFiscalDocTypes.SelectedIndex
    End Sub

    ''' <summary>
    ''' Returns the store (rxcd) the delivery zone belongs to, "-1" when the zone has none.
    ''' </summary>
    Public Function FindLocationFromDeliveryZone(ByVal pDeliveryZone As String, ByVal pTypeMultiCpny As Integer, ByVal pCpnyID As Integer) As String
        Dim vstrStoreCode As String
        If pTypeMultiCpny = 1 Then
            vstrStoreCode = FindFieldSpOledb("rxcd", "{call spGetSQLSpdtIvDlzn15112srcdznCpny(?,?)}", "SELECT * FROM dtIvDlzn15112 WHERE dzne = ? AND CpnyID = ?", pDeliveryZone.Trim, pCpnyID)
        Else
            vstrStoreCode = FindFieldSpOledb("rxcd", "{call spGetSQLSpdtIvDlzn15112srcdzn(?)}", "SELECT * FROM dtIvDlzn15112 WHERE dzne = ?", pDeliveryZone.Trim)
        End If
        If vstrStoreCode = "" Then Return "-1"
        Return vstrStoreCode
    End Function

#End Region

#Region "Agent: script, wrap-up and dialer"

    ''' <summary>
    ''' The campaign script buttons: 0 goes back to the previous question, 1 goes on to the
    ''' question the chosen answer leads to, 2 hides the script and 3 ends it.
    ''' </summary>
    Private Sub BtnPlayScript_Click(ByVal pScriptAction As Integer)
        Try
            Select Case pScriptAction
                Case 0
                    If vintListPreviousQuestionCount > 1 Then
                        vintListPreviousQuestionCount = vintListPreviousQuestionCount - 1
                        vintScriptNextQuestionNumber = vintListPreviousQuestionFromAnswers(vintListPreviousQuestionCount)
                        ShowScript(vintScriptNextQuestionNumber, vstrCampaignScriptId)
                    End If
                Case 1
                    If lstResponse.SelectedIndex >= 0 Then
                        vintScriptNextQuestionNumber = vintNextQuestionFromAnswers(lstResponse.SelectedIndex)
                    ElseIf vboolQuestionNoAnswerRequired Then
                        vintScriptNextQuestionNumber = vIntNextForNoAnswerRequired
                    Else
                        MsgBox("Please select an answer.", vbInformation)
                        Exit Sub
                    End If
                    If vintScriptNextQuestionNumber > 0 Then
                        vintScriptPreviousQuestionNumber = vintScriptActuallyQuestionNumber
                        AddPreviousListQuestion(vintScriptNextQuestionNumber)
                        ShowScript(vintScriptNextQuestionNumber, vstrCampaignScriptId)
                    End If
                Case 2
                    tlpContanerScripting.Visible = False
                Case 3
                    vboolCampignScriptIsRunning = False
                    vintScriptNextQuestionNumber = -1
                    vintListPreviousQuestionCount = 0
                    tlpContanerScripting.Visible = False
            End Select
        Catch ex As Exception
            UpdateLog("Error #1000601 " & ex.Message, CurDir.Trim & "\Logfile.txt")
        End Try
    End Sub

    ''' <summary>
    ''' Sends the wrap-up parameter, two commas and the login id to the switch, e.g. "H,,200".
    ''' </summary>
    Private Sub fSetWrapupTimeOnOffParams(ByVal swtParam As String)
        If swtParam.Trim = "" Then Exit Sub
        Try
            DialDirectSend(swtParam.Trim & ",," & vstrVoIpSipLoginUserId.Trim)
            System.Threading.Thread.Sleep(1500)
        Catch ex As Exception
            UpdateLog("Error 210005 " & ex.Message, CurDir.Trim & "\Logfile.txt")
        End Try
    End Sub

    ''' <summary>
    ''' Dials the next customer of the running campaign not yet called today, and marks the
    ''' customer as called today.
    ''' </summary>
    Public Sub cmdStartDialer()
        Dim vstrToday As String = Now.ToString("yyyyMMdd")
        Dim dtNextClient As DataTable = FindDataRowsSpOledb(Nothing, "{call spGetSQLNextClientToDialCmpgn (?,?)}", _
            "SELECT * FROM " & vgstrClientTableNameCampaign.Trim & " WHERE cmpng = ? AND (lstdtcll IS NULL OR lstdtcll <> ?) ORDER BY ph", gvarDialerCampaignSelected.Trim, vstrToday)
        vboolStopDialerButtonPressed = False
        If dtNextClient.Rows.Count = 0 Then
            vBoolchkStatusDialer = False
            lblDisplayInfo.Text = "No more numbers to dial"
            Exit Sub
        End If
        Dim vstrPhone As String = RowText(dtNextClient.Rows(0), "ph")
        ExecuteSpOledb("{call spUpdateSQLClientLastCallCmpgn (?,?)}", "UPDATE " & vgstrClientTableNameCampaign.Trim & " SET lstdtcll = ? WHERE ph = ?", vstrToday, vstrPhone)
        vBoolchkStatusDialer = True
        cmbNumberToDial.Text = vstrPhone
        DialDirect_Click(Me, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Stops the campaign dialer after the call in progress.
    ''' </summary>
    Public Sub cmdStopDialer()
        vboolStopDialerButtonPressed = True
        vBoolchkStatusDialer = False
        lblDisplayInfo.Text = "Dialer stopped"
    End Sub

#End Region

#Region "Exit, menus, navigator and phone book"

    ''' <summary>
    ''' Closes the program; FormClosing asks for confirmation and takes the station off line.
    ''' </summary>
    Private Sub tstBtnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tstBtnExit.Click
        Me.Close()
    End Sub

    Private Sub tstbtnMnuExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tstbtnMnuExit.Click
        tstBtnExit_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Sends the line password as tones on the selected line (for the switch or voice mail).
    ''' </summary>
    Private Sub tstmnuSendPassword_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tstmnuSendPassword.Click
        If cboLineSel.SelectedIndex < 0 Then Exit Sub
        For Each vchrDigit As Char In vstrVoIpSipPassword.Trim
            vsuao.DigitDTMF(cboLineSel.SelectedIndex, vchrDigit.ToString)
        Next
    End Sub

    ''' <summary>
    ''' Shows the number of the last incoming call and puts it in the number to dial.
    ''' </summary>
    Private Sub tstmnuShowLastNumber_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tstmnuShowLastNumber.Click
        cmbNumberToDial.Text = vstrLastphonenumberOnIncomingCall.Trim
        MsgBox("Last Number: " & vstrLastphonenumberOnIncomingCall.Trim, vbInformation)
    End Sub

    Private Sub tstmnuHelpAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tstmnuHelpAbout.Click
        MsgBox(Application.ProductName & " " & Application.ProductVersion, vbInformation, "About")
    End Sub

    Private Sub BackToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BackToolStripButton.Click
        WebBrowserStatus.GoBack()
    End Sub

    Private Sub ForwardToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ForwardToolStripButton.Click
        WebBrowserStatus.GoForward()
    End Sub

    Private Sub RefreshToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RefreshToolStripButton.Click
        WebBrowserStatus.Refresh()
    End Sub

    Private Sub tstbuttonStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tstbuttonStop.Click
        WebBrowserStatus.Stop()
    End Sub

    Private Sub cboAddress_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboAddress.SelectedIndexChanged
        If cboAddress.Text.Trim <> "" Then WebBrowserStatus.Navigate(cboAddress.Text.Trim)
    End Sub

    Private Sub tsttxtUrlAddress_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles tsttxtUrlAddress.KeyDown
        If e.KeyCode = Keys.Enter And tsttxtUrlAddress.Text.Trim <> "" Then WebBrowserStatus.Navigate(tsttxtUrlAddress.Text.Trim)
    End Sub

    ''' <summary>
    ''' Lists the phones of the customer on screen in the phone book.
    ''' </summary>
    Private Sub btnMenu24PhoneBook_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMenu24PhoneBook.Click
        Dim vPhones() As TextBox = {txtResidentialPhone, txtWorkPhone, txtOfficePhone, txtMobilePhone}
        Dim vstrTypes() As String = {"Residential", "Work", "Office", "Mobile"}
        dgvctListActivities1.Rows.Clear()
        If txtPhoneClient.Text.Trim <> "" Then dgvctListActivities1.Rows.Add(txtPhoneClient.Text.Trim, "Phone")
        For vintPhone As Integer = 0 To vPhones.Length - 1
            If vPhones(vintPhone).Text.Trim <> "" Then dgvctListActivities1.Rows.Add(vPhones(vintPhone).Text.Trim, vstrTypes(vintPhone))
        Next
        tlpFN15PhoneBook.BringToFront()
        tlpFN15PhoneBook.Visible = True
    End Sub

    Private Sub lblClosePhoneBook_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblClosePhoneBook.Click
        tlpFN15PhoneBook.Visible = False
    End Sub

#End Region

#Region "Today's orders and complaints"

    ''' <summary>
    ''' Lists the orders of the dates chosen (today unless the date filter is on), of the branch
    ''' and agent chosen ("ALL" for every one).
    ''' </summary>
    Private Sub cmdFilterCallsQV_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFilterCallsQV.Click
        Dim vstrDateIni As String = Now.ToString("yyyyMMdd")
        Dim vstrDateEnd As String = vstrDateIni
        Dim vstrBranch As String = "%"
        Dim vstrAgent As String = "%"
        If chkusedatetimeQV.Checked Then
            vstrDateIni = dtpInitDateOrd.Value.ToString("yyyyMMdd")
            vstrDateEnd = dtpEndDateOrd.Value.ToString("yyyyMMdd")
        End If
        If cmbOrderBranch.Text.Trim <> "ALL" And cmbOrderBranch.SelectedIndex >= 0 And cmbOrderBranch.SelectedIndex < cmbcmbOrderBranchID.Items.Count Then
            vstrBranch = cmbcmbOrderBranchID.Items(cmbOrderBranch.SelectedIndex).ToString.Trim
        End If
        If cmbUserFilterQV.Text.Trim <> "ALL" And cmbUserFilterQV.SelectedIndex >= 0 And cmbUserFilterQV.SelectedIndex < cmbUserIDFilterQV.Items.Count Then
            vstrAgent = cmbUserIDFilterQV.Items(cmbUserFilterQV.SelectedIndex).ToString.Trim
        End If
        Dim dtOrders As DataTable = FindDataRowsSpOledb(Nothing, "{call spGetSQLTablesQrydtSoRtOh20109ByDate (?,?,?,?)}", _
            "SELECT o.* FROM dtSoRtOh20109 o INNER JOIN dtIvWhse15111 w ON o.idLcton = w.id WHERE o.dt >= ? AND o.dt <= ? AND w.rxcd LIKE ? AND o.slsmId LIKE ? ORDER BY o.dt, o.tm", _
            vstrDateIni, vstrDateEnd, vstrBranch, vstrAgent)
        dgrdMyOrders.DataSource = dtOrders
        tstlblTotalOrders.Text = "Total: " & dtOrders.Rows.Count
    End Sub

    ''' <summary>
    ''' The order id of the row chosen in the order list, "" when there is none.
    ''' </summary>
    Private Function MyOrdersSelectedOrderId() As String
        If dgrdMyOrders.CurrentRow Is Nothing OrElse Not dgrdMyOrders.Columns.Contains("IdOrd") Then Return ""
        Return dgrdMyOrders.CurrentRow.Cells("IdOrd").FormattedValue.ToString.Trim
    End Function

    ''' <summary>
    ''' Shows the order chosen in the list in the last order panel.
    ''' </summary>
    Private Sub dgrdMyOrders_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgrdMyOrders.CellDoubleClick
        If MyOrdersSelectedOrderId() = "" Then Exit Sub
        If m_vboolEnabledCompanyID Then
            ShowLastOrderPizza(MyOrdersSelectedOrderId(), False, 1, vintSelectedCallCpnyID)
        Else
            ShowLastOrderPizza(MyOrdersSelectedOrderId(), False, 0, 0)
        End If
        tlpFN6LastOrderInfo.BringToFront()
        tlpFN6LastOrderInfo.Visible = True
    End Sub

    ''' <summary>
    ''' Loads order pOrderId into the order screen to be changed.
    ''' </summary>
    Private Sub EditOrderSelected(ByVal pOrderId As String)
        If pOrderId.Trim = "" Then Exit Sub
        If m_vboolEnabledCompanyID Then
            EditOrderPizza(pOrderId.Trim, 1, vintSelectedCallCpnyID)
        Else
            EditOrderPizza(pOrderId.Trim, 0, 0)
        End If
    End Sub

    Private Sub btnEditOrder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEditOrder.Click
        EditOrderSelected(MyOrdersSelectedOrderId())
    End Sub

    Private Sub btnMenu27EditOLF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMenu27EditOLF.Click
        tlpFN6LastOrderInfo.Visible = False
        EditOrderSelected(txtCPInfo46LOFOrderID.Text)
    End Sub

    Private Sub btnMenu28CancelOLF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMenu28CancelOLF.Click
        tlpFN6LastOrderInfo.Visible = False
    End Sub

    ''' <summary>
    ''' Saves the complaint chosen for the order on the last order panel, for its branch.
    ''' </summary>
    Private Sub btnMenu29SendToBranchOLF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMenu29SendToBranchOLF.Click
        If txtCPInfo46LOFOrderID.Text.Trim = "" Or cmbCPInf11CustomerComplian.Text.Trim = "" Then
            MsgBox("Please select the order and the complaint.", vbInformation)
            Exit Sub
        End If
        If ExecuteSpOledb("{call SpInsertdtSoCmplOrd20511 (?,?,?,?,?,?)}", "INSERT INTO dtSoCmplOrd20511 (IdOrd, rxcd, dsc, tp, dt, slsmId) VALUES (?,?,?,?,?,?)", _
                          txtCPInfo46LOFOrderID.Text.Trim, vstrNotifyOrderComplainLocationid.Trim, cmbCPInf11CustomerComplian.Text.Trim, cmbComplaintType.Text.Trim, _
                          Now.ToString("yyyyMMdd HH:mm:ss"), varSalesmanId.Trim) Then
            MsgBox("The complaint has been saved.", vbInformation)
        End If
    End Sub

#End Region

#Region "Last order reference"

    ''' <summary>
    ''' Restores the order kept as reference into the order screen.
    ''' </summary>
    Private Sub btnMenu57RestoreOrderRef_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMenu57RestoreOrderRef.Click
        tlpFN14LastOrderRef.Visible = False
        fnShowLastOrderReference()
    End Sub

    Private Sub btnMenu56CancelOrderRef_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMenu56CancelOrderRef.Click
        tlpFN14LastOrderRef.Visible = False
    End Sub

#End Region

End Class
