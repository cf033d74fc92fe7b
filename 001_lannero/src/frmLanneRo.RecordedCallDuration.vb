' Saves one finished call on a given phone line as a database row. SaveRecordedCallDuration fills
' in a missing client name, phone and status from form controls or placeholder text, works out the
' durations, and turns status texts into numeric IDs. It then either calls a stored procedure over
' ODBC or builds a parameterized INSERT over OLE DB, depending on a global database-type flag.
' Per-line state sits in the parallel arrays declared below, all indexed by the same line number,
' so they must be sized and filled before a save. RestartDialerOnBusyToneDetect stops recording
' and hangs up, setting the dialer action text that SaveRecordedCallDuration reads.
' StartQueryParams loads the search and filter combo boxes.
Imports lannero.ModuloConexion
Imports lannero.modgrl
Imports lannero.ModuloVariables
Imports System.Data.Odbc

Partial Public Class frmLanneRo
    Inherits System.Windows.Forms.Form

    Private m_vintAgentWrapupTimeCallTypeInbound() As Integer 'in seconds
    ''' <summary>
    ''' Agent segment start and end per line; for outbound calls the save overwrites both with the
    ''' recording times before computing the pre-incoming duration.
    ''' </summary>
    Private m_vdteIncomingCallAgentStartTime() As Date
    Private m_vdteIncomingCallAgentEndTime() As Date
    Private m_vStrIncomingCallAgentResult() As String
    ''' <summary>
    ''' Agent-segment duration text, cut to its first eight characters like the recording duration.
    ''' </summary>
    Private m_vstrRecordingPreIncomingCallDuration() As String
    ''' <summary>
    ''' Call id per line; a Nothing entry is turned into "" at save time so the later Trim does not
    ''' fail.
    ''' </summary>
    Private m_vStrIncomingCallAgentCallId() As String

    ''' <summary>
    ''' Inbound and outbound calls keep separate name and phone arrays; the save picks one pair by
    ''' comparing the call type text, case-insensitively, with "inbound".
    ''' </summary>
    Private varPDPhoneClientCallingInboundNow() As String
    Private varPDNameClientCallingInboundNow() As String
    Private varPDPhoneClientCallingNow() As String
    Private varPDNameClientCallingNow() As String
    ''' <summary>
    ''' Status text per line; an empty entry is filled from the dialer status at save time and
    ''' written back, so later saves on that line see it.
    ''' </summary>
    Private varPDStatusClientCallingNow() As String
    Private varPDGroupClientCallingNow() As String

    ''' <summary>
    ''' Recording start and end per line; the start also supplies the date sent to the database.
    ''' </summary>
    Private varRecordingCallStartTime() As Date
    Private varRecordingCallEndTime() As Date
    ''' <summary>
    ''' Duration text per line; the Access path splits it as hh at characters 1–2, mm at 4–5 and ss
    ''' at the last two.
    ''' </summary>
    Private varRecordingCallDuration() As String
    Private varPathFileNameRecordingCallNow() As String


