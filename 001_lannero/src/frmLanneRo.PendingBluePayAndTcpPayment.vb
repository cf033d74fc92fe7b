' Handles pending card payments and card payments over TCP for the form, along with the handlers
' for the contact-phone panel and the dialer. The ODBC methods call stored procedures. One checks
' whether any pending rows exist, one walks those rows and fetches each one's response, and two
' write order and transaction details back. Every ODBC method opens and closes the connection it
' is given, so callers must pass a closed connection. The TCP method builds an XML request from
' form fields and sends it to the configured server and port. It reads until the reply parses as
' XML, then fills the approval fields and the paid flag.
Imports System.Text
Imports System.Data.SqlClient
Imports System.Net.Sockets
Imports System.Xml
Imports System.Data.Odbc

Partial Public Class frmLanneRo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Disabled by btnProccessPaymentTCP once the gateway returns a non-blank approval number.
    ''' </summary>
    Friend WithEvents btnProccessPayment As System.Windows.Forms.Button
    ''' <summary>
    ''' Receives the ApprovalNo element of the gateway reply, which may be blank when the payment is
    ''' not approved.
    ''' </summary>
    Friend WithEvents txtApprovalNo As System.Windows.Forms.TextBox
    Friend WithEvents btnSavePhones As System.Windows.Forms.Button
    ''' <summary>
    ''' This label, Label187 and the two other-phone text boxes are hidden by
    ''' ShowRelatedContactPhones when the extended contact-phone policy is off.
    ''' </summary>
    Friend WithEvents Label185 As System.Windows.Forms.Label
    Friend WithEvents txtOtherPhone2 As System.Windows.Forms.TextBox
    Friend WithEvents Label187 As System.Windows.Forms.Label
    Friend WithEvents txtOtherPhone1 As System.Windows.Forms.TextBox

    ''' <summary>
    ''' Loads the pending rows inside a ReadCommitted transaction, closes the connection, then calls
    ''' GetMySQLBluePayResponse for each row with a non-blank Custom_ID. It always returns an empty
    ''' string, and failures appear only as message boxes.
    ''' </summary>
    Public Function GetPendingTransactionFindingBluePayLinkInfo(ByVal apiEnabledCompany As Boolean, ByVal apiCompanyID As Integer, ByVal apiOdbcConnection As System.Data.Odbc.OdbcConnection) As String
        ' Reentrancy guard: a call made while a previous one is still running returns at once. The
        ' flag is cleared only after all the nested handlers below have run.
        If m_vboolProccessingBluePayPaymentNow Then
            Return ""
        Else
            m_vboolProccessingBluePayPaymentNow = True
        End If

        Dim mintLine As Integer = 0
        Dim mstrSQLCommand As String = ""
        Dim pCUSTOM_ID As String = ""
        Dim pINVOICE_ID As String = ""
        Dim pAMOUNT As Double = 0
        Dim pTIP As Double = 0

        Dim vw_OUT_AsDataSet As New System.Data.DataSet
        Dim vw_OUT_AsDataRow As System.Data.DataRow

        tstLabelPaymentProgress.Text = ""
        Try
            Try

                ' The company variant has one positional placeholder for the company ID. The other
                ' variant takes no arguments.
                If apiEnabledCompany Then
                    mstrSQLCommand = "{call spGetSQLTablesQrydtSoBlup20130OrdrSrcLstCpny(?)}"
                Else
                    mstrSQLCommand = "{call spGetSQLTablesQrydtSoBlup20130OrdrSrcLst}"
                End If

                ' The connection must be open before BeginTransaction. If it is already open, Open
                ' throws, and the handler at the outer catch closes it.
                apiOdbcConnection.Open()

                Dim odbcTran As System.Data.Odbc.OdbcTransaction
                odbcTran = apiOdbcConnection.BeginTransaction(IsolationLevel.ReadCommitted)

                Dim odbcCmd As OdbcCommand

                ' The command is given the transaction because the ODBC provider refuses to run a
                ' command on a connection with a pending local transaction unless that transaction
                ' is set on it.
                odbcCmd = New OdbcCommand(mstrSQLCommand, apiOdbcConnection, odbcTran)

                odbcCmd.CommandType = CommandType.StoredProcedure

                Try
                    ' ODBC binds "?" markers by position, so the order of Add calls is what
                    ' matters, not the "@CpnyID" name.
                    If apiEnabledCompany Then
                        odbcCmd.Parameters.Add("@CpnyID", Odbc.OdbcType.Int).Value = apiCompanyID
                    End If

                Catch ex As Exception
                    MsgBox("Error #443560 " & Err.Description & ". Please contact your system manager. " & mintLine, MsgBoxStyle.OkOnly)
                End Try

                Try
                    Dim MyAdapter As Odbc.OdbcDataAdapter
                    MyAdapter = New Odbc.OdbcDataAdapter
                    MyAdapter = New System.Data.Odbc.OdbcDataAdapter(odbcCmd)
                    ' Fill uses the already-open connection and leaves it open. The first result
                    ' set becomes Tables(0).
                    MyAdapter.Fill(vw_OUT_AsDataSet)

                    'Commit
                    odbcTran.Commit()

                Catch ex As Exception
                    ' If Fill fails, the dataset has no tables. Tables(0) in the loop below then
                    ' throws, and that error is reported by the loop's own handler.
                    Try
                        odbcTran.Rollback()

                    Catch e2 As SqlException

                        If Not odbcTran.Connection Is Nothing Then
                            MsgBox("Error #343704 " & e2.Message.ToString.Trim)
                        End If

                    End Try
                End Try

                'Odbc Connection Change #441747
                apiOdbcConnection.Close()

                Try

                    ' Rows are read from the in-memory dataset, so the connection is already
                    ' closed here. An empty result set makes no calls.
                    For Each vw_OUT_AsDataRow In vw_OUT_AsDataSet.Tables(0).Rows

                        ' DBNull.ToString returns an empty string, so this test treats null
                        ' columns like blank ones.
                        If Not String.IsNullOrEmpty(vw_OUT_AsDataRow.Item("Custom_ID").ToString) Then
                            pCUSTOM_ID = vw_OUT_AsDataRow.Item("Custom_ID").ToString.Trim
                        Else
                            pCUSTOM_ID = ""
                        End If

                        If Not String.IsNullOrEmpty(vw_OUT_AsDataRow.Item("IdOrd").ToString) Then
                            pINVOICE_ID = vw_OUT_AsDataRow.Item("IdOrd").ToString.Trim
                        Else
                            pINVOICE_ID = ""
                        End If

                        If Not String.IsNullOrEmpty(vw_OUT_AsDataRow.Item("AMOUNT").ToString) Then
                            ' Relies on implicit conversion from the column value to Double. A
                            ' non-numeric value throws and ends the whole loop with the message
                            ' below.
                            pAMOUNT = vw_OUT_AsDataRow.Item("AMOUNT")
                        Else
                            pAMOUNT = 0
                        End If

                        If Not String.IsNullOrEmpty(vw_OUT_AsDataRow.Item("TIP").ToString) Then
                            pTIP = vw_OUT_AsDataRow.Item("TIP")
                        Else
                            pTIP = 0
                        End If

                        ' For example, a row with Custom_ID "C100", IdOrd "55" and AMOUNT 12.5
                        ' shows "Finding... C100 OrderNo: 55 Amount: 12.5".
                        tstLabelPaymentProgress.Text = "Finding... " & pCUSTOM_ID.Trim & " OrderNo: " & pINVOICE_ID.Trim & " Amount: " & pAMOUNT.ToString.Trim

                        ' Passes the form-level m_vboolEnabledCompanyID and
                        ' vintSelectedDefaultCpnyID, not this method's apiEnabledCompany and
                        ' apiCompanyID parameters.
                        If Not pCUSTOM_ID.Trim = "" Then
                            GetMySQLBluePayResponse(pCUSTOM_ID.Trim, pINVOICE_ID.Trim, m_vboolEnabledCompanyID, vintSelectedDefaultCpnyID)
                        End If

                    Next


                Catch ex As Exception
                    MsgBox("Error #443562 " & Err.Description & ". Please contact your system manager. " & mintLine, MsgBoxStyle.OkOnly)

                End Try

            Catch ex As Exception
                MsgBox("Error #443565 " & Err.Description & ". Please contact your system manager. " & mintLine, MsgBoxStyle.OkOnly)

                'Odbc Connection Change #441747
                apiOdbcConnection.Close()
            End Try

        Catch ex As Exception
            MsgBox("Error #443567 " & Err.Description & ". Please contact your system manager. " & mintLine, MsgBoxStyle.OkOnly)

            'Odbc Connection Change #441747
            apiOdbcConnection.Close()
        End Try

        ' Reached after every handled failure too, so later calls are not locked out.
        m_vboolProccessingBluePayPaymentNow = False

        Return ""

    End Function
    ''' <summary>
    ''' Runs the same pending-rows procedure as GetPendingTransactionFindingBluePayLinkInfo, without
    ''' a transaction. It returns True only if the reader reports at least one row. Any failure
    ''' returns False after a message box.
    ''' </summary>
    Public Function CheckIfThereArePendingTransactionFindingBluePayLinkInfo(ByVal apiEnabledCompany As Boolean, ByVal apiCompanyID As Integer, ByVal apiOdbcConnection As System.Data.Odbc.OdbcConnection) As Boolean
        Dim mintLine As Integer = 0
        Dim mstrSQLCommand As String = ""

        Dim vboolhasrows As Boolean = False

        Try
            Try
                If apiEnabledCompany Then
                    mstrSQLCommand = "{call spGetSQLTablesQrydtSoBlup20130OrdrSrcLstCpny(?)}"
                Else
                    mstrSQLCommand = "{call spGetSQLTablesQrydtSoBlup20130OrdrSrcLst}"
                End If

                Dim odbcCmd As New OdbcCommand(mstrSQLCommand, apiOdbcConnection)

                odbcCmd.CommandType = CommandType.StoredProcedure

                Try
                    If apiEnabledCompany Then
                        odbcCmd.Parameters.Add("@CpnyID", Odbc.OdbcType.Int).Value = apiCompanyID
                    End If

                Catch ex As Exception
                    MsgBox("Error #443560 " & Err.Description & ". Please contact your system manager. " & mintLine, MsgBoxStyle.OkOnly)
                End Try

                Try
                    ' The connection is opened only after the parameters are set. Both the success
                    ' and failure paths close it.
                    apiOdbcConnection.Open()

                    Dim objOdbcReader As Odbc.OdbcDataReader
                    objOdbcReader = odbcCmd.ExecuteReader

                    ' HasRows looks only at the first result set, and no row is actually read.
                    If objOdbcReader.HasRows Then
                        vboolhasrows = True
                    Else
                        vboolhasrows = False
                    End If

                    'Odbc Connection Change #441747
                    apiOdbcConnection.Close()

                Catch ex As Exception

                    'Odbc Connection Change #441747
                    apiOdbcConnection.Close()

                    MsgBox("Error #443568 " & Err.Description & ". Please contact your system manager. " & mintLine, MsgBoxStyle.OkOnly)
                End Try

            Catch ex As Exception
                MsgBox("Error #443569 " & Err.Description & ". Please contact your system manager. " & mintLine, MsgBoxStyle.OkOnly)
            End Try

        Catch ex As Exception
            MsgBox("Error #443507 " & Err.Description & ". Please contact your system manager. " & mintLine, MsgBoxStyle.OkOnly)
        End Try

        Return vboolhasrows

    End Function
    ''' <summary>
    ''' Marks an imported pending row as ready and links it to an order. It picks one of four
    ''' procedures by company mode and by whether a payment account is given. It always returns an
    ''' empty string.
    ''' </summary>
    Public Function UpdateTransactionNumberOrderBluePayLinkInfo(ByVal pCUSTOM_ID As String, ByVal pINVOICE_ID As String, ByVal pOrderID As String, ByVal pPayment_Account As String, ByVal apiEnabledCompany As Boolean, ByVal apiCompanyID As Integer, ByVal apiOdbcConnection As System.Data.Odbc.OdbcConnection) As String
        Dim mintLine As Integer = 0
        Dim mstrSQLCommand As String = ""

        Try
            Try
                ' Placeholder counts follow the parameters added below: four base values, plus one
                ' for a non-blank account, plus one for company mode. For example, company mode
                ' with an account uses the six-marker v3Cpny call, while neither uses the
                ' four-marker v2 call.
                If apiEnabledCompany Then
                    ' A Nothing account makes Trim throw. That error is caught by the handler at
                    ' the end of the outer Try and shown as a message.
                    If Not pPayment_Account.Trim = "" Then
                        mstrSQLCommand = "{call SpUpdateImportdtSoBlup20130v3Cpny(?,?,?,?,?,?)}"
                    Else
                        mstrSQLCommand = "{call SpUpdateImportdtSoBlup20130v2Cpny(?,?,?,?,?)}"
                    End If
                Else
                    If Not pPayment_Account.Trim = "" Then
                        mstrSQLCommand = "{call SpUpdateImportdtSoBlup20130v3(?,?,?,?,?)}"
                    Else
                        mstrSQLCommand = "{call SpUpdateImportdtSoBlup20130v2(?,?,?,?)}"
                    End If

                End If

                Dim odbcCmd As New OdbcCommand(mstrSQLCommand, apiOdbcConnection)

                odbcCmd.CommandType = CommandType.StoredProcedure

                Try

                    ' Positional order must match the procedure: Custom_ID, INVOICE_ID, IdOrd,
                    ' rdy, then the optional account, then the optional company ID.
                    odbcCmd.Parameters.Add("@Custom_ID", Odbc.OdbcType.NVarChar, 30).Value = pCUSTOM_ID.Trim
                    odbcCmd.Parameters.Add("@INVOICE_ID", Odbc.OdbcType.NVarChar, 30).Value = pINVOICE_ID.Trim
                    odbcCmd.Parameters.Add("@IdOrd", Odbc.OdbcType.NVarChar, 20).Value = pOrderID.Trim
                    ' The ready bit is always sent as True.
                    odbcCmd.Parameters.Add("@rdy", Odbc.OdbcType.Bit).Value = True

                    If Not pPayment_Account.Trim = "" Then
                        odbcCmd.Parameters.Add("@PAYMENT_ACCOUNT", Odbc.OdbcType.NVarChar, 30).Value = pPayment_Account.Trim
                    End If

                    If apiEnabledCompany Then
                        odbcCmd.Parameters.Add("@CpnyID", Odbc.OdbcType.Int).Value = apiCompanyID
                    End If

                Catch ex As Exception
                    MsgBox("Error #443572 " & Err.Description & ". Please contact your system manager. " & mintLine, MsgBoxStyle.OkOnly)
                End Try


                Try
                    apiOdbcConnection.Open()
                    odbcCmd.ExecuteNonQuery()

                    'Odbc Connection Change #441747
                    apiOdbcConnection.Close()

                Catch ex As Exception

                    'Odbc Connection Change #441747
                    apiOdbcConnection.Close()

                    MsgBox("Error #443573 " & Err.Description & ". Please contact your system manager. " & mintLine, MsgBoxStyle.OkOnly)
                End Try

            Catch ex As Exception
                MsgBox("Error #443574 " & Err.Description & ". Please contact your system manager. " & mintLine, MsgBoxStyle.OkOnly)
            End Try

        Catch ex As Exception
            MsgBox("Error #443567 " & Err.Description & ". Please contact your system manager. " & mintLine, MsgBoxStyle.OkOnly)
        End Try

        Return ""

    End Function


    Public Function UpdateSalesOrderBluePayLinkInfo(ByVal porderID As String, ByVal pINVOICE_ID As String, ByVal pMemberIDAS As String, ByVal apiOdbcConnection As System.Data.Odbc.OdbcConnection) As String
        Dim mintLine As Integer = 0
        Dim mstrSQLCommand As String = ""

        Try
            Try
                mstrSQLCommand = "{call SpUpdatedtShRtrp20108ReportHdrTkn(?,?,?)}"

                Dim odbcCmd As New OdbcCommand(mstrSQLCommand, apiOdbcConnection)

                odbcCmd.CommandType = CommandType.StoredProcedure

                Try

                    ' The three Add calls must stay in the procedure's parameter order because
                    ' ODBC binds by position.
                    odbcCmd.Parameters.Add("@IdOrd", Odbc.OdbcType.NVarChar, 20).Value = porderID.Trim
                    odbcCmd.Parameters.Add("@Tkn", Odbc.OdbcType.NVarChar, 30).Value = pINVOICE_ID.Trim
                    odbcCmd.Parameters.Add("@LyltyID", Odbc.OdbcType.NVarChar, 30).Value = pMemberIDAS.Trim


                Catch ex As Exception
                    MsgBox("Error #443575 " & Err.Description & ". Please contact your system manager. " & mintLine, MsgBoxStyle.OkOnly)
                End Try


                Try
                    apiOdbcConnection.Open()
                    odbcCmd.ExecuteNonQuery()

                    'Odbc Connection Change #441747
                    apiOdbcConnection.Close()

                Catch ex As Exception

                    'Odbc Connection Change #441747
                    apiOdbcConnection.Close()

                    MsgBox("Error #443576 " & Err.Description & ". Please contact your system manager. " & mintLine, MsgBoxStyle.OkOnly)
                End Try

            Catch ex As Exception
                MsgBox("Error #443577 " & Err.Description & ". Please contact your system manager. " & mintLine, MsgBoxStyle.OkOnly)
            End Try

        Catch ex As Exception
            MsgBox("Error #443567 " & Err.Description & ". Please contact your system manager. " & mintLine, MsgBoxStyle.OkOnly)
        End Try

        Return ""

    End Function


    ''' <summary>
    ''' Sends one card payment request for the amount, tip and card type on the form to the gateway
    ''' interface over TCP. On a non-blank approval number it marks the sale paid and writes an
    ''' approval note into the customer profile field.
    ''' </summary>
    Private Sub btnProccessPaymentTCP()

        Dim mintLine As Integer = 0
        Dim byteForValidate() As Byte

        Dim vxmlAPPDate As New XmlDocument()

        Dim vstrResult As String = ""
        Dim vstrApprovalNo As String = ""
        Dim vstrCardno As String = ""
        Dim vstrMessages As String = ""
        Dim vstrNodeList As String = ""
        Dim vboolIsXml As Boolean = False
        Dim vstrDefaultMerchantID As String = ""
        Dim vstrDefaultMerchantNo As String = ""

        ' Sent as the TRANSACTION element of the request.
        vintCreditCardRequestType = 1

        ' Blank tips become "0", so the TIP element is never empty.
        If txtPropinaVoluntaria.Text.Trim = "" Then
            txtPropinaVoluntaria.Text = "0"
        End If

        ' The merchant ID and number combos are parallel to the store list. Aligning their indexes
        ' picks the merchant values for the selected store.
        cmbStoreMerchantID.SelectedIndex = cmbStores.SelectedIndex
        cmbStoreMerchantNo.SelectedIndex = cmbStores.SelectedIndex

        vstrDefaultMerchantID = cmbStoreMerchantID.Text.Trim
        vstrDefaultMerchantNo = cmbStoreMerchantNo.Text.Trim

        lstPaymentProgress.Items.Clear()
        lstPaymentProgress.Refresh()
        lstPaymentProgress.Items.Add("Started")
        lstPaymentProgress.Refresh()

        ' TYPE is taken from the code combo, aligned to the display combo by index and
        ' upper-cased.
        cmbPymCodCreditCardType.SelectedIndex = cmbPymCreditCardType.SelectedIndex

        vstrNodeList = "<CRDREQUEST>"
        vstrNodeList = vstrNodeList & "<PAYMENT>"
        vstrNodeList = vstrNodeList & "<AMOUNT>" & txtPaymentAmount.Text.Trim & "</AMOUNT>"
        vstrNodeList = vstrNodeList & "<TRANSACTION>" & vintCreditCardRequestType.ToString.Trim & "</TRANSACTION>"
        vstrNodeList = vstrNodeList & "<TYPE>" & cmbPymCodCreditCardType.Text.Trim.ToUpper & "</TYPE>"
        vstrNodeList = vstrNodeList & "<TIP>" & txtPropinaVoluntaria.Text.Trim & "</TIP>"
        vstrNodeList = vstrNodeList & "<TRANSID>0</TRANSID>"
        vstrNodeList = vstrNodeList & "<TRANSAUTH>0</TRANSAUTH>"
        vstrNodeList = vstrNodeList & "<MERCHANTID>" & vstrDefaultMerchantID.Trim & "</MERCHANTID>"
        vstrNodeList = vstrNodeList & "<MERCHANTNO>" & vstrDefaultMerchantNo.Trim & "</MERCHANTNO>"
        vstrNodeList = vstrNodeList & "</PAYMENT>"
        vstrNodeList = vstrNodeList & "</CRDREQUEST>"

        lstPaymentProgress.Items.Add("Amount: " & txtPaymentAmount.Text.Trim)
        lstPaymentProgress.Items.Add("Type: " & cmbPymCreditCardType.Text.Trim & " " & cmbPymCodCreditCardType.Text.Trim)

        lstPaymentProgress.Refresh()

        '<CRDREQUEST>
        '  <PAYMENT>
        '    <AMOUNT>2.87</AMOUNT> 
        '    <TRANSACTION>1</TRANSACTION>
        '    <TYPE>VISA</TYPE>
        '    <TIP>1.00</TIP>
        '    <TRANSID>0</TRANSID>
        '    <TRANSAUTH>0</TRANSAUTH>
        '    <MERCHANTID>??????????????????</MERCHANTID>
        '    <MERCHANTNO>??????????????????</MERCHANTNO>
        '  </PAYMENT>
        '</CRDREQUEST>


        Dim client As New TcpClient()
        Try

            ' The request is encoded as UTF-8, while the reply below is decoded as ASCII, so any
            ' non-ASCII reply bytes turn into "?".
            byteForValidate = StringToUTF8ByteArray(vstrNodeList)

            ' An unreachable server throws here, which leads to the catch message asking the user
            ' to run the gateway interface.
            client.Connect(mvstrInterfaceTCPIPServerCreditCard, mvintInterfaceTCPIPPortCreditCard)

            lstPaymentProgress.Items.Add("Waiting for response...")
            lstPaymentProgress.Refresh()

            Dim networkStream As NetworkStream = client.GetStream()

            If networkStream.CanWrite And networkStream.CanRead Then

                ' Send the message  
                networkStream.Write(byteForValidate, 0, byteForValidate.Length)

                ' Wait for response from server.

                ' Buffer to store the response bytes.  
                Dim serverbuffer(CInt(client.ReceiveBufferSize())) As Byte
                ' Reads continue until the reply parses as XML or the server closes the connection.
                ' A reply that never parses is reported in the progress list.
                Dim vintBytesRead As Integer = networkStream.Read(serverbuffer, 0, CInt(client.ReceiveBufferSize()))

                ' Read the data from the steam.
                ' Read the first batch of the TcpServer response bytes.  
                Dim vstrResultToValidate As String = System.Text.Encoding.ASCII.GetString(serverbuffer, 0, vintBytesRead)

                ' A zero-byte first read gives an empty string, which fails to parse and exits at
                ' once. A reply split into two chunks fails the first parse and succeeds after the
                ' second read is appended.
                Do
                    Try
                        vxmlAPPDate.LoadXml(vstrResultToValidate)
                        vboolIsXml = True

                    Catch ex As Exception
                        vboolIsXml = False
                    End Try

                    ' Only a zero-byte Read, meaning the server closed the connection, ends the
                    ' loop without valid XML. With no receive timeout set, each Read waits for
                    ' data.
                    If vboolIsXml OrElse vintBytesRead = 0 Then
                        Exit Do
                    End If

                    vintBytesRead = networkStream.Read(serverbuffer, 0, CInt(client.ReceiveBufferSize()))
                    vstrResultToValidate = vstrResultToValidate & System.Text.Encoding.ASCII.GetString(serverbuffer, 0, vintBytesRead)
                Loop

                If Not vboolIsXml Then
                    lstPaymentProgress.Items.Add("Invalid or empty response from the payment gateway")
                    lstPaymentProgress.Refresh()
                End If

            Else

                ' Keeps vboolIsXml False so the reply handling below is skipped.
                vboolIsXml = False
                If Not networkStream.CanRead Then
                    lstPaymentProgress.Items.Add("cannot not write data to this stream")
                    lstPaymentProgress.Refresh()

                ElseIf Not networkStream.CanWrite Then
                    lstPaymentProgress.Items.Add("cannot read data from this stream")
                    lstPaymentProgress.Refresh()
                End If

            End If

            ' The parsed document stays in memory, so the socket can be closed before the reply is
            ' read.
            client.Close()

            If vboolIsXml Then

                Dim vXMLErrorLogDate As XmlNodeList
                Dim vXMLApprovalNo As XmlNodeList
                Dim vXMLCardNo As XmlNodeList
                Dim vXMLMessages As XmlNodeList

                ' Tag names are case-sensitive. A missing element makes Item(0) return Nothing,
                ' the InnerText call throws, and the catch handler reports it.
                vXMLErrorLogDate = vxmlAPPDate.GetElementsByTagName("Result")
                vXMLApprovalNo = vxmlAPPDate.GetElementsByTagName("ApprovalNo")
                vXMLCardNo = vxmlAPPDate.GetElementsByTagName("Cardno")
                vXMLMessages = vxmlAPPDate.GetElementsByTagName("Messages")

                vstrResult = vXMLErrorLogDate.Item(0).InnerText.ToString.Trim
                vstrApprovalNo = vXMLApprovalNo.Item(0).InnerText.ToString.Trim
                vstrCardno = vXMLCardNo.Item(0).InnerText.ToString.Trim
                vstrMessages = vXMLMessages.Item(0).InnerText.ToString.Trim

                lstPaymentProgress.Items.Add(vstrResult)
                lstPaymentProgress.Items.Add(vstrMessages)

                ' Selects the last progress line and scrolls to it so the newest gateway message
                ' is visible.
                lstPaymentProgress.SelectedIndex = (lstPaymentProgress.Items.Count - 1)
                lstPaymentProgress.SetSelected(lstPaymentProgress.SelectedIndex, True)
                lstPaymentProgress.TopIndex = (lstPaymentProgress.SelectedIndex)
                lstPaymentProgress.Refresh()

                txtApprovalNo.Text = vstrApprovalNo
                txtCreditCardNumberDisplay.Text = vstrCardno

                ' A non-blank approval number counts as approval. Anything else leaves the paid
                ' flag and the button as they were.
                If Not vstrApprovalNo.Trim = "" Then

                    ' APPROVALS
                    vboolTransactionByCreditCardPayed = True

                    ' Stops a second request from being sent for an already approved payment.
                    btnProccessPayment.Enabled = False

                    Dim varstrTextToAppend As String = ""

                    ' For example, approval "123456" and card "****4242" give "APROBACION 123456
                    ' CREDITCARD 4242 User " plus the salesman ID. Strings.Right returns the whole
                    ' value when it is shorter than four characters.
                    varstrTextToAppend = "APROBACION " & vstrApprovalNo.Trim & "  CREDITCARD " & Strings.Right(vstrCardno.Trim, 4) & " User " & EvviTixVariables.varSalesmanId
                    txtCustomerProfileInf64Addr3.Text = varstrTextToAppend

                Else
                    'Does not change anything.
                End If

            End If

        Catch s As Exception
            ' Covers connect, stream and reply-parsing failures. The error text is also logged to
            ' the progress list, and the client is closed.
            MsgBox("Error #441323, " & Err.Description & "." & vbCrLf &
                    "Please run the POS payment gateway interface and try again." & vbCrLf & "If the problem persist, please contact your system manager. " &
                    mintLine, MsgBoxStyle.OkOnly)

            lstPaymentProgress.Items.Add(Err.Description)
            client.Close()
        End Try


    End Sub
    ''' <summary>
    ''' GetBytes never writes a byte-order mark, so the request starts directly with
    ''' "&lt;CRDREQUEST&gt;".
    ''' </summary>
    Private Function StringToUTF8ByteArray(ByVal pXmlString As String) As Byte()
        Dim v As New System.Text.UTF8Encoding()
        Return v.GetBytes(pXmlString)
    End Function

    ''' <summary>
    ''' Hides the out-of-sales panel.
    ''' </summary>
    Private Sub btnMenu59OutOfSales_Click(sender As System.Object, e As System.EventArgs) Handles btnMenu59OutOfSales.Click
        tlpFN17OutofSales.Visible = False
    End Sub
    Private Sub ToolStripContainer_TopToolStripPanel_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripContainer.Click

    End Sub
    ''' <summary>
    ''' Opens the contact-phone panel only when it is hidden. It loads the phone data first, then
    ''' places the panel at fixed coordinates with a taller or shorter layout depending on the
    ''' extended-phone policy. Any exception is swallowed, which can leave the panel hidden without
    ''' a message.
    ''' </summary>
    Public Sub ShowRelatedContactPhones()
        Try

            ' When the panel is already visible, nothing is reloaded or moved.
            If Not tlpContactPhone.Visible Then

                GetCustomerPhoneInfo()

                tlpContactPhone.BringToFront()
                tlpContactPhone.Top = 280
                tlpContactPhone.Left = 667
                ' The extended layout leaves room for the two other-phone fields. The compact
                ' layout moves the buttons up and hides those fields.
                If EvviTixVariables.vboolPolicyEnabledDisplayExtendedContactPhone Then
                    tlpContactPhone.Height = 254
                    Panel20.Height = 241
                    btnSavePhones.Top = 214
                    btnCloseContactPhone.Top = 214
                Else
                    tlpContactPhone.Height = 147
                    Panel20.Height = 225
                    btnSavePhones.Top = 107
                    btnCloseContactPhone.Top = 107
                    Label187.Visible = False
                    txtOtherPhone1.Visible = False
                    Label185.Visible = False
                    txtOtherPhone2.Visible = False
                End If

                tlpContactPhone.Visible = True

            Else
                'Does not change anything.

            End If

        Catch ex As Exception

        End Try

    End Sub
    Private Sub btnAddnewPhone_Click(sender As System.Object, e As System.EventArgs) Handles btnAddnewPhone.Click
        ShowRelatedContactPhones()
    End Sub

    ''' <summary>
    ''' Saves before hiding, so the next ShowRelatedContactPhones call reloads the data just saved.
    ''' </summary>
    Private Sub btnSavePhones_Click(sender As System.Object, e As System.EventArgs) Handles btnSavePhones.Click
        UpdateCustomerPhoneInfo()
        tlpContactPhone.Visible = False
    End Sub

    Private Sub btnStartAutoDial_Click(sender As System.Object, e As System.EventArgs) Handles btnStartAutoDial.Click

        ' The dialer starts only once the VoIP station is registered. Otherwise the click does
        ' nothing.
        If EvviTixVariables.m_vboolVoipStationRegisteredSuscessfull Then
            cmdStartDialer()
        End If

    End Sub
    Private Sub btnStopAutoDialer_Click(sender As System.Object, e As System.EventArgs) Handles btnStopAutoDialer.Click
        cmdStopDialer()
    End Sub
    ''' <summary>
    ''' Launches an external command minimized with a quoted "Microphone" argument. Wait is False,
    ''' so the call returns immediately. Failures such as a missing executable are swallowed.
    ''' </summary>
    Public Sub Setolfashionmute()
        Try
            Shell("cvol /line " & Chr(34) & "Microphone" & Chr(34) & " /mute", AppWinStyle.MinimizedFocus, False)
        Catch ex As Exception

        End Try

    End Sub

End Class
