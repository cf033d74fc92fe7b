' Answers queued calls from the frmCMS form and runs the lookups and timers around that work.
' FindLine picks a free, open SIP line, and the call in the first row of dgrdGrdIncomingCall is
' accepted on it through vsuao. After that, the form-wide incoming-call arrays are compacted to
' drop that call, and the routing history and queue records are written. FindCustomerOrderToday
' and FindExtensionStatusACD each run a stored procedure over ODBC when both SQL Server flags
' equal 1, and a parameterised OleDb text query otherwise. TimerTickTransfer paces refreshes of
' the queue list, and TimerRemember steps through pending callback reminders one entry at a time.
Imports AxVAXSIPUSERAGENTOCXLib
Imports System.IO.Ports

Imports System.Threading.Thread
Imports Microsoft.office.Interop


Imports System.IO
Imports System.ComponentModel

Imports System.Drawing.Printing
Imports System.Threading
Imports System.Threading.Timer
Imports System.Data.Odbc

Imports System.Data.SqlClient

Partial Public Class frmCMS
    Inherits System.Windows.Forms.Form

#Region " Form Declarations & Variables Initialization "



#End Region

#Region "bulk file attach"


#End Region

    Private Function FindLine() As Integer

        Dim LineNo As Integer = 0
        ' -1 is the "no free line" result that callers test for, and it stays in place if the loop
        ' finds nothing or the catch runs.
        FindLine = -1

        Try

            For LineNo = 0 To vintVoIpSipTotalLine - 1
                ' A busy line is skipped, and so is an idle line that is not open. The first line
                ' passing both tests ends the search, so lower line numbers win.
                If vsuao.IsLineBusy(LineNo) = False And
                        vsuao.IsLineOpen(LineNo) = True Then
                    FindLine = LineNo
                    ' The combo is changed only when it has items, because setting SelectedIndex
                    ' past the end of an empty list throws.
                    If cboLineSel.Items.Count > 0 Then
                        Me.cboLineSel.SelectedIndex = LineNo
                    End If
                    Exit Function
                End If
            Next

        Catch ex As Exception
            UpdateLog("Error 91023 " & ex.Message, CurDir.Trim & "\Logfile.txt")
        End Try

    End Function

    Private Sub RefreshSelectedLine()
        Dim vboolFoundLineBusy As Boolean = False
        Dim vintIdx As Integer = 0

        For LineNo = vintVoIpSipTotalLine - 1 To 0 Step -1
            If Me.vsuao.IsLineBusy(LineNo) = True Then
                vboolFoundLineBusy = True
                If cboLineSel.Items.Count > 0 Then
                    Me.cboLineSel.SelectedIndex = LineNo
                End If
                Exit For
            End If
        Next

        If vboolFoundLineBusy = False Then
            If Me.cboLineSel.Items.Count > 0 Then
                Me.cboLineSel.SelectedIndex = 0
            Else
                Me.cboLineSel.SelectedIndex = -1
            End If
        End If

    End Sub
    ''' <summary>
    ''' Each tick adds one to gmvlongCounterForCallQueueRefresh. Once the counter exceeds
    ''' m_gvlongTimerForCallQueueRefresh, it is zeroed and FillListQueueTimeStatus_DS runs. The test
    ''' is strictly greater, so a threshold of 5 triggers on the sixth counted tick.
    ''' </summary>
    Private Sub TimerTickTransfer_Tick(sender As Object, e As EventArgs) Handles TimerTickTransfer.Tick

        Try

            ' Ticks that arrive while vboolRefreshingCallToQueue is True are not counted, so a
            ' refresh in progress delays the next one instead of stacking it.
            If vboolRefreshingCallToQueue = False Then
                gmvlongCounterForCallQueueRefresh = gmvlongCounterForCallQueueRefresh + 1

                If gmvlongCounterForCallQueueRefresh > m_gvlongTimerForCallQueueRefresh Then
                    gmvlongCounterForCallQueueRefresh = 0
                    FillListQueueTimeStatus_DS()
                End If
            End If

        Catch ex As Exception
            UpdateLog("Error 91043 " & ex.Message, CurDir.Trim & "\Logfile.txt")
        End Try

    End Sub

    ''' <summary>
    ''' Answers the call in the first row of dgrdGrdIncomingCall, whose cells hold caller id (0),
    ''' caller name (1) and call id (2). The row is removed whether AcceptCall succeeds or not, and
    ''' each outcome is recorded with its own status. Nothing happens when the grid is empty.
    ''' </summary>
    Public Sub fmTAPIExAnswerOnAcdQueueList()

        ' The flag is raised for the whole run, and every exit below lowers it again, including
        ' the early returns and the catch.
        vboolTransferingCallToStationRunning = True

        Dim lSelectedCallerId As String = ""
        Dim lSelectedNameCompanyId As String = ""

        lSelectedCallerId = ""
        lSelectedNameCompanyId = ""

        Dim boolCallDisconnected As Boolean = False

        Dim intStep As Integer
        Dim intListIdx As Integer
        Dim intArrayCounter As Integer
        Dim vstrCallIDAnswerOnIncomingCall As String = ""
        Dim vstrCallerIdAnswerOnIncomingCall As String = ""
        Dim vstrCallerNameAnswerOnIncomingCall As String = ""

        Dim lCallIdSelected As String

        Dim varCallIdTimeStarted As Date

        Dim vvarLineFound As Long = -1
        Dim vstrResult, vstrReasons As String

        Dim S As String = ""
        Dim vstrAgentLoggedIPAddressRemoteDialerOnsite As String = ""

        vstrResult = ""
        vstrReasons = ""

        Try

            ' intStep marks progress through the values 1, 2 and 3, and the catch writes it to the
            ' ACD logs so a failure can be placed before or after the grid row was read.
            intStep = 1
            vstrResult = ""

            If Me.dgrdGrdIncomingCall.RowCount > 0 Then

                intStep = 2

                WriteLogFilesACD("logacd.log", "fmAnswerOnAcdQueueList")
                WriteLogFilesACD("logacd.log", "======================")

                Me.dgrdGrdIncomingCall.Rows(0).Selected = True
                boolCallDisconnected = False

                intStep = 3

                lCallIdSelected = Me.dgrdGrdIncomingCall.Rows(0).Cells(2).Value

                lSelectedCallerId = Me.dgrdGrdIncomingCall.Rows(0).Cells(0).Value
                lSelectedNameCompanyId = Me.dgrdGrdIncomingCall.Rows(0).Cells(1).Value
                vstrCallerIdAnswerOnIncomingCall = lSelectedCallerId
                vstrCallerNameAnswerOnIncomingCall = lSelectedNameCompanyId

                ' The start time is looked up while the call id is at hand, because both outcome
                ' branches pass it to UpdateRecordedCallQueue.
                varCallIdTimeStarted = FindCallIdTimeStarted(lCallIdSelected)

                ' Either setting of vboolPDDialerRunningOnPBx leads to the same FindLine search.
                ' With no free line, the method returns without accepting or removing the row, so
                ' the call stays at the top of the grid.
                If vboolPDDialerRunningOnPBx = True Then

                    vvarLineFound = FindLine()

                    If vvarLineFound = -1 Then
                        S = "NO LINE IS FREE"
                        vboolTransferingCallToStationRunning = False
                        Exit Sub
                    End If
                Else
                    vvarLineFound = FindLine()

                    If vvarLineFound = -1 Then
                        S = "NO LINE IS FREE"
                        vboolTransferingCallToStationRunning = False
                        Exit Sub

                    End If

                End If
                ' The chosen line's slots in the per-line arrays are filled before AcceptCall is
                ' tried, indexed by the line number that FindLine returned.
                vboolAnswerOnIncomingCallInQueue(vvarLineFound) = True
                vstrCallIDAnswerOnIncomingCallInQueue(vvarLineFound) = lCallIdSelected
                vstrCallerIdAnswerOnIncomingCallInQueue(vvarLineFound) = lSelectedCallerId.Trim
                vstrCallerNameAnswerOnIncomingCallInQueue(vvarLineFound) = lSelectedNameCompanyId.Trim

                ' Result is a form-level field, and False means vsuao did not accept the call on
                ' that line.
                Result = vsuao.AcceptCall(vvarLineFound, lCallIdSelected, -1, -1)


                ' On failure, ErrorMessages runs, the row is dropped from the grid, and the call
                ' is recorded as DISCONNECTED with 0, an empty string and 0 as the last three
                ' queue-record values. The global incoming-call arrays are not touched on this
                ' path.
                If Result = False Then
                    ErrorMessages()
                    S = "CALL DISCONNECTED"


                    Me.dgrdGrdIncomingCall.Rows(0).Selected = True
                    Me.dgrdGrdIncomingCall.Rows.RemoveAt(0)

                    InsertCallRoutingHistory(lSelectedCallerId,
                                             lSelectedNameCompanyId,
                                             S,
                                             vstrResult,
                                             vstrAgentLoggedIPAddressRemoteDialerOnsite,
                                             vstrReasons,
                                             "DISCONNECTED",
                                             Now(),
                                             Now())

                    UpdateRecordedCallQueue(vstrCallIDAnswerOnIncomingCall,
                                            lCallIdSelected,
                                            varCallIdTimeStarted,
                                            "DISCONNECTED",
                                            "CALL DISCONNECTED",
                                            vstrCallerIdAnswerOnIncomingCall.Trim,
                                            vstrCallerNameAnswerOnIncomingCall.Trim,
                                            vstrResult.Trim,
                                            0,
                                            "",
                                            0)

                    WriteLogFilesACD("logacd.log", "CALL DISCONNECTED " & lSelectedCallerId.Trim & " " & lSelectedNameCompanyId.Trim & " " & lCallIdSelected & " " & vvarLineFound)
                    vboolTransferingCallToStationRunning = False

                    Exit Sub

                Else
                    WriteLogFilesACD("logacd.log", "ACCEPTED CALL " & lSelectedCallerId.Trim & " " & lSelectedNameCompanyId.Trim & " " & lCallIdSelected & " " & vvarLineFound)
                    ' On success, the line is flagged in vboolAnswerOnIncomingCallSkillSetBased
                    ' and the remote-answer and dialer-answering flags are cleared. The row is
                    ' then removed before the arrays are compacted.
                    Me.vboolAnswerOnIncomingCallSkillSetBased(CInt(vvarLineFound)) = True

                    vboolRemoteAnswerOnIncomingCall = False

                    gmboolvarDialerAnsweringCall = False
                    Me.dgrdGrdIncomingCall.Rows(0).Selected = True
                    Me.dgrdGrdIncomingCall.Rows.RemoveAt(0)

                    ' intArrayCounter is one past the next free backup slot. Each kept entry grows
                    ' the backup arrays to UBound = intArrayCounter and fills index
                    ' intArrayCounter - 1. After N kept entries, the arrays hold them at 0..N-1
                    ' plus one spare slot, with UBound = N.
                    intArrayCounter = 1

                    ' The backups start as a single spare slot, so a UBound of 0 afterwards means
                    ' nothing was kept.
                    ReDim gArrayCallIdIncomingCallListBackup(0)
                    ReDim gArrayCallerIdIncomingCallListBackup(0)
                    ReDim gArrayCallerNameIncomingCallListBackup(0)
                    ReDim gArrayRingingIncomingCallListBackup(0)


                    ' The list arrays use the same spare-slot layout, so stopping at UBound - 1
                    ' visits every real entry. Matching is trimmed and case-insensitive, and every
                    ' entry matching the call id is dropped, not only the first. Example: the list
                    ' [A, B, C] plus spare (UBound 3), with B selected, copies A and C to backup
                    ' indices 0 and 1, leaving the backup UBound at 2.
                    For intListIdx = 0 To UBound(gArrayCallIdIncomingCallList) - 1

                        If gArrayCallIdIncomingCallList(intListIdx).Trim.ToUpper = lCallIdSelected.Trim.ToUpper Then
                            ' The matched entry is blanked in place, and it disappears anyway when
                            ' the lists are rebuilt from the backups below.
                            gArrayCallIdIncomingCallList(intListIdx) = ""
                            gArrayCallerIdIncomingCallList(intListIdx) = ""
                            gArrayCallerNameIncomingCallList(intListIdx) = ""

                            gArrayRingingIncomingCallList(intListIdx) = ""
                            Continue For
                        Else
                            ReDim Preserve gArrayCallIdIncomingCallListBackup(intArrayCounter)
                            ReDim Preserve gArrayCallerIdIncomingCallListBackup(intArrayCounter)
                            ReDim Preserve gArrayCallerNameIncomingCallListBackup(intArrayCounter)

                            ReDim Preserve gArrayRingingIncomingCallListBackup(intArrayCounter)

                            gArrayCallIdIncomingCallListBackup(intArrayCounter - 1) = gArrayCallIdIncomingCallList(intListIdx)
                            gArrayCallerIdIncomingCallListBackup(intArrayCounter - 1) = gArrayCallerIdIncomingCallList(intListIdx)
                            gArrayCallerNameIncomingCallListBackup(intArrayCounter - 1) = gArrayCallerNameIncomingCallList(intListIdx)

                            gArrayRingingIncomingCallListBackup(intArrayCounter - 1) = gArrayRingingIncomingCallList(intListIdx)

                            intArrayCounter = intArrayCounter + 1
                        End If
                    Next

                    ' The lists are rebuilt from the backups in order. The first ReDim Preserve
                    ' shrinks each list to two elements and discards the rest, and each later pass
                    ' grows it by one. In the example, the lists end as [A, C] plus spare, with
                    ' UBound 2.
                    intArrayCounter = 1

                    If UBound(gArrayCallIdIncomingCallListBackup) > 0 Then
                        For intListIdx = 0 To UBound(gArrayCallIdIncomingCallListBackup) - 1

                            ReDim Preserve gArrayCallIdIncomingCallList(intArrayCounter)
                            ReDim Preserve gArrayCallerIdIncomingCallList(intArrayCounter)
                            ReDim Preserve gArrayCallerNameIncomingCallList(intArrayCounter)

                            ReDim Preserve gArrayRingingIncomingCallList(intArrayCounter)

                            gArrayCallIdIncomingCallList(intArrayCounter - 1) = gArrayCallIdIncomingCallListBackup(intListIdx)
                            gArrayCallerIdIncomingCallList(intArrayCounter - 1) = gArrayCallerIdIncomingCallListBackup(intListIdx)
                            gArrayCallerNameIncomingCallList(intArrayCounter - 1) = gArrayCallerNameIncomingCallListBackup(intListIdx)
                            gArrayRingingIncomingCallList(intArrayCounter - 1) = gArrayRingingIncomingCallListBackup(intListIdx)

                            intArrayCounter = intArrayCounter + 1
                        Next
                    Else
                        ' When no entry was kept, for example when the list held only the answered
                        ' call, the lists are reset to a single spare slot.
                        ReDim gArrayCallIdIncomingCallList(0)
                        ReDim gArrayCallerIdIncomingCallList(0)
                        ReDim gArrayCallerNameIncomingCallList(0)
                        ReDim gArrayRingingIncomingCallList(0)

                    End If

                    ' The call is recorded with status QUEUE. The queue record also gets 1, the
                    ' line number as text, and 1 as its last three values, where the disconnected
                    ' case passes 0, an empty string and 0.
                    InsertCallRoutingHistory(lSelectedCallerId,
                                             lSelectedNameCompanyId,
                                             S,
                                             vstrResult,
                                             vstrAgentLoggedIPAddressRemoteDialerOnsite,
                                             vstrReasons,
                                             "QUEUE",
                                             Now(),
                                             Now())


                    UpdateRecordedCallQueue(vstrCallIDAnswerOnIncomingCall,
                                            lCallIdSelected,
                                            varCallIdTimeStarted,
                                            "QUEUE",
                                            "QUEUE",
                                            vstrCallerIdAnswerOnIncomingCall.Trim,
                                            vstrCallerNameAnswerOnIncomingCall.Trim,
                                            vstrResult.Trim,
                                            1,
                                            vvarLineFound.ToString.Trim,
                                            1)

                    vboolTransferingCallToStationRunning = False

                    WriteLogFilesACD("logacd.log", "======================")

                End If
            End If

        Catch ex As Exception

            ' Every exception is logged to Logfile.txt. The step number goes to the ACD logs only
            ' when m_gvboolEnabledShowTrnasferCallScreenLog is True.
            UpdateLog("Error 92110 " & ex.Message, CurDir.Trim & "\Logfile.txt")

            vboolTransferingCallToStationRunning = False

            If m_gvboolEnabledShowTrnasferCallScreenLog = True Then
                WriteLogFilesACD("logacd.log", "Message: " & Err.Description & ".[fmtapiexansweronacdlist]" & intStep)
                WriteLogFilesACD("logacderr.log", "Message: " & Err.Description & ".[fmtapiexansweronacdlist]" & intStep)
            End If

        End Try
        ' This line is reached after the success path, after the catch, and when the grid was
        ' empty.
        vboolTransferingCallToStationRunning = False
    End Sub

    ''' <summary>
    ''' Reports whether dtSoRtOd20108 has at least one row for hbPhoneClient dated today. The result
    ''' becomes True only once a reader reports rows, so a blank phone, no match or a failed query
    ''' all give False.
    ''' </summary>
    Function FindCustomerOrderToday(ByVal hbPhoneClient As String) As Boolean

        Dim varCurrentDate As String
        Dim varCurrentDateTo As String

        Dim IntStep As Integer = 3

        Dim lvarSQLstringFields As String = ""

        Dim lvarSQLstringWhere As String = ""
        Dim varSQLstringOrder As String = ""

        Dim varObjSql As String = ""

        Dim strSQLString As String = ""

        Dim varSqlStoredProc As String = ""

        Dim readerCustomerOrderToday As OdbcDataReader
        Dim readerOledbCustomerOrderToday As OleDb.OleDbDataReader

        Dim vboolFoundCustomerOrderToday As Boolean = False

        ' A blank or whitespace-only phone number returns at once, before any connection is
        ' opened.
        If hbPhoneClient.Trim = "" Then
            Return False
        End If

        ' Today's date as eight digits in yyyyMMdd form, which matches the eight-character
        ' @tblValueWhere1 parameter and the style 112 comparison below.
        Dim vstrTodaysDate As String = Now.ToString("yyyyMMdd")

        Try

            ' The stored-procedure route is used only when both flags equal 1. Any other
            ' combination, including SQL Server without stored procedures, falls through to the
            ' OleDb text query.
            If m_gvintWorkingStoreProc_SQLServer_Enabled = 1 And m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then


                ' The procedure takes seven positional values, filled in this order below: table,
                ' field list, two where field/value pairs, and an order clause.
                varSqlStoredProc = "{call spGetSQLTablesDetailFields2ParamDte (?,?,?,?,?,?,?)}"

                Dim vobjCustomerOrderTodayCommand As OdbcCommand
                vobjCustomerOrderTodayCommand = New OdbcCommand(varSqlStoredProc, sqlConncnConEvviTix)

                vobjCustomerOrderTodayCommand.CommandType = CommandType.StoredProcedure

                Dim vObjSqlOdbParameterSQLServer As OdbcParameter


                ' A failure while adding parameters is swallowed, so the procedure is still
                ' executed with whatever parameters were added.
                Try
                    vObjSqlOdbParameterSQLServer = vobjCustomerOrderTodayCommand.Parameters.Add("@tblName", OdbcType.NVarChar, 120)
                    vObjSqlOdbParameterSQLServer.Value = "dtSoRtOd20108"

                    vObjSqlOdbParameterSQLServer = vobjCustomerOrderTodayCommand.Parameters.Add("@tblFieldSelect", OdbcType.NVarChar, 254)
                    vObjSqlOdbParameterSQLServer.Value = "IdOrd,ph,nm,dt"

                    vObjSqlOdbParameterSQLServer = vobjCustomerOrderTodayCommand.Parameters.Add("@tblFieldWhere1", OdbcType.NVarChar, 8)
                    vObjSqlOdbParameterSQLServer.Value = "dt"

                    vObjSqlOdbParameterSQLServer = vobjCustomerOrderTodayCommand.Parameters.Add("@tblValueWhere1", OdbcType.NVarChar, 8)
                    vObjSqlOdbParameterSQLServer.Value = vstrTodaysDate.Trim

                    vObjSqlOdbParameterSQLServer = vobjCustomerOrderTodayCommand.Parameters.Add("@tblFieldWhere2", OdbcType.NVarChar, 128)
                    vObjSqlOdbParameterSQLServer.Value = "ph"

                    vObjSqlOdbParameterSQLServer = vobjCustomerOrderTodayCommand.Parameters.Add("@tblValueWhere2", OdbcType.NVarChar, 128 + 32)
                    vObjSqlOdbParameterSQLServer.Value = hbPhoneClient.Trim

                    vObjSqlOdbParameterSQLServer = vobjCustomerOrderTodayCommand.Parameters.Add("@tblorder", OdbcType.NVarChar, 128 + 32)
                    vObjSqlOdbParameterSQLServer.Value = "IdOrd desc"

                Catch ex As Exception


                End Try
                Try
                    sqlConncnConEvviTix.Open()
                    readerCustomerOrderToday = vobjCustomerOrderTodayCommand.ExecuteReader()

                    ' Only HasRows is checked and no row is read, because the existence of a row
                    ' is the whole answer.
                    If readerCustomerOrderToday.HasRows = True Then

                        vboolFoundCustomerOrderToday = True

                    Else
                        vboolFoundCustomerOrderToday = False
                    End If

                    ' The shared connection is closed on both the normal and the error path, since
                    ' opening an already open connection would throw on the next call.
                    sqlConncnConEvviTix.Close()

                Catch ex As Exception
                    UpdateLog("Error 94010 " & ex.Message, CurDir.Trim & "\Logfile.txt")

                    sqlConncnConEvviTix.Close()

                End Try
                IntStep = 7
                ' The ODBC route returns here and never reaches the OleDb code.
                Return (vboolFoundCustomerOrderToday)
            Else
                IntStep = 8
            End If

            ' varCurrentDateTo holds today in the format that FormatDateInUse produces, and it is
            ' used only in the comparison for database type 0.
            varCurrentDate = FormatDateInUse(Now)
            varCurrentDateTo = FormatDateInUse(Now)

            IntStep = 11

            lvarSQLstringFields = "select IdOrd,ph,nm,dt from dtSoRtOd20108"


            ' For type 0, the formatted date is concatenated directly into the WHERE clause.
            ' Otherwise dt is converted with SQL Server style 112, which renders a date as
            ' yyyymmdd, and compared with vstrTodaysDate in quotes.
            If m_gvintWorkingDatabaseType_SQLServer_Access = 0 Then
                lvarSQLstringWhere = " Where dt = " & varCurrentDateTo
            Else

                lvarSQLstringWhere = " Where convert(nvarchar(8),dt,112) = '" & vstrTodaysDate & "'"
            End If

            ' The phone value is bound positionally to this placeholder, since OleDb ignores the
            ' parameter name given when it is added.
            lvarSQLstringWhere = lvarSQLstringWhere & " and ph = ?"

            IntStep = 19

            varSQLstringOrder = " order by IdOrd desc "

            IntStep = 20

            strSQLString = lvarSQLstringFields & lvarSQLstringWhere & varSQLstringOrder


            IntStep = 21

            varObjSql = ""

            Try
                ' A new connection object is built from gStrConnectionStringDB1 on each call and
                ' stored in the form field OledbConnEvviTix1.
                OledbConnEvviTix1 = New OleDb.OleDbConnection(gStrConnectionStringDB1)
            Catch ex As Exception

            End Try

            Dim commandCustomerOrderToday As OleDb.OleDbCommand
            commandCustomerOrderToday = New OleDb.OleDbCommand(strSQLString, OledbConnEvviTix1)
            commandCustomerOrderToday.CommandType = CommandType.Text
            commandCustomerOrderToday.Parameters.AddWithValue("@ph", hbPhoneClient.Trim)


            Try
                OledbConnEvviTix1.Open()
                readerOledbCustomerOrderToday = commandCustomerOrderToday.ExecuteReader()


                If readerOledbCustomerOrderToday.HasRows = True Then

                    vboolFoundCustomerOrderToday = True

                Else
                    vboolFoundCustomerOrderToday = False
                End If

                OledbConnEvviTix1.Close()
            Catch ex As Exception

                UpdateLog("Error 91010 " & ex.Message, CurDir.Trim & "\Logfile.txt")

                OledbConnEvviTix1.Close()
            End Try
        Catch ex As Exception
            ' An outer failure is logged under its own code, and the result stays False unless a
            ' reader had already reported rows.
            UpdateLog("Error 92114 " & ex.Message, CurDir.Trim & "\Logfile.txt")

        End Try

        Return (vboolFoundCustomerOrderToday)

    End Function

    ''' <summary>
    ''' Returns the trimmed sttus value for extension fesExtension in group fesGroupName on host
    ''' fesHostName. It returns an empty string when nothing matches, when the value is null or
    ''' empty, or when a query fails. It uses the ODBC stored procedure only when both SQL Server
    ''' flags equal 1, and the OleDb text query otherwise.
    ''' </summary>
    Public Function FindExtensionStatusACD(ByVal fesExtension As String,
                                           ByVal fesGroupName As String,
                                           ByVal fesHostName As String) As String

        Dim varSQLstringFields As String = ""
        Dim varSQLstringWhere As String = ""

        Dim strSQLString As String = ""

        Dim varReader As OdbcDataReader
        Dim varReaderOledb As OleDb.OleDbDataReader
        Dim intStep As Integer = 0

        Dim varSqlStoredProc As String = ""

        Dim varExtStatus As String = ""

        Try

            intStep = 0


            If m_gvintWorkingStoreProc_SQLServer_Enabled = 1 And m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then

                ' The procedure receives three positional values in this order: group name,
                ' extension, host name.
                varSqlStoredProc = "{call spGetSQLAgentsttsSttn70101ForAcdExtStatusVWR2 (?,?,?)}"

                Dim varCommand As OdbcCommand
                varCommand = New OdbcCommand(varSqlStoredProc, sqlConncnConEvviTixStatus)

                varCommand.CommandType = CommandType.StoredProcedure

                Dim varParameter As OdbcParameter

                Try
                    varParameter = varCommand.Parameters.Add("@GrpNm", OdbcType.NVarChar, 80)
                    varParameter.Value = fesGroupName.Trim


                    varParameter = varCommand.Parameters.Add("@usrExt", OdbcType.NVarChar, 20)
                    varParameter.Value = fesExtension.Trim

                    varParameter = varCommand.Parameters.Add("@hstnm", OdbcType.NVarChar, 8)
                    varParameter.Value = fesHostName.Trim

                Catch ex As Exception

                End Try


                Try
                    sqlConncnConEvviTixStatus.Open()
                    varReader = varCommand.ExecuteReader()

                    intStep = 4

                    If varReader.HasRows = True Then
                        intStep = 9
                        ' Every row is read and each one overwrites varExtStatus, so with several
                        ' matching rows the last row returned decides the result. Example: rows
                        ' with sttus "A" and then "" give an empty string.
                        While varReader.Read
                            If Not String.IsNullOrEmpty(varReader.Item("sttus").ToString) Then
                                varExtStatus = varReader.Item("sttus").ToString.Trim
                            Else
                                varExtStatus = ""
                            End If
                        End While
                    End If
                    sqlConncnConEvviTixStatus.Close()

                Catch ex As Exception
                    ' Query errors on this route are not logged. The connection is closed and
                    ' whatever status was read so far is returned.
                    sqlConncnConEvviTixStatus.Close()
                End Try
                Return varExtStatus.Trim
            Else
                intStep = 7
            End If

            varSQLstringFields = "Sttus"


            ' Only rows whose Oln equals -1 are considered. The three placeholders are bound in
            ' the order GrpNm, usrExt, hstnm, which must match the AddWithValue calls below
            ' because OleDb binds by position.
            varSQLstringWhere = " where Oln = -1 "
            varSQLstringWhere = varSQLstringWhere & " and GrpNm = ?"
            varSQLstringWhere = varSQLstringWhere & " and usrExt = ?"
            varSQLstringWhere = varSQLstringWhere & " and hstnm = ?"

            ' The statement text goes into the form-level sqlString field rather than a local
            ' variable, so it remains there after the call.
            sqlString = "Select " & varSQLstringFields & " from dtLmSttn70101 " & varSQLstringWhere

            Try
                OledbConnEvviTix4 = New OleDb.OleDbConnection(gStrConnectionStringDB1)
            Catch ex As Exception

            End Try

            Dim command As OleDb.OleDbCommand
            command = New OleDb.OleDbCommand(sqlString, OledbConnEvviTix4)
            command.CommandType = CommandType.Text
            command.Parameters.AddWithValue("@GrpNm", Trim(fesGroupName))
            command.Parameters.AddWithValue("@usrExt", Trim(fesExtension))
            command.Parameters.AddWithValue("@hstnm", Trim(fesHostName))


            Try
                OledbConnEvviTix4.Open()
                varReaderOledb = command.ExecuteReader()

                intStep = 4

                If varReaderOledb.HasRows = True Then
                    intStep = 9
                    While varReaderOledb.Read
                        If Not String.IsNullOrEmpty(varReaderOledb.Item("sttus").ToString) Then
                            ' This route stores the value as read and relies on the Trim at the
                            ' final return to strip spaces.
                            varExtStatus = varReaderOledb.Item("sttus")
                        Else
                            varExtStatus = ""
                        End If
                    End While
                End If
                OledbConnEvviTix4.Close()

                varReaderOledb.Close()
            Catch ex As Exception
                OledbConnEvviTix4.Close()
            End Try

        Catch ex As Exception
            UpdateLog("Error 92116 " & ex.Message, CurDir.Trim & "\Logfile.txt")

        End Try

        Return varExtStatus.Trim

    End Function

    Private Function FindUserExtFromAgentStatusList(ByVal pUsrExt As String) As Boolean

        Dim intStep As Integer = 0

        FindUserExtFromAgentStatusList = False

        Try

        Catch ex As Exception
            UpdateLog("Error 92117 " & ex.Message, CurDir.Trim & "\Logfile.txt")
        End Try

    End Function
    ''' <summary>
    ''' Shows one pending callback at a time in lblDisplayInfo. Every vintReminderCallBackTimeCount
    ''' ticks, the entry at vintReminderCallBackTimeIndex is shown and the index moves on. The six
    ''' callback arrays are read in parallel at the same index, so their bounds must match.
    ''' </summary>
    Private Sub TimerRemember_Tick(sender As Object, e As EventArgs) Handles TimerRemember.Tick


        ' The timer is stopped while the handler runs and restarted at its end. Every step in
        ' between sits inside its own Try, so the restart is always reached.
        TimerRemember.Enabled = False

        Dim vstrCallerId As String = ""
        Dim vstrCallerName As String = ""
        Dim vstrAgentName As String = ""
        Dim vstrAgentId As String = ""
        Dim vstrDescriptionStatus As String = ""
        Dim vstrTimeToCall As String = ""

        Try

            vintReminderCallBackTimeCounter = vintReminderCallBackTimeCounter + 1

            If vstrArrayPhoneCallBack Is Nothing = False Then

                ' Example: with a count of 3, the counter reaches 3 on the third tick, a reminder
                ' is shown and the counter returns to 0, which gives one reminder every three
                ' ticks.
                If vintReminderCallBackTimeCounter >= vintReminderCallBackTimeCount Then

                    vintReminderCallBackTimeCounter = 0

                    If vintReminderCallBackTimeIndex <= UBound(vstrArrayPhoneCallBack) Then

                        vstrCallerId = vstrArrayPhoneCallBack(vintReminderCallBackTimeIndex)
                        vstrCallerName = vstrArrayNameCallBack(vintReminderCallBackTimeIndex)
                        vstrAgentName = vstrArrayAgentNameCallBack(vintReminderCallBackTimeIndex)
                        vstrAgentId = vstrArrayAgentIdCallBack(vintReminderCallBackTimeIndex)
                        vstrDescriptionStatus = vstrArrayStatusCallBack(vintReminderCallBackTimeIndex)
                        vstrTimeToCall = vstrArrayTimeToCallCallBack(vintReminderCallBackTimeIndex)
                        ' The agent is reminded of the callback: phone, name and time to call.
                        If vstrCallerId <> "" Then
                            lblDisplayInfo.Text = "Call back " & vstrCallerId & " " & vstrCallerName & " " & vstrTimeToCall
                        End If
                    End If

                    ' The arrays use the spare-slot layout, so the walk ends once the index
                    ' reaches UBound. Example: with UBound 3, entries 0, 1 and 2 are shown. The
                    ' index then becomes 3 and is reset to 0, the arrays are cut to a single slot,
                    ' and ShowTodayCallBackPending is called. With UBound 0, the single empty slot
                    ' shows nothing and the reset happens on the same tick.
                    vintReminderCallBackTimeIndex = vintReminderCallBackTimeIndex + 1

                    If vintReminderCallBackTimeIndex >= UBound(vstrArrayPhoneCallBack) Then
                        vintReminderCallBackTimeIndex = 0

                        ReDim vstrArrayPhoneCallBack(0)
                        ReDim vstrArrayNameCallBack(0)
                        ReDim vstrArrayAgentNameCallBack(0)
                        ReDim vstrArrayAgentIdCallBack(0)
                        ReDim vstrArrayStatusCallBack(0)
                        ReDim vstrArrayTimeToCallCallBack(0)

                        ShowTodayCallBackPending()

                    End If
                End If
            End If

        Catch ex As Exception

        End Try

        If Me.WindowState = FormWindowState.Minimized Then
            Try
                If vboolExitAuxPhoneRemoteFromDialogBox = True Then
                End If
            Catch ex As Exception

            End Try
        Else
            Try
                If IsforegroundwAppName("miroZa") = False Then
                    Try
                        If vboolExitAuxPhoneRemoteFromDialogBox = True Then
                        End If
                    Catch ex As Exception

                    End Try
                ElseIf Isforegroundw("EvviTix - Aux Phone") = False Then
                    If Isforegroundw("Find Contact") = False And Isforegroundw("Add Contact") = False Then
                    End If
                Else
                    Application.OpenForms.OfType(Of frmCMS).Any()
                End If
            Catch ex As Exception

            End Try
        End If

        TimerRemember.Enabled = True

    End Sub

End Class