#Region "Methods"
    ''' <summary>
    ''' srcdLineNo indexes every per-line array, so it must be in range for all of them.
    ''' pTypeMultiCpny = 1 selects the procedure with the extra company parameter, which receives
    ''' pCpnyID. lSTRExtNo tracks progress and is appended to the parameter-building error message.
    ''' </summary>
    Public Sub SaveRecordedCallDuration(ByVal srcdLineNo As Long, ByVal pTypeMultiCpny As Integer, ByVal pCpnyID As Integer)
        Dim lSTRExtNo As Integer = 0

        WriteLogFilesCallCenter("------------[Saving Recorded Call. Started. ]----------------")

        lSTRExtNo = 1
        Dim strfields As String = ""
        Dim strvalues As String = ""
        Dim strfieldsvalues As String = ""
        Dim strsql2 As String = ""

        Dim lvarStrNameClientCalling = ""
        Dim lvarStrPhoneClientCalling = ""

        Dim lvarlngIdFndCallOrdrName As Long = 0
        Dim lvarlngClientStatusCampaignID As Long = -1
        Dim lvarlngClientStatusDialerID As Long = -1
        Dim lvarlngIncomingAgentStatusID As Long = -1
        Dim lvarlngAgentWrapupTimeForIncomingCallInSeconds As Long = -1

        Dim lvarStrStatusUserAccionFromDialer As String = ""

        Dim lvarlngAcceptedIDStatusUserAccion As Integer = 0
        Dim lvarlngStatusCampaignFromDispositioningIDStatusUserAccion As Integer = 0
        Dim lvarStrStatusCampaignFromDispositioning As String = ""


        ' The dispositioning status is used once: the flag is cleared so the next save does not
        ' pick up the same text again.
        If vboolStatusCampaingFromDispositioningDone = True Then
            lvarStrStatusCampaignFromDispositioning = varStrStatusCampaingFromDispositioning.Trim
            vboolStatusCampaingFromDispositioningDone = False
        End If

        If varPDStatusClientCallingNow(srcdLineNo) = "" Then
            varPDStatusClientCallingNow(srcdLineNo) = varStrStatusCampaingFromDialerAuto.Trim
        End If

        ' Captured before the global may be replaced further down, so the campaign-status lookup
        ' uses the dialer text as it was on entry. The Access insert reads the global afterwards
        ' and may store the replacement instead.
        lvarStrStatusUserAccionFromDialer = varStrStatusUserAccionFromDialerAuto.Trim


        If String.IsNullOrEmpty(m_vStrIncomingCallAgentCallId(srcdLineNo)) = True Then
            m_vStrIncomingCallAgentCallId(srcdLineNo) = ""
        End If

        ' Inbound name fallback order: stored name, then the client name box, then "NONAME". Only
        ' a blank stored name is replaced, and the result is written back to the array.
        If varCallTypeRecordingCallNow(srcdLineNo).Trim.ToLower = "inbound" Then
            If varPDNameClientCallingInboundNow(srcdLineNo).Trim = "" Then
                If txtClientName.Text.Trim <> "" Then
                    varPDNameClientCallingInboundNow(srcdLineNo) = txtClientName.Text.Trim
                Else
                    varPDNameClientCallingInboundNow(srcdLineNo) = "NONAME"
                End If
            End If
            lvarStrNameClientCalling = varPDNameClientCallingInboundNow(srcdLineNo).Trim
        Else
            ' Outbound names ignore the text box. The emptiness test does not trim, so a
            ' whitespace-only name is kept and ends up as "" after the Trim below.
            If varPDNameClientCallingNow(srcdLineNo) = "" Then
                varPDNameClientCallingNow(srcdLineNo) = "NONAME"
            End If
            lvarStrNameClientCalling = varPDNameClientCallingNow(srcdLineNo).Trim
        End If

        If varCallTypeRecordingCallNow(srcdLineNo).Trim.ToLower = "inbound" Then
            ' The inbound phone box replaces an empty or "NOPHONE" value; with the box blank, an
            ' empty value becomes "NOPHONE".
            If (varPDPhoneClientCallingInboundNow(srcdLineNo) = "" Or varPDPhoneClientCallingInboundNow(srcdLineNo) = "NOPHONE") And txtPhoneClient.Text.Trim <> "" Then
                varPDPhoneClientCallingInboundNow(srcdLineNo) = txtPhoneClient.Text.Trim
            ElseIf varPDPhoneClientCallingInboundNow(srcdLineNo) = "" Then
                varPDPhoneClientCallingInboundNow(srcdLineNo) = "NOPHONE"
            End If
            lvarStrPhoneClientCalling = varPDPhoneClientCallingInboundNow(srcdLineNo).Trim
        Else
            ' The dial box text wins whenever it is not blank; "NOPHONE" fills only an empty number.
            If varPDPhoneClientCallingNow(srcdLineNo) = "" And cmbNumberToDial.Text.Trim <> "" Then
                varPDPhoneClientCallingNow(srcdLineNo) = cmbNumberToDial.Text.Trim
            ElseIf (cmbNumberToDial.Text.Trim <> "") Then
                varPDPhoneClientCallingNow(srcdLineNo) = cmbNumberToDial.Text.Trim
            ElseIf varPDPhoneClientCallingNow(srcdLineNo).Trim = "" Then
                varPDPhoneClientCallingNow(srcdLineNo) = "NOPHONE"
            End If
            lvarStrPhoneClientCalling = varPDPhoneClientCallingNow(srcdLineNo).Trim
        End If

        ' Changes the shared global: an empty dialer action takes the agent result, or "NONE" if
        ' that is blank too.
        If varStrStatusUserAccionFromDialerAuto.Trim = "" Then
            If m_vStrIncomingCallAgentResult(srcdLineNo).Trim <> "" Then
                varStrStatusUserAccionFromDialerAuto = m_vStrIncomingCallAgentResult(srcdLineNo).Trim
            Else
                varStrStatusUserAccionFromDialerAuto = "NONE"
            End If
        End If

        ' Last fallback for either call type: a missing phone takes the dial box text even for
        ' inbound calls.
        If (lvarStrPhoneClientCalling.Trim = "NOPHONE" Or lvarStrPhoneClientCalling.Trim = "") And cmbNumberToDial.Text.Trim <> "" Then
            lvarStrPhoneClientCalling = cmbNumberToDial.Text.Trim
        End If

        ' Failures anywhere in this outer block are logged as 440020 and shown to the user.
        Try
            ' Only the first eight characters are kept, matching an hh:mm:ss layout; text shorter
            ' than eight characters makes Substring throw into the outer handler.
            varRecordingCallDuration(srcdLineNo) = ElapsedTimeMS(varRecordingCallStartTime(srcdLineNo), varRecordingCallEndTime(srcdLineNo))
            varRecordingCallDuration(srcdLineNo) = varRecordingCallDuration(srcdLineNo).Substring(0, 8)

            lSTRExtNo = 5

            ' Outbound calls have no separate agent segment, so their agent times mirror the
            ' recording. The pre-incoming duration then equals the call duration.
            If varCallTypeRecordingCallNow(srcdLineNo).Trim.ToLower = "outbound" Then
                m_vdteIncomingCallAgentStartTime(srcdLineNo) = varRecordingCallStartTime(srcdLineNo)
                m_vdteIncomingCallAgentEndTime(srcdLineNo) = varRecordingCallEndTime(srcdLineNo)
            End If

            m_vstrRecordingPreIncomingCallDuration(srcdLineNo) = ElapsedTimeMS(m_vdteIncomingCallAgentStartTime(srcdLineNo), m_vdteIncomingCallAgentEndTime(srcdLineNo))
            m_vstrRecordingPreIncomingCallDuration(srcdLineNo) = m_vstrRecordingPreIncomingCallDuration(srcdLineNo).Substring(0, 8)

            lSTRExtNo = 6

            WriteLogFilesCallCenter("Setting parameters")

            ' The shared date string is set from the recording start; the Access branch sets it
            ' again the same way.
            m_gvstrTodayDate = FormatDateInUse(varRecordingCallStartTime(srcdLineNo))

            ' Errors inside this block are only logged, as 220001, with no message box.
            Try
                ' If the call-order-name lookup gives -1, the global ID is used unless it is also
                ' -1.
                lvarlngIdFndCallOrdrName = FindIDCallOrderName(sqlConncnConEvviTix5_cllid)

                If lvarlngIdFndCallOrdrName = -1 AndAlso m_gvlngIDCustomerCallOrderName <> -1 Then
                    lvarlngIdFndCallOrdrName = m_gvlngIDCustomerCallOrderName
                End If

                Try
                    ' Station and campaign IDs come from globals when positive; otherwise they are
                    ' looked up by name. Exceptions are ignored, so whatever was already set is
                    ' sent.
                    m_vlngStationUniqueID = ModuloVariables.m_gvlngStationUniqueID
                    If m_vlngStationUniqueID <= 0 Then
                        m_vlngStationUniqueID = GetStationUniqueID(varStationOnSales.Trim)
                    End If

                    m_vlngCampaignUniqueID = ModuloVariables.m_gvlngCampaignUniqueID
                    If m_vlngCampaignUniqueID <= 0 Then
                        m_vlngCampaignUniqueID = GetCampaignUniqueID(gvarDialerCampaignSelected.Trim)
                    End If

                Catch ex As Exception

                End Try


                ' If the ACCEPTED lookup throws, 10 is used as its ID.
                Try
                    lvarlngAcceptedIDStatusUserAccion = FindIDStatusUserAccion("ACCEPTED")
                Catch ex As Exception
                    lvarlngAcceptedIDStatusUserAccion = 10
                End Try

                ' One try covers every lookup, so after a throw the later values keep their
                ' starting values. Note that the dispositioning ID starts at 0, not -1, and is
                ' then not replaced with the ACCEPTED ID below.
                Try
                    lvarlngClientStatusDialerID = FindIDStatusUserAccion(varPDStatusClientCallingNow(srcdLineNo).Trim)

                    lvarlngClientStatusCampaignID = FindIDStatusUserAccion(lvarStrStatusUserAccionFromDialer.Trim)

                    lvarlngIncomingAgentStatusID = FindIDStatusUserAccion(m_vStrIncomingCallAgentResult(srcdLineNo).Trim)

                    lvarlngAgentWrapupTimeForIncomingCallInSeconds = m_vintAgentWrapupTimeCallTypeInbound(srcdLineNo)

                    lvarlngStatusCampaignFromDispositioningIDStatusUserAccion = FindIDStatusUserAccion(lvarStrStatusCampaignFromDispositioning.Trim)

                Catch ex As Exception

                End Try

                ' Any ID left at -1 takes the ACCEPTED ID unless that ID is 1. For example, if
                ' ACCEPTED resolves to 10 and the dialer-status lookup returns -1, 10 is saved.
                If lvarlngAcceptedIDStatusUserAccion <> 1 Then
                    If lvarlngClientStatusDialerID = -1 Then
                        lvarlngClientStatusDialerID = lvarlngAcceptedIDStatusUserAccion
                    End If

                    If lvarlngClientStatusCampaignID = -1 Then
                        lvarlngClientStatusCampaignID = lvarlngAcceptedIDStatusUserAccion
                    End If
                    If lvarlngIncomingAgentStatusID = -1 Then
                        lvarlngIncomingAgentStatusID = lvarlngAcceptedIDStatusUserAccion
                    End If

                    If lvarlngStatusCampaignFromDispositioningIDStatusUserAccion = -1 Then
                        lvarlngStatusCampaignFromDispositioningIDStatusUserAccion = lvarlngAcceptedIDStatusUserAccion
                    End If
                End If

                ' The flag value 1 selects the SQL Server stored-procedure path; any other value
                ' uses the OLE DB insert.
                If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
                    'working with Sql Server database
                    lSTRExtNo = 443

                    Dim cmd1 As OdbcCommand
                    ' The multi-company procedure has 21 placeholders and the other has 20. ODBC
                    ' binds "?" by position, so the Add calls below must follow the procedure's
                    ' parameter order.
                    If pTypeMultiCpny = 1 Then
                        strsql2 = "{call spInsertSQLTable70110CllRcdngR9Cpny (?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?)}"
                    Else
                        strsql2 = "{call spInsertSQLTable70110CllRcdngR9 (?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?)}"
                    End If

                    cmd1 = New OdbcCommand(strsql2, sqlConncnConCallCenterDEx)
                    cmd1.CommandType = CommandType.StoredProcedure
                    Try
                        lSTRExtNo = 501

                        cmd1.Parameters.Add("@ph", OdbcType.NVarChar, 30).Value = lvarStrPhoneClientCalling.Trim
                        cmd1.Parameters.Add("@slsmid", OdbcType.NVarChar, 6).Value = varSalesmanId.Trim

                        varRecordingCallStartTime(srcdLineNo).ToString("yyyyMMdd")

                        ' @dt, @tm and @tmini each receive the full start DateTime, not separate
                        ' date and time parts.
                        cmd1.Parameters.Add("@dt", OdbcType.DateTime).Value = varRecordingCallStartTime(srcdLineNo)

                        lSTRExtNo = 521
                        varRecordingCallStartTime(srcdLineNo).ToString("HH:mm:ss")
                        cmd1.Parameters.Add("@tm", OdbcType.DateTime).Value = varRecordingCallStartTime(srcdLineNo)

                        lSTRExtNo = 522
                        varRecordingCallStartTime(srcdLineNo).ToString("HH:mm:ss")
                        cmd1.Parameters.Add("@tmini", OdbcType.DateTime).Value = varRecordingCallStartTime(srcdLineNo)

                        lSTRExtNo = 523
                        varRecordingCallEndTime(srcdLineNo).ToString("HH:mm:ss")
                        cmd1.Parameters.Add("@tmfin", OdbcType.DateTime).Value = varRecordingCallEndTime(srcdLineNo)

                        lSTRExtNo = 524
                        ' Sends the eight-character duration text, trimmed.
                        cmd1.Parameters.Add("@tmdur", OdbcType.NVarChar, 50).Value = varRecordingCallDuration(srcdLineNo).Trim

                        lSTRExtNo = 525

                        lSTRExtNo = 528

                        cmd1.Parameters.Add("@Pthflenm", OdbcType.NVarChar, 254).Value = varPathFileNameRecordingCallNow(srcdLineNo).Trim

                        lSTRExtNo = 529

                        m_vdteIncomingCallAgentStartTime(srcdLineNo).ToString("HH:mm:ss")
                        cmd1.Parameters.Add("@InctmIni", OdbcType.DateTime).Value = m_vdteIncomingCallAgentStartTime(srcdLineNo)

                        lSTRExtNo = 530
                        m_vdteIncomingCallAgentEndTime(srcdLineNo).ToString("HH:mm:ss")
                        cmd1.Parameters.Add("@InctmFin", OdbcType.DateTime).Value = m_vdteIncomingCallAgentEndTime(srcdLineNo)

                        lSTRExtNo = 531
                        cmd1.Parameters.Add("@InctmDur", OdbcType.NVarChar, 50).Value = m_vstrRecordingPreIncomingCallDuration(srcdLineNo)

                        lSTRExtNo = 532

                        lSTRExtNo = 533
                        cmd1.Parameters.Add("@cllid", OdbcType.NVarChar, 160).Value = m_vStrIncomingCallAgentCallId(srcdLineNo).Trim

                        ' The numeric IDs resolved above, in procedure order; @idCllTp carries the
                        ' wrap-up seconds.
                        cmd1.Parameters.Add("@idCstNm", OdbcType.Numeric).Value = lvarlngIdFndCallOrdrName
                        cmd1.Parameters.Add("@idSttn", OdbcType.Numeric).Value = m_vlngStationUniqueID
                        cmd1.Parameters.Add("@idCmpgn", OdbcType.Numeric).Value = m_vlngCampaignUniqueID
                        cmd1.Parameters.Add("@idsttus", OdbcType.Numeric).Value = lvarlngClientStatusDialerID
                        cmd1.Parameters.Add("@idUsrAcc", OdbcType.Numeric).Value = lvarlngClientStatusCampaignID
                        cmd1.Parameters.Add("@idCllTp", OdbcType.Numeric).Value = lvarlngAgentWrapupTimeForIncomingCallInSeconds
                        cmd1.Parameters.Add("@idIncSttus", OdbcType.Numeric).Value = lvarlngIncomingAgentStatusID

                        cmd1.Parameters.Add("@idDsptn", OdbcType.Numeric).Value = lvarlngStatusCampaignFromDispositioningIDStatusUserAccion

                        If pTypeMultiCpny = 1 Then
                            ' Added last so that it fills the 21st placeholder of the
                            ' multi-company procedure.
                            cmd1.Parameters.Add("@CpnyID", OdbcType.Int).Value = pCpnyID
                        End If
                        lSTRExtNo = 534

                    Catch ex As System.Exception
                        ' If building parameters fails, the command is disposed and the method
                        ' returns without saving, showing the progress marker.
                        cmd1.Dispose()
                        MsgBox("Error: 59890910, " + Err.Description + ". Please contact your system manager. " & lSTRExtNo)
                        Exit Sub
                    End Try


                    ' Indexes 2, 3, 4, 5, 8 and 9 are @dt, @tm, @tmini, @tmfin, @InctmIni and
                    ' @InctmFin, which are all the DateTime parameters. Inserting or reordering an
                    ' Add above shifts these indexes.
                    If m_vboolEnabledSQLAzureDbLocal Then
                        cmd1.Parameters(2).Scale = 7
                        cmd1.Parameters(3).Scale = 7
                        cmd1.Parameters(4).Scale = 7
                        cmd1.Parameters(5).Scale = 7
                        cmd1.Parameters(8).Scale = 7
                        cmd1.Parameters(9).Scale = 7
                    End If


                    Try
                        ' The connection is opened only for this call. On failure it is closed, a
                        ' message is shown, and the method carries on without rethrowing.
                        sqlConncnConCallCenterDEx.Open()
                        cmd1.ExecuteNonQuery()
                        sqlConncnConCallCenterDEx.Close()

                    Catch ex As System.Exception
                        MsgBox("Error: 59890911, " + Err.Description + ". Please contact your system manager. ")
                        sqlConncnConCallCenterDEx.Close()

                    End Try

                    lSTRExtNo = 450

                Else
                    ' Column names, "?" markers and values grow in step. OLE DB placeholders are
                    ' positional, so the nth column must match the nth value in the list.
                    Dim lvarLstValues As New List(Of Object)

                    ' The first column starts without a comma; every later one prefixes its own.
                    strfields = "ph"
                    strvalues = "?"
                    lvarLstValues.Add(lvarStrPhoneClientCalling.Trim)

                    lSTRExtNo = 8

                    strfields = strfields & ",nm"
                    strvalues = strvalues & ",?"
                    lvarLstValues.Add(lvarStrNameClientCalling.Trim)

                    lSTRExtNo = 9

                    strfields = strfields & ",CllTp"
                    strvalues = strvalues & ",?"
                    lvarLstValues.Add(varCallTypeRecordingCallNow(srcdLineNo).Trim)

                    lSTRExtNo = 10

                    strfields = strfields & ",SlsmId"
                    strvalues = strvalues & ",?"
                    lvarLstValues.Add(varSalesmanId.Trim)

                    lSTRExtNo = 11

                    strfields = strfields & ",slsmn"
                    strvalues = strvalues & ",?"
                    lvarLstValues.Add(varSalesmanName.Trim)

                    lSTRExtNo = 12

                    strfields = strfields & ",Cab"
                    strvalues = strvalues & ",?"
                    ' The station column is taken from the station label's text.
                    lvarLstValues.Add(lblStationInf.Text.Trim)

                    lSTRExtNo = 13

                    strfields = strfields & ",Grp"
                    strvalues = strvalues & ",?"
                    lvarLstValues.Add(varPDGroupClientCallingNow(srcdLineNo))

                    lSTRExtNo = 14

                    strfields = strfields & ",sttus"
                    strvalues = strvalues & ",?"
                    lvarLstValues.Add(varPDStatusClientCallingNow(srcdLineNo))

                    lSTRExtNo = 15

                    strfields = strfields & ",Cmpng"
                    strvalues = strvalues & ",?"
                    lvarLstValues.Add(gvarDialerCampaignSelected.Trim)

                    lSTRExtNo = 16

                    strfields = strfields & ",usrAcc"
                    strvalues = strvalues & ",?"
                    lvarLstValues.Add(varStrStatusUserAccionFromDialerAuto.Trim)

                    lSTRExtNo = 18

                    m_gvstrTodayDate = FormatDateInUse(varRecordingCallStartTime(srcdLineNo))

                    strfields = strfields & ",dt"

                    strvalues = strvalues & ",?"
                    ' This path stores only the date part in dt and stores times as "HH:mm:ss"
                    ' strings, whereas the SQL Server path sends full DateTime values.
                    lvarLstValues.Add(varRecordingCallStartTime(srcdLineNo).Date)

                    lSTRExtNo = 19

                    strfields = strfields & ",tm"
                    strvalues = strvalues & ",?"
                    lvarLstValues.Add(varRecordingCallStartTime(srcdLineNo).ToString("HH:mm:ss"))

                    strfields = strfields & ",tmIni"
                    strvalues = strvalues & ",?"
                    lvarLstValues.Add(varRecordingCallStartTime(srcdLineNo).ToString("HH:mm:ss"))

                    strfields = strfields & ",tmFin"
                    strvalues = strvalues & ",?"
                    lvarLstValues.Add(varRecordingCallEndTime(srcdLineNo).ToString("HH:mm:ss"))

                    strfields = strfields & ",tmDur"
                    strvalues = strvalues & ",?"
                    lvarLstValues.Add(varRecordingCallDuration(srcdLineNo))

                    strfields = strfields & ",hh"
                    strvalues = strvalues & ",?"
                    ' For "01:02:03", hh gets "01", mm gets "02" (Mid from position 4, length 2)
                    ' and ss gets "03".
                    lvarLstValues.Add(Strings.Left(varRecordingCallDuration(srcdLineNo), 2))

                    strfields = strfields & ",mm"
                    strvalues = strvalues & ",?"
                    lvarLstValues.Add(Mid(varRecordingCallDuration(srcdLineNo), 4, 2))

                    strfields = strfields & ",ss"
                    strvalues = strvalues & ",?"
                    lvarLstValues.Add(Strings.Right(varRecordingCallDuration(srcdLineNo), 2))

                    strfields = strfields & ",Pthflenm"
                    strvalues = strvalues & ",?"
                    lvarLstValues.Add(varPathFileNameRecordingCallNow(srcdLineNo).Trim)

                    'save incoming values
                    strfields = strfields & ",InctmIni"
                    strvalues = strvalues & ",?"
                    lvarLstValues.Add(m_vdteIncomingCallAgentStartTime(srcdLineNo).ToString("HH:mm:ss"))

                    strfields = strfields & ",InctmFin"
                    strvalues = strvalues & ",?"
                    lvarLstValues.Add(m_vdteIncomingCallAgentEndTime(srcdLineNo).ToString("HH:mm:ss"))

                    lSTRExtNo = 29

                    strfields = strfields & ",InctmDur"
                    strvalues = strvalues & ",?"
                    lvarLstValues.Add(m_vstrRecordingPreIncomingCallDuration(srcdLineNo))

                    lSTRExtNo = 30

                    strfields = strfields & ",Incsttus"
                    strvalues = strvalues & ",?"
                    lvarLstValues.Add(m_vStrIncomingCallAgentResult(srcdLineNo))

                    strfields = strfields & ",cllid"
                    strvalues = strvalues & ",?"
                    lvarLstValues.Add(m_vStrIncomingCallAgentCallId(srcdLineNo))

                    lSTRExtNo = 31

                    ' Removes a leading comma from the column list; the list built above starts
                    ' with "ph", so it is normally unchanged.
                    If Strings.Left(strfields.Trim, 1) = "," Then strfields = Strings.Right(strfields.Trim, strfields.Length - 1)
                    If Strings.Left(strvalues.Length, 1) = "," Then strvalues = Strings.Right(strvalues.Trim, strvalues.Length - 1)

                    ' Only the fixed column names go into the SQL text; all values travel as
                    ' parameters.
                    strsql2 = "Insert into dtLmCRcd70110 ( " & strfields.Trim & " )  values (" & strvalues.Trim & ")"

                    Dim cmdEvviTix3 As OleDb.OleDbCommand
                    Try
                        ' A new connection is created for each save. If creating it throws, the
                        ' error is logged below without inserting.
                        OledbConnEvviTix3 = New OleDb.OleDbConnection(gStrConnectionStringDB1)
                    Catch ex As System.Exception
                        Throw

                    End Try


                    cmdEvviTix3 = New OleDb.OleDbCommand(strsql2, OledbConnEvviTix3)
                    cmdEvviTix3.CommandType = CommandType.Text
                    ' A Nothing value, such as an unset group entry, is sent as "". AddWithValue
                    ' infers each parameter type from the value it is given.
                    For Each lvarObjValue As Object In lvarLstValues
                        cmdEvviTix3.Parameters.AddWithValue("?", If(lvarObjValue, CObj("")))
                    Next

                    Try
                        OledbConnEvviTix3.Open()
                        cmdEvviTix3.ExecuteNonQuery()
                        OledbConnEvviTix3.Close()

                    Catch ex As Exception
                        ' The connection is closed and the error is rethrown to the inner handler,
                        ' which logs 220001.
                        OledbConnEvviTix3.Close()
                        Throw

                    End Try
                End If


            Catch ex As System.Exception
                ' This handler only logs, so a failed insert is not shown to the user.
                UpdateLog("Error 220001 " & ex.Message, CurDir().Trim & "\Logfile.txt")
            End Try
        Catch ex As System.Exception
            UpdateLog("Error 440020 " & ex.Message, CurDir().Trim & "\Logfile.txt")
            MsgBox("Error #440020 " & Err.Description + ". Please contact your system manager.")
        End Try
    End Sub


    ''' <summary>
    ''' Works on the line chosen in cboLineSel; with no selection the index is -1, the array access
    ''' throws, and the error is logged as 811016. Any recording in progress on that line is stopped
    ''' before hanging up. The dialer-check and talking flags are cleared and State is set to 2.
    ''' Directly dialed calls go through the hang-up button handler with code 18; other calls use
    ''' the TAPI hangup and DropCallDirect(7). The two paths store differently cased action text.
    ''' </summary>
    Public Sub RestartDialerOnBusyToneDetect()
        Try
            If vBoolOnRecordingCall(cboLineSel.SelectedIndex) = True Then
                fmTAPIExStopRecord(vstrVoIpSipFileNameBeingRecorded(cboLineSel.SelectedIndex), cboLineSel.SelectedIndex)
            End If

            vBoolchkStatusDialer = False
            varCallConnectedTalking = False

            State = 2
            If CallingPhoneDialedDirect = False Then
                varStrStatusUserAccionFromDialerAuto = "Busy Detected"
                fmTAPIExHangup()
                DropCallDirect(7)
            Else
                varStrStatusUserAccionFromDialerAuto = "BUSY DETECTED"
                vintTempVarWhoHangupClick = 18
                cmdHangupCallClick()

            End If

        Catch ex As Exception
            UpdateLog("Error 811016 " & ex.Message, CurDir().Trim & "\Logfile.txt")
        End Try
    End Sub

    ''' <summary>
    ''' Items.Add appends, so calling this more than once duplicates every entry. Each hidden combo
    ''' in varComboIndicesReales holds column names in the same order as the labels of the visible
    ''' combo filled just before it; for example, Name maps to fnm and Phone to fph, and for the
    ''' five-item list CheckNo maps to ordrid. Slot 2 is not set here.
    ''' </summary>
    Public Sub StartQueryParams()
        Try

            cmbSearchBy.Items.Add("Name")
            cmbSearchBy.Items.Add("Phone")
            cmbSearchBy.SelectedIndex = 0
            varComboIndicesReales(0) = New ComboBox
            varComboIndicesReales(0).Items.Add("fnm")
            varComboIndicesReales(0).Items.Add("fph")
            varComboIndicesReales(0).SelectedIndex = 0

            cmbCallTypeFilter.Items.Add("ALL")
            cmbCallTypeFilter.Items.Add("Inbound")
            cmbCallTypeFilter.Items.Add("Outbound")
            cmbCallTypeFilter.SelectedIndex = 0

            cmbDispositionQ.Items.Add("ALL")
            cmbDispositionQ.Items.Add("ACCEPTED")
            cmbDispositionQ.Items.Add("REJECTED")
            ' The selection is set before the last two items are added; appending does not change
            ' it, so "ALL" stays selected.
            cmbDispositionQ.SelectedIndex = 0
            cmbDispositionQ.Items.Add("ADBANDONED")
            cmbDispositionQ.Items.Add("DISCONNECTED")

            chkAutoSearch.CheckState = CheckState.Checked

            cmbSearchByQ.Items.Add("Name")
            cmbSearchByQ.Items.Add("Phone")
            cmbSearchByQ.SelectedIndex = 0
            cmbSearchByQV.Items.Add("Name")
            cmbSearchByQV.Items.Add("Phone")
            cmbSearchByQV.Items.Add("CheckNo")
            cmbSearchByQV.Items.Add("User")
            cmbSearchByQV.Items.Add("Location")
            cmbSearchByQV.SelectedIndex = 0
            varComboIndicesReales(1) = New ComboBox
            varComboIndicesReales(1).Items.Add("fnm")
            varComboIndicesReales(1).Items.Add("fph")
            varComboIndicesReales(1).SelectedIndex = 0
            varComboIndicesReales(3) = New ComboBox
            varComboIndicesReales(3).Items.Add("nm")
            varComboIndicesReales(3).Items.Add("ph")
            varComboIndicesReales(3).Items.Add("ordrid")
            varComboIndicesReales(3).Items.Add("slsmn")
            varComboIndicesReales(3).Items.Add("rxnm")
            varComboIndicesReales(3).SelectedIndex = 0

        Catch ex As Exception
            ' Any failure here is only logged, leaving whatever items were added up to that point.
            UpdateLog("Error 3901002 " & ex.Message, CurDir().Trim & "\Logfile.txt")
        End Try

    End Sub
#End Region


End Class
