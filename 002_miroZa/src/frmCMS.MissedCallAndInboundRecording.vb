' Keeps per-line records for inbound calls on the form. One method writes a call-record row for a
' rejected or missed call. The other builds the folder and base file name for the line's inbound
' recording. Both read and write per-line arrays by line index: the row writer uses
' cboLineSel.SelectedIndex, and the path builder takes the line as a parameter, so every array
' must hold an entry for each line the combo offers. The row writer uses the shared connections in
' ModuloConexion, opening and closing each one around a single command. Failures in either method
' go to Logfile.txt in the current directory and are not raised to the caller.
Imports System.Data.Odbc
Imports System.Data.OleDb
Imports System.IO

Partial Public Class frmCMS
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Writes one row for a rejected or missed inbound call on the line selected in cboLineSel.
    ''' A working database type of 1 calls a stored procedure over ODBC and returns. Otherwise
    ''' the row is inserted into the local table dtLmCRcd70110 over OLE DB. A failed write is
    ''' logged to Logfile.txt, and the row is then missing.
    ''' </summary>
    Public Sub SaveRecordedCallDurationRejectedMissedCall( _
                ByVal psrcCallerId As String, _
                ByVal psrcCallId As String, _
                ByVal pdteAgentStart As Date, _
                ByVal pdteAgentEnd As Date, _
                ByVal pstrAgentId As String, _
                ByVal pstrAgentName As String, _
                ByVal pstrStation As String, _
                ByVal pstrCampaign As String, _
                ByVal pstrUserAccionIncCall As String, _
                   ByVal pTypeMultiCpny As Boolean, _
                   ByVal pCpnyID As Integer)
        ' Several of these locals are never reassigned below and go into the row as constants:
        ' strTotDurat stays "00:00:00", strContactName stays "NONAME", strCallType stays
        ' "Inbound", and strGroup and strStation stay empty.
        Dim strSql As String = ""
        Dim vStrFldName As String = ""
        Dim vStrFldVal As String = ""
        Dim lstFldVal As New List(Of String)
        Dim vboolAddrFound As Boolean = False
        Dim vintCreditScore As Integer = 0
        Dim vdblCreditLim As Double = 0.0
        Dim vStrCrdtFind As String = ""
        Dim strCity As String = ""
        Dim strTotDurat As String = "00:00:00"
        Dim strPhoneClient As String = psrcCallerId.Trim
        Dim strContactName As String = "NONAME"
        Dim strCallType As String = "Inbound"
        Dim strAccion As String = pstrUserAccionIncCall.Trim
        Dim strGroup As String = ""
        Dim strStation As String = ""
        Dim strIncDurat As String = ""
        Dim intDatabaseType As Integer = 0
        Dim clngStatusId As Long = -1
        Dim clngStatusUserAccionSystemId As Long = -1
        Dim clngIncomingAgentReasonId As Long = -1
        Dim clngAgentWrapupTimeCallTypeOutbCall As Long = -1
        Dim strCampaign As String = ""
        Dim idDestination1 As Integer = 0
        Dim intIdTipDoc As Integer = 0
        Dim strAppldirformnm As String = ""

        Dim lngIDCustomerCallOrderName As Long
        ' A return of -1 is taken as not found; the fallback below then uses the form-wide id, but
        ' only when that id is not -1 as well.
        lngIDCustomerCallOrderName = FindIDCallOrderName(ModuloConexion.sqlConncnConEvviTix5)

        If lngIDCustomerCallOrderName = -1 AndAlso m_gvlngIDCustomerCallOrderName <> -1 Then
            lngIDCustomerCallOrderName = m_gvlngIDCustomerCallOrderName
        End If

        ' The chosen id is kept in a form field because the ODBC path reads it from there for
        ' @idCstNm.
        m_vlngIDCustomerCallOrderName = lngIDCustomerCallOrderName

        ' A failed lookup leaves the station and campaign ids at 0, the lookups' not-found value.
        m_vlngStationUniqueID = 0
        m_vlngCampaignUniqueID = 0
        ' Both lookups share one Try. If the station lookup throws, the campaign lookup is skipped
        ' and its id stays 0.
        Try
            m_vlngStationUniqueID = GetStationUniqueID(varStationOnSales.Trim)
            m_vlngCampaignUniqueID = GetCampaignUniqueID(gvarDialerCampaignSelected.Trim)
        Catch ex As Exception

        End Try

        Try
            intDatabaseType = 2
            ' The net effect is that the flag is False after every call, whatever its earlier
            ' value.
            If vboolStatusCampaingFromDispositioningDone Then
                vboolStatusCampaingFromDispositioningDone = False
            End If
            ' strCampaign holds the dialer's automatic status text, not a campaign name. Its id is
            ' looked up later and sent as the disposition id.
            strCampaign = varStrStatusUserAccionFromDialerAuto.Trim
            If strAppldirformnm.Trim = "" Then
                strAppldirformnm = varStrStatusUserAccionFromDialerAuto.Trim
            End If

            ' A line with no client status yet is seeded with the dialer's automatic status, so
            ' the status-id lookup below has text to work on.
            If varPDStatusClientCallingNow(cboLineSel.SelectedIndex).Trim = "" Then
                varPDStatusClientCallingNow(cboLineSel.SelectedIndex) = varStrStatusUserAccionFromDialerAuto.Trim
            End If

            Try
                ' Each elapsed-time string keeps only its first eight characters. A result shorter
                ' than eight makes Substring throw, and the catch then sets both durations to
                ' "00:00:00". If the first duration fails, the second is never computed.
                m_vstrRecordingPreIncomingCallDuration(cboLineSel.SelectedIndex) = ElapsedTimeMS(m_vdteIncomingCallAgentStartTime(cboLineSel.SelectedIndex), m_vdteIncomingCallAgentEndTime(cboLineSel.SelectedIndex))

                m_vstrRecordingPreIncomingCallDuration(cboLineSel.SelectedIndex) = m_vstrRecordingPreIncomingCallDuration(cboLineSel.SelectedIndex).Substring(0, 8)
                strIncDurat = ElapsedTimeMS(pdteAgentStart, pdteAgentEnd)
                strIncDurat = strIncDurat.Substring(0, 8)
            Catch ex As Exception
                m_vstrRecordingPreIncomingCallDuration(cboLineSel.SelectedIndex) = "00:00:00"
                strIncDurat = "00:00:00"
            End Try

            ' Turns a Nothing call id into an empty string, so later Trim calls on this entry
            ' cannot fail on Nothing.
            If String.IsNullOrEmpty(m_vStrIncomingCallAgentCallId(cboLineSel.SelectedIndex)) Then
                m_vStrIncomingCallAgentCallId(cboLineSel.SelectedIndex) = ""
            End If

            ' All five lookups share one Try, in this order. A throw keeps that id and every later
            ' one at its starting value: -1 for the status ids and 0 for idDestination1. The row
            ' is still written with those values.
            Try
                clngStatusId = FindIDStatusUserAccion(varPDStatusClientCallingNow(cboLineSel.SelectedIndex).Trim)
                clngStatusUserAccionSystemId = FindIDStatusUserAccion(varStrStatusUserAccionFromDialerAuto.Trim)
                clngIncomingAgentReasonId = FindIDStatusUserAccion(m_vStrIncomingCallAgentResult(cboLineSel.SelectedIndex).Trim)
                ' The call-type id comes straight from the line's inbound wrap-up setting, with no
                ' lookup.
                clngAgentWrapupTimeCallTypeOutbCall = m_vintAgentWrapupTimeCallTypeInbound(cboLineSel.SelectedIndex)
                idDestination1 = FindIDStatusUserAccion(strCampaign.Trim)
            Catch ex As Exception

            End Try

            Try
                ' Type 1 writes through the ODBC stored procedure and returns. Any other value
                ' falls through to the OLE DB insert further down.
                If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
                    intDatabaseType = 443
                    If pTypeMultiCpny = True Then
                        ' The multi-company procedure has one more placeholder (21 against 20) for
                        ' the @CpnyID parameter added at the end. The placeholder count must match
                        ' the number of parameters added.
                        strSql = "{call spInsertSQLTable70110CllRcdngR9v2Cpny (?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?)}"
                    Else
                        strSql = "{call spInsertSQLTable70110CllRcdngR9v2 (?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?)}"
                    End If

                    Dim OdbcComm1 As Odbc.OdbcCommand
                    OdbcComm1 = New Odbc.OdbcCommand(strSql, ModuloConexion.sqlConncnConCallCenterDEx)
                    OdbcComm1.CommandType = CommandType.StoredProcedure

                    Try
                        Dim oleParam As Odbc.OdbcParameter

                        ' ODBC binds parameters by position, not by name, so these Add calls must
                        ' stay in the procedure's argument order. The Azure block below also
                        ' depends on this order for its indexes.
                        oleParam = OdbcComm1.Parameters.Add("@ph", OdbcType.NVarChar, 30)
                        oleParam.Value = strPhoneClient.Trim

                        oleParam = OdbcComm1.Parameters.Add("@slsmId", OdbcType.NVarChar, 6)
                        oleParam.Value = pstrAgentId.Trim

                        strCity = Now.ToString("yyyyMMdd")
                        oleParam = OdbcComm1.Parameters.Add("@dt", OdbcType.DateTime)
                        ' The record date is the current time, but the OLE DB path uses the agent
                        ' end time for its date.
                        oleParam.Value = Now

                        strCity = pdteAgentStart.ToString("HH:mm:ss")
                        oleParam = OdbcComm1.Parameters.Add("@tm", OdbcType.DateTime)
                        oleParam.Value = pdteAgentStart

                        oleParam = OdbcComm1.Parameters.Add("@tmIni", OdbcType.NVarChar, 8)
                        oleParam.Value = "00:00:00"

                        oleParam = OdbcComm1.Parameters.Add("@tmFin", OdbcType.NVarChar, 8)
                        oleParam.Value = "00:00:00"

                        oleParam = OdbcComm1.Parameters.Add("@tmDur", OdbcType.NVarChar, 50)
                        ' The talk duration sent is always "00:00:00", since strTotDurat is never
                        ' changed.
                        oleParam.Value = strTotDurat

                        oleParam = OdbcComm1.Parameters.Add("@Pthflenm", OdbcType.NVarChar, 154)
                        ' The path argument gets strStation, which is still empty here, so no
                        ' recording file is stored for this row.
                        oleParam.Value = strStation.Trim

                        strCity = pdteAgentEnd.ToString("HH:mm:ss")
                        oleParam = OdbcComm1.Parameters.Add("@InctmIni", OdbcType.DateTime)
                        ' Both incoming start and incoming end get the agent end time. The real
                        ' span is in @InctmDur.
                        oleParam.Value = pdteAgentEnd

                        oleParam = OdbcComm1.Parameters.Add("@InctmFin", OdbcType.DateTime)
                        oleParam.Value = pdteAgentEnd

                        oleParam = OdbcComm1.Parameters.Add("@InctmDur", OdbcType.NVarChar, 50)
                        oleParam.Value = strIncDurat

                        oleParam = OdbcComm1.Parameters.Add("@cllid", OdbcType.NVarChar, 160)
                        oleParam.Value = psrcCallId.Trim

                        oleParam = OdbcComm1.Parameters.Add("@idCstNm", OdbcType.Numeric)
                        oleParam.Value = m_vlngIDCustomerCallOrderName

                        oleParam = OdbcComm1.Parameters.Add("@idSttn", OdbcType.Numeric)
                        oleParam.Value = m_vlngStationUniqueID

                        oleParam = OdbcComm1.Parameters.Add("@idCmpgn", OdbcType.Numeric)
                        oleParam.Value = m_vlngCampaignUniqueID

                        oleParam = OdbcComm1.Parameters.Add("@idsttus", OdbcType.Numeric)
                        oleParam.Value = clngStatusId

                        oleParam = OdbcComm1.Parameters.Add("@idUsrAcc", OdbcType.Numeric)
                        oleParam.Value = clngStatusUserAccionSystemId

                        oleParam = OdbcComm1.Parameters.Add("@idCllTp", OdbcType.Numeric)
                        oleParam.Value = clngAgentWrapupTimeCallTypeOutbCall

                        oleParam = OdbcComm1.Parameters.Add("@idIncSttus", OdbcType.Numeric)
                        oleParam.Value = clngIncomingAgentReasonId

                        oleParam = OdbcComm1.Parameters.Add("@idDsptn", OdbcType.Numeric)
                        oleParam.Value = idDestination1

                        If pTypeMultiCpny = True Then
                            oleParam = OdbcComm1.Parameters.Add("@CpnyID", OdbcType.Int)
                            oleParam.Value = pCpnyID
                        End If
                    Catch ex As Exception
                        ' A failure while building the parameters disposes the command and leaves
                        ' without logging and without writing a row.
                        OdbcComm1.Dispose()
                        Exit Sub
                    End Try

                    ' Indexes 2, 3, 8 and 9 are the four DateTime parameters (@dt, @tm, @InctmIni,
                    ' @InctmFin) in the order they were added. Scale 7 sets how many
                    ' fractional-second digits they carry.
                    If m_vboolEnabledSQLAzureDbLocal Then
                        OdbcComm1.Parameters(2).Scale = 7 'for AZURESQL 20170421
                        OdbcComm1.Parameters(3).Scale = 7 'for AZURESQL 20170421
                        OdbcComm1.Parameters(8).Scale = 7 'for AZURESQL 20170421
                        OdbcComm1.Parameters(9).Scale = 7 'for AZURESQL 20170421
                    End If

                    Try
                        ' The shared connection is opened and closed around this single call,
                        ' so it must be closed on entry. An already-open connection makes Open
                        ' throw, and the row is then skipped with the error logged.
                        ModuloConexion.sqlConncnConCallCenterDEx.Open()
                        OdbcComm1.ExecuteNonQuery()
                        ModuloConexion.sqlConncnConCallCenterDEx.Close()
                    Catch ex As Exception
                        UpdateLog("Error 640001 " & ex.Message, CurDir.Trim & "\Logfile.txt")
                        ' The connection is closed again on failure, so the next call can open it.
                        ModuloConexion.sqlConncnConCallCenterDEx.Close()
                    End Try
                    intDatabaseType = 450
                    ' Ends the method here so the ODBC row is not written a second time through
                    ' OLE DB.
                    Return
                End If

                ' The OLE DB insert builds a column list and a value list side by side. Values
                ' from callers go in as "?" placeholders, with their text added to lstFldVal in
                ' the same order. OLE DB binds positionally, so the two must stay in step. Fixed
                ' values are written straight into the SQL in single quotes.
                vStrFldName += ",ph"
                vStrFldVal += ",?"
                lstFldVal.Add(strPhoneClient.Trim)

                vStrFldName += ",nm"
                vStrFldVal += ",'" & strContactName.Trim & "'"

                vStrFldName += ",CllTp"
                vStrFldVal += ",'" & strCallType.Trim & "'"

                vStrFldName += ",SlsmId"
                vStrFldVal += ",?"
                lstFldVal.Add(pstrAgentId.Trim)

                vStrFldName += ",slsmn"
                vStrFldVal += ",?"
                lstFldVal.Add(pstrAgentName.Trim)

                vStrFldName += ",Cab"
                vStrFldVal += ",?"
                lstFldVal.Add(pstrStation.Trim)

                vStrFldName += ",Grp"
                vStrFldVal += ",'" & strGroup.Trim & "'"

                vStrFldName += ",sttus"
                vStrFldVal += ",?"
                lstFldVal.Add(strAccion.Trim)

                vStrFldName += ",Cmpng"
                vStrFldVal += ",?"
                lstFldVal.Add(pstrCampaign.Trim)

                vStrFldName += ",usrAcc"
                vStrFldVal += ",?"
                lstFldVal.Add(strAccion.Trim)

                ' The date goes in unquoted, exactly as FormatDateInUse returns it for the agent
                ' end time. The result is also kept in the form-wide m_gvstrTodayDate.
                m_gvstrTodayDate = FormatDateInUse(pdteAgentEnd)
                vStrFldName += ",dt"
                vStrFldVal += "," & m_gvstrTodayDate

                vStrFldName += ",tm"
                vStrFldVal += ",'" & pdteAgentEnd.ToString("HH:mm:ss") & "'"

                vStrFldName += ",tmIni"
                vStrFldVal += ",'00:00:00'"

                vStrFldName += ",tmFin"
                vStrFldVal += ",'00:00:00'"

                vStrFldName += ",tmDur"
                vStrFldVal += ",'" & strTotDurat & "'"

                ' hh, mm and ss are cut from the duration text. For example, "01:02:03" gives Left
                ' 2 = "01", Mid from 4 for 2 = "02" and Right 2 = "03". Here they are always "00".
                vStrFldName += ",hh"
                vStrFldVal += ",'" & Microsoft.VisualBasic.Left(strTotDurat, 2) & "'"

                vStrFldName += ",mm"
                vStrFldVal += ",'" & Mid(strTotDurat, 4, 2) & "'"

                vStrFldName += ",ss"
                vStrFldVal += ",'" & Microsoft.VisualBasic.Right(strTotDurat, 2) & "'"

                vStrFldName += ",Pthflenm"
                vStrFldVal += ",''"

                vStrFldName += ",InctmIni"
                ' As in the ODBC path, incoming start and end both hold the agent end time, as
                ' HH:mm:ss.
                vStrFldVal += ",'" & pdteAgentEnd.ToString("HH:mm:ss") & "'"

                vStrFldName += ",InctmFin"
                vStrFldVal += ",'" & pdteAgentEnd.ToString("HH:mm:ss") & "'"

                vStrFldName += ",InctmDur"
                vStrFldVal += ",'" & strIncDurat & "'"

                vStrFldName += ",Incsttus"
                vStrFldVal += ",?"
                lstFldVal.Add(pstrUserAccionIncCall.Trim)

                vStrFldName += ",cllid"
                vStrFldVal += ",?"
                ' The call id is added untrimmed here, while the ODBC path trims it.
                lstFldVal.Add(psrcCallId)

                ' Each piece was added with a leading comma, so the first character is always a
                ' comma. Removing it turns ",ph,nm,..." into "ph,nm,...". The same is done to the
                ' value list below.
                If Microsoft.VisualBasic.Left(vStrFldName.Trim, 1) = "," Then
                    vStrFldName = Microsoft.VisualBasic.Right(vStrFldName.Trim, vStrFldName.Length - 1)
                End If

                If Microsoft.VisualBasic.Left(vStrFldVal.Trim, 1) = "," Then
                    vStrFldVal = Microsoft.VisualBasic.Right(vStrFldVal.Trim, vStrFldVal.Length - 1)
                End If

                ' sqlString is not declared in this method, so the statement is kept in shared
                ' state outside it.
                sqlString = "Insert into dtLmCRcd70110 ( " & vStrFldName & " )  values (" & vStrFldVal & ")"
                Try
                    ' Each call replaces the shared OLE DB connection object with a new one.
                    ' If creation fails, the row is skipped with the error logged.
                    ModuloConexion.OledbConnEvviTix3 = New OleDb.OleDbConnection(gStrConnectionStringDB1)
                Catch ex As Exception
                    UpdateLog("Error 640001 " & ex.Message, CurDir.Trim & "\Logfile.txt")
                    Exit Sub
                End Try

                Dim cmdDb1 As New OleDb.OleDbCommand(sqlString, ModuloConexion.OledbConnEvviTix3)
                cmdDb1.CommandType = CommandType.Text
                ' Each value is bound as a string, in the order collected, to match the "?"
                ' placeholders left to right.
                For Each vStrPrmVal As String In lstFldVal
                    cmdDb1.Parameters.AddWithValue("?", vStrPrmVal)
                Next
                Try
                    ModuloConexion.OledbConnEvviTix3.Open()
                    cmdDb1.ExecuteNonQuery()
                    ModuloConexion.OledbConnEvviTix3.Close()
                Catch ex As Exception
                    UpdateLog("Error 640001 " & ex.Message, CurDir.Trim & "\Logfile.txt")
                    ' The connection is closed on failure as well, so the next call starts from a
                    ' closed connection.
                    ModuloConexion.OledbConnEvviTix3.Close()
                End Try

            Catch exc As Exception
                ' Anything unexpected inside the inner block is thrown again, to be logged by the
                ' outer handler below.
                Throw
            End Try
        Catch ex As Exception
            UpdateLog("Error 640001 " & ex.Message, CurDir.Trim & "\Logfile.txt")
        End Try
    End Sub

    ''' <summary>
    ''' Builds the recording folder and base file name for the given line's inbound call. The folder
    ''' is root\station\agent\InBoundCall\date, where root is vStrPathToRecordCall if that folder
    ''' exists or can be created, and the current directory otherwise. The name joins the client's
    ''' phone and name with the time of day. Any failure is logged, and the line's file name is then
    ''' left as it was.
    ''' </summary>
    Public Sub SetRecordingParamsOnInBound(ByVal srpoiLine As Long)
        Dim vDir As String = ""
        Dim varFile As String = ""
        Dim varRecordFromActiveLine As Boolean = False
        Try
            ' An empty label gives the placeholder folder names "NOSTATION" and "NOAGENT", so the
            ' path never has an empty segment.
            If lblStationInf.Text <> "" Then
                varStation(srpoiLine) = lblStationInf.Text
            Else
                varStation(srpoiLine) = "NOSTATION"
            End If

            If lblUserInf.Text <> "" Then
                varAgentName(srpoiLine) = lblUserInf.Text
            Else
                varAgentName(srpoiLine) = "NOAGENT"
            End If

            'Verify if path exist first

            Try
                ' An empty configured path is not created. An empty path, or a failed create,
                ' gives False here, and the current directory is used instead.
                varRecordFromActiveLine = Directory.Exists(vStrPathToRecordCall.Trim)
                If varRecordFromActiveLine = False AndAlso vStrPathToRecordCall.Trim <> "" Then
                    Directory.CreateDirectory(vStrPathToRecordCall.Trim)
                End If
                varRecordFromActiveLine = Directory.Exists(vStrPathToRecordCall.Trim)
            Catch exdir As Exception

            End Try

            If varRecordFromActiveLine = False Then
                vDir = Directory.GetCurrentDirectory()
                ' "ddMMyyyy" gives day, month and four-digit year with no separators. The fifth of
                ' March gives "0503" followed by the year, so each day gets its own folder.
                varPathDir(srpoiLine) = vDir & "\" & varStation(srpoiLine).Trim & "\" & varAgentName(srpoiLine).Trim & "\InBoundCall\" & Now.ToString("ddMMyyyy")
            Else
                varPathDir(srpoiLine) = vStrPathToRecordCall.Trim & "\" & varStation(srpoiLine).Trim & "\" & varAgentName(srpoiLine).Trim & "\InBoundCall\" & Now.ToString("ddMMyyyy")
            End If


            If Not Directory.Exists(varPathDir(srpoiLine)) Then
                ' CreateDirectory also creates any missing parent folders, such as the station and
                ' agent levels. If it fails, the handler below logs the error and no file name is
                ' set.
                Directory.CreateDirectory(varPathDir(srpoiLine))
            End If

            ' Invalid characters are removed from the stored names first, since the inbound name
            ' becomes part of the file name.
            varPDNameClientCallingNow(srpoiLine) = ClearInvalidCharFromName(varPDNameClientCallingNow(srpoiLine))
            varPDNameClientCallingInboundNow(srpoiLine) = ClearInvalidCharFromName(varPDNameClientCallingInboundNow(srpoiLine))

            ' The name is taken from the inbound name when it is neither blank nor "NONAME", then
            ' from txtClientName, then "NONAME". The phone is taken from the inbound phone when it
            ' is neither blank nor "NOPHONE", then from txtPhoneClient, then the inbound value as
            ' it stands. For example, phone "5551234" with name "NONAME" and a blank name box
            ' gives "5551234NONAME".
            If varPDNameClientCallingInboundNow(srpoiLine).Trim <> "" And varPDNameClientCallingInboundNow(srpoiLine).Trim <> "NONAME" Then
                If varPDPhoneClientCallingInboundNow(srpoiLine).Trim <> "" And varPDPhoneClientCallingInboundNow(srpoiLine).Trim <> "NOPHONE" Then
                    varClientToRecord(srpoiLine) = varPDPhoneClientCallingInboundNow(srpoiLine).Trim & varPDNameClientCallingInboundNow(srpoiLine).Trim
                ElseIf txtPhoneClient.Text <> "" Then
                    varClientToRecord(srpoiLine) = txtPhoneClient.Text & varPDNameClientCallingInboundNow(srpoiLine).Trim
                Else
                    varClientToRecord(srpoiLine) = varPDPhoneClientCallingInboundNow(srpoiLine).Trim & varPDNameClientCallingInboundNow(srpoiLine).Trim
                End If
            Else
                If txtClientName.Text.Trim <> "" Then
                    If varPDPhoneClientCallingInboundNow(srpoiLine).Trim <> "" And varPDPhoneClientCallingInboundNow(srpoiLine).Trim <> "NOPHONE" Then
                        varClientToRecord(srpoiLine) = varPDPhoneClientCallingInboundNow(srpoiLine).Trim & txtClientName.Text.Trim
                    ElseIf txtPhoneClient.Text.Trim <> "" Then
                        varClientToRecord(srpoiLine) = txtPhoneClient.Text.Trim & txtClientName.Text.Trim
                    Else
                        varClientToRecord(srpoiLine) = varPDPhoneClientCallingInboundNow(srpoiLine).Trim & txtClientName.Text.Trim
                    End If
                ElseIf varPDPhoneClientCallingInboundNow(srpoiLine).Trim <> "" And varPDPhoneClientCallingInboundNow(srpoiLine).Trim <> "NOPHONE" Then
                    varClientToRecord(srpoiLine) = varPDPhoneClientCallingInboundNow(srpoiLine).Trim & "NONAME"
                ElseIf txtPhoneClient.Text.Trim <> "" Then
                    varClientToRecord(srpoiLine) = txtPhoneClient.Text.Trim & "NONAME"
                Else
                    varClientToRecord(srpoiLine) = varPDPhoneClientCallingInboundNow(srpoiLine).Trim & "NONAME"
                End If
            End If

            ' "HHmmss" uses a 24-hour clock, so 13:05:09 gives "130509" and 01:05:09 gives
            ' "010509". Now is read again here, apart from the folder date.
            vStrEdFileNameRecordwaveOnInBoundCall(srpoiLine) = varPathDir(srpoiLine) & "\" & varClientToRecord(srpoiLine).Trim & Now.ToString("HHmmss")

        Catch exrp As Exception
            ' The error is logged and not raised, so the caller cannot tell whether the path and
            ' file name were set.
            UpdateLog("Error 650001 " & exrp.Message, CurDir.Trim & "\Logfile.txt")
        End Try
    End Sub

End Class
