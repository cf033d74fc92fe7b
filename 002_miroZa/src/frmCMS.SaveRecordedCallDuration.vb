' Saves one database row describing a finished recorded call on a given line, and handles a busy
' tone on the selected line by stopping its recording and hanging up. The save reads per-line
' arrays indexed by the line number, fills blank client names, phones and statuses from form
' controls or fixed defaults, and works out the call and pre-incoming durations. It then looks up
' numeric IDs and writes either through an ODBC stored procedure or through an OLE DB text insert,
' depending on m_gvintWorkingDatabaseType_SQLServer_Access. The busy handler sets
' varStrStatusUserAccionFromDialerAuto, which the save later reads as the user-action status.
Imports System.Data.SqlClient
Imports System.Data
Imports System.Data.Odbc
Imports NAudio.Wave
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Drawing.Printing
Imports System.Data.OleDb

Imports System.Reflection.Assembly

Partial Public Class frmCMS
    Inherits System.Windows.Forms.Form

    '********************************************************************************************

    ''' <summary>
    ''' Saves a Call Recorded Duration
    ''' </summary>
    ''' <param name="srcdLineNo"></param>
    ''' <param name="pTypeMultiCpny">Indicates if is para Multi-Company (Train Able)</param>
    ''' <remarks>Checked June 2,2015</remarks>
    Public Sub SaveRecordedCallDuration(ByVal srcdLineNo As Long, ByVal pTypeMultiCpny As Boolean, ByVal pCpnyID As Integer)

        ' Despite its name this is only a progress marker: it is set to a new number before each
        ' stage, and the parameter-building error message shows its last value, so a reported
        ' number points to the stage that failed.
        Dim vintNextRecordingID As Integer = 0
        Dim strSQLLine4FileCLR0 As String = ""
        Dim vintFound As Integer
        Dim vintTempTAStation As Integer

        WriteLogFilesCallCenter("------------[Saving Recorded Call. Started. ]----------------")
        vintNextRecordingID = 1
        Dim varQuery As String = ""
        Dim varQueryData As String = ""
        Dim vboolDataSetExists As Boolean = False
        Dim cuentaDatasetAdd3 As Integer = 0
        Dim vstrCallID As String
        Dim vstrCallPhoneNoDialed As Double = 0
        Dim vintScriptMasterId As Integer
        Dim vstrVarPDPhoneClientCallingInboundNow As String = ""
        Dim vstrVarPDNameClientCallingInboundNow As String = ""
        Dim varQueryC As String = ""
        Dim varQueryDataC As String = ""
        Dim vlngCallStatusID As Long = -1
        Dim vlngUserAccionID As Long = -1
        Dim vlngIncomingCallStatusID As Long = -1
        Dim vlngCallTypeID As Long = -1
        Dim vstrStatusUserAccion As String = ""
        Dim vintAcceptedUserAccionID As Integer = 0
        Dim vlngStatusCampaignID As Integer = 0
        Dim vstrCallCenterAccountIN As String = ""

        ' The dispositioning status is used once: the flag is cleared here, so a later save
        ' without a new disposition gets an empty campaign status, which the ID lookup below then
        ' resolves.
        If vboolStatusCampaingFromDispositioningDone = True Then
            vstrCallCenterAccountIN = varStrStatusCampaingFromDispositioning.Trim
            vboolStatusCampaingFromDispositioningDone = False
        End If

        '27 Feb 2011 - Esto se agrega dado que puede ser que cuando haya free dialing, NO haya pasado por la actualización DB1, punto X1
        '  por lo cual podría ser que quede blanco el varPDStatusClientCallingNow y así mismo grabarlo blanco a los reportes de PDS
        If varPDStatusClientCallingNow(srcdLineNo) = "" Then
            ' Only a blank line status is replaced, so a status already set for this line wins
            ' over the dialer's automatic one.
            varPDStatusClientCallingNow(srcdLineNo) = varStrStatusCampaingFromDialerAuto.Trim
        End If
        ' Copied before the NONE fallback further down, so the user-action ID lookup sees the
        ' value as it stood on entry, possibly blank, while the OLE DB branch writes the
        ' fallen-back text.
        vstrStatusUserAccion = varStrStatusUserAccionFromDialerAuto.Trim
        '********************************************************************************************
        'Checks for No data

        If String.IsNullOrEmpty(m_vStrIncomingCallAgentCallId(srcdLineNo).ToString) = True Then
            m_vStrIncomingCallAgentCallId(srcdLineNo) = ""
        End If

        'Establishes variable vstrVarPDNameClientCallingInboundNow
        If varCallTypeRecordingCallNow(srcdLineNo).Trim.ToLower = "inbound" Then
            If varPDNameClientCallingInboundNow(srcdLineNo).Trim = "" Then
                If txtClientName.Text.Trim <> "" Then
                    varPDNameClientCallingInboundNow(srcdLineNo) = txtClientName.Text.Trim
                Else
                    varPDNameClientCallingInboundNow(srcdLineNo) = "NONAME"
                End If
            End If
            vstrVarPDNameClientCallingInboundNow = varPDNameClientCallingInboundNow(srcdLineNo).Trim
        Else 'OutBound
            ' The outbound check does not trim, so a name of only spaces is kept as is and becomes
            ' blank after the Trim below.
            If varPDNameClientCallingNow(srcdLineNo) = "" Then
                varPDNameClientCallingNow(srcdLineNo) = "NONAME"
            End If
            vstrVarPDNameClientCallingInboundNow = varPDNameClientCallingNow(srcdLineNo).Trim
        End If

        'Establishes variable vstrVarPDPhoneClientCallingInboundNow
        If varCallTypeRecordingCallNow(srcdLineNo).Trim.ToLower = "inbound" Then
            ' For inbound, a blank or NOPHONE entry is replaced by the phone box when that has
            ' text. For example, NOPHONE with the box holding a number becomes that number, while
            ' a blank entry with an empty box becomes NOPHONE.
            If (varPDPhoneClientCallingInboundNow(srcdLineNo) = "" Or varPDPhoneClientCallingInboundNow(srcdLineNo) = "NOPHONE") And txtPhoneClient.Text.Trim <> "" Then
                varPDPhoneClientCallingInboundNow(srcdLineNo) = txtPhoneClient.Text.Trim
            ElseIf varPDPhoneClientCallingInboundNow(srcdLineNo) = "" Then
                varPDPhoneClientCallingInboundNow(srcdLineNo) = "NOPHONE"
            End If
            vstrVarPDPhoneClientCallingInboundNow = varPDPhoneClientCallingInboundNow(srcdLineNo).Trim
        Else 'outbound
            ' Whenever cmbNumberToDial has text, it replaces the stored number. With an empty box
            ' a stored number is kept, and only an empty one becomes NOPHONE.
            If varPDPhoneClientCallingNow(srcdLineNo) = "" And cmbNumberToDial.Text.Trim <> "" Then
                varPDPhoneClientCallingNow(srcdLineNo) = cmbNumberToDial.Text.Trim
            Else
                If cmbNumberToDial.Text.Trim <> "" Then
                    varPDPhoneClientCallingNow(srcdLineNo) = cmbNumberToDial.Text.Trim
                ElseIf varPDPhoneClientCallingNow(srcdLineNo).Trim = "" Then
                    varPDPhoneClientCallingNow(srcdLineNo) = "NOPHONE"
                End If
            End If
            vstrVarPDPhoneClientCallingInboundNow = varPDPhoneClientCallingNow(srcdLineNo).Trim
        End If
        '06 Mar 2011
        If varStrStatusUserAccionFromDialerAuto.Trim = "" Then
            If m_vStrIncomingCallAgentResult(srcdLineNo).Trim <> "" Then
                varStrStatusUserAccionFromDialerAuto = m_vStrIncomingCallAgentResult(srcdLineNo).Trim
            Else
                varStrStatusUserAccionFromDialerAuto = "NONE"
            End If
        End If

        If varStrStatusUserAccionFromDialerAuto.Trim = "" Then
            If m_vStrIncomingCallAgentResult(srcdLineNo).Trim <> "" Then
                varStrStatusUserAccionFromDialerAuto = m_vStrIncomingCallAgentResult(srcdLineNo).Trim
            Else
                varStrStatusUserAccionFromDialerAuto = "NONE"
            End If
        End If


        ' Changes only the local copy that is written to the row; the inbound per-line array keeps
        ' NOPHONE if that is what it held.
        If (vstrVarPDPhoneClientCallingInboundNow.Trim = "NOPHONE" Or vstrVarPDPhoneClientCallingInboundNow.Trim = "") And cmbNumberToDial.Text.Trim <> "" Then
            vstrVarPDPhoneClientCallingInboundNow = cmbNumberToDial.Text.Trim
        End If

        Try

            '10 Feb 2011 Esto generaba una línea mal grabada pues NO se reiniciaba. El problema es la posibilidad de que si es call center receptivo, RECIBA
            ' y no llame y se demore mucho -mientras está en el call center genera sobre cero el contador- de tal manera que embarraba grabación

            varRecordingCallDuration(srcdLineNo) = ElapsedTimeMS(varRecordingCallStartTime(srcdLineNo), varRecordingCallEndTime(srcdLineNo))
            ' Only the first eight characters are kept. The OLE DB branch later splits them at
            ' characters 1-2, 4-5 and 7-8. A result shorter than eight characters throws here,
            ' which the outer handler logs as 440020 and reports in a message box.
            varRecordingCallDuration(srcdLineNo) = varRecordingCallDuration(srcdLineNo).Substring(0, 8)

            'Esta línea da el valor de lo que duró la llamada
            vintNextRecordingID = 5
            ' For outbound calls the agent times are set to the recording times, so the
            ' pre-incoming duration below equals the call duration. Inbound calls keep agent times
            ' set elsewhere.
            If varCallTypeRecordingCallNow(srcdLineNo).Trim.ToLower = "outbound" Then
                m_vdteIncomingCallAgentStartTime(srcdLineNo) = varRecordingCallStartTime(srcdLineNo)
                m_vdteIncomingCallAgentEndTime(srcdLineNo) = varRecordingCallEndTime(srcdLineNo)
            End If
            ' Truncated to eight characters in the same way as the call duration, with the same
            ' exception when it is shorter.
            m_vstrRecordingPreIncomingCallDuration(srcdLineNo) = ElapsedTimeMS(m_vdteIncomingCallAgentStartTime(srcdLineNo), m_vdteIncomingCallAgentEndTime(srcdLineNo))
            m_vstrRecordingPreIncomingCallDuration(srcdLineNo) = m_vstrRecordingPreIncomingCallDuration(srcdLineNo).Substring(0, 8)

            vintNextRecordingID = 6
            WriteLogFilesCallCenter("Setting parameters")

            ' The shared today-date field follows the call start, not the clock, so a call that
            ' runs past midnight keeps its start date.
            m_gvstrTodayDate = FormatDateInUse(varRecordingCallStartTime(srcdLineNo))

            Try

                'Extraemos el ID del cliente del Outbound

                m_vlngIDCustomerCallOrderName = FindIDCallOrderName()

                Try
                    ' Failures are swallowed, and these fields are not reset first, so a failed
                    ' lookup leaves the value from an earlier save in place.
                    m_vlngStationUniqueID = GetStationUniqueID((varStationOnSales.Trim))
                    m_vlngCampaignUniqueID = GetCampaignUniqueID((gvarDialerCampaignSelected.Trim))
                Catch ex1 As Exception
                End Try

                Try
                    ' If the lookup throws, 10 is used as the accepted ID.
                    vintAcceptedUserAccionID = FindIDStatusUserAccion("ACCEPTED")
                Catch ex1 As Exception
                    vintAcceptedUserAccionID = 10
                End Try

                Try

                    ' These run in order inside one Try. If one throws, it and every later lookup
                    ' keep -1; the call type is a plain array read and cannot be reset by a lookup
                    ' failure.
                    vlngCallStatusID = FindIDStatusUserAccion((varPDStatusClientCallingNow(srcdLineNo).Trim))
                    vlngUserAccionID = FindIDStatusUserAccion((vstrStatusUserAccion.Trim))
                    vlngIncomingCallStatusID = FindIDStatusUserAccion((m_vStrIncomingCallAgentResult(srcdLineNo).Trim))
                    vlngCallTypeID = m_vintAgentWrapupTimeCallTypeInbound(srcdLineNo)
                    vlngStatusCampaignID = FindIDStatusUserAccion((vstrCallCenterAccountIN.Trim))

                Catch ex1 As Exception
                End Try
                ' Unless the accepted ID is 1, each status ID still at -1 becomes the accepted ID.
                ' The call type ID is never defaulted. When the accepted ID is 1, -1 values reach
                ' the stored procedure unchanged.
                If vintAcceptedUserAccionID <> 1 Then
                    If vlngCallStatusID = -1 Then 'Tale el default, que quedó en el Dialer
                        vlngCallStatusID = vintAcceptedUserAccionID
                    End If
                    If vlngUserAccionID = -1 Then
                        vlngUserAccionID = vintAcceptedUserAccionID
                    End If
                    If vlngIncomingCallStatusID = -1 Then 'Tale el default, que quedó en el Dialer
                        vlngIncomingCallStatusID = vintAcceptedUserAccionID
                    End If
                    If vlngStatusCampaignID = -1 Then 'Tale el default, que quedó en el Dialer
                        vlngStatusCampaignID = vintAcceptedUserAccionID
                    End If
                End If

                ' A value of 1 selects the ODBC stored procedure; any other value selects the OLE
                ' DB insert built from column and value lists.
                If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then

                    vintNextRecordingID = 443
                    If pTypeMultiCpny Then
                        ' The multi-company procedure takes 21 placeholders and the plain one 20.
                        ' This matches the 20 parameters added below plus the company ID, which is
                        ' added only in this case.
                        varQueryC = "{call spInsertSQLTable70110CllRcdngR9Cpny (?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?)}"
                    Else
                        varQueryC = "{call spInsertSQLTable70110CllRcdngR9 (?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?)}"
                    End If

                    Dim vPramCostCnt0 As OdbcCommand
                    Dim param As OdbcParameter
                    Dim myTime As DateTime

                    ' ODBC binds call parameters by position, so the names given to Parameters.Add
                    ' carry no meaning. Only the order of the Add calls has to follow the
                    ' procedure's signature.
                    vPramCostCnt0 = New OdbcCommand(varQueryC, sqlConncnConCallCenterDEx)
                    vPramCostCnt0.CommandType = CommandType.StoredProcedure

                    'Adding all values (fields) to the record. NS1
                    Try
                        vintNextRecordingID = 501
                        ' Reordering these Add calls also breaks the Azure scale settings below,
                        ' which address parameters by index.
                        param = vPramCostCnt0.Parameters.Add("@ph", OdbcType.NVarChar, 30) 'ok
                        param.Value = vstrVarPDPhoneClientCallingInboundNow.Trim() 'Ok!
                        param = vPramCostCnt0.Parameters.Add("@slsmid", OdbcType.NVarChar, 6)

                        param.Value = varSalesmanId.Trim() '13 Feb 2009 ok

                        strSQLLine4FileCLR0 = varRecordingCallStartTime(srcdLineNo).ToString("yyyyMMdd")
                        param = vPramCostCnt0.Parameters.Add("@dt", OdbcType.DateTime) 'ok
                        ' The date, time and start-time parameters all receive the same full start
                        ' DateTime; the procedure gets the whole value in each.
                        param.Value = varRecordingCallStartTime(srcdLineNo) 'ok!
                        vintNextRecordingID = 521
                        strSQLLine4FileCLR0 = varRecordingCallStartTime(srcdLineNo).ToString("HH:mm:ss")
                        param = vPramCostCnt0.Parameters.Add("@tm", OdbcType.DateTime) 'OK
                        param.Value = varRecordingCallStartTime(srcdLineNo) 'ok!

                        vintNextRecordingID = 522
                        strSQLLine4FileCLR0 = varRecordingCallStartTime(srcdLineNo).ToString("HH:mm:ss")
                        param = vPramCostCnt0.Parameters.Add("@tmini", OdbcType.DateTime) 'ok
                        param.Value = varRecordingCallStartTime(srcdLineNo) 'ok!

                        vintNextRecordingID = 523
                        '-----
                        strSQLLine4FileCLR0 = varRecordingCallEndTime(srcdLineNo).ToString("HH:mm:ss")
                        param = vPramCostCnt0.Parameters.Add("@tmfin", OdbcType.DateTime) 'ok
                        param.Value = varRecordingCallEndTime(srcdLineNo) 'ok!


                        vintNextRecordingID = 524
                        param = vPramCostCnt0.Parameters.Add("@tmdur", OdbcType.NVarChar, 50) 'ok
                        ' The duration is sent as the eight-character text, not as a number of
                        ' seconds.
                        param.Value = varRecordingCallDuration(srcdLineNo).Trim 'ok!

                        vintNextRecordingID = 525

                        vintNextRecordingID = 528

                        param = vPramCostCnt0.Parameters.Add("@Pthflenm", OdbcType.NVarChar, 254) 'ok
                        param.Value = varPathFileNameRecordingCallNow(srcdLineNo).Trim 'ok!
                        vintNextRecordingID = 529
                        strSQLLine4FileCLR0 = m_vdteIncomingCallAgentStartTime(srcdLineNo).ToString("HH:mm:ss")
                        param = vPramCostCnt0.Parameters.Add("@InctmIni", OdbcType.DateTime)

                        param.Value = m_vdteIncomingCallAgentStartTime(srcdLineNo) 'ok!

                        vintNextRecordingID = 530
                        strSQLLine4FileCLR0 = m_vdteIncomingCallAgentEndTime(srcdLineNo).ToString("HH:mm:ss")
                        param = vPramCostCnt0.Parameters.Add("@InctmFin", OdbcType.DateTime) 'ok
                        param.Value = m_vdteIncomingCallAgentEndTime(srcdLineNo) 'ok!

                        '-----
                        vintNextRecordingID = 531
                        'IncomingCallAgentDuration
                        param = vPramCostCnt0.Parameters.Add("@InctmDur", OdbcType.NVarChar, 50) 'ok
                        param.Value = m_vstrRecordingPreIncomingCallDuration(srcdLineNo) 'ok!
                        vintNextRecordingID = 532
                        vintNextRecordingID = 533

                        param = vPramCostCnt0.Parameters.Add("@cllid", OdbcType.NVarChar, 160)  'ok
                        param.Value = m_vStrIncomingCallAgentCallId(srcdLineNo).Trim
                        '-----
                        'NS1
                        '---------------------------------------------------
                        param = vPramCostCnt0.Parameters.Add("@idCstNm", OdbcType.Numeric)  'ok
                        param.Value = m_vlngIDCustomerCallOrderName
                        '-----
                        param = vPramCostCnt0.Parameters.Add("@idSttn", OdbcType.Numeric)  'ok
                        param.Value = m_vlngStationUniqueID
                        '-----
                        param = vPramCostCnt0.Parameters.Add("@idCmpgn", OdbcType.Numeric)  'ok
                        param.Value = m_vlngCampaignUniqueID
                        '----
                        param = vPramCostCnt0.Parameters.Add("@idsttus", OdbcType.Numeric)  'ok
                        param.Value = vlngCallStatusID
                        '-----
                        param = vPramCostCnt0.Parameters.Add("@idUsrAcc", OdbcType.Numeric) 'ok
                        param.Value = vlngUserAccionID
                        '-----
                        param = vPramCostCnt0.Parameters.Add("@idCllTp", OdbcType.Numeric) 'ok
                        param.Value = vlngCallTypeID
                        '-----
                        param = vPramCostCnt0.Parameters.Add("@idIncSttus", OdbcType.Numeric) 'ok
                        param.Value = vlngIncomingCallStatusID
                        '-----
                        param = vPramCostCnt0.Parameters.Add("@idDsptn", OdbcType.Numeric)  'ok
                        param.Value = vlngStatusCampaignID
                        '-----
                        If pTypeMultiCpny Then
                            ' The company ID is the 21st and last parameter, matching the extra
                            ' placeholder in the multi-company call.
                            param = vPramCostCnt0.Parameters.Add("@CpnyID", OdbcType.Int) 'ok
                            param.Value = pCpnyID
                        End If

                        vintNextRecordingID = 534
                    Catch ex101 As Exception
                        ' A failure while building parameters disposes the command and leaves the
                        ' method without writing anything. The message includes the progress
                        ' marker.
                        vPramCostCnt0.Dispose()

                        MsgBox("Error: 59890910, " & Err.Description _
                         & ". Please contact your system manager. " & vintNextRecordingID)
                        Exit Sub

                    End Try

                    If m_vboolEnabledSQLAzureDbLocal = True Then
                        ' Indexes 2 to 5 and 8 to 9 are the six DateTime parameters (dt, tm,
                        ' tmini, tmfin, InctmIni, InctmFin). A scale of 7 gives them seven digits
                        ' of fractional seconds.
                        vPramCostCnt0.Parameters(2).Scale = CByte(7)
                        vPramCostCnt0.Parameters(3).Scale = CByte(7)
                        vPramCostCnt0.Parameters(4).Scale = CByte(7)
                        vPramCostCnt0.Parameters(5).Scale = CByte(7)
                        vPramCostCnt0.Parameters(8).Scale = CByte(7)
                        vPramCostCnt0.Parameters(9).Scale = CByte(7)
                    Else

                    End If

                    Try
                        ' The shared connection must be closed on entry, because opening a
                        ' connection that is already open throws. It is closed again on both
                        ' success and failure.
                        sqlConncnConCallCenterDEx.Open()
                        vPramCostCnt0.ExecuteNonQuery()
                        sqlConncnConCallCenterDEx.Close()
                    Catch ex As Exception
                        ' An execution failure is shown in a message box only; nothing is logged,
                        ' and the method still reaches its normal exit.
                        MsgBox("Error: 59890911, " & Err.Description _
                         & ". Please contact your system manager. ")
                        sqlConncnConCallCenterDEx.Close()
                    End Try
                    vintNextRecordingID = 450

                    Exit Sub
                    'In case of saving to a plain (native) file:
                Else
                    ' The column names, the placeholder list and this value list grow together.
                    ' Each value added here fills the next ? placeholder in order.
                    Dim vlstQueryValues As New List(Of String)

                    varQuery = "ph"
                    varQueryData = "?"
                    vlstQueryValues.Add(vstrVarPDPhoneClientCallingInboundNow.Trim)

                    vintNextRecordingID = 8 'ok--------------------- NS2
                    varQuery = varQuery & ",nm"
                    varQueryData = varQueryData & ",?"
                    vlstQueryValues.Add(vstrVarPDNameClientCallingInboundNow.Trim)

                    vintNextRecordingID = 9
                    varQuery = varQuery & ",CllTp"
                    varQueryData = varQueryData & ",?"
                    vlstQueryValues.Add(varCallTypeRecordingCallNow(srcdLineNo).Trim)

                    '-----
                    vintNextRecordingID = 10
                    varQuery = varQuery & ",SlsmId"
                    varQueryData = varQueryData & ",?"
                    vlstQueryValues.Add(varSalesmanId.Trim)

                    vintNextRecordingID = 11
                    varQuery = varQuery & ",slsmn"
                    varQueryData = varQueryData & ",?"
                    vlstQueryValues.Add(varSalesmanName.Trim)

                    vintNextRecordingID = 12
                    varQuery = varQuery & ",Cab"
                    varQueryData = varQueryData & ",?"
                    vlstQueryValues.Add(varStationOnSales.Trim)

                    vintNextRecordingID = 13
                    varQuery = varQuery & ",Grp"
                    varQueryData = varQueryData & ",?"
                    ' Group, status and incoming values are added untrimmed and may be Nothing;
                    ' the bind loop below turns Nothing into an empty string.
                    vlstQueryValues.Add(varPDGroupClientCallingNow(srcdLineNo))

                    vintNextRecordingID = 14
                    varQuery = varQuery & ",sttus"
                    varQueryData = varQueryData & ",?"
                    vlstQueryValues.Add(varPDStatusClientCallingNow(srcdLineNo))

                    vintNextRecordingID = 15
                    varQuery = varQuery & ",Cmpng"
                    varQueryData = varQueryData & ",?"
                    vlstQueryValues.Add(gvarDialerCampaignSelected.Trim)

                    vintNextRecordingID = 16
                    varQuery = varQuery & ",usrAcc"
                    varQueryData = varQueryData & ",?"
                    ' Writes the status text after its NONE fallback, unlike the numeric lookup,
                    ' which used the copy taken on entry.
                    vlstQueryValues.Add(varStrStatusUserAccionFromDialerAuto.Trim)

                    vintNextRecordingID = 18

                    m_gvstrTodayDate = FormatDateInUse(varRecordingCallStartTime(srcdLineNo))

                    ' The date goes into the SQL text as a literal taken from the call start, as
                    ' the SQL Server path stores, and it has no '?' and no list entry. Every
                    ' other column adds exactly one of each, which keeps the OLE DB positional
                    ' values aligned with their columns.
                    varQuery = varQuery & ",dt"
                    varQueryData = varQueryData & ",#" & varRecordingCallStartTime(srcdLineNo).ToString("MM/dd/yyyy") & "#"

                    vintNextRecordingID = 19 'ok
                    varQuery = varQuery & ",tm"
                    varQueryData = varQueryData & ",?"
                    vlstQueryValues.Add(varRecordingCallStartTime(srcdLineNo).ToString("HH:mm:ss"))
                    varQuery = varQuery & ",tmIni"
                    varQueryData = varQueryData & ",?"
                    vlstQueryValues.Add(varRecordingCallStartTime(srcdLineNo).ToString("HH:mm:ss"))
                    varQuery = varQuery & ",tmFin"
                    varQueryData = varQueryData & ",?"
                    vlstQueryValues.Add(varRecordingCallEndTime(srcdLineNo).ToString("HH:mm:ss"))
                    varQuery = varQuery & ",tmDur"
                    varQueryData = varQueryData & ",?"
                    vlstQueryValues.Add(varRecordingCallDuration(srcdLineNo))
                    varQuery = varQuery & ",hh"
                    varQueryData = varQueryData & ",?"
                    ' The duration is also stored split. For example, 01:02:03 gives hh 01 from
                    ' the left two characters, mm 02 from characters 4 and 5, and ss 03 from the
                    ' right two.
                    vlstQueryValues.Add(Microsoft.VisualBasic.Left(varRecordingCallDuration(srcdLineNo), 2))

                    varQuery = varQuery & ",mm"
                    varQueryData = varQueryData & ",?"
                    vlstQueryValues.Add(Microsoft.VisualBasic.Mid(varRecordingCallDuration(srcdLineNo), 4, 2))

                    varQuery = varQuery & ",ss"
                    varQueryData = varQueryData & ",?"
                    vlstQueryValues.Add(Microsoft.VisualBasic.Right(varRecordingCallDuration(srcdLineNo), 2))

                    '-----
                    varQuery = varQuery & ",Pthflenm"
                    varQueryData = varQueryData & ",?"
                    vlstQueryValues.Add(varPathFileNameRecordingCallNow(srcdLineNo).Trim)

                    '-----
                    varQuery = varQuery & ",InctmIni"
                    varQueryData = varQueryData & ",?"
                    ' Only the time of day is stored for the agent start and end, formatted as
                    ' 24-hour HH:mm:ss.
                    vlstQueryValues.Add(m_vdteIncomingCallAgentStartTime(srcdLineNo).ToString("HH:mm:ss"))

                    varQuery = varQuery & ",InctmFin"
                    varQueryData = varQueryData & ",?"
                    vlstQueryValues.Add(m_vdteIncomingCallAgentEndTime(srcdLineNo).ToString("HH:mm:ss"))


                    '---------------------------------------
                    vintNextRecordingID = 29 'ok------------------------ NS1
                    varQuery = varQuery & ",InctmDur"
                    varQueryData = varQueryData & ",?"
                    vlstQueryValues.Add(m_vstrRecordingPreIncomingCallDuration(srcdLineNo))

                    vintNextRecordingID = 30 ' ok
                    varQuery = varQuery & ",Incsttus"
                    varQueryData = varQueryData & ",?"
                    vlstQueryValues.Add(m_vStrIncomingCallAgentResult(srcdLineNo))

                    '-----
                    varQuery = varQuery & ",cllid"
                    varQueryData = varQueryData & ",?"
                    vlstQueryValues.Add(m_vStrIncomingCallAgentCallId(srcdLineNo))


                    vintNextRecordingID = 31
                    '-----

                    If Microsoft.VisualBasic.Left(varQuery.Trim, 1) = "," Then
                        varQuery = Microsoft.VisualBasic.Right(varQuery.Trim, varQuery.Length - 1)
                    End If

                    If Microsoft.VisualBasic.Left(varQueryData.Length, 1) = "," Then
                        varQueryData = Microsoft.VisualBasic.Right(varQueryData.Trim, varQueryData.Length - 1)
                    End If


                    ' The statement has the form Insert into dtLmCRcd70110 ( ph,nm,... ) values
                    ' (?,?,...,#MM/dd/yyyy#,...), with the date as the only inline literal.
                    varQueryDataC = "Insert into dtLmCRcd70110 ( " & varQuery.Trim & " )  values (" & varQueryData.Trim & ")"

                    Dim OledbCommand1 As OleDbCommand

                    Try

                        ' A new connection is made for each save. If it cannot be built, the save
                        ' ends and the error is logged below.
                        OledbConnEvviTix3 = New System.Data.OleDb.OleDbConnection(gStrConnectionStringDB1)

                    Catch ex As Exception
                        ' Rethrown to the inner handler, which logs 220001 and ends the save.
                        Throw
                    End Try


                    OledbCommand1 = New OleDbCommand(varQueryDataC, OledbConnEvviTix3)
                    OledbCommand1.CommandType = CommandType.Text
                    For Each vstrQueryValue As String In vlstQueryValues
                        ' OLE DB binds ? placeholders by position, so the loop adds values in list
                        ' order under the same name. Nothing becomes an empty string.
                        OledbCommand1.Parameters.AddWithValue("?", If(vstrQueryValue, ""))
                    Next
                    Try

                        ' Each save opens and closes its own connection, held in a shared field.
                        OledbConnEvviTix3.Open()
                        OledbCommand1.ExecuteNonQuery()
                        OledbConnEvviTix3.Close()

                    Catch ex As Exception
                        ' The connection is closed before the error is rethrown, so the inner
                        ' handler only needs to log it.
                        OledbConnEvviTix3.Close()
                        Throw
                    End Try

                    Exit Sub
                End If

            Catch ex As Exception
                ' The log path comes from the current directory at the time of the error, so it
                ' changes if that directory changes.
                UpdateLog("Error 220001 " & ex.Message, CurDir().Trim() & "\Logfile.txt")
                Exit Sub
            End Try

        Catch ex As Exception
            ' Errors raised before the ID lookups, such as a short duration string, end up here
            ' and are both logged and shown to the user.
            UpdateLog("Error 440020 " & ex.Message, CurDir().Trim() & "\Logfile.txt")
            MsgBox("Error #440020 " & Err.Description _
                    & ". Please contact your system manager.")
        End Try
    End Sub

    ''' <summary>
    ''' Called when a busy tone is detected on the selected line. It stops that line's recording and
    ''' hangs up. The status text it sets is what the next save of the line reads as the user
    ''' action.
    ''' </summary>
    Public Sub RestartDialerOnBusyToneDetect()
        Try
            ' The selected index of the line combo box is used as the line number for the
            ' recording flag, the file name and the stop call.
            If vBoolOnRecordingCall(cboLineSel.SelectedIndex) = True Then

                Call fmTAPIExStopRecord(vstrVoIpSipFileNameBeingRecorded(cboLineSel.SelectedIndex), cboLineSel.SelectedIndex)

            End If

            Dim DialerNextCall As String = ""
            Dim varNewCallDuration As String = ""
            Dim varNewCallStartTime As String = ""
            Dim varNewCallEndTime As String = ""
            Dim strStatusDialer As String = ""

            ' Clears the dialer-status and talking flags and sets State to 2 before the hangup
            ' paths run.
            vBoolchkStatusDialer = False

            varCallConnectedTalking = False
            State = 2

            ' Dialer calls and direct-dialed calls hang up differently. The status text differs
            ' only in case between the two, and it is written as it stands.
            If CallingPhoneDialedDirect = False Then
                varStrStatusUserAccionFromDialerAuto = "Busy Detected"

                Call fmTAPIExHangup()
                ' Drops the dialer call with code 7 after the TAPI hangup, then returns.
                Call DropCallDirect(7)
                Exit Sub
            Else
                varStrStatusUserAccionFromDialerAuto = "BUSY DETECTED"
                ' Records 18 as the hangup source before running the same handler as the hangup
                ' button.
                vintTempVarWhoHangupClick = 18
                cmdHangupCallClick()
                Exit Sub
            End If


        Catch ex As Exception
            ' Any failure is only logged, so a busy tone that cannot be handled leaves no message
            ' for the user.
            UpdateLog("Error 811016 " & ex.Message, CurDir().Trim() & "\Logfile.txt")

        End Try
    End Sub
End Class
