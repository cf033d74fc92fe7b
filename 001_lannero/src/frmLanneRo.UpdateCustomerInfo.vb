' Saves the customer and delivery address entered on the order form and returns the address id for
' the order. It writes to SQL Server through ODBC stored procedures or to an Access database
' through OleDb SQL text, depending on m_gvintWorkingDatabaseType_SQLServer_Access. The work runs
' in a fixed order: find the address by phone, store and address text, then find the customer by
' phone, with FindNextIdNumber supplying a new id for whichever is missing. Next it inserts or
' updates the customer row and the address row, and last it calls SaveCustomerOrderName. Form
' controls supply every value, and results reach other code through shared fields such as
' vstrOrderIdClient, cmbIdAddress, the web member id box and the order-cancel flags.
Imports System.ComponentModel
Imports System.Data.Odbc
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.IO 'libreria para lista de archivos
Imports System.Security.Cryptography
Imports System.Net.Mail
Imports AxVaxSipUserAgentOCXLib
Imports lannero.Printing.Thermal.POS.ESCPOS
Imports MySql.Data.MySqlClient
Imports System.Web
Imports System.Web.Script.Serialization
Imports System.Data.SqlTypes
Imports NAudio.Wave
Imports NAudio.CoreAudioApi 'libreria para cargar dispoistivos de audio
Imports NAudio

Partial Public Class frmLanneRo
    Inherits System.Windows.Forms.Form
