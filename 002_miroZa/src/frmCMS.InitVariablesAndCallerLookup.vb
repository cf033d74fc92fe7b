' Groups three members of the call-center form: a reset of dialer, SIP and call-handling state;
' two lookups that map an incoming phone number to a customer record; and a writer that adds an
' incoming call to the recorded-call queue table. Each database member picks its path from
' m_gvintWorkingStoreProc_SQLServer_Enabled. One path calls an ODBC stored procedure on the shared
' sqlConncnConEvviTix, which is opened and closed inside the call. The other runs parameterised
' OleDb SQL on a new OledbConnEvviTix1 built from gStrConnectionStringDB1. Failures in the
' database steps are written through UpdateLog to Logfile.txt in the current directory rather than
' raised, so callers get an empty or zero result instead of an exception.
Option Strict Off
Option Explicit On
Imports System.Linq
Imports Microsoft.Office.Interop
Imports System.Data.OleDb
Imports System.Collections.Generic
Imports System.Data.Odbc
Imports System.Data.SqlClient
Partial Public Class frmCMS
    Inherits System.Windows.Forms.Form





    ''' <summary>
    ''' Resets this form's dialer and phone-settings fields along with shared EvviTixVariables
    ''' flags that other forms read. Calling it mid-call clears that state for them too. Not every
    ''' flag starts False; the ones set True below are the starting defaults.
    ''' </summary>
    Public Sub InitVariables()
        Dim intMyPointer As Integer = 0

        EvviTixVariables.vgPDTimerStoppedbySales = False
        vboolLiveMonitoringStartBroadCasting = False
        vboolLiveMonitoringStopBroadCasting = False
        EvviTixVariables.vgboolOrderFormRxCalledFrom = 3

        ' The predictive-dialer connected-call count and total connected duration restart at zero,
        ' so any totals gathered before this reset are dropped.
        vcntPredictiveDialerTotalCallConnected = 0
        vcntPredictiveDialerTotalDurationCallConnected = 0
        vboolInternalIncomingCallPBX = False
        vboolAnsweringCallOnBusy = False
        vboolVoIpSipRegisterToSipProxy = False

        ' SIP login, password, proxy, outbound proxy and display values are emptied and the line
        ' count set to zero, so anything reading them after this reset sees blank settings until
        ' they are loaded again.
        vstrVoIpSipLoginUserId = ""
        vstrVoIpSipExtHostName = ""
        vstrVoIpSipPassword = ""
        vstrVoIpSipAuthorizedUserId = ""
        vstrVoIpSIPProxyServer = ""
        vstrVoIpSipOutBoundProxyServer = ""
        vstrVoIpSipDisplayName = ""
        vintVoIpSipTotalLine = 0

        vboolUseGeneralVoIpSipLoginParameters = False
        vboolUseGeneralVoIpSipDisplayName = False
        vboolUseGeneralSipProxyServer = False

        vboolDialerRunningStatusOffLine = False
        intMyPointer = 10
        vBoolCallAllreadyLiveMonitored = False
        vboolRunningAutoEncoder = False
        vboolPDDialerRunningOnPBx = False

        vboolDialerSetBackGround = False
        intMyPointer = 1
        ' TAPI use is switched on here as the default, unlike the neighbouring dialer flags.
        EvviTixVariables.vBoolUsingTapiEx = True

        intMyPointer = 12
        vlngOnInboundCallerIdType = 0
        vstrMessagesPickupString = ""
        vboolHangupDialNextOnClientHangupPhone = False

        ' Paging of the uploaded list starts off, with its quantity, position and reload quantity
        ' all at zero.
        vboolActivatePaginUplooadList = False
        vintPaginListQty = 0
        vintPaginListPos = 0
        vintPaginListQtyReload = 0

        EvviTixVariables.vboolGlobalVoipDialerHangupActiveCall = False
        EvviTixVariables.vgBoolPredictiveDialerCampaignStarted = False

        vboolPDDialerDialingManual = False
        ' The dialer login start time is stamped with the current clock, so any duration measured
        ' from it restarts whenever this reset runs.
        varLoginDialerStartTime = Now()
        vBoolDeleteAllMessage = False

        'Variable stating that a call has been originated from the Predictive Dialer.
        EvviTixVariables.gmboolvarDialerOnOutBoundCall = False
        ' Marks the dialer as initialising; the method leaves it True, so clearing it is up to
        ' other code.
        varBoolInitializingDialer = True

        varCallCallBackDirect = False
        EvviTixVariables.varNoActionTakenDialerActivate = False
        '''Variable to say that a call from the dialer has been done on a call station form, for it to be revised.

        EvviTixVariables.MyEventDialingFromCallStation = True
        varCallConnectedTalking = False
        varRestartDialerByTimer = False


        'flags for the Dialer

        EvviTixVariables.varActivateCallBackNow = False
        'Being wait for a call to be hangup by POS
        EvviTixVariables.varNoActionTakenDialerRunningCampaing = False
        EvviTixVariables.varHangUpOnStopDialerFromStatusRunningCampaing = False
        EvviTixVariables.vboolOnStopDialerFromStatusRunningCampaing = False


        'Automatic events enabled to run

        '" If enabled - opens up the form Client data to be filled up automatically once the call is on talking status
        EvviTixVariables.varEnabledOrdersFromClientMasterOnAnswerCall = False
        'If enabled- Open up Order Status/Tracking and search for the caller ID or Account information for the client.
        EvviTixVariables.varEnabledItemsClientsFromClientMasterOnAnswerCall = False
        EvviTixVariables.vBoolOnAutoAnsweringCall = False

        EvviTixVariables.varNoActionTakenDialerTalking = False


        ' The four incoming-call flags (detected, answer, reject, canceled) are cleared together,
        ' so no answer or reject request from an earlier call carries over.
        EvviTixVariables.varDialerIncomingCallDetected = False
        EvviTixVariables.varDialerAnswerIncomingCall = False
        EvviTixVariables.varDialerRejectIncomingCall = False
        EvviTixVariables.varDialerIncomingCallCanceled = False

        vboolPhoneBeingDialedNow = False
        vBoolcmdSetLasNumber = False


        EvviTixVariables.varDeleteCallNowDialerToCallBackProgress = False
        vStrtxtCallDuration = ""
        vBoolchkEnableCallBackOrders = True

        'Option Phone device on Mute
        vboolOptionPhoneDeviceMuteOnOff = False

        EvviTixVariables.vboolRemoteHangUpPhoneByAgent = False

        ' Second-line ringing and its answer, reject and hold requests start cleared, together
        ' with the remote hold and remote transfer markers for the current call.
        EvviTixVariables.vboolOnAnotherCallRingingDoubleLine = False
        EvviTixVariables.vboolOnAnotherCallRingingDoubleLineAnswer = False
        EvviTixVariables.vboolOnAnotherCallRingingDoubleLineReject = False
        EvviTixVariables.vboolOnAnotherCallRingingDoubleLineHold = False
        vboolCurrCallonHoldFromRemote = False
        vboolCurrallonTransfertoFromRemote = False
        vBoolDownloadListFromServerDefault = False

        vstrLastFilterListToSQL = ""
        gridfilaFacturaTiming = 1

        ' Starts True, the opposite of the other dialer flags in this method.
        vboolStopDialerLoading = True

        EvviTixVariables.vboolAgentWebBrowserAdminUser = False

        vboolActiveForwardOnExtension = False
        vboolEnabledMultipleExtensionsOnCab = False


        'Clear all temporary db Variables for Tables layouts on runtime.
        EvviTixVariables.gvfrmSttusCampaingHistoryTalbleName = ""
        ' Each of the three runtime table layouts below keeps the same seven values: table name,
        ' display fields, real fields, field lengths, field positions, start-from date and column
        ' count.
        EvviTixVariables.gvfrmSttusCampaingHistoryDisplayFields = ""
        EvviTixVariables.gvfrmSttusCampaingHistoryRealFields = ""
        EvviTixVariables.gvfrmSttusCampaingHistoryLenghtFields = ""
        EvviTixVariables.gvfrmSttusCampaingHistoryPositionFields = ""
        EvviTixVariables.gvfrmSttusCampaingHistoryStartFromDate = ""
        EvviTixVariables.gvfrmSttusCampaingHistoryQtyCols = 0
        'frmClientCampaingStationLoad
        EvviTixVariables.gvfrmClientCampaingStationTalbleName = ""
        EvviTixVariables.gvfrmClientCampaingStationDisplayFields = ""
        EvviTixVariables.gvfrmClientCampaingStationRealFields = ""
        EvviTixVariables.gvfrmClientCampaingStationLenghtFields = ""
        EvviTixVariables.gvfrmClientCampaingStationPositionFields = ""
        EvviTixVariables.gvfrmClientCampaingStationStartFromDate = ""
        EvviTixVariables.gvfrmClientCampaingStationQtyCols = 0
        'frmAgentCampaingResultStatusToEvaluateInTotals


        EvviTixVariables.gvfrmAgentCampaingResultStatusToEvaluateInTotals = ""
        EvviTixVariables.gvfrmAgentCampaingResultTalbleName = ""
        EvviTixVariables.gvfrmAgentCampaingResultDisplayFields = ""
        EvviTixVariables.gvfrmAgentCampaingResultRealFields = ""
        EvviTixVariables.gvfrmAgentCampaingResultLenghtFields = ""
        EvviTixVariables.gvfrmAgentCampaingResultPositionFields = ""
        EvviTixVariables.gvfrmAgentCampaingResultStartFromDate = ""
        EvviTixVariables.gvfrmAgentCampaingResultQtyCols = 0

        'Agents Answer Machine Voice Mail Tones
        vstrDigitPlayMessages = ""
        ' The play, next, repeat and delete digit strings for voice-mail pickup are emptied;
        ' vstrMessagesPickupString was already cleared above.
        vstrDigitNextMessages = ""
        vstrDigitRepeatMessages = ""
        vstrDigitDeleteMessages = ""


        intMyPointer = 13
        ' Call ringing twice can be aswered by POS even of the Dialer or manually can be answered
        ' if value is true POS will see the message and wil be able to aswer it, if value is false will see the message
        ' but cannot answer it.
        EvviTixVariables.vboolCFGOnCallRingingDoubleLineNotAcceptSetLocMsg = True
        'Message variable for disply only once during activation of POS a call ringing and not able to aswere
        EvviTixVariables.vboolOnCallRingingDoubleLineMsgDisplayed = False

        ' Three-way transfer defaults to the hook-flash method, and the client master and agent
        ' browser are both marked as opened from the dialer.
        vThrewayTransferCallTypeTechSettedOnHookFlash = True
        EvviTixVariables.vBoolClientMasterCalledFromDialer = True
        EvviTixVariables.vBoolAgentBrowserCalledFromDialer = True

        vboolRemoteAnswerOnIncomingCall = False

        ' Call blending and the restriction on agents managing several calls in a campaign start
        ' off, along with the incoming-call dialog marker and local answering-machine handling.
        vboolPDEnabledCallBlendingCampaign = False
        vboolPDDisallowAgentsManageMultipleCallsCampaign = False
        EvviTixVariables.vboolPDIncomingcallDetectedDialogBoxLoaded = False
        vboolPDDialerRunningAnswerMachineLocal = False


    End Sub

    ''' <summary>
    ''' Returns the customer name for an incoming number. It returns "" when the input is rejected,
    ''' nothing matches or an error occurs before a row is read. It returns "NONAME" when a matching
    ''' row has an empty or null Nm, and otherwise the name from the last row read.
    ''' </summary>
    Public Function FindIncomingCallerName(ByVal fcsPhoneClient As String) As String
        Dim intMyPtr As Integer = 0

        Dim varRistraCtMstr As String = ""
        Dim vcmdCtMstr As OleDbCommand
        Dim lrstCtMstr As OleDbDataReader

        Dim vcmdODBCCtMstr As Odbc.OdbcCommand
        Dim lodbcrstCtMstr As Odbc.OdbcDataReader

        Dim fcsWhereClause As String
        Dim vsbcntCtMstr As Boolean
        Dim fcsFields As String

        FindIncomingCallerName = ""

        ' Val reads only the leading number, so "", "abc" or "000" give 0 and return the empty
        ' default at once, while "5551234" goes on to the lookup. fcsPhoneClient must not be
        ' Nothing, because Trim is called on it before either test.
        If fcsPhoneClient.Trim() = "" Or Val(fcsPhoneClient) <= 0 Then
            Exit Function
        End If

        intMyPtr = 0
        vsbcntCtMstr = False

        fcsWhereClause = ""
        varRistraCtMstr = ""
        fcsFields = "*"

        ' Used only on the OleDb branch; its five ? markers all receive the same number, so a
        ' match in any one of the five phone columns selects the row.
        fcsWhereClause = " where ph = ? or Rsdtlph = ? or OffcePh = ? or Celph = ? or bperPh = ?"


        If m_gvintWorkingStoreProc_SQLServer_Enabled = 1 Then

            ' ODBC call escape syntax; the single ? is bound to the one parameter added below by
            ' position, not by its name.
            varRistraCtMstr = "{call spGetSQLTablesOrderCustomerDetails (?)}"
            vcmdODBCCtMstr = New Odbc.OdbcCommand(varRistraCtMstr, sqlConncnConEvviTix)
            vcmdODBCCtMstr.CommandType = CommandType.StoredProcedure

            Try
                Dim vprm As Odbc.OdbcParameter

                vprm = vcmdODBCCtMstr.Parameters.Add("@ph", Odbc.OdbcType.NVarChar, 30)
                vprm.Value = fcsPhoneClient.Trim()

            Catch ex As Exception
                vcmdODBCCtMstr.Dispose()

                FindIncomingCallerName = ""
                GoTo ErrorFindCtMstr
            End Try

            intMyPtr = 6

            Try
                sqlConncnConEvviTix.Open()

                lodbcrstCtMstr = vcmdODBCCtMstr.ExecuteReader
                If lodbcrstCtMstr.HasRows = True Then
                    intMyPtr = 9
                    ' Every row read overwrites the result, so when several records share the
                    ' number the last one wins. DBNull converts to an empty string, so a null Nm
                    ' also gives "NONAME".
                    While lodbcrstCtMstr.Read()

                        'Set the Incoming extern callers Ids values for name phone names or number located on files
                        If Not String.IsNullOrEmpty(lodbcrstCtMstr("Nm").ToString) Then
                            FindIncomingCallerName = lodbcrstCtMstr("Nm").ToString.Trim
                        Else
                            FindIncomingCallerName = "NONAME"
                        End If
                    End While

                End If
                sqlConncnConEvviTix.Close()
            Catch ex As Exception
                sqlConncnConEvviTix.Close()
                UpdateLog("Error 88001 " & ex.Message, CurDir().Trim & "\Logfile.txt")
            End Try

        Else
            intMyPtr = 7

            ' Selects only nm from the customer table, filtered by the five-column phone test
            ' above.
            sqlString = "select nm from dtCtMstr10101 " & fcsWhereClause

            Try
                OledbConnEvviTix1 = New OleDbConnection(gStrConnectionStringDB1)
            Catch ex As Exception

            End Try


            vcmdCtMstr = New OleDbCommand(sqlString, OledbConnEvviTix1)
            vcmdCtMstr.CommandType = CommandType.Text

            ' OleDb ignores parameter names and binds by order, so the trimmed number is added
            ' five times to fill ph, Rsdtlph, OffcePh, Celph and bperPh in turn.
            For intPrmPos As Integer = 1 To 5
                vcmdCtMstr.Parameters.AddWithValue("@ph" & intPrmPos, fcsPhoneClient.Trim())
            Next

            Try

                OledbConnEvviTix1.Open()

                lrstCtMstr = vcmdCtMstr.ExecuteReader()
                If lrstCtMstr.HasRows = True Then
                    intMyPtr = 9
                    While lrstCtMstr.Read()

                        'Set the Incoming extern callers Ids values for name phone names or number located on files
                        If Not String.IsNullOrEmpty(lrstCtMstr("Nm").ToString) Then

                            ' Unlike the ODBC branch, this name is returned as stored, without
                            ' trimming.
                            FindIncomingCallerName = CType(lrstCtMstr("Nm"), String)
                        Else
                            FindIncomingCallerName = "NONAME"

                        End If

                    End While

                End If

                OledbConnEvviTix1.Close()

            Catch ex As Exception
                ' Logged as 88002; the connection is closed and any name already read is kept.
                UpdateLog("Error 88002 " & ex.Message, CurDir().Trim & "\Logfile.txt")
                OledbConnEvviTix1.Close()
            End Try

        End If
Exit Function
ErrorFindCtMstr:

    End Function

    ''' <summary>
    ''' Runs the same search as FindIncomingCallerName but reads CdIntCt instead of Nm and returns
    ''' it as a Long. When the input is rejected, nothing matches, the value is empty or the read
    ''' fails before a value is set, the text stays empty and becomes 0.
    ''' </summary>
    Public Function FindIncomingCallerCustNo(ByVal fcsPhoneClient As String) As Long
        Dim intMyPtr As Integer = 0

        Dim varRistraCtMstr As String = ""
        Dim vcmdCtMstr As OleDbCommand
        Dim lrstCtMstr As OleDbDataReader

        Dim vcmdODBCCtMstr As Odbc.OdbcCommand
        Dim lodbcrstCtMstr As Odbc.OdbcDataReader

        Dim fcsWhereClause As String
        Dim vsbcntCtMstr As Boolean
        Dim fcsFields As String

        Dim varNmIncomingCall As String = ""

        FindIncomingCallerCustNo = 0

        If fcsPhoneClient.Trim() = "" Or Val(fcsPhoneClient) <= 0 Then
            Exit Function
        End If

        intMyPtr = 0
        vsbcntCtMstr = False

        fcsWhereClause = ""
        varRistraCtMstr = ""
        fcsFields = "*"

        fcsWhereClause = " where ph = ? or Rsdtlph = ? or OffcePh = ? or Celph = ? or bperPh = ?"

        If m_gvintWorkingStoreProc_SQLServer_Enabled = 1 Then
            varRistraCtMstr = "{call spGetSQLTablesOrderCustomerDetails (?)}"
            vcmdODBCCtMstr = New Odbc.OdbcCommand(varRistraCtMstr, sqlConncnConEvviTix)
            vcmdODBCCtMstr.CommandType = CommandType.StoredProcedure


            Try
                Dim vprm As Odbc.OdbcParameter

                vprm = vcmdODBCCtMstr.Parameters.Add("@ph", Odbc.OdbcType.NVarChar, 30)
                vprm.Value = fcsPhoneClient.Trim()

            Catch ex As Exception
                vcmdODBCCtMstr.Dispose()

                FindIncomingCallerCustNo = 0
                ' If the parameter cannot be built, the function leaves through the label with its
                ' default of 0.
                GoTo ErrorFindCtMstr
            End Try

            intMyPtr = 6

            Try
                sqlConncnConEvviTix.Open()

                lodbcrstCtMstr = vcmdODBCCtMstr.ExecuteReader
                If lodbcrstCtMstr.HasRows = True Then
                    intMyPtr = 9
                    ' As in the name lookup, each row overwrites the value, so the last matching
                    ' row's CdIntCt is the one returned.
                    While lodbcrstCtMstr.Read()

                        'Set the Incoming extern callers Ids values for name phone names or number located on files
                        If Not String.IsNullOrEmpty(lodbcrstCtMstr("CdIntCt").ToString) Then
                            varNmIncomingCall = lodbcrstCtMstr("CdIntCt").ToString.Trim
                        Else
                            varNmIncomingCall = ""
                        End If
                    End While

                End If
                sqlConncnConEvviTix.Close()
            Catch ex As Exception
                sqlConncnConEvviTix.Close()
                UpdateLog("Error 88001 " & ex.Message, CurDir().Trim & "\Logfile.txt")
            End Try

        Else

            intMyPtr = 7

            ' nm is selected as well, though only CdIntCt is read from the reader.
            sqlString = "select nm, CdIntCt from dtCtMstr10101 " & fcsWhereClause

            Try
                OledbConnEvviTix1 = New OleDbConnection(gStrConnectionStringDB1)
            Catch ex As Exception

            End Try


            vcmdCtMstr = New OleDbCommand(sqlString, OledbConnEvviTix1)
            vcmdCtMstr.CommandType = CommandType.Text

            For intPrmPos As Integer = 1 To 5
                vcmdCtMstr.Parameters.AddWithValue("@ph" & intPrmPos, fcsPhoneClient.Trim())
            Next

            Try

                OledbConnEvviTix1.Open()

                lrstCtMstr = vcmdCtMstr.ExecuteReader()
                If lrstCtMstr.HasRows = True Then
                    intMyPtr = 9
                    While lrstCtMstr.Read()

                        'Set the Incoming extern callers Ids values for name phone names or number located on files
                        If Not String.IsNullOrEmpty(lrstCtMstr("CdIntCt").ToString) Then
                            varNmIncomingCall = CType(lrstCtMstr("CdIntCt"), String)
                        Else
                            varNmIncomingCall = ""
                        End If


                    End While

                End If

                OledbConnEvviTix1.Close()

            Catch ex As Exception
                UpdateLog("Error 88002 " & ex.Message, CurDir().Trim & "\Logfile.txt")
                OledbConnEvviTix1.Close()
            End Try

        End If

        ' Empty text becomes "0" so the conversion below yields 0. For example, a CdIntCt of "
        ' 1024 " is trimmed and converted to 1024.
        If varNmIncomingCall.Trim() = "" Then
            varNmIncomingCall = "0"
        End If


        FindIncomingCallerCustNo = CType(varNmIncomingCall.Trim, Long)

        Exit Function
