' Builds the JSON bodies for new-member, member-address, member-update and payment or order
' notification requests, from arguments plus the form's controls and form-level variables. Each
' function fills one request object, serializes it with JavaScriptSerializer and returns the
' trimmed JSON text. A failed required-field check shows a message box and exits before any object
' is built. An exception while filling fields shows a numbered error but still serializes the
' object, so fields after the failing step keep their defaults.
Imports System.Web.Script.Serialization

Partial Public Class frmLanneRo
    Inherits System.Windows.Forms.Form

#Region "Initializing params - Start"


    ''' <summary>
    ''' On an empty email this exits before the return value is assigned, so the caller gets
    ''' Nothing, not the empty string the other builders return.
    ''' </summary>
    Private Function InitializeAppSuiteNewMemberParams(ByVal pClientName As String, ByVal pdobDate As Date, ByVal pAnniversaryDate As Date, ByVal pEmail As String, pCountryCode As Integer, pClientPhone As String, pPromoCode As String) As String
        Dim vintErrLocation As Integer = 0

        If pEmail.Trim = "" Then
            MsgBox("The email is required, please try again")
            Exit Function
        End If

        Dim vFirstName As String = ""
        Dim vLastName As String = ""


        ' The name is split at its first space: for "Ana Maria Diaz", InStr gives 4, Left takes
        ' "Ana " (the later Trim drops the space) and Right takes the last 14 - 4 = 10 characters,
        ' "Maria Diaz". With no space, InStr gives 0, so the first name is empty and the whole
        ' name becomes the last name. A Nothing name is caught silently and leaves both parts
        ' empty.
        vintErrLocation = 1
        Try
            Dim vintCharPos As Integer = 0
            vintCharPos = InStr(1, pClientName.Trim, " ", CompareMethod.Text)

            vFirstName = Microsoft.VisualBasic.Left(pClientName.Trim, vintCharPos)
            vLastName = Microsoft.VisualBasic.Right(pClientName.Trim, Len(pClientName.Trim) - vintCharPos)
        Catch ex As Exception
        End Try

        vintErrLocation = 2

        Dim AppStNewMember As New DalbeNix_NewMembers()

        vintErrLocation = 3
        Try
            vintErrLocation = 4
            ' An empty phone argument falls back to the phone text box on the form.
            If pClientPhone.Trim = "" Then
                pClientPhone = txtPhoneClient.Text.Trim
            End If

            ' Each step sets vintErrLocation first, so the number in the error message shows the
            ' last step reached; for example 15 means the failure came while setting the phone.
            vintErrLocation = 5
            AppStNewMember.server_id = 0
            AppStNewMember.terminal_id = 0

            vintErrLocation = 8
            AppStNewMember.first_name = vFirstName.Trim
            AppStNewMember.last_name = vLastName.Trim


            vintErrLocation = 11
            ' Both dates are written as year-month-day, e.g. 2001-07-09, regardless of the
            ' machine's culture.
            AppStNewMember.birth = pdobDate.ToString("yyyy-MM-dd")
            AppStNewMember.anniversary = pAnniversaryDate.ToString("yyyy-MM-dd")

            vintErrLocation = 14
            AppStNewMember.email = pEmail.Trim

            AppStNewMember.country_code = pCountryCode

            vintErrLocation = 15
            AppStNewMember.phone = pClientPhone.Trim()

            vintErrLocation = 16
            AppStNewMember.promocode = pPromoCode.Trim()

        Catch ex As Exception
            MsgBox("Error 718024, " + Err.Description + ". Please contact your system manager. " & vintErrLocation)
        End Try

        ' Serialization runs even after a caught error, so the JSON can hold only the fields set
        ' before the failure.
        Dim jsonSerialiser = New JavaScriptSerializer()

        Dim json = jsonSerialiser.Serialize(AppStNewMember)

        InitializeAppSuiteNewMemberParams = json.Trim()

    End Function


    Private Function InitializeAppSuiteMemberAddress(ByVal pAddressLabel As String, _
                                                ByVal pFullAddress As String, _
                                                ByVal pAddressCity As String, _
                                                ByVal pstate As String, _
                                                ByVal pZipCode As String, _
                                                ByVal pAddressID As String) As String

        ' Starting from an empty string means every early exit below returns "".
        InitializeAppSuiteMemberAddress = ""
        Dim vintErrLocation As Integer = 0

        ' Both the full address and the address ID must be non-blank. Or evaluates both sides
        ' before the test.
        If pFullAddress.Trim = "" Or pAddressID.Trim = "" Then
            MsgBox("Full Address is required, please try again")
            InitializeAppSuiteMemberAddress = ""
            Exit Function
        End If

        Dim AppStAddress As New ClassAddressAS

        Try
            AppStAddress.label = pAddressLabel.Trim
            AppStAddress.address = pFullAddress.Trim
            AppStAddress.city = pAddressCity.Trim
            AppStAddress.state = pstate.Trim
            AppStAddress.zip = pZipCode.Trim
            AppStAddress.c2k_address_id = pAddressID.Trim
        Catch ex As Exception
            ' vintErrLocation is never advanced in this function, so this message always ends in
            ' 0.
            MsgBox("Error 718322, " + Err.Description + ". Please contact your system manager. " & vintErrLocation)
        End Try

        Dim jsonSerialiser = New JavaScriptSerializer()

        Dim json = jsonSerialiser.Serialize(AppStAddress)

        InitializeAppSuiteMemberAddress = json.Trim()

    End Function

    Private Function InitializeAppSuiteUpdateMemberParams(ByVal pOrderSelId As String, ByVal pTypeMultiCpny As Integer, ByVal pCpnyID As Integer) As String

        InitializeAppSuiteUpdateMemberParams = ""

        Dim vintErrLocation As Integer = 0

        ' A blank selection is treated as "0", so the index becomes -1; a selection of "3" gives
        ' index 2.
        If pOrderSelId.Trim = "" Then pOrderSelId = "0"
        Dim vintOrderIndex As Long = CLng(pOrderSelId) - 1

        Dim vFirstName As String = ""
        Dim vLastName As String = ""


        Try
            Dim vintCharPos As Integer = 0
            ' Same first-space split as in the new-member builder, but read from the client-name
            ' text box.
            vintCharPos = InStr(1, txtClientName.Text.Trim, " ", CompareMethod.Text)

            vFirstName = Microsoft.VisualBasic.Left(txtClientName.Text.Trim, vintCharPos)
            vLastName = Microsoft.VisualBasic.Right(txtClientName.Text.Trim, Len(txtClientName.Text.Trim) - vintCharPos)
        Catch ex As Exception
        End Try


        Dim AppStUpdMember As New DalbeNix_UpdateMember()
        Try
            AppStUpdMember.server_id = 0
            AppStUpdMember.terminal_id = 0

            AppStUpdMember.first_name = vFirstName.Trim
            AppStUpdMember.last_name = vLastName.Trim


            ' Birth uses the culture's default date-time text, not the year-month-day form used
            ' for new members, and anniversary is set to the current moment rather than taken from
            ' any input.
            AppStUpdMember.birth = dtpDateCustomer1.Value.ToString
            AppStUpdMember.anniversary = Now.ToString

            AppStUpdMember.email = txtSelectedEmail.Text.Trim
            ' The phone code is fixed at 1 for every update.
            AppStUpdMember.phone_code = 1
            ' Non-digit characters such as dashes or spaces are dropped, and the number is read
            ' as a Long. An empty phone still raises an error, which is caught below.
            AppStUpdMember.phone = CLng(System.Text.RegularExpressions.Regex.Replace(txtPhoneClient.Text.Trim, "\D", ""))
            ' Gift card and loyalty card numbers are always sent as empty strings.
            AppStUpdMember.gift_card_number = ""
            AppStUpdMember.loyalty_cards_numbers = ""

        Catch ex As Exception
            MsgBox("Error 718021, " + Err.Description + ". Please contact your system manager. " & vintErrLocation)
        End Try

        Dim jsonSerialiser = New JavaScriptSerializer()

        Dim json = jsonSerialiser.Serialize(AppStUpdMember)

        InitializeAppSuiteUpdateMemberParams = json.Trim()

    End Function

    Private Function InitializeAppSuitePaymentNotificationParams(ByVal porderno As String, _
                                                                 ByVal pmessages As String, _
                                                                 ByVal pIsOrderPayment As Boolean, _
                                                                 ByVal pAmount As Double, _
                                                                 ByVal pEmail As String, _
                                                                 pCpnyID As Integer) As String

        InitializeAppSuitePaymentNotificationParams = ""

        Dim vintErrLocation As Integer = 0

        ' Both the email and the order number must be non-blank, even though the message mentions
        ' only the email.
        If pEmail.Trim = "" Or porderno.Trim = "" Then
            MsgBox("The email is required, please try again")
            InitializeAppSuitePaymentNotificationParams = ""
            Exit Function
        End If

        Dim vParamsPaymtNotf As New DalbeNix_Notification()

        Try
            ' business_id is always 0; the order number and the company ID, as text, travel in the
            ' two custom ID fields.
            vParamsPaymtNotf.business_id = 0
            vParamsPaymtNotf.email = pEmail.Trim
            vParamsPaymtNotf.message = pmessages.Trim()
            vParamsPaymtNotf.is_order_payment = pIsOrderPayment
            vParamsPaymtNotf.amount = pAmount
            vParamsPaymtNotf.custom_id_1 = porderno.Trim()
            vParamsPaymtNotf.custom_id_2 = pCpnyID.ToString.Trim
        Catch ex As Exception
            MsgBox("Error 718122, " + Err.Description + ". Please contact your system manager. " & vintErrLocation)
        End Try
        Dim jsonSerialiser = New JavaScriptSerializer()

        Dim json = jsonSerialiser.Serialize(vParamsPaymtNotf)

        InitializeAppSuitePaymentNotificationParams = json.Trim()

    End Function

    Private Function InitializeAppSuiteOrderNotificationParams(ByVal porderno As String,
                                                               ByVal pmessages As String,
                                                               ByVal OrderTypeStatus As String, ByVal pOrderModeType As String,
                                                               ByVal pIsOrderPayment As Boolean,
                                                               ByVal pAmount As Double,
                                                               ByVal pEmail As String,
                                                               pCpnyID As Integer) As String

        InitializeAppSuiteOrderNotificationParams = ""

        Dim vintErrLocation As Integer = 0

        ' Same required-field check as the payment builder: a blank email or order number ends the
        ' call with "".
        If pEmail.Trim = "" Or porderno.Trim = "" Then
            MsgBox("The email is required, please try again")
            InitializeAppSuiteOrderNotificationParams = ""
            Exit Function
        End If

        Dim vIsMultiCpny As Integer = 0
        ' The multi-company flag is passed on as 1 or 0 depending on the form-level company
        ' setting.
        If m_vboolEnabledCompanyID = True Then vIsMultiCpny = 1

        Dim vParamsPaymtNotf As New DalbeNix_NotificationEx()
        ' The new order object is replaced straight away by the one GetAppSuiteOrderObject builds
        ' from the order number, flag and company ID.
        Dim vOrdersInObjectsForm As New DalbeNix_Order()

        vOrdersInObjectsForm = GetAppSuiteOrderObject(porderno.Trim, vIsMultiCpny, pCpnyID)

        Try
            ' The first seven fields match the payment notification; the rest add the order
            ' details, notification and order type, and the logged-in user and salesman taken from
            ' form-level variables.
            vParamsPaymtNotf.business_id = 0
            vParamsPaymtNotf.email = pEmail.Trim
            vParamsPaymtNotf.message = pmessages.Trim()
            vParamsPaymtNotf.is_order_payment = pIsOrderPayment
            vParamsPaymtNotf.amount = pAmount
            vParamsPaymtNotf.custom_id_1 = porderno.Trim()
            vParamsPaymtNotf.custom_id_2 = pCpnyID.ToString.Trim
            vParamsPaymtNotf.order_details = vOrdersInObjectsForm
            vParamsPaymtNotf.notification_type = OrderTypeStatus.Trim
            vParamsPaymtNotf.order_type = pOrderModeType.Trim
            vParamsPaymtNotf.user_name = varUserIdLogin.Trim
            vParamsPaymtNotf.document_number = porderno.Trim
            vParamsPaymtNotf.agent_name = varSalesmanName.Trim
            vParamsPaymtNotf.agent_email = varSalesmanEmail.Trim
        Catch ex As Exception
            ' Shares error number 718122 with the payment builder, so the number alone does not
            ' tell which of the two failed.
            MsgBox("Error 718122, " + Err.Description + ". Please contact your system manager. " & vintErrLocation)
        End Try

        Dim jsonSerialiser = New JavaScriptSerializer()

        Dim json = jsonSerialiser.Serialize(vParamsPaymtNotf)

        InitializeAppSuiteOrderNotificationParams = json.Trim()
    End Function

#End Region


End Class
