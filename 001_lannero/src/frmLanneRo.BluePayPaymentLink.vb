' Starts a card payment from this form and later picks up its linked result. The payment start
' checks the email, member ID and amount, builds an order reference from the clock, and then takes
' one of two routes. It either starts an online link, records it through an ODBC stored procedure
' and enables TimerEcri, or writes an XML request file for a local gateway and enables the same
' timer. GetMySQLBluePayResponse looks the reference up in a MySQL table, stores the returned
' invoice ID as the form's token, and pushes it to the ODBC database through the update helpers.
' Form-level flags and m_vstrBluePayLinkingProccessReferenceNo carry the state between these
' steps.
Imports System.IO
Imports System.Xml
Imports System.Data.SqlClient
Imports MySql.Data.MySqlClient
Imports Microsoft.Win32
Imports System.Net.Mail
Imports System.ComponentModel
Imports System.Diagnostics.Process
Imports System.Threading.Thread
Imports System.IO.Ports
Imports System.Threading

Partial Public Class frmLanneRo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The amount text is used twice: converted to a Double for the database insert, and copied as
    ''' typed into the XML request and the progress list.
    ''' </summary>
    Friend WithEvents txtPaymentAmount As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Cleared at each payment start; both the start and the MySQL lookup append their progress
    ''' lines to it.
    ''' </summary>
    Friend WithEvents lstPaymentProgress As System.Windows.Forms.ListBox

    Private Result As Object

    'Added From V17
    'Added for BluePay payment proccess
    '=========================================================================================================================
    '*************************************************************************************************************************

    '************************************************************************************************************************* 
    '************************************************************************************************************************* 

    Public Sub fnProccessPaymentBluePay()
        ' Holds the number of the last step reached, and is appended to the final error message so
        ' a failure can be placed within the method.
        Dim vintError As Integer

        ' Validation runs before any form-level state is reset, so a rejected attempt returns with
        ' a message and leaves the previous payment's flags and reference untouched.
        If Me.txtSelectedEmail.Text.Trim = "" Then
            MsgBox("Invalid email, please complete the information and try again.")
            Exit Sub
        End If
        '************************************************************************************************************************* 
        If Me.vTextBoxASMemberID.Text.Trim = "" Then
            MsgBox("Invalid member ID, please complete the information and try again.")
            Exit Sub
        End If
        '************************************************************************************************************************* 
        Dim vstrOrderNoRefForBlueOnlinePayment As String = ""
        Dim vstrBluePay_AMOUNT As Double = 0
        Dim vstrBluePay_TIP As Double = 0

        If Me.vTextBoxASMemberID.Text.Trim = "" Then
            Me.vTextBoxASMemberID.Text = "0"
        End If
        ' The member ID text must be numeric. It is converted implicitly here, and non-numeric
        ' text is rejected with a message.
        Dim vintASMemberID As Integer = 0
        ' Any text that does not convert to an Integer, such as "12a", ends the method here before
        ' the reference is built.
        Try
            vintASMemberID = Me.vTextBoxASMemberID.Text.Trim
        Catch ex As Exception
            MsgBox("Invalid member ID, please complete the information and try again.")
            Exit Sub
        End Try

        Dim vintLinkID As Integer = 0
        ' The reference is the 12-digit local timestamp in yyMMddHHmmss form followed by the last
        ' three characters of the trimmed random value, which gives 15 characters and fits the
        ' 30-character Custom_ID parameter; if the random value is shorter than three characters,
        ' Right returns all of it.
        Dim vstrOrderTmpNo As String = fSearchRandom4(2)
        vstrOrderNoRefForBlueOnlinePayment = Now.ToString("yyMMddHHmmss") & Microsoft.VisualBasic.Right(vstrOrderTmpNo.Trim, 3)

        ' The three flags are cleared so nothing from an earlier payment carries over, and the new
        ' reference is kept at form level for the later steps.
        m_vboolProccessingBluePayManually = False
        m_vboolBluePayPaymentProccessInitialized = False
        m_vboolBluePayLinkingProccesssStarted = False
        m_vstrBluePayLinkingProccessReferenceNo = vstrOrderNoRefForBlueOnlinePayment.Trim

        Dim vstrCrdCdCrdRqst As String = ""
        '*************************************************************************************************************************
        '*************************************************************************************************************************
        'Request Ops
        vintError = 1
        Dim xmlCrdReqDoc As XmlDocument
        Dim xmlCrdReqElem As XmlElement
        xmlCrdReqDoc = New XmlDocument
        '-------------------------------------------------------------------------------------------
        vintError = 2
        Dim strRqstFilePath As String
        Dim strRspnsFilePath As String
        Dim strRqstPaymentDir As String
        Dim strRspnsPaymentDir As String
        'Cambio realizado el 14 de julio 2011
        strRqstFilePath = Directory.GetCurrentDirectory & "\" & ECRiCrdCardPaymentPathRunning.Trim & "\request\request.xml"
        strRspnsFilePath = Directory.GetCurrentDirectory & "\" & ECRiCrdCardPaymentPathRunning.Trim & "\response\response.xml"
        vintError = 3
        strRqstPaymentDir = Directory.GetCurrentDirectory & "\" & ECRiCrdCardPaymentPathRunning.Trim & "\request"
        strRspnsPaymentDir = Directory.GetCurrentDirectory & "\" & ECRiCrdCardPaymentPathRunning.Trim & "\response"
        '-------------------------------------------------------------------------------------------
        vintError = 5
        Dim vstrAMOUNT As Double = 0
        Dim vstrTOTAL As String = ""
        Dim vstrTYPE As String = ""
        Dim vstrTIP As String = ""
        '-------------------------------------------------------------------------------------------

        Dim vstrBluePay_MerchantID As String = ""
        Dim vstrBluePay_MerchantNo As String = ""
        Dim vstrBluePayVirtualPOSUrl As String = ""
        '-------------------------------------------------------------------------------------------
        If Me.txtPropinaVoluntaria.Text.Trim = "" Then
            Me.txtPropinaVoluntaria.Text = "0"
        End If
        ' Request type 1 is written into the TRANSACTION element of the local XML request.
        Me.vintCreditCardRequestType = 1
        '-------------------------------------------------------------------------------------------
        If Me.txtPaymentAmount.Text.Trim = "" Then
            Me.txtPaymentAmount.Text = "0"
        End If
        ' Implicit conversion using the current culture. Non-numeric text is rejected here with a
        ' message.
        Try
            ' Despite its name, vstrAMOUNT is a Double; "12.50" becomes 12.5 under a culture that
            ' uses a period as the decimal separator.
            vstrAMOUNT = Me.txtPaymentAmount.Text
        Catch ex As Exception
            MsgBox("Invalid amount, please complete the information and try again.")
            Exit Sub
        End Try
        vstrBluePay_AMOUNT = vstrAMOUNT
        vstrBluePay_TIP = Me.txtPropinaVoluntaria.Text
        '-------------------------------------------------------------------------------------------
        vintError = 8
        ' If directory creation fails, the error is ignored here; a later Save into a missing
        ' folder then raises inside the outer Try and shows error #441323.
        If Directory.Exists(strRqstPaymentDir) = False Then
            Try
                Directory.CreateDirectory(strRqstPaymentDir)
            Catch ex As Exception

            End Try
        End If
        '-------------------------------------------------------------------------------------------
        vintError = 10
        If Directory.Exists(strRspnsPaymentDir) = False Then
            Try
                Directory.CreateDirectory(strRspnsPaymentDir)
            Catch ex As Exception

            End Try

        End If
        '-------------------------------------------------------------------------------------------
        Try
            ' The merchant ID and merchant number combos are filled in the same order as
            ' cmbStores, so copying its index selects that store's values. If the index does not
            ' fit, error #440408 is shown and the method goes on with empty merchant values.
            Me.cmbStoreMerchantID.SelectedIndex = Me.cmbStores.SelectedIndex
            Me.cmbStoreMerchantNo.SelectedIndex = Me.cmbStores.SelectedIndex

            vstrBluePay_MerchantID = Me.cmbStoreMerchantID.Text.Trim
            vstrBluePay_MerchantNo = Me.cmbStoreMerchantNo.Text.Trim
        Catch ex As Exception
            MsgBox("Error #440408 " & Err.Description & ". Please contact your system manager. ")
        End Try

        '-------------------------------------------------------------------------------------------
        vintError = 13
        Me.lstPaymentProgress.Items.Clear()
        Me.lstPaymentProgress.Refresh()
        Me.lstPaymentProgress.Items.Add("Started")
        Me.lstPaymentProgress.Refresh()
        '-------------------------------------------------------------------------------------------
        vintError = 15
        ' The policy flag chooses between the online link and the local file. Inside the online
        ' branch, the local-URL flag chooses between ExecuteBluepayLocalUrl and
        ' ProccessPaymentLinkingNotification; the Boolean result of either call becomes the
        ' started flag.
        If m_gvboolPolicyEnabledBluePayPaymentProccess = True Then
            If m_gvboolPolicyEnabledUseBluePayLocalURL = True Then
                m_vboolBluePayLinkingProccesssStarted = True
                m_gvstrBluePayLocalUrlValue1 = m_vstrBluePayLinkingProccessReferenceNo.Trim
                m_gvstrBluePayLocalUrlValue2 = vintSelectedDefaultCpnyID.ToString.Trim
                ' The URL is joined from five trimmed parts: start, reference, second-parameter
                ' text, company ID and end. For reference "240101120000123" and company 7 it reads
                ' Start & "240101120000123" & Param2 & "7" & End.
                vstrBluePayVirtualPOSUrl = EvviTixVariables.m_gvstrBluePayLocalUrlStart.Trim _
                    + m_gvstrBluePayLocalUrlValue1.Trim _
                    + EvviTixVariables.m_gvstrBluePayLocalUrlParam2.Trim _
                    + m_gvstrBluePayLocalUrlValue2.Trim _
                    + EvviTixVariables.m_gvsstrBluePayLocalUrlEnd.Trim
                ' The True set just above is replaced by the call's result, so the flag ends up
                ' reflecting whether the URL was executed.
                m_vboolBluePayLinkingProccesssStarted = ExecuteBluepayLocalUrl(vstrBluePayVirtualPOSUrl.Trim)
                If m_vboolBluePayLinkingProccesssStarted = True Then
                    Try
                        ' On success the token panel is shown: tab index 4 is selected, the
                        ' payment frame is hidden, and tlpBluePayToken is placed at fixed
                        ' coordinates 429, 220. Layout errors are ignored so they cannot stop the
                        ' payment.
                        Me.TabControl2.SelectTab(4)
                        Me.tlpFramePayment.Visible = False
                        Me.tlpBluePayToken.BringToFront()
                        Me.tlpBluePayToken.Top = 220
                        Me.tlpBluePayToken.Left = 429
                        Me.tlpBluePayToken.Visible = True
                    Catch ex As Exception
                    End Try
                End If
            Else
                m_vboolBluePayLinkingProccesssStarted = ProccessPaymentLinkingNotification(vstrOrderNoRefForBlueOnlinePayment.Trim, Me.txtSelectedEmail.Text.Trim, True, vstrAMOUNT)
            End If

            ' Only a started link inserts the order row, with an empty order ID and an empty
            ' payment account, and enables TimerEcri; if the link did not start, neither happens.
            If m_vboolBluePayLinkingProccesssStarted = True Then
                m_gvboolTokenSelectedFromCustomerList = False
                m_vboolBluePayPaymentProccessInitialized = True
                m_vstrBluePayLinkingPayment_Account = ""

                ' The amount and tip go in as Doubles. The invoice ID is inserted empty and is
                ' filled later by UpdateOrderBluePayLinkInfo once the MySQL lookup finds it.
                InsertOrderBluePayLinkInfo(m_vstrBluePayLinkingProccessReferenceNo.Trim, "", vintASMemberID, m_vstrBluePayLinkingPayment_Account.Trim, vstrBluePay_AMOUNT, vstrBluePay_TIP, Me.txtSelectedEmail.Text.Trim, Me.txtPhoneClient.Text.Trim, Me.txtClientName.Text.Trim, m_vboolEnabledCompanyID, vintSelectedDefaultCpnyID, sqlConnEvviTixOdbcUpdate19_2)

                Me.TimerEcri.Enabled = True
            End If
            '-------------------------------------------------------------

        Else
            'Local payment bloks--------------------------------------------------------------------
            Me.cmbPymCodCreditCardType.SelectedIndex = Me.cmbPymCreditCardType.SelectedIndex
            '-------------------------------------------------------------
            vstrCrdCdCrdRqst = "<CRDREQUEST>"
            ' The XML is built by string concatenation with the amount and tip text inserted
            ' exactly as typed. Amount "25" and tip "3" give AMOUNT 25, TOTAL 25 and TIP 3,
            ' because TOTAL repeats the amount without the tip. The later LoadXml parses this
            ' string, so it must come out as well-formed XML.
            vstrCrdCdCrdRqst = vstrCrdCdCrdRqst + "<PAYMENT>"
            vstrCrdCdCrdRqst = vstrCrdCdCrdRqst + "<AMOUNT>" + Me.txtPaymentAmount.Text.Trim + "</AMOUNT>"
            vstrCrdCdCrdRqst = vstrCrdCdCrdRqst + "<TOTAL>" + Me.txtPaymentAmount.Text.Trim + "</TOTAL>"
            vstrCrdCdCrdRqst = vstrCrdCdCrdRqst + "<TRANSACTION>" + vintCreditCardRequestType.ToString.Trim + "</TRANSACTION>"
            vstrCrdCdCrdRqst = vstrCrdCdCrdRqst + "<TYPE>" + Me.cmbPymCodCreditCardType.Text.Trim.ToUpper + "</TYPE>"
            vstrCrdCdCrdRqst = vstrCrdCdCrdRqst + "<TIP>" + Me.txtPropinaVoluntaria.Text.Trim + "</TIP>"
            vstrCrdCdCrdRqst = vstrCrdCdCrdRqst + "<TRANSID>0</TRANSID>"
            vstrCrdCdCrdRqst = vstrCrdCdCrdRqst + "<TRANSAUTH>0</TRANSAUTH>"
            vstrCrdCdCrdRqst = vstrCrdCdCrdRqst + "<MERCHANTID>" + vstrBluePay_MerchantID.Trim + "</MERCHANTID>"
            vstrCrdCdCrdRqst = vstrCrdCdCrdRqst + "<MERCHANTNO>" + vstrBluePay_MerchantNo.Trim + "</MERCHANTNO>"
            vstrCrdCdCrdRqst = vstrCrdCdCrdRqst + "</PAYMENT>"
            vstrCrdCdCrdRqst = vstrCrdCdCrdRqst + "</CRDREQUEST>"
        End If

        '-------------------------------------------------------------
        If m_gvboolPolicyEnabledBluePayPaymentProccess = True Then
            If m_vboolBluePayLinkingProccesssStarted = True Then
                Me.lstPaymentProgress.Items.Add("Amount: " + Me.txtPaymentAmount.Text.Trim)
                Me.lstPaymentProgress.Items.Add("Type: " + Me.cmbPymCreditCardType.Text.Trim + " " + Me.cmbPymCodCreditCardType.Text.Trim)
                Me.lstPaymentProgress.Refresh()
            End If
        Else
            Me.lstPaymentProgress.Items.Add("Amount: " + Me.txtPaymentAmount.Text.Trim)
            Me.lstPaymentProgress.Items.Add("Type: " + Me.cmbPymCreditCardType.Text.Trim + " " + Me.cmbPymCodCreditCardType.Text.Trim)
            Me.lstPaymentProgress.Refresh()
        End If
        '-------------------------------------------------------------
        vintError = 16
        Try
            vintError = 17
            ' Only the local route touches files. Both the old request file and the old response
            ' file are deleted first, so neither file from a previous payment remains when the new
            ' request is written.
            If m_gvboolPolicyEnabledBluePayPaymentProccess = False Then
                If File.Exists(strRqstFilePath) = True Then
                    Try
                        vintError = 18
                        File.Delete(strRqstFilePath)
                    Catch ex As Exception
                    End Try
                End If
                '*******************************************************************************************************
                If File.Exists(strRspnsFilePath) = True Then
                    Try
                        vintError = 18
                        File.Delete(strRspnsFilePath)
                    Catch ex As Exception
                    End Try
                End If
                '*******************************************************************************************************
                vintError = 19
                ' LoadXml parses the built string and Save writes it to the request path; a parse
                ' or write failure goes to the outer Catch.
                xmlCrdReqDoc.LoadXml(vstrCrdCdCrdRqst)
                '*******************************************************************************************************
                vintError = 20
                'Request File Save
                xmlCrdReqDoc.Save(strRqstFilePath)
                '***************************************************************
            End If
            '*************************************************************************************************************************
            '*************************************************************************************************************************
            vintError = 21
            Me.lstPaymentProgress.Items.Add("Waiting for response...")
            '-------------------------------------------------------------
            Me.lstPaymentProgress.Refresh()
            ' When the online link did not start, the progress list shows the rejection reason
            ' held in m_vStrCancelSendingNewOrderByNoMemberASReasons instead of opening the wait
            ' panel.
            If m_gvboolPolicyEnabledBluePayPaymentProccess = True Then
                If m_vboolBluePayLinkingProccesssStarted = False Then
                    Me.lstPaymentProgress.Items.Add("Payment Proccessing Rejected")
                    Me.lstPaymentProgress.Items.Add("Server Response: ")
                    Me.lstPaymentProgress.Items.Add(Me.m_vStrCancelSendingNewOrderByNoMemberASReasons.Trim)
                    Me.lstPaymentProgress.TopIndex = Me.lstPaymentProgress.SelectedIndex
                    Me.lstPaymentProgress.Refresh()
                End If
            Else
                '-------------------------------------------------------------
                Me.tlpPanelECRiWaitResponse.Visible = True
                Me.tlpFramePayment.Enabled = False
                Me.ECRiCrdCardPaymentTimerTimeoutCounter = 0
                Me.TimerEcri.Enabled = True
                '*************************************************************************************************************************
            End If

            vintError = 25
        Catch ex As Exception
            ' The message ends with vintError; for example, 20 means the failure happened while
            ' saving the request file.
            MsgBox("Error #441323, " & Err.Description & "." & vbCrLf & "Please run the POS payment gateway interface and try again." & vbCrLf & "If the problem persist, please contact your system manager. " & vintError)
            Me.lstPaymentProgress.Items.Add(Err.Description)

        End Try

    End Sub

    ''' <summary>
    ''' Runs a parameterized query on CUSTOM_ID against the shared MysqlConnEvviTix1 connection,
    ''' opening and closing it within the call. Each row with a non-empty INVOICE_ID sets the result
    ''' to True, fills the token fields and runs the ODBC updates. If several rows qualify, each is
    ''' processed in turn and the last one decides the form's fields. The function returns False
    ''' when no row matches, when no row has an invoice, or when any exception occurs, because all
    ''' exceptions are swallowed.
    ''' </summary>
    Public Function GetMySQLBluePayResponse(pCustomOrderRefNo As String, pOrderNo As String, pEnbldCpny As Boolean, pCpnyID As Integer) As Boolean
        Dim vresult As Boolean = False
        Dim vstrBluePay_INVOICE_ID As String = ""
        Dim vstrPAYMENT_ACCOUNT As String = ""
        Dim vstrCUSTOM_ID As String = ""
        Dim vstrCUSTOM_ID2 As String = ""
        Dim varr4Result As String = ""

        Try
            Dim vstrSql As String = "select INVOICE_ID, PAYMENT_ACCOUNT, CUSTOM_ID, CUSTOM_ID2, Result from myasdb.c2kbluepay where CUSTOM_ID = @CustomID"
            Dim vcmd4 As New MySqlCommand(vstrSql, MysqlConnEvviTix1)
            vcmd4.CommandType = CommandType.Text
            vcmd4.Parameters.AddWithValue("@CustomID", pCustomOrderRefNo.Trim)
            Try
                MysqlConnEvviTix1.Open()
                Dim mysqlReaderQry As MySqlDataReader = vcmd4.ExecuteReader()
                If mysqlReaderQry.HasRows = True Then
                    While mysqlReaderQry.Read
                        ' ToString on a database NULL gives an empty string, so IsNullOrEmpty also
                        ' covers NULL columns; each of the five columns ends up as trimmed text or
                        ' "".
                        If String.IsNullOrEmpty((mysqlReaderQry("INVOICE_ID")).ToString()) = False Then
                            vstrBluePay_INVOICE_ID = (mysqlReaderQry("INVOICE_ID")).ToString.Trim
                        Else
                            vstrBluePay_INVOICE_ID = ""
                        End If
                        If String.IsNullOrEmpty((mysqlReaderQry("PAYMENT_ACCOUNT")).ToString()) = False Then
                            vstrPAYMENT_ACCOUNT = (mysqlReaderQry("PAYMENT_ACCOUNT")).ToString.Trim
                        Else
                            vstrPAYMENT_ACCOUNT = ""
                        End If

                        If String.IsNullOrEmpty((mysqlReaderQry("CUSTOM_ID")).ToString()) = False Then
                            vstrCUSTOM_ID = (mysqlReaderQry("CUSTOM_ID")).ToString.Trim
                        Else
                            vstrCUSTOM_ID = ""
                        End If

                        If String.IsNullOrEmpty((mysqlReaderQry("CUSTOM_ID2")).ToString()) = False Then
                            vstrCUSTOM_ID2 = (mysqlReaderQry("CUSTOM_ID2")).ToString.Trim
                        Else
                            vstrCUSTOM_ID2 = ""
                        End If

                        If String.IsNullOrEmpty((mysqlReaderQry("Result")).ToString()) = False Then
                            varr4Result = (mysqlReaderQry("Result")).ToString.Trim
                        Else
                            varr4Result = ""
                        End If

                        ' A non-empty INVOICE_ID is the only thing that marks a row as a completed
                        ' link; the Result text is recorded but does not affect this test.
                        If vstrBluePay_INVOICE_ID.Trim <> "" Then
                            vresult = True

                            ' The invoice ID becomes the link number and is copied to the member's
                            ' last-token box, both token labels and m_vstrBluePayPaymentToken.
                            m_vstrBluePayLinkingProccessLinkNo = vstrBluePay_INVOICE_ID.Trim
                            Me.vTextBoxMemberLastTokenNo.Text = m_vstrBluePayLinkingProccessLinkNo.Trim
                            Me.tstLbl4PaymentToken.Text = "Token: " + m_vstrBluePayLinkingProccessLinkNo.Trim
                            Me.tstLabelBPToken.Text = "Token: " + m_vstrBluePayLinkingProccessLinkNo.Trim
                            m_vstrBluePayPaymentToken = m_vstrBluePayLinkingProccessLinkNo.Trim
                            m_vstrBluePayLinkingPayment_Account = vstrPAYMENT_ACCOUNT.Trim
                            ' The update runs on sqlConnEvviTixOdbcUpdate15_4, a different
                            ' connection from the one used for the original insert, and is matched
                            ' by CUSTOM_ID.
                            UpdateOrderBluePayLinkInfo(vstrCUSTOM_ID.Trim, vstrBluePay_INVOICE_ID.Trim, vstrPAYMENT_ACCOUNT.Trim, vstrCUSTOM_ID2.Trim, varr4Result.Trim, pEnbldCpny, pCpnyID, sqlConnEvviTixOdbcUpdate15_4)

                            ' The sales order is updated only when an order number is passed; an
                            ' empty pOrderNo skips this step.
                            If pOrderNo.Trim <> "" Then
                                UpdateSalesOrderBluePayLinkInfo(pOrderNo.Trim, m_vstrBluePayLinkingProccessLinkNo.Trim, 0, sqlConnEvviTixOdbcUpdate15_3)
                            End If

                            Me.lstPaymentProgress.Items.Add("Server Response Found")
                            Me.lstPaymentProgress.Items.Add("Stauts: " + varr4Result.Trim)
                            Me.lstPaymentProgress.Items.Add("Token: " + vstrBluePay_INVOICE_ID.Trim)
                            Me.lstPaymentProgress.Items.Add("Reference: " + vstrCUSTOM_ID.Trim)

                            ' This method only ever sets the success flag to True; it never resets
                            ' it.
                            m_vboolBluePayLinkingProccessedSuccess = True
                        End If
                    End While
                Else
                    vresult = False
                End If
                MysqlConnEvviTix1.Close()
            Catch myerror As MySqlException
                MysqlConnEvviTix1.Close()
            End Try
        Catch ex As Exception
        End Try

        Return vresult
    End Function

    ''' <summary>
    ''' Calls one of two stored procedures, depending on the company flag. ODBC binds ? placeholders
    ''' by position, not by name, so the four NVarChar(30) values must be added in this order, with
    ''' CpnyID last only for the five-placeholder variant. The function always returns "", so
    ''' failures show up only as message boxes, never as a return value or an exception.
    ''' </summary>
    Public Function UpdateOrderBluePayLinkInfo(pCUSTOM_ID As String, pINVOICE_ID As String, pPAYMENT_ACCOUNT As String, pCUSTOM_ID2 As String, pResult As String, apiEnabledCompany As Boolean, apiCompanyID As Integer, apiOdbcConnection As Odbc.OdbcConnection) As String

        Dim vintError As Integer = 0
        Dim vstrSql As String = ""

        Try
            Try
                '-------------------------------------------------------------------------------------------
                'Funcionando OK en SQLE01 el 18 de Febrero de 2013
                '-------------------------------------------------------------------------------------------
                'Sospechas que el servidor no se cayo
                If apiEnabledCompany = True Then
                    vstrSql = "{call SpUpdateImportdtSoBlup20130Srcv2Cpny(?,?,?,?,?)}"
                Else
                    vstrSql = "{call SpUpdateImportdtSoBlup20130Srcv2(?,?,?,?)}"
                End If
                ' The connection passed in is opened and closed inside this call, so it must be
                ' closed when the call is made.
                Dim vcmd As Odbc.OdbcCommand = New Odbc.OdbcCommand(vstrSql, apiOdbcConnection)
                vcmd.CommandType = CommandType.StoredProcedure
                Try

                    vcmd.Parameters.Add("@Custom_ID", Odbc.OdbcType.NVarChar, 30).Value = pCUSTOM_ID.Trim
                    vcmd.Parameters.Add("@INVOICE_ID", Odbc.OdbcType.NVarChar, 30).Value = pINVOICE_ID.Trim
                    vcmd.Parameters.Add("@PAYMENT_ACCOUNT", Odbc.OdbcType.NVarChar, 30).Value = pPAYMENT_ACCOUNT.Trim
                    vcmd.Parameters.Add("@Result", Odbc.OdbcType.NVarChar, 30).Value = pResult.Trim

                    If apiEnabledCompany = True Then
                        vcmd.Parameters.Add("@CpnyID", Odbc.OdbcType.Int).Value = apiCompanyID
                    End If
                Catch ex As Exception
                    MsgBox("Error #443585 " & Err.Description & ". Please contact your system manager. " & vintError)
                End Try

                ' The connection is closed on both success and failure, so callers always get it
                ' back closed.
                Try
                    apiOdbcConnection.Open()
                    vcmd.ExecuteNonQuery()
                    apiOdbcConnection.Close()

                Catch ex As Exception
                    apiOdbcConnection.Close()
                    MsgBox("Error #443586 " & Err.Description & ". Please contact your system manager. " & vintError)
                End Try

            Catch ex As Exception
                MsgBox("Error #443587 " & Err.Description & ". Please contact your system manager. " & vintError)
            End Try

        Catch ex As Exception
            MsgBox("Error #443567 " & Err.Description & ". Please contact your system manager. " & vintError)
        End Try

        Return ""

    End Function

    ''' <summary>
    ''' Inserts the link row with 12 positional values, or 13 when the company flag adds CpnyID at
    ''' the end. In order they are Custom_ID, IdOrd, an empty INVOICE_ID, AMOUNT, TIP, MmbrID,
    ''' email, ready bit 0, the current local time, phone, name and PAYMENT_ACCOUNT, and that order
    ''' must match the procedure's placeholders. Errors show a message box, and "" is always
    ''' returned.
    ''' </summary>
    Public Function InsertOrderBluePayLinkInfo(pCUSTOM_ID As String, porderID As String, pMemberID As Integer, pPayment_Account As String, pAMOUNT As Double, pTIP As Double, pEmail As String, apiPhone As String, apiCustName As String, apiEnabledCompany As Boolean, apiCompanyID As Integer, apiOdbcConnection As Odbc.OdbcConnection) As String

        Dim vintError As Integer = 0
        Dim vstrSql As String = ""

        Try
            '**********************************************
            'Insertar Invoice con callcenter
            '**********************************************
            Try
                '-------------------------------------------------------------------------------------------
                'Funcionando OK en SQLE01 el 18 de Febrero de 2013
                '-------------------------------------------------------------------------------------------
                'Sospechas que el servidor no se cayo
                If apiEnabledCompany = True Then
                    vstrSql = "{call SpInsertImportdtSoBlup20130v4Cpny(?,?,?,?,?,?,?,?,?,?,?,?,?)}"
                Else
                    vstrSql = "{call SpInsertImportdtSoBlup20130v4(?,?,?,?,?,?,?,?,?,?,?,?)}"
                End If

                Dim vcmd As Odbc.OdbcCommand = New Odbc.OdbcCommand(vstrSql, apiOdbcConnection)
                vcmd.CommandType = CommandType.StoredProcedure
                Try

                    vcmd.Parameters.Add("@Custom_ID", Odbc.OdbcType.NVarChar, 30).Value = pCUSTOM_ID.Trim
                    vcmd.Parameters.Add("@IdOrd", Odbc.OdbcType.NVarChar, 20).Value = porderID.Trim
                    ' The invoice starts empty and the ready bit starts at 0; the later update
                    ' supplies the invoice ID.
                    vcmd.Parameters.Add("@INVOICE_ID", Odbc.OdbcType.NVarChar, 30).Value = ""
                    vcmd.Parameters.Add("@AMOUNT", Odbc.OdbcType.Double).Value = pAMOUNT
                    vcmd.Parameters.Add("@TIP", Odbc.OdbcType.Double).Value = pTIP
                    vcmd.Parameters.Add("@MmbrID", Odbc.OdbcType.Int).Value = pMemberID

                    vcmd.Parameters.Add("@Eml", Odbc.OdbcType.NVarChar, 120).Value = pEmail.Trim
                    vcmd.Parameters.Add("@rdy", Odbc.OdbcType.Bit).Value = 0
                    ' Now is the local clock of this machine, not the database server's time.
                    vcmd.Parameters.Add("@dt", Odbc.OdbcType.DateTime).Value = Now
                    vcmd.Parameters.Add("@ph", Odbc.OdbcType.NVarChar, 30).Value = apiPhone.Trim
                    vcmd.Parameters.Add("@nm", Odbc.OdbcType.NVarChar, 80).Value = apiCustName.Trim
                    vcmd.Parameters.Add("@PAYMENT_ACCOUNT", Odbc.OdbcType.NVarChar, 30).Value = pPayment_Account.Trim

                    If apiEnabledCompany = True Then
                        vcmd.Parameters.Add("@CpnyID", Odbc.OdbcType.Int).Value = apiCompanyID
                    End If
                Catch ex As Exception
                    MsgBox("Error #443580 " & Err.Description & ". Please contact your system manager. " & vintError)
                End Try

                Try
                    apiOdbcConnection.Open()
                    vcmd.ExecuteNonQuery()
                    apiOdbcConnection.Close()

                Catch ex As Exception
                    apiOdbcConnection.Close()
                    MsgBox("Error #443581 " & Err.Description & ". Please contact your system manager. " & vintError)
                End Try

            Catch ex As Exception
                MsgBox("Error #443582 " & Err.Description & ". Please contact your system manager. " & vintError)
            End Try

        Catch ex As Exception
            MsgBox("Error #443567 " & Err.Description & ". Please contact your system manager. " & vintError)
        End Try

        Return ""

    End Function

    ''' <summary>
    ''' Both cases call the same procedure name, with one or two placeholders depending on whether
    ''' CpnyID is added. The function returns True when the procedure yields at least one row; the
    ''' row contents are not read. It returns False on failure, after showing a message.
    ''' </summary>
    Public Function CheckIfTransactionFindingBluePayLinkExists(apiCustom_ID As String, apiEnabledCompany As Boolean, apiCompanyID As Integer, apiOdbcConnection As Odbc.OdbcConnection) As Boolean
        Dim vintError As Integer = 0
        Dim vstrSql As String = ""

        Dim vresultado As Boolean = False
        Try
            Try
                If apiEnabledCompany = True Then
                    vstrSql = "{call spGetSQLTablesQrydtSoBlup20130OrdrSrcV1(?,?)}"
                Else
                    vstrSql = "{call spGetSQLTablesQrydtSoBlup20130OrdrSrcV1(?)}"
                End If

                Dim vcmd As Odbc.OdbcCommand = New Odbc.OdbcCommand(vstrSql, apiOdbcConnection)
                vcmd.CommandType = CommandType.StoredProcedure
                Try
                    vcmd.Parameters.Add("@Custom_ID", Odbc.OdbcType.NVarChar, 30).Value = apiCustom_ID.Trim
                    If apiEnabledCompany = True Then
                        vcmd.Parameters.Add("@CpnyID", Odbc.OdbcType.Int).Value = apiCompanyID
                    End If
                Catch ex As Exception
                    MsgBox("Error #443540 " & Err.Description & ". Please contact your system manager. " & vintError)
                End Try

                Try
                    apiOdbcConnection.Open()
                    ' Only HasRows is checked; closing the connection right after ends the
                    ' reader's use.
                    Dim vreader2 As Odbc.OdbcDataReader = vcmd.ExecuteReader()
                    If vreader2.HasRows = True Then
                        vresultado = True
                    Else
                        vresultado = False
                    End If
                    apiOdbcConnection.Close()
                Catch ex As Exception
                    apiOdbcConnection.Close()
                    MsgBox("Error #443547 " & Err.Description & ". Please contact your system manager. " & vintError)
                End Try

            Catch ex As Exception
                MsgBox("Error #443548 " & Err.Description & ". Please contact your system manager. " & vintError)
            End Try

        Catch ex As Exception
            MsgBox("Error #443549 " & Err.Description & ". Please contact your system manager. " & vintError)
        End Try

        Return vresultado
    End Function


End Class
