' Saves the customer and delivery address entered on the order form to the database through ODBC
' stored procedures, then passes the customer id on to SaveCustomerOrderName.
' UpdateCustomerInfoCloud first resolves an address id, either by searching on phone, store and
' street or by checking an id the caller gives. It syncs cmbIdAddress to that id, looks the
' customer up by phone, and picks or generates the customer id held in the form field
' vstrOrderIdClient. It then updates an existing customer or inserts a new one, and inserts or
' updates the address row. Reads use the first connection, the customer update the second, and the
' customer insert and address writes the third; each connection is opened and closed around every
' single command, so all three must be closed when the method is called.
Imports System.Data
Imports System.Data.SqlClient
Imports System.Data.Odbc
Imports System.Security.Principal
Imports System.ComponentModel
Imports System.Runtime.InteropServices
Partial Public Class frmLanneRo
    Inherits System.Windows.Forms.Form

#Region ""

    ''' <summary>
    ''' A failure while reading the address or customer, or while building a write's parameters,
    ''' ends the method with Exit Sub. A failure while executing a write only shows a message, and
    ''' the method carries on. Every message carries a fixed error code plus intNumberClient. All
    ''' database calls run only when m_gvintWorkingDatabaseType_SQLServer_Access is 1. For any other
    ''' value, only the combo sync, the cart summary, the choice of customer id and the final
    ''' SaveCustomerOrderName call take place.
    ''' </summary>
    Private Sub UpdateCustomerInfoCloud(ByVal pIDAddress As String, pCodeID As Integer, sqlConnParam1 As OdbcConnection, sqlConnParam2 As OdbcConnection, sqlConnParam3 As OdbcConnection)

        Dim strSQLcommand As String = ""
        Dim IntAddrCommand As OdbcDataReader
        ' Progress marker, set before each step and appended to every error message, so the number
        ' shown tells which step was reached when the failure happened.
        Dim intNumberClient As Integer = 0
        Dim strFindIdAddress As String = ""
        Dim intIndexID As Integer = 0
        ' Set True only when the phone lookup returns no rows; this makes the customer write an
        ' insert instead of an update.
        Dim vCustomerNotFound As Boolean = False
        ' True only when the address lookup returns no rows, which makes the address write an
        ' insert. It stays False when the database type is not 1.
        Dim vAdressIdNotFound As Boolean = False
        Dim strShoppingCarTotal As String = ""
        Dim strAddressUpdate As String = ""

        ' If the street text already contains the number (case-insensitive), the street text is
        ' used as is; otherwise the number is appended. E.g. "Main St" with "12" gives "Main St
        ' 12", while "Main St 12" with "12" stays "Main St 12". The substring test also matches a
        ' number that appears elsewhere in the street text, such as "12" inside "112 Main St".
        If InStr(cmbAddressClient.Text.Trim, txtAddressNo.Text.Trim, CompareMethod.Text) > 0 Then
            strAddressUpdate = cmbAddressClient.Text.Trim
        Else
            strAddressUpdate = cmbAddressClient.Text.Trim & " " & txtAddressNo.Text.Trim
        End If

        ' Used only for BuscarIndiceCombo when syncing cmbIdAddress.
        Dim varClassDataControles As New ClassDataControles

        intNumberClient = 1

        Dim pGrillaFilaPedidos As DataGridViewRow

        Try
            'Find Customer Address ID
            If pIDAddress.Trim = "" Then
                If EvviTixVariables.m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
                    ' Searches for an address by phone, store id and the combined street text
                    ' built above. ODBC binds the ? placeholders by position, so the three
                    ' parameters must be added in exactly this order.
                    strSQLcommand = "{call spGetSQLSContactpdtCtAddr10105Src2(?,?,?)}"

                    Dim varOdbcCommand1 As New OdbcCommand(strSQLcommand, sqlConnParam1)
                    varOdbcCommand1.CommandType = CommandType.StoredProcedure
                    intNumberClient = 2
                    Try

                        ' A failure while adding these parameters only shows a message; execution
                        ' still goes on to run the command.
                        varOdbcCommand1.Parameters.Add("@ph", OdbcType.NVarChar, 30).Value = txtPhoneClient.Text.Trim

                        varOdbcCommand1.Parameters.Add("@rxcd", OdbcType.NVarChar, 20).Value = cmbStoresId.Text.Trim
                        varOdbcCommand1.Parameters.Add("@addr", OdbcType.NVarChar, 180).Value = strAddressUpdate.Trim

                    Catch ex As Exception
                        ' This uses the same code and progress value (2) as the given-id branch,
                        ' so the message alone does not tell the two branches apart.
                        MsgBox("Error 9021201, " & Err.Description & ". Please contact your system manager. " & intNumberClient)
                    End Try

                    intNumberClient = 3
                    Try
                        'Open DataBase
                        sqlConnParam1.Open()
                        'Assigning ExecuteReader to DataReader.
                        IntAddrCommand = varOdbcCommand1.ExecuteReader()
                        ' Opening the connection must come before ExecuteReader. Open throws if
                        ' the connection is already open, so each block closes it again before the
                        ' next block reopens it.
                        intNumberClient = 4
                        'Read Values from Database
                        'IntAddrCommand.HasRows returns true if query returns 1 or more records
                        If IntAddrCommand.HasRows Then

                            vAdressIdNotFound = False
                            intNumberClient = 5
                            ' When several rows match, the IdAddr of the last row wins. A null or
                            ' empty value in that last row leaves the id blank, and a blank id
                            ' later selects the 12-placeholder address update keyed on phone and
                            ' store.
                            While IntAddrCommand.Read
                                If String.IsNullOrEmpty(IntAddrCommand.Item("IdAddr").ToString) = False Then
                                    strFindIdAddress = IntAddrCommand.Item("IdAddr").ToString.Trim
                                Else
                                    strFindIdAddress = ""

                                End If
                            End While
                        Else
                            ' With no match, strFindIdAddress stays empty and the address is
                            ' inserted later.
                            vAdressIdNotFound = True
                        End If

                        sqlConnParam1.Close()

                    Catch ex As Exception
                        MsgBox("Error 9021202, " & Err.Description & ". Please contact your system manager. " & intNumberClient)
                        ' Closing a connection that is already closed does not throw, so this also
                        ' runs when Open itself failed.
                        sqlConnParam1.Close()
                        ' Leaving here skips every later step, including SaveCustomerOrderName.
                        Exit Sub
                    End Try
                End If

            Else
                ' A caller-supplied id is used as is. The query below only tests whether a row
                ' exists for it; no columns are read from the result.
                strFindIdAddress = pIDAddress.Trim

                If EvviTixVariables.m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
                    strSQLcommand = "{call spGetSQLSContactpdtCtAddr10105Src3(?)}"

                    Dim varOdbcCommand1 As New OdbcCommand(strSQLcommand, sqlConnParam1)
                    varOdbcCommand1.CommandType = CommandType.StoredProcedure
                    intNumberClient = 2
                    Try

                        varOdbcCommand1.Parameters.Add("@idAddr", OdbcType.NVarChar, 6).Value = strFindIdAddress.Trim

                    Catch ex As Exception
                        MsgBox("Error 9021201, " & Err.Description & ". Please contact your system manager. " & intNumberClient)
                    End Try

                    intNumberClient = 3
                    Try
                        'Open DataBase
                        sqlConnParam1.Open()
                        'Assigning ExecuteReader to DataReader.
                        Dim AddrNoCommand As OdbcDataReader = varOdbcCommand1.ExecuteReader()
                        intNumberClient = 4
                        'Read Values from Database
                        'AddrNoCommand.HasRows returns true if query returns 1 or more records
                        If AddrNoCommand.HasRows Then

                            vAdressIdNotFound = False

                        Else
                            ' No row exists for the given id, so the address block later inserts a
                            ' row under this same id.
                            vAdressIdNotFound = True
                        End If

                        sqlConnParam1.Close()

                    Catch ex As Exception
                        MsgBox("Error 9021202, " & Err.Description & ". Please contact your system manager. " & intNumberClient)
                        sqlConnParam1.Close()
                        Exit Sub
                    End Try
                End If
            End If

        Catch ex As Exception
            ' Catches failures outside the inner handlers of the lookup, for example a null
            ' pIDAddress, and ends the method.
            MsgBox("Error 9021205, " & Err.Description & ". Please contact your system manager. " & intNumberClient)
            Exit Sub
        End Try
        intNumberClient = 14

        intNumberClient = 16
        Try
            ' Acts only when an id was resolved and the combo does not already show it. The
            ' combo's text is what the customer writes later send as @IdAddr.
            If strFindIdAddress.Trim <> "" And strFindIdAddress.Trim <> cmbIdAddress.Text.Trim Then

                If cmbIdAddress.Items.Count > 0 Then
                    intNumberClient = 17
                    intIndexID = varClassDataControles.BuscarIndiceCombo(cmbIdAddress, strFindIdAddress.Trim)
                    cmbIdAddress.SelectedIndex = intIndexID
                    intNumberClient = 18
                    ' If the selection ends up at -1, the id is not yet in the list; it is added
                    ' as a new item and looked up again so that it becomes selected.
                    If cmbIdAddress.SelectedIndex = -1 Then
                        cmbIdAddress.Items.Add(strFindIdAddress.Trim)
                        intIndexID = varClassDataControles.BuscarIndiceCombo(cmbIdAddress, strFindIdAddress.Trim)
                        cmbIdAddress.SelectedIndex = intIndexID
                    End If
                Else
                    ' An empty list receives the id as its only item, so index 0 is that id.
                    cmbIdAddress.Items.Add(strFindIdAddress.Trim)
                    cmbIdAddress.SelectedIndex = 0
                End If

            End If
        Catch ex As Exception
            MsgBox("Error 9021206, " & Err.Description & ". Please contact your system manager. " & intNumberClient)
        End Try

        intNumberClient = 20
        ' Joins the column-2 values of all cart rows with spaces and skips blank cells. E.g. rows
        ' "Pizza" and "Soda" build " Pizza Soda", which is trimmed to "Pizza Soda" below.
        For Each pGrillaFilaPedidos In grdShoppingCar.Rows
            '<<<<<<<Fix for Shopping Car Total>>>>>>>>
            If pGrillaFilaPedidos.Cells(2).Value <> "" Then
                strShoppingCarTotal = strShoppingCarTotal & " " & pGrillaFilaPedidos.Cells(2).Value.ToString.Trim
            End If
        Next
        pGrillaFilaPedidos = Nothing
        ' Keeping only the first 40 characters holds the summary within the 60-character @lstItmDs
        ' parameter.
        strShoppingCarTotal = Strings.Left(strShoppingCarTotal.Trim, 40)

        Try
            'Insert New Record OR Update CUSTOMER

            'Find Customer in Table DCONTACT
            If EvviTixVariables.m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
                ' Looks the customer up by phone alone, on the first connection.
                strSQLcommand = "{call spGetSQLTablesQueryExistPhonedtCtMstr10101(?)}"

                intNumberClient = 21
                Dim varOdbcCommand1 As New OdbcCommand(strSQLcommand, sqlConnParam1)

                varOdbcCommand1.CommandType = CommandType.StoredProcedure
                intNumberClient = 22
                Try
                    varOdbcCommand1.Parameters.Add("@ph", OdbcType.NVarChar, 30).Value = txtPhoneClient.Text.Trim

                Catch ex As Exception
                    MsgBox("Error 9021207, " & Err.Description & ". Please contact your system manager. " & intNumberClient)
                End Try

                Dim CtCommand As OdbcDataReader
                intNumberClient = 23
                Try
                    'Open DataBase
                    sqlConnParam1.Open()
                    'Assigning ExecuteReader to DataReader.
                    CtCommand = varOdbcCommand1.ExecuteReader()

                    intNumberClient = 24
                    'Read Values from Database
                    'CtCommand.HasRows returns true if query returns 1 or more records

                    If CtCommand.HasRows Then
                        vCustomerNotFound = False
                        intNumberClient = 25
                        ' If several rows match, the last non-empty cdintct wins. Empty values
                        ' leave the earlier value, or the value already held in the form field,
                        ' unchanged.
                        While CtCommand.Read
                            If Not String.IsNullOrEmpty(CtCommand.Item("cdintct").ToString) Then
                                vstrOrderIdClient = CStr(CtCommand.Item("cdintct"))
                            End If
                        End While
                    Else
                        vCustomerNotFound = True
                    End If

                    sqlConnParam1.Close()

                Catch ex As Exception
                    MsgBox("Error 9021208, " & Err.Description & ". Please contact your system manager. " & intNumberClient)
                    sqlConnParam1.Close()
                    Exit Sub
                End Try
            End If

            intNumberClient = 30
            intNumberClient = 31
            If vCustomerNotFound Then
                intNumberClient = 32
                ' An unknown phone always gets a fresh id from FindNextIdNumber.
                vstrOrderIdClient = FindNextIdNumber("idCt", 6)
            Else
                ' A found id is cleaned first: an empty value, a value IsDate accepts, or a value
                ' containing "/" becomes "0". Then "0", or anything CLng reads as zero, is
                ' replaced by a fresh id. E.g. "12/05" becomes "0" and then a new id; "000" gives
                ' CLng 0 and a new id.
                If vstrOrderIdClient.Trim = "" Then
                    vstrOrderIdClient = "0"
                End If
                If IsDate(vstrOrderIdClient) Then
                    vstrOrderIdClient = "0"
                End If
                If InStr(vstrOrderIdClient.Trim, "/", CompareMethod.Text) > 0 Then
                    vstrOrderIdClient = "0"
                End If

                ' VB's Or evaluates all of its operands, so CLng always runs here. A non-numeric
                ' value such as "A1" throws and lands in the outer handler, which skips both the
                ' customer write and the address write.
                If vstrOrderIdClient.Trim = "" Or vstrOrderIdClient.Trim = "0" Or CLng(vstrOrderIdClient) = 0 Then
                    vstrOrderIdClient = FindNextIdNumber("idCt", 6)
                End If
            End If

            intNumberClient = 34

            intNumberClient = 60
            Try
                '-----------------------Update Customer information when it s the same Cellular Number------------------------------------

                If EvviTixVariables.m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then

                    intNumberClient = 62
                    ' Stores today's date as yyyyMMdd in a shared variable; the parameters below
                    ' format Now separately.
                    EvviTixVariables.m_gvstrTodayDate = Now.ToString("yyyyMMdd")

                    Dim dblValueGranTotal As Double

                    If vCustomerNotFound = False Then

                        ' This flag decides whether the customer update also writes the address
                        ' id. The R4Nv5 call takes 26 placeholders including @IdAddr, and the
                        ' bR4Nv5 call takes 25 without it. The same flag guards the @IdAddr Add
                        ' below, so the parameter count always matches the chosen call.
                        If EvviTixVariables.m_vboolInitParameterVariableUpdateCustomerAddress Then
                            strSQLcommand = "{call SpUpdatespContactOrderdtctMstr10101R4Nv5 (?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?)}"
                        Else
                            strSQLcommand = "{call SpUpdatespContactOrderdtctMstr10101bR4Nv5 (?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?)}"
                        End If

                        intNumberClient = 63
                        ' The customer update runs on the second connection.
                        Dim varOdbcCommandCt2 As New OdbcCommand(strSQLcommand, sqlConnParam2)
                        varOdbcCommandCt2.CommandType = CommandType.StoredProcedure
                        intNumberClient = 64
                        Try
                            ' Parameters bind by position, so their order must follow the
                            ' procedure's argument list. Adding, removing or moving a parameter
                            ' also shifts the index used for the Scale setting below.
                            varOdbcCommandCt2.Parameters.Add("@ph", OdbcType.NVarChar, 30).Value = txtPhoneClient.Text.Trim
                            varOdbcCommandCt2.Parameters.Add("@nm", OdbcType.NVarChar, 80).Value = Strings.Left(txtClientName.Text.Trim, 80)

                            intNumberClient = 65

                            If EvviTixVariables.m_vboolInitParameterVariableUpdateCustomerAddress Then
                                varOdbcCommandCt2.Parameters.Add("@IdAddr", OdbcType.NVarChar, 6).Value = cmbIdAddress.Text.Trim
                            End If

                            intNumberClient = 67
                            varOdbcCommandCt2.Parameters.Add("@eml", OdbcType.NVarChar, 120).Value = txtEmailClient.Text.Trim

                            varOdbcCommandCt2.Parameters.Add("@CrdtCrd", OdbcType.NVarChar, 25).Value = txtCreditCardNumberDisplay.Text.Trim
                            varOdbcCommandCt2.Parameters.Add("@CrdHlder", OdbcType.NVarChar, 80).Value = txtCreditCardName.Text.Trim
                            intNumberClient = 69
                            varOdbcCommandCt2.Parameters.Add("@CrdTp", OdbcType.NVarChar, 60).Value = vstrOrderCreditCardType.Trim
                            ' Both date parameters hold Now as an 8-character yyyyMMdd string,
                            ' e.g. 20240131.
                            varOdbcCommandCt2.Parameters.Add("@lstdtOrd", OdbcType.NVarChar, 8).Value = Now.ToString("yyyyMMdd")

                            varOdbcCommandCt2.Parameters.Add("@lstItmDs", OdbcType.NVarChar, 60).Value = strShoppingCarTotal.Trim

                            varOdbcCommandCt2.Parameters.Add("@lstrxnm", OdbcType.NVarChar, 60).Value = cmbStores.Text.Trim

                            intNumberClient = 72
                            varOdbcCommandCt2.Parameters.Add("@lstTpOrd", OdbcType.NVarChar, 20).Value = cmbOrderType.Text.Trim
                            ' The sales type number is sent as text.
                            varOdbcCommandCt2.Parameters.Add("@usrdfndfld5", OdbcType.NVarChar, 50).Value = EvviTixVariables.intVarFindSalesType.ToString.Trim
                            varOdbcCommandCt2.Parameters.Add("@usrdfndfld6", OdbcType.NVarChar, 50).Value = lblSalesNcfTypePixel.Text.Trim
                            varOdbcCommandCt2.Parameters.Add("@txId", OdbcType.NVarChar, 30).Value = txtCustomerProfileInf57CmpnyRnc.Text.Trim

                            ' Sends the customer id chosen or generated above.
                            varOdbcCommandCt2.Parameters.Add("@cdintct", OdbcType.NVarChar, 6).Value = vstrOrderIdClient.Trim

                            varOdbcCommandCt2.Parameters.Add("@dzne", OdbcType.NVarChar, 60).Value = ctCmbDeliveryZone.Text.Trim

                            varOdbcCommandCt2.Parameters.Add("@lstdtCll", OdbcType.NVarChar, 8).Value = Now.ToString("yyyyMMdd")

                            ' An empty total is written back into the box as 0 before conversion,
                            ' so afterwards the form shows 0.
                            If txtOrderGranTotal.Text.Trim = "" Then
                                txtOrderGranTotal.Text = 0
                            End If
                            dblValueGranTotal = ClearTexboxCommaValue(txtOrderGranTotal.Text.Trim)
                            varOdbcCommandCt2.Parameters.Add("@UsrdfndFldMto1", OdbcType.Double).Value = dblValueGranTotal

                            varOdbcCommandCt2.Parameters.Add("@addrno", OdbcType.NVarChar, 6).Value = txtAddressNo.Text.Trim
                            varOdbcCommandCt2.Parameters.Add("@tpct", OdbcType.NVarChar, 40).Value = cmbCustomerType.Text.Trim

                            varOdbcCommandCt2.Parameters.Add("@CmpnyDpto", OdbcType.NVarChar, 30).Value = txtDepartmentClient.Text.Trim
                            varOdbcCommandCt2.Parameters.Add("@ExtNo", OdbcType.NVarChar, 20).Value = txtClientExtension.Text.Trim

                            ' @Crtetm is the only DateTime parameter, and it is the one the Scale
                            ' setting below targets.
                            varOdbcCommandCt2.Parameters.Add("@Crtetm", OdbcType.DateTime).Value = dtpCustomerUpdated.Value

                            varOdbcCommandCt2.Parameters.Add("@LyltyID", OdbcType.NVarChar, 30).Value = vTextBoxASMemberID.Text.Trim
                            varOdbcCommandCt2.Parameters.Add("@Tkn", OdbcType.NVarChar, 30).Value = vTextBoxMemberLastTokenNo.Text.Trim

                            varOdbcCommandCt2.Parameters.Add("@Cmpny", OdbcType.NVarChar, 60).Value = txtTaxIDCompanyName.Text.Trim

                        Catch ex As Exception
                            ' A failure while building the parameters disposes the command and
                            ' ends the whole method, so neither the address write nor
                            ' SaveCustomerOrderName runs.
                            varOdbcCommandCt2.Dispose()
                            MsgBox("Error 9021212, " & Err.Description & ". Please contact your system manager. " & intNumberClient)
                            Exit Sub
                        End Try

                        intNumberClient = 74
                        ' When either SQL Azure setting is on, the DateTime parameter is given
                        ' Scale 7. Counting from 0: @ph is 0, @nm 1, @IdAddr 2, up to @ExtNo 21
                        ' and @Crtetm 22. Without @IdAddr, everything after @nm moves down by one,
                        ' so @Crtetm is at 21.
                        If EvviTixVariables.m_vboolEnabledSQLAzureDbCloud Or EvviTixVariables.m_vboolEnabledSQLAzureDbLocal Then
                            If EvviTixVariables.m_vboolInitParameterVariableUpdateCustomerAddress Then
                                varOdbcCommandCt2.Parameters(22).Scale = 7
                            Else
                                varOdbcCommandCt2.Parameters(21).Scale = 7
                            End If
                        End If

                        Try
                            'Open DataBase
                            sqlConnParam2.Open()
                            ' A failure during execution only shows a message; the method still
                            ' goes on to the address write.
                            varOdbcCommandCt2.ExecuteNonQuery()

                            sqlConnParam2.Close()

                        Catch ex As Exception
                            sqlConnParam2.Close()
                            MsgBox("Error 9021214, " & Err.Description & ". Please contact your system manager. " & intNumberClient)
                        End Try

                        ' Exit Try leaves the enclosing Try, so the insert below is skipped for a
                        ' found customer and control passes to the address step.
                        Exit Try
                    End If

                    ' Reached only when no customer matched the phone. The insert takes 23
                    ' placeholders and, unlike the update, sends no @cdintct, @usrdfndfld5 or
                    ' @usrdfndfld6.
                    intNumberClient = 75
                    '-----------------------INSERT New Record------------------------------------
                    strSQLcommand = "{call SpInsertspContactOrderdtctMstr10101R5Nv6 (?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?)}"

                    ' The insert runs on the third connection. The address write below reuses that
                    ' connection after this block has closed it.
                    Dim varOdbcCommandCt1 As New OdbcCommand(strSQLcommand, sqlConnParam3)

                    varOdbcCommandCt1.CommandType = CommandType.StoredProcedure

                    intNumberClient = 76
                    Try
                        varOdbcCommandCt1.Parameters.Add("@ph", OdbcType.NVarChar, 30).Value = txtPhoneClient.Text.Trim
                        varOdbcCommandCt1.Parameters.Add("@nm", OdbcType.NVarChar, 80).Value = Strings.Left(txtClientName.Text.Trim, 80)
                        ' The address id comes from the combo synced earlier, so it follows
                        ' whatever the combo showed after that step.
                        varOdbcCommandCt1.Parameters.Add("@IdAddr", OdbcType.NVarChar, 6).Value = cmbIdAddress.Text.Trim
                        intNumberClient = 80
                        varOdbcCommandCt1.Parameters.Add("@eml", OdbcType.NVarChar, 120).Value = txtEmailClient.Text.Trim

                        varOdbcCommandCt1.Parameters.Add("@CrdtCrd", OdbcType.NVarChar, 25).Value = txtCreditCardNumberDisplay.Text.Trim
                        varOdbcCommandCt1.Parameters.Add("@CrdHlder", OdbcType.NVarChar, 80).Value = txtCreditCardName.Text.Trim
                        intNumberClient = 84
                        varOdbcCommandCt1.Parameters.Add("@CrdTp", OdbcType.NVarChar, 60).Value = vstrOrderCreditCardType.Trim
                        varOdbcCommandCt1.Parameters.Add("@lstdtOrd", OdbcType.NVarChar, 8).Value = Now.ToString("yyyyMMdd")

                        varOdbcCommandCt1.Parameters.Add("@lstItmDs", OdbcType.NVarChar, 60).Value = strShoppingCarTotal.Trim

                        intNumberClient = 86
                        varOdbcCommandCt1.Parameters.Add("@lstrxnm", OdbcType.NVarChar, 60).Value = cmbStores.Text.Trim

                        varOdbcCommandCt1.Parameters.Add("@lstTpOrd", OdbcType.NVarChar, 20).Value = cmbOrderType.Text.Trim

                        varOdbcCommandCt1.Parameters.Add("@txId", OdbcType.NVarChar, 30).Value = txtCustomerProfileInf57CmpnyRnc.Text.Trim
                        varOdbcCommandCt1.Parameters.Add("@dzne", OdbcType.NVarChar, 60).Value = ctCmbDeliveryZone.Text.Trim

                        varOdbcCommandCt1.Parameters.Add("@lstdtCll", OdbcType.NVarChar, 8).Value = Now.ToString("yyyyMMdd")

                        If txtOrderGranTotal.Text.Trim = "" Then
                            txtOrderGranTotal.Text = 0
                        End If
                        dblValueGranTotal = ClearTexboxCommaValue(txtOrderGranTotal.Text.Trim)
                        varOdbcCommandCt1.Parameters.Add("@UsrdfndFldMto1", OdbcType.Double).Value = dblValueGranTotal

                        varOdbcCommandCt1.Parameters.Add("@addrno", OdbcType.NVarChar, 6).Value = txtAddressNo.Text.Trim
                        varOdbcCommandCt1.Parameters.Add("@tpct", OdbcType.NVarChar, 40).Value = cmbCustomerType.Text.Trim

                        varOdbcCommandCt1.Parameters.Add("@CmpnyDpto", OdbcType.NVarChar, 30).Value = txtDepartmentClient.Text.Trim
                        varOdbcCommandCt1.Parameters.Add("@ExtNo", OdbcType.NVarChar, 20).Value = txtClientExtension.Text.Trim

                        varOdbcCommandCt1.Parameters.Add("@Crtetm", OdbcType.DateTime).Value = dtpCustomerUpdated.Value
                        varOdbcCommandCt1.Parameters.Add("@LyltyID", OdbcType.NVarChar, 30).Value = vTextBoxASMemberID.Text.Trim
                        varOdbcCommandCt1.Parameters.Add("@Tkn", OdbcType.NVarChar, 30).Value = vTextBoxMemberLastTokenNo.Text.Trim

                        varOdbcCommandCt1.Parameters.Add("@Cmpny", OdbcType.NVarChar, 60).Value = txtTaxIDCompanyName.Text.Trim
                    Catch ex As Exception
                        varOdbcCommandCt1.Dispose()
                        MsgBox("Error 9021215, " & Err.Description & ". Please contact your system manager. " & intNumberClient)
                        Exit Sub
                    End Try

                    intNumberClient = 90

                    If EvviTixVariables.m_vboolEnabledSQLAzureDbCloud Or EvviTixVariables.m_vboolEnabledSQLAzureDbLocal Then
                        ' In this 23-parameter list, @Crtetm is at index 19.
                        varOdbcCommandCt1.Parameters(19).Scale = 7
                    End If

                    Try
                        'Open DataBase
                        sqlConnParam3.Open()
                        ' A failure during execution only shows a message, and the address step
                        ' still runs.
                        varOdbcCommandCt1.ExecuteNonQuery()

                        sqlConnParam3.Close()

                    Catch ex As Exception
                        sqlConnParam3.Close()
                        MsgBox("Error 9021216, " & Err.Description & ". Please contact your system manager. " & intNumberClient)
                    End Try

                End If

                intNumberClient = 92
            Catch ex As Exception
                MsgBox("Error 9021230, " & Err.Description & ". Please contact your system manager. " & intNumberClient)
            End Try

            intNumberClient = 110

            If EvviTixVariables.m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then

                ' A missing address is inserted; otherwise the address is updated. The flag is set
                ' only by the lookups above, which also run only for database type 1.
                If vAdressIdNotFound Then
                    strSQLcommand = "{call SpInsertspContactOrderdtCtAddr10105NR3 (?,?,?,?,?,?,?,?,?,?,?,?,?,?)}"

                    Dim varOdbcCommand As New OdbcCommand(strSQLcommand, sqlConnParam3)

                    varOdbcCommand.CommandType = CommandType.StoredProcedure
                    intNumberClient = 111
                    Try
                        ' strFindIdAddress is empty when the phone, store and street search found
                        ' nothing. It holds the caller's id when that id had no row.
                        varOdbcCommand.Parameters.Add("@IdAddr", OdbcType.NVarChar, 6).Value = strFindIdAddress.Trim
                        varOdbcCommand.Parameters.Add("@ph", OdbcType.NVarChar, 30).Value = txtPhoneClient.Text.Trim
                        ' The phone fills both @ph and @OthrPh, and the combo's street text fills
                        ' both @addr and @mpAddr. The number goes separately in @AddrNo, not in
                        ' the combined text used for the search.
                        varOdbcCommand.Parameters.Add("@OthrPh", OdbcType.NVarChar, 30).Value = txtPhoneClient.Text.Trim

                        intNumberClient = 113
                        varOdbcCommand.Parameters.Add("@addr", OdbcType.NVarChar, 180).Value = cmbAddressClient.Text.Trim
                        varOdbcCommand.Parameters.Add("@addr2", OdbcType.NVarChar, 180).Value = txtAddressClient2.Text.Trim
                        varOdbcCommand.Parameters.Add("@addr3", OdbcType.NVarChar, 180).Value = txtCustomerProfileInf64Addr3.Text.Trim
                        varOdbcCommand.Parameters.Add("@mpAddr", OdbcType.NVarChar, 250).Value = cmbAddressClient.Text.Trim

                        intNumberClient = 116
                        varOdbcCommand.Parameters.Add("@zpcd", OdbcType.NVarChar, 15).Value = txtCustomerProfileInf58ZpCd.Text.Trim
                        varOdbcCommand.Parameters.Add("@cty", OdbcType.NVarChar, 100).Value = cmbCityClient0.Text.Trim
                        varOdbcCommand.Parameters.Add("@st", OdbcType.NVarChar, 60).Value = txtCustomerProfileInf59State.Text.Trim
                        varOdbcCommand.Parameters.Add("@lstdtOrd", OdbcType.NVarChar, 8).Value = Now.ToString("yyyyMMdd")

                        intNumberClient = 117
                        varOdbcCommand.Parameters.Add("@rxcd", OdbcType.NVarChar, 20).Value = cmbStoresId.Text.Trim

                        varOdbcCommand.Parameters.Add("@zne", OdbcType.NVarChar, 40).Value = ctCmbDeliveryZone.Text.Trim

                        varOdbcCommand.Parameters.Add("@AddrNo", OdbcType.NVarChar, 6).Value = txtAddressNo.Text.Trim

                    Catch ex As Exception
                        ' A parameter failure disposes the command and ends the method before
                        ' SaveCustomerOrderName.
                        varOdbcCommand.Dispose()
                        MsgBox("Error 9021231, " & Err.Description & ". Please contact your system manager. " & intNumberClient)
                        Exit Sub
                    End Try
                    intNumberClient = 120
                    Try
                        'Open DataBase
                        sqlConnParam3.Open()
                        ' A failure during execution only shows a message, and the final save
                        ' still runs.
                        varOdbcCommand.ExecuteNonQuery()

                        sqlConnParam3.Close()

                    Catch ex As Exception
                        sqlConnParam3.Close()
                        MsgBox("Error 9021232, " & Err.Description & ". Please contact your system manager. " & intNumberClient)
                    End Try
                Else

                    intNumberClient = 123

                    ' An empty id here means the search returned rows but the IdAddr of the last
                    ' row was blank. In that case the 12-placeholder call also takes phone and
                    ' store id; a known id uses the 10-placeholder call.
                    If strFindIdAddress.Trim = "" Then
                        strSQLcommand = "{call SpUpdatespContactOrderdtCtAddr10105Nv2 (?,?,?,?,?,?,?,?,?,?,?,?)}"
                    Else
                        strSQLcommand = "{call SpUpdatespContactOrderdtCtAddr101052Nv2 (?,?,?,?,?,?,?,?,?,?)}"
                    End If

                    intNumberClient = 124
                    Dim varOdbcCommand2 As New OdbcCommand(strSQLcommand, sqlConnParam3)

                    varOdbcCommand2.CommandType = CommandType.StoredProcedure

                    intNumberClient = 125
                    Try

                        varOdbcCommand2.Parameters.Add("@IdAddr", OdbcType.NVarChar, 6).Value = strFindIdAddress.Trim

                        ' The two extra parameters must come directly after @IdAddr, in the order
                        ' the 12-placeholder call expects.
                        If strFindIdAddress.Trim = "" Then
                            varOdbcCommand2.Parameters.Add("@ph", OdbcType.NVarChar, 30).Value = txtPhoneClient.Text.Trim
                            varOdbcCommand2.Parameters.Add("@rxcd", OdbcType.NVarChar, 20).Value = cmbStoresId.Text.Trim
                        End If

                        intNumberClient = 126
                        varOdbcCommand2.Parameters.Add("@addr", OdbcType.NVarChar, 180).Value = cmbAddressClient.Text.Trim

                        varOdbcCommand2.Parameters.Add("@addr2", OdbcType.NVarChar, 180).Value = txtAddressClient2.Text.Trim
                        varOdbcCommand2.Parameters.Add("@addr3", OdbcType.NVarChar, 250).Value = txtCustomerProfileInf64Addr3.Text.Trim
                        intNumberClient = 128
                        varOdbcCommand2.Parameters.Add("@mpAddr", OdbcType.NVarChar, 250).Value = cmbAddressClient.Text.Trim

                        varOdbcCommand2.Parameters.Add("@zpcd", OdbcType.NVarChar, 15).Value = txtCustomerProfileInf58ZpCd.Text.Trim
                        varOdbcCommand2.Parameters.Add("@cty", OdbcType.NVarChar, 100).Value = cmbCityClient0.Text.Trim
                        intNumberClient = 130
                        varOdbcCommand2.Parameters.Add("@st", OdbcType.NVarChar, 60).Value = txtCustomerProfileInf59State.Text.Trim
                        varOdbcCommand2.Parameters.Add("@lstdtOrd", OdbcType.NVarChar, 8).Value = Now.ToString("yyyyMMdd")

                        varOdbcCommand2.Parameters.Add("@AddrNo", OdbcType.NVarChar, 6).Value = txtAddressNo.Text.Trim


                    Catch ex As Exception
                        ' A parameter failure disposes the command and ends the method before
                        ' SaveCustomerOrderName.
                        varOdbcCommand2.Dispose()
                        MsgBox("Error 9021234, " & Err.Description & ". Please contact your system manager. " & intNumberClient)
                        Exit Sub
                    End Try
                    intNumberClient = 132
                    Try
                        'Open DataBase
                        sqlConnParam3.Open()
                        ' A failure during execution only shows a message, and the final save
                        ' still runs.
                        varOdbcCommand2.ExecuteNonQuery()

                        sqlConnParam3.Close()

                    Catch ex As Exception
                        sqlConnParam3.Close()
                        MsgBox("Error 9021235, " & Err.Description & ". Please contact your system manager. " & intNumberClient)
                    End Try
                End If
                intNumberClient = 135
            End If
            intNumberClient = 145

        Catch ex As Exception
            ' Catches anything the inner handlers do not, such as the CLng conversion of a
            ' non-numeric id. It reuses code 9021230 from the inner handler, so the progress
            ' number is what tells the two apart.
            MsgBox("Error 9021230, " & Err.Description & ". Please contact your system manager. " & intNumberClient)
        End Try

        Try

            ' This runs after every path that did not Exit Sub, even when earlier steps reported
            ' errors.
            SaveCustomerOrderName(vstrOrderIdClient, pCodeID, sqlConnParam1, sqlConnParam3)
        Catch ex As Exception
            ' A failure in the final save is reported under its own code.
            MsgBox("Error 9021236, " & Err.Description & ". Please contact your system manager. " & intNumberClient)
        End Try

    End Sub

#End Region
End Class