ErrorFindCtMstr:

    End Function


    ''' <summary>
    ''' Adds one row for an incoming call to the recorded-call queue, with call type Inbound, every
    ''' status field OFFERED and queue enabled set to 1. A blank name becomes NONAME and a blank
    ''' phone becomes NOPHONE. The ODBC stored procedure is used only when both
    ''' m_gvintWorkingStoreProc_SQLServer_Enabled and m_gvintWorkingDatabaseType_SQLServer_Access
    ''' are 1; otherwise an INSERT into dtLmCRQu70112 is built as text.
    ''' </summary>
    Public Sub InsertRecordedCallQueue(ByVal pstrPhoneCallingNow As String, ByVal pstrNameCallingNow As String, ByVal pdate As Date, ByVal ptime As Date, ByVal pstrCallId As String, ByVal pstrAni As String, ByVal pintInternalCall As Integer, ByVal plngServicesLvl As Long)
        'This function isses to insert records in the Incoming Queue call.

        WriteLogFilesCallCenter("------------[Saving Recorded Call. Started. ]----------------")

        Dim intMyPtr As Integer

        Dim vstrDate As String = ""
        Dim vstrSqlFields As String = ""
        Dim vstrSqlValues As String = ""
        Dim varNmIncomingCall As String = ""
        Dim vstrSQLOdbc As String = ""

        Dim vcmdODBCCtMceller As Odbc.OdbcCommand
        Dim vcmdCtMceller As OleDbCommand

        Try
        intMyPtr = 2
        varNmIncomingCall = pstrNameCallingNow
        If varNmIncomingCall = "" Then
            varNmIncomingCall = "NONAME"
        End If

        If pstrPhoneCallingNow = "" Then
            pstrPhoneCallingNow = "NOPHONE"
        End If

        ' This changes the shared varStrStatusUserAccionFromDialerAuto when it is blank, even
        ' though the insert itself writes OFFERED as a literal.
        If Trim(varStrStatusUserAccionFromDialerAuto) = "" Then
            varStrStatusUserAccionFromDialerAuto = "OFFERED"
        End If

        intMyPtr = 3


        WriteLogFilesCallCenter("Setting parameters")
        ' m_gvstrTodayDate is shared. The ODBC branch leaves it as today's formatted date, while
        ' the OleDb branch overwrites it with the formatted pdate and then with pdate.Date.
        m_gvstrTodayDate = FormatDateInUse(Now())


        'Setting values and Key fields on Sql Server
        If m_gvintWorkingStoreProc_SQLServer_Enabled = 1 And m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then

            ' The sixteen ? markers match the sixteen parameters added below, in the same order,
            ' because ODBC binds stored-procedure arguments by position.
            vstrSQLOdbc = "{call spInsertSQLTable70112CllQueuer3 (?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?)}"
            vcmdODBCCtMceller = New Odbc.OdbcCommand(vstrSQLOdbc, sqlConncnConEvviTix)
            vcmdODBCCtMceller.CommandType = CommandType.StoredProcedure

            Try
                Dim vprm As Odbc.OdbcParameter

                vprm = vcmdODBCCtMceller.Parameters.Add("@ph", Odbc.OdbcType.NVarChar, 30)
                vprm.Value = pstrPhoneCallingNow.Trim()
                intMyPtr = 448

                vprm = vcmdODBCCtMceller.Parameters.Add("@Nm", Odbc.OdbcType.NVarChar, 80)
                vprm.Value = varNmIncomingCall.Trim()

                vprm = vcmdODBCCtMceller.Parameters.Add("@CllTp", Odbc.OdbcType.NVarChar, 60)
                vprm.Value = "Inbound"

                vprm = vcmdODBCCtMceller.Parameters.Add("@Grp", Odbc.OdbcType.NVarChar, 80)
                ' The ACD group is sent only on this branch; the OleDb insert has no Grp column.
                vprm.Value = varDialerAcdGroupSelected.Trim()
                intMyPtr = 456

                vprm = vcmdODBCCtMceller.Parameters.Add("@sttus", Odbc.OdbcType.NVarChar, 60)
                vprm.Value = "OFFERED"


                vprm = vcmdODBCCtMceller.Parameters.Add("@Cmpng", Odbc.OdbcType.NVarChar, 80)
                vprm.Value = gvarDialerCampaignSelected.Trim()

                vprm = vcmdODBCCtMceller.Parameters.Add("@usrAcc", Odbc.OdbcType.NVarChar, 80)
                vprm.Value = "OFFERED"

                vstrDate = pdate.ToString("yyyyMMdd")
                vprm = vcmdODBCCtMceller.Parameters.Add("@dt", Odbc.OdbcType.DateTime)
                vprm.Value = pdate

                vstrDate = ptime.ToString("hh:mm:ss")
                vprm = vcmdODBCCtMceller.Parameters.Add("@tm", Odbc.OdbcType.DateTime)
                vprm.Value = ptime

                vstrDate = ptime.ToString("hh:mm:ss")
                ' InctmIni receives pdate, the call date, which matches the OleDb branch that
                ' writes pdate.Date to the same column.
                vprm = vcmdODBCCtMceller.Parameters.Add("@InctmIni", Odbc.OdbcType.DateTime)
                vprm.Value = pdate
                intMyPtr = 460

                vprm = vcmdODBCCtMceller.Parameters.Add("@Incsttus", Odbc.OdbcType.NVarChar, 60)
                vprm.Value = "OFFERED"

                vprm = vcmdODBCCtMceller.Parameters.Add("@cllid", Odbc.OdbcType.NVarChar, 160)
                vprm.Value = pstrCallId.Trim()

                vprm = vcmdODBCCtMceller.Parameters.Add("@ani", Odbc.OdbcType.NVarChar, 30)
                vprm.Value = pstrAni.Trim()

                vprm = vcmdODBCCtMceller.Parameters.Add("@QueueEnbld", Odbc.OdbcType.Int)
                vprm.Value = 1

                vprm = vcmdODBCCtMceller.Parameters.Add("@Intcll", Odbc.OdbcType.Int)
                vprm.Value = pintInternalCall

                vprm = vcmdODBCCtMceller.Parameters.Add("@svcslvlcfg", Odbc.OdbcType.BigInt)
                vprm.Value = plngServicesLvl

            Catch ex As Exception
                vcmdODBCCtMceller.Dispose()
            End Try

            intMyPtr = 6

            ' For SQL Azure the three DateTime parameters at positions 7, 8 and 9 (@dt, @tm,
            ' @InctmIni) get a scale of 7, meaning seven fractional-second digits.
            If m_vboolEnabledSQLAzureDbLocal = True Then
                vcmdODBCCtMceller.Parameters(7).Scale = 7
                vcmdODBCCtMceller.Parameters(8).Scale = 7
                vcmdODBCCtMceller.Parameters(9).Scale = 7
            End If

            Try
                sqlConncnConEvviTix.Open()
                vcmdODBCCtMceller.ExecuteNonQuery()
                sqlConncnConEvviTix.Close()
            Catch ex As Exception
                ' A failed execute is logged as 890001, and control still jumps to the end marker.
                sqlConncnConEvviTix.Close()
                UpdateLog("Error 890001 " & ex.Message, CurDir().Trim & "\Logfile.txt")
            End Try

            ' Skips the OleDb build. The label sits inside the outer Try, so the end log line is
            ' still written.
            GoTo ExitProcInsertRecCallAgnt

        End If

        ' Field and value lists are built side by side, and each field must stay at the same
        ' position as its value. Only ph, nm, Cmpng, cllid and ani use ? markers; the rest are
        ' literals.
        vstrSqlFields = "ph"
        vstrSqlValues = "?"

        intMyPtr = 8

        vstrSqlFields = vstrSqlFields & ",nm"
        vstrSqlValues = vstrSqlValues & ",?"


        intMyPtr = 9
        vstrSqlFields = vstrSqlFields & ",CllTp"
        vstrSqlValues = vstrSqlValues & ",'" & "Inbound" & "'"

        intMyPtr = 10
        intMyPtr = 11

        intMyPtr = 12
        vstrSqlFields = vstrSqlFields & ",sttus"
        vstrSqlValues = vstrSqlValues & ",'OFFERED'"

        vstrSqlFields = vstrSqlFields & ",Cmpng"
        vstrSqlValues = vstrSqlValues & ",?"

        vstrSqlFields = vstrSqlFields & ",usrAcc"
        vstrSqlValues = vstrSqlValues & ",'OFFERED'"

        intMyPtr = 18
        m_gvstrTodayDate = FormatDateInUse(pdate)
        vstrSqlFields = vstrSqlFields & ",dt"
        ' The text from FormatDateInUse is placed into the SQL unquoted, so its output must
        ' already be in a form the database accepts as a date.
        vstrSqlValues = vstrSqlValues & "," & m_gvstrTodayDate

        intMyPtr = 19
        vstrSqlFields = vstrSqlFields & ",tm"
        ' The time is written quoted in 24-hour form, so a ptime of 2:05:09 PM becomes '14:05:09'.
        vstrSqlValues = vstrSqlValues & ",'" & ptime.ToString("HH:mm:ss") & "'"


        vstrDate = pdate.ToString("yyyyMMdd")
        m_gvstrTodayDate = FormatDateInUse(pdate.Date)
        vstrSqlFields = vstrSqlFields & ",InctmIni"
        vstrSqlValues = vstrSqlValues & "," & m_gvstrTodayDate


        intMyPtr = 30
        vstrSqlFields = vstrSqlFields & ",Incsttus"
        vstrSqlValues = vstrSqlValues & ",'OFFERED'"


        vstrSqlFields = vstrSqlFields & ",cllid"
        vstrSqlValues = vstrSqlValues & ",?"

        vstrSqlFields = vstrSqlFields & ",ani"
        vstrSqlValues = vstrSqlValues & ",?"

        vstrSqlFields = vstrSqlFields & ",QueueEnbld"
        ' Numbers are appended as literals. For example, pintInternalCall = 0 and plngServicesLvl
        ' = 20 end the value list with ",1,0,20".
        vstrSqlValues = vstrSqlValues & "," & 1

        vstrSqlFields = vstrSqlFields & ",Intcll"
        vstrSqlValues = vstrSqlValues & "," & pintInternalCall

        vstrSqlFields = vstrSqlFields & ",svcslvlcfg"
        vstrSqlValues = vstrSqlValues & "," & plngServicesLvl


        intMyPtr = 31
        'remove extra chars, first char is a ","
        If Microsoft.VisualBasic.Left(vstrSqlFields.Trim(), 1) = "," Then
            vstrSqlFields = Microsoft.VisualBasic.Right(vstrSqlFields.Trim(), Len(vstrSqlFields) - 1)
        End If
        If Microsoft.VisualBasic.Left(vstrSqlValues.Trim(), 1) = "," Then
            vstrSqlValues = Microsoft.VisualBasic.Right(vstrSqlValues.Trim(), Len(vstrSqlValues) - 1)
        End If
        intMyPtr = 32
        WriteLogFilesCallCenter("Updating call recorded")

        intMyPtr = 33

        intMyPtr = 34

        ' With the lists above, the statement reads Insert into dtLmCRQu70112 (
        ' ph,nm,CllTp,sttus,Cmpng,... ) values (?,?,'Inbound','OFFERED',?,...), ending with the
        ' three numeric literals.
        sqlString = "Insert into dtLmCRQu70112 " & "( " & vstrSqlFields & " ) " & " values (" & vstrSqlValues & ")"

        intMyPtr = 35

        Try
            ' Each insert replaces the shared OledbConnEvviTix1 with a new connection. Both
            ' lookups do the same.
            OledbConnEvviTix1 = New OleDbConnection(gStrConnectionStringDB1)
        Catch ex As Exception

        End Try

        vcmdCtMceller = New OleDbCommand(sqlString, OledbConnEvviTix1)
        vcmdCtMceller.CommandType = CommandType.Text

        ' The order here must match the ? markers in vstrSqlValues: ph, nm, Cmpng, cllid, ani.
        ' Moving a field above would shift every value after it into the wrong column.
        vcmdCtMceller.Parameters.AddWithValue("@ph", pstrPhoneCallingNow.Trim())
        vcmdCtMceller.Parameters.AddWithValue("@nm", varNmIncomingCall.Trim())
        vcmdCtMceller.Parameters.AddWithValue("@Cmpng", gvarDialerCampaignSelected.Trim())
        vcmdCtMceller.Parameters.AddWithValue("@cllid", pstrCallId.Trim())
        vcmdCtMceller.Parameters.AddWithValue("@ani", pstrAni.Trim())

        Try
            OledbConnEvviTix1.Open()
            vcmdCtMceller.ExecuteNonQuery()
            OledbConnEvviTix1.Close()

        Catch ex As Exception
            ' Logged as 890002; the row is not written and the method goes on to the end marker.
            UpdateLog("Error 890002 " & ex.Message, CurDir().Trim & "\Logfile.txt")
            OledbConnEvviTix1.Close()
        End Try
        intMyPtr = 36


ExitProcInsertRecCallAgnt:
        WriteLogFilesCallCenter("------------[Saving Recorded Call. End. ]----------------")

        Catch ex As Exception
            UpdateLog("Error 91011 " & ex.Message, CurDir().Trim & "\Logfile.txt")
        End Try
    End Sub


End Class