#Region "Metodos "

    ''' <summary>
    ''' Returns the trimmed address id, or an empty string when the web email check or either lookup
    ''' fails. If building parameters for the SQL Server customer insert or either address command
    ''' fails, or an Access connection cannot be created, Exit Function runs, returns Nothing and
    ''' skips SaveCustomerOrderName. pCodeIDCusmrName is only passed on to SaveCustomerOrderName.
    ''' sqlConnParam1 serves both lookups, sqlConnParam2 the customer update, and sqlConnParam3 the
    ''' customer insert and both address procedures. Each of these is opened just before its
    ''' command, so each must be closed when this function is entered.
    ''' </summary>
    Private Function UpdateCustomerInfo(ByVal pCodeIDCusmrName As Integer, ByVal sqlConnParam1 As OdbcConnection, ByVal sqlConnParam2 As OdbcConnection, ByVal sqlConnParam3 As OdbcConnection) As String

        ' Email is required only in web-integration mode: interface 4, the web integration policy
        ' on, and web interface 9. The same three-part test guards the member id lookup and the
        ' web address call further down.
        If m_gvintPOSOnlineInterfaceInUse = 4 And m_vboolPolicyEnabledSubPosOptionWebIntegreation And m_gvintPolicyWebIPOSOnlineInterfaceInUse = 9 Then
            ' An empty email box is first filled from txtSelectedEmail, so an email chosen earlier
            ' on the form satisfies the check without retyping.
            If txtEmailClient.Text.Trim = "" Then
                If txtSelectedEmail.Text.Trim <> "" Then
                    txtEmailClient.Text = txtSelectedEmail.Text.Trim
                End If
            End If

            If txtEmailClient.Text.Trim = "" Then
                MsgBox("The email is required, please complete the information and try again.")
                ' Leaving here happens before any lookup or write, so nothing is stored and
                ' SaveCustomerOrderName does not run.
                Return ""
            End If

        End If

        Dim StrQuery As String = ""
        'Esta funcion Actualiza o ingresa la informacion
        'del cliente que se digita en el back office
        Dim strSQLSProcedure As String = ""
        Dim ReaderSQLS As OdbcDataReader
        Dim ReaderOledb As OleDbDataReader

        ' Index returned by BuscarIndiceCombo for the address id inside cmbIdAddress.
        Dim intburyID As Integer = 0
        ' Address id found or created for this order. It is written to the address table and is
        ' also the return value.
        Dim strOrderCodeIDClient As String = ""
        ' Progress marker appended to every error message, so the number the user reports shows
        ' the last step that was reached.
        Dim intCurrentRowidStatus As Integer
        ' True when no customer row matches the phone; picks insert over update for the customer
        ' record.
        Dim IsNewNoFoundClient As Boolean = False
        ' True when no address row matches phone, store and address; picks insert over update for
        ' the address record and triggers a new address id.
        Dim IsNewNoFoundAddress As Boolean = False
        ' Set together with a newly allocated address id; later decides whether the address is
        ' also sent to the web member service.
        Dim IsNewNoFoundIdAddress As Boolean = False
        Dim strWebMemberAddress As String = ""
        ' Used only in the Access branch: strAddressData1 collects column names, strAddressData2
        ' collects insert placeholders, and strAddressData3 collects "column = ?" pairs for the
        ' update. Each starts with a leading comma that is stripped before use.
        Dim strAddressData1 As String = ""
        Dim strAddressData2 As String = ""
        Dim strItemsNames As String = ""
        Dim strAddressData3 As String = ""
        Dim strAddressSearch As String = ""
        Dim objectWebMemberID As String = ""
        ' Values for the OleDb "?" placeholders, kept in the same order the placeholders are
        ' appended to the strings above. The insert and update lists differ because some columns
        ' are added to only one of them.
        Dim lstInsertValues As New List(Of String)
        Dim lstUpdateValues As New List(Of String)

        ' Builds the text used to look up the address so the house number appears only once. With
        ' address "Main St" and number "12" the search text is "Main St 12". With "Main St 12" and
        ' "12" it stays "Main St 12". The match ignores case. An empty number always counts as
        ' contained, because InStr returns 1 for a zero-length search string.
        If InStr(Me.cmbAddressClient.Text.Trim, Me.txtAddressNo.Text.Trim, CompareMethod.Text) > 0 Then
            strAddressSearch = Me.cmbAddressClient.Text.Trim
        Else
            strAddressSearch = Me.cmbAddressClient.Text.Trim + " " + Me.txtAddressNo.Text.Trim
        End If

        Dim objDataGridCommonFunctions As New ClassDataControles

        ' Cleared on every call so any reason text left over from an earlier order does not carry
        ' into this one.
        m_vStrCancelSendingNewOrderByNoMemberASReasons = ""

        If m_gvintPOSOnlineInterfaceInUse = 4 And m_vboolPolicyEnabledSubPosOptionWebIntegreation And m_gvintPolicyWebIPOSOnlineInterfaceInUse = 9 Then
            ' Member id resolution runs only when the box is empty: look the member up by phone
            ' first, and request a new member id only when none is found.
            If vTextBoxASMemberID.Text.Trim = "" Then
                objectWebMemberID = ProccessFindWebMemberIDByPhone(Me.txtPhoneClient.Text.Trim)

                If objectWebMemberID.Trim <> "" Then
                    vTextBoxASMemberID.Text = objectWebMemberID.Trim()
                Else
                    ' If the new member id also comes back empty while an order is being sent with
                    ' member creation pending, the pending flag is cleared and the cancel flag is
                    ' raised. Other code reads the cancel flag to stop the order.
                    vTextBoxASMemberID.Text = GetNewMemberIdASWebOrdering()
                    If vTextBoxASMemberID.Text.Trim = "" Then
                        If m_vboolCreatingMemberWhileSendingNewOrder Then
                            m_vboolCreatingMemberWhileSendingNewOrder = False
                            m_vboolCancelSendingNewOrderByNoMemberAS = True
                        End If
                    End If
                End If
            End If

            If vTextBoxASMemberID.Text.Trim <> "" Then
                ' The label shows the member id after a leading space, or nothing when no id could
                ' be resolved.
                lblWebMemberID.Text = " " + vTextBoxASMemberID.Text.Trim
            Else
                lblWebMemberID.Text = ""
            End If

        End If

        ' Status starts at 1. Each later step sets a higher number, which appears at the end of
        ' any error message.
        intCurrentRowidStatus = 1

        Try
            'Consultamos si el cliente existe por telefono y estacion
            If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
                ' SQL Server lookup of the address by phone, store id and the search text built
                ' above, which includes the house number. The three ODBC "?" markers are bound by
                ' position, so parameters must be added in the procedure's order.
                strSQLSProcedure = "{call spGetSQLSContactpdtCtAddr10105Src2(?,?,?)}"

                Dim cmdReadUser As New OdbcCommand(strSQLSProcedure, sqlConnParam1)
                cmdReadUser.CommandType = CommandType.StoredProcedure

                intCurrentRowidStatus = 2

                Try
                    cmdReadUser.Parameters.Add("@ph", OdbcType.NVarChar, 30).Value = Me.txtPhoneClient.Text.Trim
                    cmdReadUser.Parameters.Add("@rxcd", OdbcType.NVarChar, 20).Value = Me.cmbStoresId.Text.Trim
                    cmdReadUser.Parameters.Add("@addr", OdbcType.NVarChar, 180).Value = strAddressSearch.Trim
                Catch ex As Exception
                    ' Err.Description holds the message of the exception just caught. Exit Try
                    ' only leaves this block, so the command still runs with whatever parameters
                    ' were added.
                    MsgBox("Error 9023201, " + Err.Description + ". Please contact your system manager. " & intCurrentRowidStatus, MsgBoxStyle.OkOnly)
                    Exit Try
                End Try

                intCurrentRowidStatus = 3

                Try
                    ' The caller's connection is opened here and closed on both paths below. It is
                    ' reused for the customer lookup, so it must be closed again before that step.
                    sqlConnParam1.Open()
                    ReaderSQLS = cmdReadUser.ExecuteReader()

                    intCurrentRowidStatus = 4

                    If ReaderSQLS.HasRows Then
                        IsNewNoFoundAddress = False
                        intCurrentRowidStatus = 5

                        ' Every row overwrites the id, so with several matches the last row wins.
                        ' If that last row has an empty IdAddr, the id stays empty even when
                        ' earlier rows had one.
                        While ReaderSQLS.Read()
                            If Not String.IsNullOrEmpty(ReaderSQLS("IdAddr").ToString) Then
                                strOrderCodeIDClient = ReaderSQLS("IdAddr").ToString.Trim
                            Else
                                strOrderCodeIDClient = ""
                            End If
                        End While
                    Else
                        IsNewNoFoundAddress = True
                    End If

                    sqlConnParam1.Close()
                Catch ex As Exception
                    'en caso de error
                    MsgBox("Error 9023202, " + Err.Description + ". Please contact your system manager. " & intCurrentRowidStatus, MsgBoxStyle.OkOnly)
                    sqlConnParam1.Close()
                    ' A failed lookup ends the call with an empty string before anything is
                    ' written.
                    Return ""
                End Try
            Else
                intCurrentRowidStatus = 6

                ' The Access lookup matches Addr against the address combo text alone, not the
                ' search text with the house number appended, so the two back ends can treat the
                ' same entry differently.
                StrQuery = "select ph,rxcd,Addr,IdAddr from dtCtAddr10105 where ph = ? and rxcd = ? and Addr = ?"

                'Se Busca el cliente si ya existe en la tabla hist de clientes
                intCurrentRowidStatus = 7

                Try
                    ' The connection goes into the form-level field OledbConnEvviTix5, which this
                    ' function creates anew for each Access lookup.
                    OledbConnEvviTix5 = New OleDb.OleDbConnection(gStrConnectionStringDB1)
                Catch ex As Exception
                    MsgBox("Error 9023203, " + Err.Description + ". Please contact your system manager. " & intCurrentRowidStatus, MsgBoxStyle.OkOnly)
                    Exit Try
                End Try

                intCurrentRowidStatus = 8

                Dim cmdReadData5 As New OleDb.OleDbCommand(StrQuery, OledbConnEvviTix5)
                cmdReadData5.CommandType = CommandType.Text
                ' OleDb binds "?" markers by position and ignores these names, so the add order
                ' must match ph, rxcd, Addr in the SQL text.
                cmdReadData5.Parameters.AddWithValue("@ph", Me.txtPhoneClient.Text.Trim)
                cmdReadData5.Parameters.AddWithValue("@rxcd", Me.cmbStoresId.Text.Trim)
                cmdReadData5.Parameters.AddWithValue("@Addr", Me.cmbAddressClient.Text.Trim)

                intCurrentRowidStatus = 9

                Try
                    OledbConnEvviTix5.Open()
                    ReaderOledb = cmdReadData5.ExecuteReader()

                    intCurrentRowidStatus = 10

                    ' Same rule as the SQL Server branch: the last matching row supplies the id,
                    ' and no rows marks the address as new.
                    If ReaderOledb.HasRows Then
                        IsNewNoFoundAddress = False
                        intCurrentRowidStatus = 11

                        While ReaderOledb.Read()
                            If Not String.IsNullOrEmpty(ReaderOledb("IdAddr").ToString) Then
                                intCurrentRowidStatus = 12
                                strOrderCodeIDClient = ReaderOledb("IdAddr").ToString.Trim
                            Else
                                strOrderCodeIDClient = ""
                            End If
                        End While
                    Else
                        IsNewNoFoundAddress = True
                    End If

                    OledbConnEvviTix5.Close()
                    ReaderOledb.Close()
                Catch ex As Exception
                    OledbConnEvviTix5.Close()
                    MsgBox("Error 9023204, " + Err.Description + ". Please contact your system manager. " & intCurrentRowidStatus, MsgBoxStyle.OkOnly)
                    ' As in the SQL Server branch, a failed Access lookup returns an empty string
                    ' and skips all writes.
                    Return ""
                End Try
            End If

        Catch ex As Exception
            MsgBox("Error 9023205, " + Err.Description + ". Please contact your system manager. " & intCurrentRowidStatus, MsgBoxStyle.OkOnly)
            Return ""
        End Try


        intCurrentRowidStatus = 14

        ' When the address is new, a fresh id is taken from FindNextIdNumber with the arguments
        ' "idaddr" and 6. The flag set next sends this address to the web member service later.
        If IsNewNoFoundAddress Then
            intCurrentRowidStatus = 15

            strOrderCodeIDClient = FindNextIdNumber("idaddr", 6)
            IsNewNoFoundIdAddress = True

        End If

        intCurrentRowidStatus = 16
        'Como no existe se busca el siguiente id para clientes que es un numero auto incremental del sistema.

        Try

            ' Makes cmbIdAddress show the id chosen for this order, because the customer insert
            ' and update read the id from cmbIdAddress.Text rather than from strOrderCodeIDClient.
            ' An empty id, or one already equal to the combo text, leaves the combo untouched.
            If strOrderCodeIDClient.Trim <> "" And strOrderCodeIDClient.Trim <> Me.cmbIdAddress.Text.Trim Then

                If Me.cmbIdAddress.Items.Count > 0 Then
                    intCurrentRowidStatus = 17
                    ' The found index is selected directly. If the resulting SelectedIndex is -1,
                    ' the id is appended to the items and searched for again, so it ends up
                    ' selected either way.
                    intburyID = objDataGridCommonFunctions.BuscarIndiceCombo(Me.cmbIdAddress, strOrderCodeIDClient.Trim)
                    Me.cmbIdAddress.SelectedIndex = intburyID

                    intCurrentRowidStatus = 18

                    If Me.cmbIdAddress.SelectedIndex = -1 Then
                        Me.cmbIdAddress.Items.Add(strOrderCodeIDClient.Trim)
                        intburyID = objDataGridCommonFunctions.BuscarIndiceCombo(Me.cmbIdAddress, strOrderCodeIDClient.Trim)
                        Me.cmbIdAddress.SelectedIndex = intburyID
                    End If
                Else
                    ' With an empty list, the added id is the only item, so index 0 selects it.
                    Me.cmbIdAddress.Items.Add(strOrderCodeIDClient.Trim)
                    Me.cmbIdAddress.SelectedIndex = 0
                End If
            End If

        Catch ex As Exception
            MsgBox("Error 9023206, " + Err.Description + ". Please contact your system manager. " & intCurrentRowidStatus, MsgBoxStyle.OkOnly)
            Exit Try
        End Try

        intCurrentRowidStatus = 20
        'este desccription the items
        Dim row As DataGridViewRow
        ' Builds a short description of the order from column 2 of the shopping cart, one space
        ' before each non-empty cell. Cells that are empty are skipped.
        For Each row In Me.grdShoppingCar.Rows
            If row.Cells(2).Value <> "" Then
                strItemsNames = strItemsNames + " " + row.Cells(2).Value.ToString.Trim
            End If

        Next
        row = Nothing

        'Buscamos el cliente en la tabla de clientes existentes por numero de telefono
        strItemsNames = Microsoft.VisualBasic.Left(strItemsNames.Trim, 40)

        Try
            If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
                ' Customer lookup by phone alone, independent of store and address. It reuses
                ' sqlConnParam1, which the address lookup closed.
                strSQLSProcedure = "{call spGetSQLTablesQueryExistPhonedtCtMstr10101(?)}"
                intCurrentRowidStatus = 21

                Dim cmdReadUser As New OdbcCommand(strSQLSProcedure, sqlConnParam1)
                cmdReadUser.CommandType = CommandType.StoredProcedure

                intCurrentRowidStatus = 22

                Try
                    cmdReadUser.Parameters.Add("@ph", OdbcType.NVarChar, 30).Value = Me.txtPhoneClient.Text.Trim
                Catch ex As Exception
                    MsgBox("Error 9023207, " + Err.Description + ". Please contact your system manager. " & intCurrentRowidStatus, MsgBoxStyle.OkOnly)
                    Exit Try
                End Try

                intCurrentRowidStatus = 23

                Try
                    sqlConnParam1.Open()
                    ReaderSQLS = cmdReadUser.ExecuteReader()

                    intCurrentRowidStatus = 24

                    If ReaderSQLS.HasRows Then
                        IsNewNoFoundClient = False
                        intCurrentRowidStatus = 25

                        While ReaderSQLS.Read()
                            If Not String.IsNullOrEmpty(ReaderSQLS("cdintct").ToString) Then
                                ' vstrOrderIdClient is a shared field. Here it takes the customer
                                ' id from the last row with a non-empty cdintct. If all rows are
                                ' empty, it keeps whatever value it held on entry.
                                vstrOrderIdClient = ReaderSQLS("cdintct")
                            End If
                        End While
                    Else
                        IsNewNoFoundClient = True
                    End If

                    sqlConnParam1.Close()
                Catch ex As Exception
                    'en caso de error
                    MsgBox("Error 9023208, " + Err.Description + ". Please contact your system manager. " & intCurrentRowidStatus, MsgBoxStyle.OkOnly)
                    sqlConnParam1.Close()
                    Return ""
                End Try

            Else
                intCurrentRowidStatus = 26
                ' Access checks only whether the phone exists in the table named by
                ' vgstrClientTableNameCampaign. It never reads the customer id, so
                ' vstrOrderIdClient keeps its entry value in this branch.
                StrQuery = "select ph from " + vgstrClientTableNameCampaign.Trim + " where ph = ?"

                'Se Busca el cliente si ya existe en la tabla hist de clientes
                Try
                    OledbConnEvviTix5 = New OleDb.OleDbConnection(gStrConnectionStringDB1)
                Catch ex As Exception
                    MsgBox("Error 9023210, " + Err.Description + ". Please contact your system manager. " & intCurrentRowidStatus, MsgBoxStyle.OkOnly)
                    Exit Try
                End Try

                intCurrentRowidStatus = 27

                Dim cmdReadData5 As New OleDb.OleDbCommand(StrQuery, OledbConnEvviTix5)
                cmdReadData5.CommandType = CommandType.Text
                cmdReadData5.Parameters.AddWithValue("@ph", Me.txtPhoneClient.Text.Trim)

                intCurrentRowidStatus = 28

                Try
                    OledbConnEvviTix5.Open()
                    ReaderOledb = cmdReadData5.ExecuteReader()

                    intCurrentRowidStatus = 29

                    If ReaderOledb.HasRows Then
                        ' Only the presence of rows matters here; the reader's columns are not
                        ' used.
                        IsNewNoFoundClient = False
                    Else
                        IsNewNoFoundClient = True
                    End If

                    OledbConnEvviTix5.Close()
                    ReaderOledb.Close()
                Catch ex As Exception
                    OledbConnEvviTix5.Close()
                    MsgBox("Error 9023211, " + Err.Description + ". Please contact your system manager. " & intCurrentRowidStatus, MsgBoxStyle.OkOnly)
                    Return ""
                End Try
            End If

            intCurrentRowidStatus = 30
            ' The column and value strings are rebuilt from empty here, and every field below is
            ' appended in a fixed order that the value lists mirror.
            strAddressData1 = ""
            strAddressData2 = ""
            strAddressData3 = ""


            intCurrentRowidStatus = 31
            'Se actualiza la informacion del pedido en la tabla de clientes..
            If IsNewNoFoundClient Then
                intCurrentRowidStatus = 32
                ' A new customer gets an id from FindNextIdNumber with the arguments "idCt" and 6.
                ' Phone and name are added only to the insert list, because an existing row is
                ' found by phone and its name is not changed through the Access update.
                vstrOrderIdClient = FindNextIdNumber("idCt", 6)

                strAddressData1 += ",ph"
                strAddressData2 = strAddressData2 + ",?"
                lstInsertValues.Add(Me.txtPhoneClient.Text.Trim)

                intCurrentRowidStatus = 33
                strAddressData1 += ",nm"
                strAddressData2 = strAddressData2 + ",?"
                lstInsertValues.Add(Me.txtClientName.Text.Trim)

            Else

                ' An existing customer's id is cleaned before use. Empty text, text that parses as
                ' a date, or text containing "/" all become "0". For example, "12/05" becomes "0",
                ' and "0" is then replaced by a new id. Because Or evaluates every operand, CType
                ' to Long always runs, and a non-numeric id such as "A1" throws. The outer handler
                ' reports error 9023230 and skips straight to SaveCustomerOrderName.
                If vstrOrderIdClient.Trim = "" Then
                    vstrOrderIdClient = "0"
                End If
                If IsDate(vstrOrderIdClient) Then
                    vstrOrderIdClient = "0"
                End If
                If InStr(vstrOrderIdClient.Trim, "/", CompareMethod.Text) > 0 Then
                    vstrOrderIdClient = "0"
                End If

                If vstrOrderIdClient.Trim = "" Or vstrOrderIdClient.Trim = "0" Or CType(vstrOrderIdClient, Long) = 0 Then
                    vstrOrderIdClient = FindNextIdNumber("idCt", 6)
                End If
            End If


            intCurrentRowidStatus = 34
            ' From here each field follows one pattern: add the column name, add a "?"
            ' placeholder, add the insert value, and for updatable fields also add a "column = ?"
            ' pair with its update value, keeping each list aligned with its placeholders.
            strAddressData1 += ",IdAddr"
            strAddressData2 = strAddressData2 + ",?"
            lstInsertValues.Add(Me.cmbIdAddress.Text.Trim)
            strAddressData3 = strAddressData3 + ", IdAddr = ?"
            lstUpdateValues.Add(Me.cmbIdAddress.Text.Trim)

            intCurrentRowidStatus = 35
            strAddressData1 += ",zpcd"
            strAddressData2 = strAddressData2 + ",?"
            lstInsertValues.Add(txtCustomerProfileInf58ZpCd.Text.Trim)

            ' The zip code is always inserted, but it is updated only when the
            ' update-customer-address option is on. The same option controls the company update
            ' below.
            If m_vboolInitParameterVariableUpdateCustomerAddress Then 'New update customer address added
                strAddressData3 = strAddressData3 + ", zpcd = ?"
                lstUpdateValues.Add(txtCustomerProfileInf58ZpCd.Text.Trim)
            End If

            'Modificacion 09 10 2019 agregamos direccion como campo oficial de la tabla
            strAddressData1 += ",addr"
            strAddressData2 = strAddressData2 + ",?"
            lstInsertValues.Add(Me.cmbAddressClient.Text.Trim)
            strAddressData3 = strAddressData3 + ", addr = ?"
            lstUpdateValues.Add(Me.cmbAddressClient.Text.Trim)

            intCurrentRowidStatus = 36
            strAddressData1 += ",addr2"
            strAddressData2 = strAddressData2 + ",?"
            lstInsertValues.Add(txtAddressClient2.Text.Trim)
            strAddressData3 = strAddressData3 + ", addr2 = ?"
            lstUpdateValues.Add(txtAddressClient2.Text.Trim)

            strAddressData1 += ",addr3"
            strAddressData2 = strAddressData2 + ",?"
            ' addr3 is cut to 250 characters and, unlike the other fields, is not trimmed.
            lstInsertValues.Add(Microsoft.VisualBasic.Left(txtCustomerProfileInf64Addr3.Text, 250))
            strAddressData3 = strAddressData3 + ", addr3 = ?"
            lstUpdateValues.Add(Microsoft.VisualBasic.Left(txtCustomerProfileInf64Addr3.Text, 250))

            intCurrentRowidStatus = 38
            strAddressData1 += ",cty"
            strAddressData2 = strAddressData2 + ",?"
            lstInsertValues.Add(cmbCityClient0.Text.Trim)
            strAddressData3 = strAddressData3 + ", cty = ?"
            lstUpdateValues.Add(cmbCityClient0.Text.Trim)

            strAddressData1 += ",st"
            strAddressData2 = strAddressData2 + ",?"
            lstInsertValues.Add(txtCustomerProfileInf59State.Text.Trim)
            strAddressData3 = strAddressData3 + ", st = ?"
            lstUpdateValues.Add(txtCustomerProfileInf59State.Text.Trim)

            ' The company column is used only when the online interface is 2. The value is the
            ' tax-id/company box cut to 60 characters.
            If EvviTixVariables.m_gvintPOSOnlineInterfaceInUse = 2 Then
                strAddressData1 += ",cmpny"
                strAddressData2 = strAddressData2 + ",?"
                lstInsertValues.Add(Microsoft.VisualBasic.Left(txtCustomerProfileInf57CmpnyRnc.Text.Trim, 60))

                If m_vboolInitParameterVariableUpdateCustomerAddress Then 'New update customer address added
                    strAddressData3 = strAddressData3 + ", cmpny = ?"
                    lstUpdateValues.Add(Microsoft.VisualBasic.Left(txtCustomerProfileInf57CmpnyRnc.Text.Trim, 60))
                End If
            End If

            intCurrentRowidStatus = 42
            strAddressData1 += ",eml"
            strAddressData2 = strAddressData2 + ",?"
            lstInsertValues.Add(Me.txtEmailClient.Text.Trim)
            strAddressData3 = strAddressData3 + ", eml = ?"
            lstUpdateValues.Add(Me.txtEmailClient.Text.Trim)

            strAddressData1 += ",dzne"
            strAddressData2 = strAddressData2 + ",?"
            lstInsertValues.Add(ctCmbDeliveryZone.Text.Trim)
            strAddressData3 = strAddressData3 + ", dzne = ?"
            lstUpdateValues.Add(ctCmbDeliveryZone.Text.Trim)

            '21 09 2019 Campos agregados
            'Poniendo informacion tarjetas de credito
            intCurrentRowidStatus = 44
            strAddressData1 += ",CrdtCrd"
            strAddressData2 = strAddressData2 + ",?"
            lstInsertValues.Add(Me.txtCreditCardNumberDisplay.Text.Trim)
            strAddressData3 = strAddressData3 + ", CrdtCrd = ?"
            lstUpdateValues.Add(Me.txtCreditCardNumberDisplay.Text.Trim)

            strAddressData1 += ",CrdHlder"
            strAddressData2 = strAddressData2 + ",?"
            lstInsertValues.Add(Me.txtCreditCardName.Text.Trim)
            strAddressData3 = strAddressData3 + ", CrdHlder = ?"
            lstUpdateValues.Add(Me.txtCreditCardName.Text.Trim)

            intCurrentRowidStatus = 48
            strAddressData1 += ",CrdTp"
            strAddressData2 = strAddressData2 + ",?"
            lstInsertValues.Add(vstrOrderCreditCardType.Trim)
            strAddressData3 = strAddressData3 + ", CrdTp = ?"
            lstUpdateValues.Add(vstrOrderCreditCardType.Trim)

            'Informacion de pedidos para usar en consulta de clientes cuando envian sin telefono ni numero idct
            intCurrentRowidStatus = 50
            ' The date is formatted by FormatDateInUse and spliced directly into both SQL strings
            ' below instead of bound as a parameter. That is why no value is added to either list
            ' for lstdtOrd, which keeps the "?" count equal to the list length.
            m_gvstrTodayDate = FormatDateInUse(Now.Date)


            strAddressData1 += ",lstdtOrd"
            strAddressData2 = strAddressData2 + "," + m_gvstrTodayDate
            strAddressData3 = strAddressData3 + ", lstdtOrd = " + m_gvstrTodayDate

            strAddressData1 += ",lstItmDs"
            strAddressData2 = strAddressData2 + ",?"
            lstInsertValues.Add(strItemsNames.Trim)
            strAddressData3 = strAddressData3 + ", lstItmDs = ?"
            lstUpdateValues.Add(strItemsNames.Trim)

            intCurrentRowidStatus = 54
            strAddressData1 += ",lstrxnm"
            strAddressData2 = strAddressData2 + ",?"
            lstInsertValues.Add(Me.cmbStores.Text.Trim)
            strAddressData3 = strAddressData3 + ", lstrxnm = ?"
            lstUpdateValues.Add(Me.cmbStores.Text.Trim)

            strAddressData1 += ",lstTpOrd"
            strAddressData2 = strAddressData2 + ",?"
            lstInsertValues.Add(cmbOrderType.Text.Trim)
            strAddressData3 = strAddressData3 + ", lstTpOrd = ?"
            lstUpdateValues.Add(cmbOrderType.Text.Trim)

            strAddressData1 += ",usrdfndfld5"
            strAddressData2 = strAddressData2 + ",?"
            ' The sales type number is stored as text in usrdfndfld5, and the label text goes into
            ' usrdfndfld6.
            lstInsertValues.Add(intVarFindSalesType.ToString.Trim)
            strAddressData3 = strAddressData3 + ", usrdfndfld5 = ?"
            lstUpdateValues.Add(intVarFindSalesType.ToString.Trim)

            strAddressData1 += ",usrdfndfld6"
            strAddressData2 = strAddressData2 + ",?"
            lstInsertValues.Add(lblSalesNcfTypePixel.Text.Trim)

            intCurrentRowidStatus = 56
            strAddressData3 = strAddressData3 + ", usrdfndfld6 = ?"
            lstUpdateValues.Add(lblSalesNcfTypePixel.Text.Trim)

            strAddressData1 += ",txId"
            strAddressData2 = strAddressData2 + ",?"
            ' The same tax-id box feeds txId in full here, while the company column above takes it
            ' cut to 60 characters.
            lstInsertValues.Add(txtCustomerProfileInf57CmpnyRnc.Text.Trim)
            strAddressData3 = strAddressData3 + ", txId = ?"
            lstUpdateValues.Add(txtCustomerProfileInf57CmpnyRnc.Text.Trim)

            intCurrentRowidStatus = 60

            'Actualizacion agregamos el td a la tabla de client history
            Try
                If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then 'SQLserver actualizando Inf de cliente existente clientes cuando se pide el telefono del cliente primero.
                    intCurrentRowidStatus = 62

                    ' This overwrites the shared m_gvstrTodayDate with the yyyyMMdd form. The
                    ' Access strings were already built with the earlier format, and the
                    ' parameters below call Now.ToString directly.
                    m_gvstrTodayDate = Now.ToString("yyyyMMdd")

                    If Not IsNewNoFoundClient Then
                        If m_vboolInitParameterVariableUpdateCustomerAddress Then 'New update customer address added
                            ' The two update procedures differ only in @IdAddr: 26 markers when
                            ' the address-update option is on, 25 when it is off. The parameters
                            ' added below must match that count and order exactly.
                            strSQLSProcedure = "{call SpUpdatespContactOrderdtctMstr10101R4Nv5 (?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?)}"
                        Else
                            strSQLSProcedure = "{call SpUpdatespContactOrderdtctMstr10101bR4Nv5 (?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?)}"
                        End If

                        intCurrentRowidStatus = 63

                        ' Existing customers are updated through sqlConnParam2, while new
                        ' customers are inserted through sqlConnParam3.
                        Dim cmdReadUser2 As New OdbcCommand(strSQLSProcedure, sqlConnParam2)
                        cmdReadUser2.CommandType = CommandType.StoredProcedure

                        intCurrentRowidStatus = 64

                        Try
                            ' ODBC call syntax binds by position, so this add order is the
                            ' procedure's parameter order. Inserting or moving a field also shifts
                            ' the Scale index set further down.
                            cmdReadUser2.Parameters.Add("@ph", OdbcType.NVarChar, 30).Value = Me.txtPhoneClient.Text.Trim
                            cmdReadUser2.Parameters.Add("@nm", OdbcType.NVarChar, 80).Value = Microsoft.VisualBasic.Left(Me.txtClientName.Text.Trim, 80)

                            intCurrentRowidStatus = 65
                            If m_vboolInitParameterVariableUpdateCustomerAddress Then 'New update customer address added
                                ' Added only with the option on, which is what makes the longer
                                ' 26-marker procedure line up.
                                cmdReadUser2.Parameters.Add("@IdAddr", OdbcType.NVarChar, 6).Value = Me.cmbIdAddress.Text.Trim
                            End If

                            intCurrentRowidStatus = 67
                            cmdReadUser2.Parameters.Add("@eml", OdbcType.NVarChar, 120).Value = Me.txtEmailClient.Text.Trim

                            '21 09 2019 Campos agregados
                            'Poniendo informacion tarjetas de credito
                            cmdReadUser2.Parameters.Add("@CrdtCrd", OdbcType.NVarChar, 25).Value = Me.txtCreditCardNumberDisplay.Text.Trim
                            cmdReadUser2.Parameters.Add("@CrdHlder", OdbcType.NVarChar, 80).Value = Me.txtCreditCardName.Text.Trim

                            intCurrentRowidStatus = 69
                            cmdReadUser2.Parameters.Add("@CrdTp", OdbcType.NVarChar, 60).Value = vstrOrderCreditCardType.Trim

                            ' Dates go to the procedures as 8-character yyyyMMdd text, for example
                            ' 20240131, not as date values.
                            cmdReadUser2.Parameters.Add("@lstdtOrd", OdbcType.NVarChar, 8).Value = Now.ToString("yyyyMMdd")
                            cmdReadUser2.Parameters.Add("@lstItmDs", OdbcType.NVarChar, 60).Value = strItemsNames.Trim

                            cmdReadUser2.Parameters.Add("@lstrxnm", OdbcType.NVarChar, 60).Value = Me.cmbStores.Text.Trim
                            intCurrentRowidStatus = 72
                            cmdReadUser2.Parameters.Add("@lstTpOrd", OdbcType.NVarChar, 20).Value = Me.cmbOrderType.Text.Trim
                            cmdReadUser2.Parameters.Add("@usrdfndfld5", OdbcType.NVarChar, 50).Value = intVarFindSalesType.ToString.Trim
                            cmdReadUser2.Parameters.Add("@usrdfndfld6", OdbcType.NVarChar, 50).Value = lblSalesNcfTypePixel.Text.Trim

                            '2021-03-07 1600 new date nov and pos company id 10
                            cmdReadUser2.Parameters.Add("@txId", OdbcType.NVarChar, 30).Value = txtCustomerProfileInf57CmpnyRnc.Text.Trim

                            ' The customer id is passed as text limited to 6 characters, matching
                            ' the length requested from FindNextIdNumber.
                            cmdReadUser2.Parameters.Add("@cdintct", OdbcType.NVarChar, 6).Value = vstrOrderIdClient.Trim
                            cmdReadUser2.Parameters.Add("@dzne", OdbcType.NVarChar, 60).Value = Me.ctCmbDeliveryZone.Text.Trim
                            cmdReadUser2.Parameters.Add("@lstdtCll", OdbcType.NVarChar, 8).Value = Now.ToString("yyyyMMdd")

                            'This double validation to avoid empty string data
                            If Me.txtOrderGranTotal.Text.Trim = "" Then
                                ' An empty total becomes "0" through implicit conversion, so the
                                ' Double conversion below receives a number.
                                Me.txtOrderGranTotal.Text = 0
                            End If
                            ' The total text goes through ClearTexboxCommaValue and then CType to
                            ' Double. Text that still isn't numeric throws here and lands in the
                            ' catch below.
                            cmdReadUser2.Parameters.Add("@UsrdfndFldMto1", OdbcType.Double).Value = CType(ClearTexboxCommaValue(Me.txtOrderGranTotal.Text.Trim), Double)

                            cmdReadUser2.Parameters.Add("@AddrNo", OdbcType.NVarChar, 6).Value = Me.txtAddressNo.Text.Trim

                            cmdReadUser2.Parameters.Add("@tpct", OdbcType.NVarChar, 40).Value = cmbCustomerType.Text.Trim

                            cmdReadUser2.Parameters.Add("@CmpnyDpto", OdbcType.NVarChar, 30).Value = Me.txtDepartmentClient.Text.Trim 'Empress/Departamento

                            'Extension de Cliente
                            cmdReadUser2.Parameters.Add("@ExtNo", OdbcType.NVarChar, 20).Value = Me.txtClientExtension.Text.Trim

                            ' @Crtetm is the only DateTime parameter. It comes from the
                            ' customer-updated date picker, and its position is what the Scale
                            ' step targets.
                            cmdReadUser2.Parameters.Add("@Crtetm", OdbcType.DateTime).Value = dtpCustomerUpdated.Value

                            cmdReadUser2.Parameters.Add("@LyltyID", OdbcType.NVarChar, 30).Value = vTextBoxASMemberID.Text.Trim
                            cmdReadUser2.Parameters.Add("@Tkn", OdbcType.NVarChar, 30).Value = vTextBoxMemberLastTokenNo.Text.Trim

                            'Company name added this field will be used only with the integration enabled
                            cmdReadUser2.Parameters.Add("@Cmpny", OdbcType.NVarChar, 60).Value = Me.txtTaxIDCompanyName.Text.Trim

                        Catch ex As Exception
                            ' Exit Try only leaves the parameter block. Unlike the insert branch,
                            ' a failure here does not leave the function, so the scale step and
                            ' the execution below still run.
                            cmdReadUser2.Dispose()
                            MsgBox("Error 9023212, " + Err.Description + ". Please contact your system manager. " & intCurrentRowidStatus, MsgBoxStyle.OkOnly)
                            Exit Try
                        End Try
                        intCurrentRowidStatus = 74

                        If m_vboolEnabledSQLAzureDbLocal Then

                            If m_vboolInitParameterVariableUpdateCustomerAddress Then
                                ' Sets a scale of 7 on @Crtetm when the local Azure SQL option is
                                ' on. Its zero-based index is 22 when @IdAddr is present and 21
                                ' when it is not: ph, nm, eml and the following fields come before
                                ' it.
                                cmdReadUser2.Parameters(22).Scale = CType(7, [Byte])
                            Else
                                cmdReadUser2.Parameters(21).Scale = CType(7, [Byte])
                            End If
                        End If

                        ' A failed update shows a message, and the address step still runs.
                        Try
                            ' The connection is closed on both paths so the address step can open
                            ' the ODBC connections again.
                            sqlConnParam2.Open()
                            cmdReadUser2.ExecuteNonQuery()
                            sqlConnParam2.Close()
                        Catch ex As Exception
                            'en caso de error
                            sqlConnParam2.Close()
                            MsgBox("Error 9023212, " + Err.Description + ". Please contact your system manager. " & intCurrentRowidStatus, MsgBoxStyle.OkOnly)
                        End Try

                    Else  'Inserting the new clients on the back office.
                        intCurrentRowidStatus = 75

                        '2021-03-08 1240 new date  nov and pos company id 10
                        strSQLSProcedure = "{call SpInsertspContactOrderdtctMstr10101R5Nv6 (?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?)}"

                        Dim cmdReadUser2 As New OdbcCommand(strSQLSProcedure, sqlConnParam3)
                        cmdReadUser2.CommandType = CommandType.StoredProcedure

                        intCurrentRowidStatus = 76

                        Try
                            cmdReadUser2.Parameters.Add("@ph", OdbcType.NVarChar, 30).Value = Me.txtPhoneClient.Text.Trim
                            cmdReadUser2.Parameters.Add("@nm", OdbcType.NVarChar, 80).Value = Microsoft.VisualBasic.Left(Me.txtClientName.Text.Trim, 80)
                            cmdReadUser2.Parameters.Add("@IdAddr", OdbcType.NVarChar, 6).Value = Me.cmbIdAddress.Text.Trim

                            intCurrentRowidStatus = 80
                            cmdReadUser2.Parameters.Add("@eml", OdbcType.NVarChar, 120).Value = Me.txtEmailClient.Text.Trim

                            '21 09 2019 Campos agregados
                            'Poniendo informacion tarjetas de credito
                            cmdReadUser2.Parameters.Add("@CrdtCrd", OdbcType.NVarChar, 25).Value = Me.txtCreditCardNumberDisplay.Text.Trim
                            cmdReadUser2.Parameters.Add("@CrdHlder", OdbcType.NVarChar, 80).Value = Me.txtCreditCardName.Text.Trim

                            intCurrentRowidStatus = 84
                            cmdReadUser2.Parameters.Add("@CrdTp", OdbcType.NVarChar, 60).Value = vstrOrderCreditCardType.Trim

                            cmdReadUser2.Parameters.Add("@lstdtOrd", OdbcType.NVarChar, 8).Value = Now.ToString("yyyyMMdd")
                            cmdReadUser2.Parameters.Add("@lstItmDs", OdbcType.NVarChar, 60).Value = strItemsNames.Trim

                            intCurrentRowidStatus = 86
                            cmdReadUser2.Parameters.Add("@lstrxnm", OdbcType.NVarChar, 60).Value = Me.cmbStores.Text.Trim
                            cmdReadUser2.Parameters.Add("@lstTpOrd", OdbcType.NVarChar, 20).Value = Me.cmbOrderType.Text.Trim

                            '2021-03-07 1600 new date nov and pos company id 10
                            cmdReadUser2.Parameters.Add("@txId", OdbcType.NVarChar, 30).Value = txtCustomerProfileInf57CmpnyRnc.Text.Trim

                            cmdReadUser2.Parameters.Add("@dzne", OdbcType.NVarChar, 60).Value = Me.ctCmbDeliveryZone.Text.Trim
                            cmdReadUser2.Parameters.Add("@lstdtCll", OdbcType.NVarChar, 8).Value = Now.ToString("yyyyMMdd")

                            'This double validation to avoid empty string data
                            If Me.txtOrderGranTotal.Text.Trim = "" Then
                                Me.txtOrderGranTotal.Text = 0
                            End If

                            cmdReadUser2.Parameters.Add("@UsrdfndFldMto1", OdbcType.Double).Value = CType(ClearTexboxCommaValue(Me.txtOrderGranTotal.Text.Trim), Double)

                            cmdReadUser2.Parameters.Add("@AddrNo", OdbcType.NVarChar, 6).Value = Me.txtAddressNo.Text.Trim
                            cmdReadUser2.Parameters.Add("@tpct", OdbcType.NVarChar, 40).Value = Me.cmbCustomerType.Text.Trim

                            cmdReadUser2.Parameters.Add("@CmpnyDpto", OdbcType.NVarChar, 30).Value = Me.txtDepartmentClient.Text.Trim 'Empress/Departamento

                            'Extension de Cliente
                            cmdReadUser2.Parameters.Add("@ExtNo", OdbcType.NVarChar, 20).Value = Me.txtClientExtension.Text.Trim

                            ' @Crtetm is the 20th parameter here, so its zero-based index is 19
                            ' for the Scale step below.
                            cmdReadUser2.Parameters.Add("@Crtetm", OdbcType.DateTime).Value = dtpCustomerUpdated.Value

                            cmdReadUser2.Parameters.Add("@LyltyID", OdbcType.NVarChar, 30).Value = vTextBoxASMemberID.Text.Trim
                            cmdReadUser2.Parameters.Add("@Tkn", OdbcType.NVarChar, 30).Value = vTextBoxMemberLastTokenNo.Text.Trim

                            'Company name added this field will be used only with the integration enabled
                            cmdReadUser2.Parameters.Add("@Cmpny", OdbcType.NVarChar, 60).Value = Me.txtTaxIDCompanyName.Text.Trim
                        Catch ex As Exception
                            cmdReadUser2.Dispose()
                            MsgBox("Error 9023215, " + Err.Description + ". Please contact your system manager. " & intCurrentRowidStatus, MsgBoxStyle.OkOnly)
                            ' Exit Function returns Nothing for this String function and skips the
                            ' address write and SaveCustomerOrderName.
                            Exit Function
                        End Try

                        intCurrentRowidStatus = 90

                        If m_vboolEnabledSQLAzureDbLocal Then
                            ' Zero-based index 19 is @Crtetm in the 23-parameter insert layout.
                            cmdReadUser2.Parameters(19).Scale = CType(7, [Byte])
                        End If

                        Try
                            sqlConnParam3.Open()
                            cmdReadUser2.ExecuteNonQuery()
                            sqlConnParam3.Close()

                        Catch ex As Exception
                            'en caso de error
                            sqlConnParam3.Close()
                            ' A failed insert is reported, and the function continues to the
                            ' address step.
                            MsgBox("Error 9023216, " + Err.Description + ". Please contact your system manager. " & intCurrentRowidStatus, MsgBoxStyle.OkOnly)
                        End Try
                    End If

                    intCurrentRowidStatus = 92


                Else 'Updating data stored on the Microsoft Accessdatabase
                    intCurrentRowidStatus = 94

                    If Not IsNewNoFoundClient Then

                        ' The update pairs start with ", ". Trimming and dropping the first
                        ' character turns ", IdAddr = ?, addr = ?" into "IdAddr = ?, addr = ?".
                        If Microsoft.VisualBasic.Left(strAddressData3.Trim, 1) = "," Then
                            strAddressData3 = Microsoft.VisualBasic.Right(strAddressData3.Trim, strAddressData3.Length - 1)
                        End If

                        intCurrentRowidStatus = 95
                        StrQuery = "Update " + vgstrClientTableNameCampaign.Trim + " set " + strAddressData3 + " where ph = ?"
                        ' The phone is appended last because the WHERE placeholder comes after
                        ' every SET placeholder.
                        lstUpdateValues.Add(Me.txtPhoneClient.Text.Trim)
                    Else
                        'aki insertaremos un nuevo registro
                        If Microsoft.VisualBasic.Left(strAddressData1.Trim, 1) = "," Then
                            ' The same leading comma is removed from the column list and from the
                            ' placeholder list, giving for example "ph,nm,IdAddr" and "?,?,?". The
                            ' date value spliced into the placeholder list stays in its column's
                            ' position.
                            strAddressData1 = Microsoft.VisualBasic.Right(strAddressData1.Trim, strAddressData1.Length - 1)
                        End If

                        intCurrentRowidStatus = 97
                        If Microsoft.VisualBasic.Left(strAddressData2.Trim, 1) = "," Then
                            strAddressData2 = Microsoft.VisualBasic.Right(strAddressData2.Trim, strAddressData2.Length - 1)
                        End If

                        ' The Access insert writes only the columns collected above, and no
                        ' customer id column is among them.
                        StrQuery = "Insert into " + vgstrClientTableNameCampaign.Trim + " ( " + strAddressData1 + " )  values (" + strAddressData2 + ")"
                    End If

                    intCurrentRowidStatus = 100
                    Try
                        ' The form-level field OledbConnEvviTix3 is reused by the address step
                        ' below, where it is created again.
                        OledbConnEvviTix3 = New OleDb.OleDbConnection(gStrConnectionStringDB1)
                    Catch ex As Exception
                        MsgBox("Error 9023217, " + Err.Description + ". Please contact your system manager. " & intCurrentRowidStatus, MsgBoxStyle.OkOnly)
                        Exit Function
                    End Try

                    Dim cmdReadData3 As New OleDb.OleDbCommand(StrQuery, OledbConnEvviTix3)
                    cmdReadData3.CommandType = CommandType.Text

                    ' Values are added in list order under the name "?". OleDb matches them to the
                    ' placeholders purely by position.
                    If Not IsNewNoFoundClient Then
                        For Each strValue As String In lstUpdateValues
                            cmdReadData3.Parameters.AddWithValue("?", strValue)
                        Next
                    Else
                        For Each strValue As String In lstInsertValues
                            cmdReadData3.Parameters.AddWithValue("?", strValue)
                        Next
                    End If

                    intCurrentRowidStatus = 102

                    Try
                        OledbConnEvviTix3.Open()
                        cmdReadData3.ExecuteNonQuery()
                        OledbConnEvviTix3.Close()
                    Catch ex As Exception
                        OledbConnEvviTix3.Close()
                        MsgBox("Error 9023218, " + Err.Description + ". Please contact your system manager. " & intCurrentRowidStatus, MsgBoxStyle.OkOnly)
                        ' A failed customer write is reported, and the address step still runs.
                        Exit Try
                    End Try
                End If
            Catch ex As Exception
                MsgBox("Error 9023220, " + Err.Description + ". Please contact your system manager. " & intCurrentRowidStatus, MsgBoxStyle.OkOnly)
                Exit Try
            End Try


            intCurrentRowidStatus = 110
            'Actualizamos la tabla de direcionees de clientes
            If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then 'SQL server actualizando Inf de cliente existente clientes cuando se pide el telefono del cliente primero.
                If IsNewNoFoundAddress Then
                    ' New address on SQL Server: 14 markers, in the order of the parameters added
                    ' below.
                    strSQLSProcedure = "{call SpInsertspContactOrderdtCtAddr10105NR3 (?,?,?,?,?,?,?,?,?,?,?,?,?,?)}"
                    Dim cmdReadUser3 As New OdbcCommand(strSQLSProcedure, sqlConnParam3)
                    cmdReadUser3.CommandType = CommandType.StoredProcedure

                    intCurrentRowidStatus = 111

                    Try
                        cmdReadUser3.Parameters.Add("@IdAddr", OdbcType.NVarChar, 6).Value = strOrderCodeIDClient.Trim
                        cmdReadUser3.Parameters.Add("@ph", OdbcType.NVarChar, 30).Value = Me.txtPhoneClient.Text.Trim

                        ' The other-phone field repeats the main phone, and mpAddr below repeats
                        ' the address combo text. The house number goes separately in @AddrNo.
                        cmdReadUser3.Parameters.Add("@OthrPh", OdbcType.NVarChar, 30).Value = Me.txtPhoneClient.Text.Trim

                        intCurrentRowidStatus = 113

                        cmdReadUser3.Parameters.Add("@addr", OdbcType.NVarChar, 180).Value = Me.cmbAddressClient.Text.Trim

                        cmdReadUser3.Parameters.Add("@addr2", OdbcType.NVarChar, 180).Value = Me.txtAddressClient2.Text.Trim
                        cmdReadUser3.Parameters.Add("@addr3", OdbcType.NVarChar, 180).Value = Me.txtCustomerProfileInf64Addr3.Text.Trim

                        'Sentencia para el manejo de la informacion
                        cmdReadUser3.Parameters.Add("@mpAddr", OdbcType.NVarChar, 250).Value = Me.cmbAddressClient.Text.Trim

                        intCurrentRowidStatus = 116

                        cmdReadUser3.Parameters.Add("@zpcd", OdbcType.NVarChar, 15).Value = Me.txtCustomerProfileInf58ZpCd.Text.Trim
                        cmdReadUser3.Parameters.Add("@cty", OdbcType.NVarChar, 100).Value = Me.cmbCityClient0.Text.Trim
                        cmdReadUser3.Parameters.Add("@st", OdbcType.NVarChar, 60).Value = Me.txtCustomerProfileInf59State.Text.Trim


                        cmdReadUser3.Parameters.Add("@lstdtOrd", OdbcType.NVarChar, 8).Value = Now.ToString("yyyyMMdd")

                        'Modificaciones 08/04/2007
                        intCurrentRowidStatus = 117

                        cmdReadUser3.Parameters.Add("@rxcd", OdbcType.NVarChar, 20).Value = Me.cmbStoresId.Text.Trim
                        cmdReadUser3.Parameters.Add("@zne", OdbcType.NVarChar, 40).Value = Me.ctCmbDeliveryZone.Text.Trim
                        cmdReadUser3.Parameters.Add("@AddrNo", OdbcType.NVarChar, 6).Value = Me.txtAddressNo.Text.Trim

                    Catch ex As Exception
                        cmdReadUser3.Dispose()
                        MsgBox("Error 9023221, " + Err.Description + ". Please contact your system manager. " & intCurrentRowidStatus, MsgBoxStyle.OkOnly)
                        ' Exit Function here returns Nothing and skips both the web address call
                        ' and SaveCustomerOrderName.
                        Exit Function
                    End Try


                    intCurrentRowidStatus = 120

                    Try
                        sqlConnParam3.Open()
                        cmdReadUser3.ExecuteNonQuery()
                        sqlConnParam3.Close()
                    Catch ex As Exception
                        ' Closing on failure keeps sqlConnParam3 reusable by
                        ' SaveCustomerOrderName, which receives it next.
                        sqlConnParam3.Close()
                        MsgBox("Error 9023222, " + Err.Description + ". Please contact your system manager. " & intCurrentRowidStatus, MsgBoxStyle.OkOnly)
                    End Try

                Else
                    intCurrentRowidStatus = 123

                    ' An existing address can still have an empty id when the last matching row
                    ' had no IdAddr. The 13-marker procedure then also receives the phone, while
                    ' the 12-marker one works from the id alone.
                    If strOrderCodeIDClient.Trim = "" Then
                        strSQLSProcedure = "{call SpUpdatespContactOrderdtCtAddr10105Nv3 (?,?,?,?,?,?,?,?,?,?,?,?,?)}"
                    Else
                        strSQLSProcedure = "{call SpUpdatespContactOrderdtCtAddr101052Nv3 (?,?,?,?,?,?,?,?,?,?,?,?)}"
                    End If

                    intCurrentRowidStatus = 124
                    Dim cmdReadUser3 As New OdbcCommand(strSQLSProcedure, sqlConnParam3)
                    cmdReadUser3.CommandType = CommandType.StoredProcedure

                    intCurrentRowidStatus = 125

                    Try
                        cmdReadUser3.Parameters.Add("@IdAddr", OdbcType.NVarChar, 6).Value = strOrderCodeIDClient.Trim
                        ' @ph is added only in the empty-id case, which is what gives the
                        ' 13-marker procedure its extra parameter.
                        If strOrderCodeIDClient.Trim = "" Then
                            cmdReadUser3.Parameters.Add("@ph", OdbcType.NVarChar, 30).Value = Me.txtPhoneClient.Text.Trim
                        End If

                        cmdReadUser3.Parameters.Add("@rxcd", OdbcType.NVarChar, 20).Value = Me.cmbStoresId.Text.Trim

                        intCurrentRowidStatus = 126

                        cmdReadUser3.Parameters.Add("@addr", OdbcType.NVarChar, 180).Value = Me.cmbAddressClient.Text.Trim

                        cmdReadUser3.Parameters.Add("@addr2", OdbcType.NVarChar, 180).Value = Me.txtAddressClient2.Text.Trim
                        ' The update limits addr3 to 250 characters, while the insert procedure
                        ' above declares 180 for the same field.
                        cmdReadUser3.Parameters.Add("@addr3", OdbcType.NVarChar, 250).Value = txtCustomerProfileInf64Addr3.Text.Trim

                        'mapAddr11 12 06
                        intCurrentRowidStatus = 128
                        cmdReadUser3.Parameters.Add("@mpAddr", OdbcType.NVarChar, 250).Value = Me.cmbAddressClient.Text.Trim

                        cmdReadUser3.Parameters.Add("@zpcd", OdbcType.NVarChar, 15).Value = Me.txtCustomerProfileInf58ZpCd.Text.Trim
                        cmdReadUser3.Parameters.Add("@cty", OdbcType.NVarChar, 100).Value = Me.cmbCityClient0.Text.Trim

                        intCurrentRowidStatus = 130

                        cmdReadUser3.Parameters.Add("@st", OdbcType.NVarChar, 60).Value = Me.txtCustomerProfileInf59State.Text.Trim
                        cmdReadUser3.Parameters.Add("@lstdtOrd", OdbcType.NVarChar, 8).Value = Now.ToString("yyyyMMdd")

                        'Modificaciones 08 04 2007
                        cmdReadUser3.Parameters.Add("@AddrNo", OdbcType.NVarChar, 6).Value = Me.txtAddressNo.Text.Trim
                        cmdReadUser3.Parameters.Add("@zne", OdbcType.NVarChar, 60).Value = Me.ctCmbDeliveryZone.Text.Trim
                    Catch ex As Exception
                        cmdReadUser3.Dispose()
                        MsgBox("Error 9023224, " + Err.Description + ". Please contact your system manager. " & intCurrentRowidStatus, MsgBoxStyle.OkOnly)
                        Exit Function
                    End Try


                    intCurrentRowidStatus = 132
                    Try
                        sqlConnParam3.Open()
                        cmdReadUser3.ExecuteNonQuery()
                        sqlConnParam3.Close()
                    Catch ex As Exception
                        sqlConnParam3.Close()
                        MsgBox("Error 9023225, " + Err.Description + ". Please contact your system manager. " & intCurrentRowidStatus, MsgBoxStyle.OkOnly)
                    End Try

                End If

                Try
                    ' Only SQL Server with web integration sends the address to the web member
                    ' service, and only when this call allocated a new address id and a member id
                    ' is known.
                    If m_gvintPOSOnlineInterfaceInUse = 4 And m_vboolPolicyEnabledSubPosOptionWebIntegreation And m_gvintPolicyWebIPOSOnlineInterfaceInUse = 9 Then

                        If IsNewNoFoundIdAddress Then
                            ' Sector address, house number and extended address are joined with
                            ' spaces. For example, "Main St", "12" and "Apt 3" become "Main St 12
                            ' Apt 3". The address is sent as type "HOME" together with the local
                            ' address id.
                            strWebMemberAddress = Me.cmbAddressClient.Text.Trim + " " + Me.txtAddressNo.Text.Trim + " " + Me.txtAddressClient2.Text.Trim  '(Sector Address)b + Address Number + a (Address Extended)

                            If vTextBoxASMemberID.Text.Trim <> "" Then
                                ProccessNewWebMemberAddress(vTextBoxASMemberID.Text.Trim, "HOME", strWebMemberAddress.Trim, Me.cmbCityClient0.Text.Trim, Me.txtCustomerProfileInf59State.Text.Trim, Me.txtCustomerProfileInf58ZpCd.Text.Trim, strOrderCodeIDClient.Trim)
                            End If
                        End If

                    End If
                Catch ex As Exception
                    MsgBox("Error 9023232, " + Err.Description + ". Please contact your system manager. " & intCurrentRowidStatus, MsgBoxStyle.OkOnly)
                End Try

            Else
                intCurrentRowidStatus = 135

                If IsNewNoFoundAddress Then
                    'ins creation of the record new client
                    StrQuery = "Insert into dtCtAddr10105 (IdAddr,Ph,OthrPh,Nm,Addr,Addr2,Addr3,mpAddr,ZpCd,Cty,St,lstdtOrd,rxcd,zne ) values (?,?,?,?,?,?,?,?,?,?,?,#" + Now.ToString("yyyy/MM/dd") + "#,?,?)"

                    intCurrentRowidStatus = 136
                    Try
                        OledbConnEvviTix3 = New OleDb.OleDbConnection(gStrConnectionStringDB1)
                    Catch ex As Exception
                        MsgBox("Error 9023226, " + Err.Description + ". Please contact your system manager. " & intCurrentRowidStatus, MsgBoxStyle.OkOnly)
                        Exit Function
                    End Try


                    Dim cmdReadData3 As New OleDb.OleDbCommand(StrQuery, OledbConnEvviTix3)
                    cmdReadData3.CommandType = CommandType.Text
                    ' These 13 values must follow the placeholder order, with rxcd and zne after
                    ' the spliced date. The names are ignored by OleDb.
                    cmdReadData3.Parameters.AddWithValue("@IdAddr", strOrderCodeIDClient.Trim)
                    cmdReadData3.Parameters.AddWithValue("@Ph", Me.txtPhoneClient.Text.Trim)
                    cmdReadData3.Parameters.AddWithValue("@OthrPh", Me.txtPhoneClient.Text.Trim)
                    cmdReadData3.Parameters.AddWithValue("@Nm", txtClientName.Text.Trim)
                    cmdReadData3.Parameters.AddWithValue("@Addr", Me.cmbAddressClient.Text.Trim)
                    cmdReadData3.Parameters.AddWithValue("@Addr2", Me.txtAddressClient2.Text.Trim)
                    cmdReadData3.Parameters.AddWithValue("@Addr3", txtCustomerProfileInf64Addr3.Text.Trim)
                    cmdReadData3.Parameters.AddWithValue("@mpAddr", Me.cmbAddressClient.Text.Trim)
                    cmdReadData3.Parameters.AddWithValue("@ZpCd", Me.txtCustomerProfileInf58ZpCd.Text.Trim)
                    cmdReadData3.Parameters.AddWithValue("@Cty", Me.cmbCityClient0.Text.Trim)
                    cmdReadData3.Parameters.AddWithValue("@St", Me.txtCustomerProfileInf59State.Text.Trim)
                    cmdReadData3.Parameters.AddWithValue("@rxcd", Me.cmbStoresId.Text.Trim)
                    cmdReadData3.Parameters.AddWithValue("@zne", Me.ctCmbDeliveryZone.Text.Trim)

                    intCurrentRowidStatus = 137
                    Try
                        OledbConnEvviTix3.Open()
                        cmdReadData3.ExecuteNonQuery()
                        OledbConnEvviTix3.Close()
                    Catch ex As Exception
                        OledbConnEvviTix3.Close()
                        MsgBox("Error 9023227, " + Err.Description + ". Please contact your system manager. " & intCurrentRowidStatus, MsgBoxStyle.OkOnly)
                        Exit Try
                    End Try

                Else
                    intCurrentRowidStatus = 138

                    ' An existing Access address is matched by phone, store and the address combo
                    ' text. Only the second and third address lines, map address, zip, city, state
                    ' and order date are changed, and the date goes in as quoted text.
                    StrQuery = "Update dtCtAddr10105 set Addr2 = ?, Addr3 = ?, mpAddr = ?, ZpCd = ?, Cty = ?, St = ?, lstdtOrd = '" + Now.ToString("yyyy/MM/dd") + "' where ph = ? and rxcd = ? and Addr = ?"

                    intCurrentRowidStatus = 139

                    Try
                        OledbConnEvviTix3 = New OleDb.OleDbConnection(gStrConnectionStringDB1)
                    Catch ex As Exception
                        MsgBox("Error 9023228, " + Err.Description + ". Please contact your system manager. " & intCurrentRowidStatus, MsgBoxStyle.OkOnly)
                        Exit Function
                    End Try

                    Dim cmdReadData4 As New OleDb.OleDbCommand(StrQuery, OledbConnEvviTix3)
                    cmdReadData4.CommandType = CommandType.Text
                    ' Bound by position: the six SET values first, then phone, store and address
                    ' for the WHERE clause.
                    cmdReadData4.Parameters.AddWithValue("@Addr2", Me.txtAddressClient2.Text.Trim)
                    cmdReadData4.Parameters.AddWithValue("@Addr3", Me.txtCustomerProfileInf64Addr3.Text.Trim)
                    cmdReadData4.Parameters.AddWithValue("@mpAddr", Me.cmbAddressClient.Text.Trim)
                    cmdReadData4.Parameters.AddWithValue("@ZpCd", Me.txtCustomerProfileInf58ZpCd.Text.Trim)
                    cmdReadData4.Parameters.AddWithValue("@Cty", Me.cmbCityClient0.Text.Trim)
                    cmdReadData4.Parameters.AddWithValue("@St", Me.txtCustomerProfileInf59State.Text.Trim)
                    cmdReadData4.Parameters.AddWithValue("@ph", Me.txtPhoneClient.Text.Trim)
                    cmdReadData4.Parameters.AddWithValue("@rxcd", Me.cmbStoresId.Text.Trim)
                    cmdReadData4.Parameters.AddWithValue("@Addr", Me.cmbAddressClient.Text.Trim)

                    intCurrentRowidStatus = 140

                    Try
                        OledbConnEvviTix3.Open()
                        cmdReadData4.ExecuteNonQuery()
                        OledbConnEvviTix3.Close()
                    Catch ex As Exception
                        OledbConnEvviTix3.Close()
                        MsgBox("Error 9023229, " + Err.Description + ". Please contact your system manager. " & intCurrentRowidStatus, MsgBoxStyle.OkOnly)
                        Exit Try
                    End Try
                End If
            End If

            ' Status 145 means both the customer write and the address write were attempted.
            intCurrentRowidStatus = 145

        Catch ex As Exception
            MsgBox("Error 9023230, " + Err.Description + ". Please contact your system manager. " & intCurrentRowidStatus, MsgBoxStyle.OkOnly)
            Exit Try
        End Try

        Try
            ' This call runs whatever happened above, and its exceptions are reported. It
            ' receives vstrOrderIdClient, which may be a fresh id created in this call.
            SaveCustomerOrderName(vstrOrderIdClient, pCodeIDCusmrName, sqlConnParam1, sqlConnParam3)
        Catch ex As Exception
            MsgBox("Error 9023231, " + Err.Description + ". Please contact your system manager. " & intCurrentRowidStatus, MsgBoxStyle.OkOnly)
        End Try

        ' The address id returned is the one looked up or allocated at the start. The same id was
        ' placed in cmbIdAddress and used for the customer and address writes.
        Return strOrderCodeIDClient.Trim 'Enviar a la Actualziacion de la tabla direcciones donde se ponen los apartamentos

    End Function

#End Region

End Class
