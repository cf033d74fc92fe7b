' Saves a call record for one phone line, identified by srcdLineNo, with all recording times set
' to zero. The method first fills blanks in the per-line arrays it shares with the rest of the
' form: the client name becomes NONAME, the phone becomes NOPHONE, and an empty status takes the
' dialer status. It then computes the pre-answer duration and resolves the status, station and
' campaign IDs. When the working database type is 1, it calls a stored procedure over the ODBC
' connection. Otherwise it runs an INSERT into dtLmCRcd70110 over a new OLE DB connection.
' Failures are logged to Logfile.txt in the current directory or swallowed, and the method returns
' without raising them.
Imports System.Data.SqlClient
Imports System.Data.Odbc
Imports System.configuration
Imports System.Data.OleDb
Imports Microsoft.ApplicationBlocks.Data
Imports Microsoft.ApplicationBlocks.Data.SqlHelper


Partial Public Class frmCMS
    Inherits System.Windows.Forms.Form

#Region "RecordedCallDuration"


    ''' <summary>
    ''' srcdLineNo indexes every per-line array used below. pTypeMultiCpny picks the company variant
    ''' of the procedure, and pCpnyID is sent only in that case.
    ''' </summary>
    Public Sub SaveRecordedCallDurationRejected(ByVal srcdLineNo As Long, pTypeMultiCpny As Boolean, pCpnyID As Integer)
        Dim sqlStringPH As String = ""
        Dim sPhone As String = ""
        Dim sInsertSQLFieldName As String = ""
        Dim sInsertSQLValues As String = ""
        Dim boolPhoneEnabled As Boolean = False
        Dim rowsPh As Integer = 0
        Dim dblConnectionTimeOut As Double = 0
        Dim _Values As String = ""
        Dim strPH As String = ""
        Dim intConnectionTimeOut As Integer = 0
        Dim sqlCommandPhone As OdbcCommand
        Dim paramPhone As OdbcParameter
        Dim sqlCommand As OleDbCommand
        Dim cIDSttsFrAgntBx As Long = -1
        Dim cIDUsrAccnFrAgntBx As Long = -1
        Dim cIDIncSttsFrAgntBx As Long = -1
        Dim cIDClTypFrAgntBx As Long = -1
        Dim cIDRglssn As Integer = 0
        Dim cIDDsptn As Integer = 0
        Dim strAgentAutoStatus As String = ""
        Dim varPD_Name_AccnFrAgnBx As String = ""
        ' The recording path for the line is cleared first, so both save paths store an empty file
        ' name for this call.
        varPathFileNameRecordingCallNow(srcdLineNo) = ""
        Dim strAgentUserStatus As String = ""
        Dim lngIDCustomerCallOrderName As Long = 0
        Dim lstInsertSQLValues As New List(Of String)

        Try
            ' A result of -1 from the lookup is replaced by the form-wide ID, unless that value is
            ' also -1. In that case -1 is what gets saved.
            lngIDCustomerCallOrderName = FindIDCallOrderName(sqlConncnConEvviTix5)
            If lngIDCustomerCallOrderName = -1 AndAlso m_gvlngIDCustomerCallOrderName <> -1 Then
                lngIDCustomerCallOrderName = m_gvlngIDCustomerCallOrderName
            End If

            'Find Station And Campaign ID
            Try
                ' If either lookup throws, the catch is empty and the IDs keep whatever values the
                ' form held from earlier calls.
                m_vlngStationUniqueID = GetStationUniqueID(varStationOnSales.Trim)
                m_vlngCampaignUniqueID = GetCampaignUniqueID(gvarDialerCampaignSelected.Trim)
            Catch vError As Exception
            End Try

            intConnectionTimeOut = 2

            ' The dispositioning-done flag is cleared on every save, whether or not it was set.
            If vboolStatusCampaingFromDispositioningDone Then
                vboolStatusCampaingFromDispositioningDone = False
            End If
            ' An empty status for the line is filled from the dialer status, so the status ID
            ' lookup further down has a value to search for.
            If varPDStatusClientCallingNow(srcdLineNo) = "" Then
                varPDStatusClientCallingNow(srcdLineNo) = varStrStatusUserAccionFromDialerAuto.Trim
            End If
            If strAgentUserStatus.Trim = "" Then
                strAgentUserStatus = varStrStatusUserAccionFromDialerAuto.Trim
            End If
            ' This captures the dialer status before it may be replaced from the incoming-call
            ' result further down. The disposition ID is looked up from this earlier value, which
            ' can be empty.
            strAgentAutoStatus = varStrStatusUserAccionFromDialerAuto.Trim
            ' The call type is compared trimmed and lower-cased, so "Inbound " also counts as
            ' inbound. The inbound and outbound name arrays are defaulted separately.
            If LCase(Trim(varCallTypeRecordingCallNow(srcdLineNo))) = "inbound" Then
                If Trim(varPDNameClientCallingInboundNow(srcdLineNo)) = "" Then
                    varPDNameClientCallingInboundNow(srcdLineNo) = "NONAME"
                End If
                varPD_Name_AccnFrAgnBx = Trim(varPDNameClientCallingInboundNow(srcdLineNo))
            Else
                If varPDNameClientCallingNow(srcdLineNo) = "" Then
                    varPDNameClientCallingNow(srcdLineNo) = "NONAME"
                End If
                varPD_Name_AccnFrAgnBx = Trim(varPDNameClientCallingNow(srcdLineNo))
            End If

            'Define what phone number is going to be used is user is dialing
            If LCase(Trim(varCallTypeRecordingCallNow(srcdLineNo))) = "inbound" Then
                ' After this branch the inbound phone is the caller's number kept for the line,
                ' else the trimmed text box value, else "NOPHONE", and strPH takes the same value.
                If (varPDPhoneClientCallingInboundNow(srcdLineNo) = "" Or varPDPhoneClientCallingInboundNow(srcdLineNo) = "NOPHONE") And txtPhoneClient.Text.Trim <> "" Then
                    varPDPhoneClientCallingInboundNow(srcdLineNo) = txtPhoneClient.Text.Trim
                ElseIf varPDPhoneClientCallingInboundNow(srcdLineNo) = "" Then
                    varPDPhoneClientCallingInboundNow(srcdLineNo) = "NOPHONE"
                End If
                strPH = varPDPhoneClientCallingInboundNow(srcdLineNo).Trim
            Else
                ' After this branch the outbound phone is the number kept for the line, else the
                ' trimmed combo box text, else "NOPHONE".
                If varPDPhoneClientCallingNow(srcdLineNo) = "" And cmbNumberToDial.Text.Trim <> "" Then
                    varPDPhoneClientCallingNow(srcdLineNo) = cmbNumberToDial.Text.Trim
                ElseIf varPDPhoneClientCallingNow(srcdLineNo).Trim = "" Then
                    varPDPhoneClientCallingNow(srcdLineNo) = "NOPHONE"
                End If
                strPH = varPDPhoneClientCallingNow(srcdLineNo).Trim
            End If

            ' The outbound phone array is defaulted to NOPHONE even for inbound calls, so it is
            ' never left empty after this method runs.
            If varPDPhoneClientCallingNow(srcdLineNo) = "" Then
                varPDPhoneClientCallingNow(srcdLineNo) = "NOPHONE"
            End If

            If String.IsNullOrEmpty(m_vStrIncomingCallAgentCallId(srcdLineNo).ToString()) Then
                m_vStrIncomingCallAgentCallId(srcdLineNo) = ""
            End If

            ' The incoming-call result is used only when the dialer status is blank. The
            ' user-action ID and the Access usrAcc column both read the updated value.
            If varStrStatusUserAccionFromDialerAuto.Trim = "" Then
                varStrStatusUserAccionFromDialerAuto = m_vStrIncomingCallAgentResult(srcdLineNo)
            End If

            ' The recorded duration is fixed at zero. On the Access path this makes the hh, mm and
            ' ss columns "00", "00" and "00".
            varRecordingCallDuration(srcdLineNo) = "00:00:00"

            Try
                ' Only the first eight characters of the elapsed text are kept. A result shorter
                ' than eight characters makes Substring throw, and the catch stores 00:00:00
                ' instead.
                m_vstrRecordingPreIncomingCallDuration(srcdLineNo) = ElapsedTimeMS(m_vdteIncomingCallAgentStartTime(srcdLineNo), m_vdteIncomingCallAgentEndTime(srcdLineNo))
                m_vstrRecordingPreIncomingCallDuration(srcdLineNo) = m_vstrRecordingPreIncomingCallDuration(srcdLineNo).Substring(0, 8)
            Catch vError As Exception
                m_vstrRecordingPreIncomingCallDuration(srcdLineNo) = "00:00:00"
            End Try

            ' The lookups run in order inside one Try. If one throws, the later ones are skipped
            ' and keep their initial values of -1, or 0 for the disposition. CInt overflowing on a
            ' large ID has the same effect.
            Try
                cIDSttsFrAgntBx = FindIDStatusUserAccion(varPDStatusClientCallingNow(srcdLineNo).Trim)
                cIDUsrAccnFrAgntBx = FindIDStatusUserAccion(varStrStatusUserAccionFromDialerAuto.Trim)
                cIDIncSttsFrAgntBx = FindIDStatusUserAccion(m_vStrIncomingCallAgentResult(srcdLineNo).Trim)
                cIDClTypFrAgntBx = m_vintAgentWrapupTimeCallTypeInbound(srcdLineNo)
                cIDDsptn = CInt(FindIDStatusUserAccion(strAgentAutoStatus.Trim))
            Catch vError As Exception
            End Try

            Try

                ' Type 1 selects the ODBC stored-procedure path. Any other value uses the OLE DB
                ' INSERT built further down.
                If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
                    intConnectionTimeOut = 443

                    If pTypeMultiCpny Then
                        ' The company variant has one more placeholder, for the CpnyID parameter
                        ' appended last. The placeholder count must equal the number of parameters
                        ' added below.
                        sqlStringPH = "{call spInsertSQLTable70110CllRcdngR9v2Cpny (?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?)}"
                    Else
                        sqlStringPH = "{call spInsertSQLTable70110CllRcdngR9v2 (?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?)}"
                    End If


                    ' ODBC binds the parameters of the call escape by position, not by name. The
                    ' Add calls below must therefore stay in the procedure's parameter order.
                    sqlCommandPhone = New OdbcCommand(sqlStringPH, sqlConncnConCallCenterDEx)
                    sqlCommandPhone.CommandType = CommandType.StoredProcedure

                    ' If any parameter fails to build, the command is disposed and the method
                    ' returns without writing anything.
                    Try
                        paramPhone = sqlCommandPhone.Parameters.Add("@ph", OdbcType.NVarChar, 30)
                        paramPhone.Value = strPH.Trim

                        paramPhone = sqlCommandPhone.Parameters.Add("@slsmId", OdbcType.NVarChar, 6)
                        paramPhone.Value = varSalesmanId.Trim

                        _Values = m_vdteIncomingCallAgentStartTime(srcdLineNo).ToString("yyyyMMdd")
                        paramPhone = sqlCommandPhone.Parameters.Add("@dt", OdbcType.DateTime)
                        ' @dt and @tm both receive the full start DateTime. The date and time
                        ' formatting into _Values does not affect what is sent.
                        paramPhone.Value = m_vdteIncomingCallAgentStartTime(srcdLineNo)

                        _Values = m_vdteIncomingCallAgentStartTime(srcdLineNo).ToString("HH:mm:ss")
                        paramPhone = sqlCommandPhone.Parameters.Add("@tm", OdbcType.DateTime)
                        paramPhone.Value = m_vdteIncomingCallAgentStartTime(srcdLineNo)

                        paramPhone = sqlCommandPhone.Parameters.Add("@tmIni", OdbcType.NVarChar, 8)
                        paramPhone.Value = "00:00:00"

                        paramPhone = sqlCommandPhone.Parameters.Add("@tmFin", OdbcType.NVarChar, 8)
                        paramPhone.Value = "00:00:00"

                        paramPhone = sqlCommandPhone.Parameters.Add("@tmDur", OdbcType.NVarChar, 50)
                        paramPhone.Value = varRecordingCallDuration(srcdLineNo)

                        ' This path is always empty here because it was cleared at the top of the
                        ' method.
                        paramPhone = sqlCommandPhone.Parameters.Add("@Pthflenm", OdbcType.NVarChar, 154)
                        paramPhone.Value = varPathFileNameRecordingCallNow(srcdLineNo).Trim

                        _Values = m_vdteIncomingCallAgentStartTime(srcdLineNo).ToString("HH:mm:ss")
                        paramPhone = sqlCommandPhone.Parameters.Add("@InctmIni", OdbcType.DateTime)
                        paramPhone.Value = m_vdteIncomingCallAgentStartTime(srcdLineNo)

                        paramPhone = sqlCommandPhone.Parameters.Add("@InctmFin", OdbcType.DateTime)
                        paramPhone.Value = m_vdteIncomingCallAgentEndTime(srcdLineNo)

                        paramPhone = sqlCommandPhone.Parameters.Add("@InctmDur", OdbcType.NVarChar, 50)
                        paramPhone.Value = m_vstrRecordingPreIncomingCallDuration(srcdLineNo)

                        paramPhone = sqlCommandPhone.Parameters.Add("@cllid", OdbcType.NVarChar, 160)
                        paramPhone.Value = m_vStrIncomingCallAgentCallId(srcdLineNo)

                        ' The numeric IDs go in as Long values. A -1 here means a lookup that
                        ' failed or found nothing.
                        paramPhone = sqlCommandPhone.Parameters.Add("@idCstNm", OdbcType.Numeric)
                        paramPhone.Value = lngIDCustomerCallOrderName

                        paramPhone = sqlCommandPhone.Parameters.Add("@idSttn", OdbcType.Numeric)
                        paramPhone.Value = m_vlngStationUniqueID

                        paramPhone = sqlCommandPhone.Parameters.Add("@idCmpgn", OdbcType.Numeric)
                        paramPhone.Value = m_vlngCampaignUniqueID

                        paramPhone = sqlCommandPhone.Parameters.Add("@idsttus", OdbcType.Numeric)
                        paramPhone.Value = cIDSttsFrAgntBx

                        paramPhone = sqlCommandPhone.Parameters.Add("@idUsrAcc", OdbcType.Numeric)
                        paramPhone.Value = cIDUsrAccnFrAgntBx

                        paramPhone = sqlCommandPhone.Parameters.Add("@idCllTp", OdbcType.Numeric)
                        paramPhone.Value = cIDClTypFrAgntBx

                        'Find ID Incoming Status User Accion
                        paramPhone = sqlCommandPhone.Parameters.Add("@idIncSttus", OdbcType.Numeric)
                        paramPhone.Value = cIDIncSttsFrAgntBx

                        paramPhone = sqlCommandPhone.Parameters.Add("@idDsptn", OdbcType.Numeric)
                        paramPhone.Value = cIDDsptn

                        If pTypeMultiCpny Then
                            paramPhone = sqlCommandPhone.Parameters.Add("@CpnyID", Odbc.OdbcType.Int)
                            paramPhone.Value = pCpnyID
                        End If


                    Catch vError As Exception
                        sqlCommandPhone.Dispose()
                        Exit Sub
                    End Try

                    ' Indexes 2, 3, 8 and 9 are the four DateTime parameters @dt, @tm, @InctmIni
                    ' and @InctmFin, which get seven fractional-second digits. Adding a parameter
                    ' before them shifts these indexes.
                    If m_vboolEnabledSQLAzureDbLocal = True Then
                        sqlCommandPhone.Parameters(2).Scale = CByte(7)
                        sqlCommandPhone.Parameters(3).Scale = CByte(7)
                        sqlCommandPhone.Parameters(8).Scale = CByte(7)
                        sqlCommandPhone.Parameters(9).Scale = CByte(7)
                    End If

                    ' Errors from Open or Execute are logged, and the connection is closed on
                    ' both paths.
                    Try
                        ' The shared connection is opened only for this one execution.
                        sqlConncnConCallCenterDEx.Open()
                        sqlCommandPhone.ExecuteNonQuery()


                        sqlConncnConCallCenterDEx.Close()
                    Catch vError As Exception
                        UpdateLog("Error 640001 " & vError.Message, CurDir.Trim & "\Logfile.txt")
                        sqlConncnConCallCenterDEx.Close()
                    End Try

                    intConnectionTimeOut = 450
                    ' The SQL Server path ends here, so the Access code below runs only for other
                    ' database types.
                    Exit Sub
                Else
                    ' Each column is appended with a leading comma. Its value is either a "?"
                    ' placeholder, whose value is pushed onto lstInsertSQLValues in the same
                    ' order, or a literal written straight into the SQL. The list order must match
                    ' the order of the placeholders.
                    sInsertSQLFieldName &= ",ph"
                    sInsertSQLValues = sInsertSQLValues & ",?"
                    lstInsertSQLValues.Add(strPH.Trim)
                    sInsertSQLFieldName &= ",nm"
                    sInsertSQLValues = sInsertSQLValues & ",?"
                    lstInsertSQLValues.Add(varPD_Name_AccnFrAgnBx.Trim)
                    sInsertSQLFieldName &= ",CllTp"
                    sInsertSQLValues = sInsertSQLValues & ",?"
                    lstInsertSQLValues.Add(varCallTypeRecordingCallNow(srcdLineNo).Trim)
                    sInsertSQLFieldName &= ",SlsmId"
                    sInsertSQLValues = sInsertSQLValues & ",?"
                    lstInsertSQLValues.Add(varSalesmanId.Trim)
                    sInsertSQLFieldName &= ",slsmn"
                    sInsertSQLValues = sInsertSQLValues & ",?"
                    lstInsertSQLValues.Add(varSalesmanName.Trim)
                    sInsertSQLFieldName &= ",Cab"
                    sInsertSQLValues = sInsertSQLValues & ",?"
                    lstInsertSQLValues.Add(varStationOnSales.Trim)
                    sInsertSQLFieldName &= ",Grp"
                    sInsertSQLValues = sInsertSQLValues & ",?"
                    lstInsertSQLValues.Add(varPDGroupClientCallingNow(srcdLineNo).Trim)
                    sInsertSQLFieldName &= ",sttus"
                    sInsertSQLValues = sInsertSQLValues & ",?"
                    lstInsertSQLValues.Add(varPDStatusClientCallingNow(srcdLineNo).Trim)
                    sInsertSQLFieldName &= ",Cmpng"
                    sInsertSQLValues = sInsertSQLValues & ",?"
                    lstInsertSQLValues.Add(gvarDialerCampaignSelected.Trim)
                    sInsertSQLFieldName &= ",usrAcc"
                    sInsertSQLValues = sInsertSQLValues & ",?"
                    lstInsertSQLValues.Add(varStrStatusUserAccionFromDialerAuto.Trim)
                    ' This overwrites a value shared by the form with the call's start date. It is
                    ' inserted without quotes, so whatever FormatDateInUse returns goes into the
                    ' SQL as-is.
                    m_gvstrTodayDate = FormatDateInUse(m_vdteIncomingCallAgentStartTime(srcdLineNo))
                    sInsertSQLFieldName &= ",dt"
                    sInsertSQLValues = sInsertSQLValues & "," & m_gvstrTodayDate
                    sInsertSQLFieldName &= ",tm"
                    sInsertSQLValues = sInsertSQLValues & ",'" & m_vdteIncomingCallAgentStartTime(srcdLineNo).ToString("HH:mm:ss") & "'"
                    sInsertSQLFieldName &= ",tmIni"
                    sInsertSQLValues = sInsertSQLValues & ",'00:00:00'"
                    sInsertSQLFieldName &= ",tmFin"
                    sInsertSQLValues = sInsertSQLValues & ",'00:00:00'"
                    sInsertSQLFieldName &= ",tmDur"
                    sInsertSQLValues = sInsertSQLValues & ",'" & varRecordingCallDuration(srcdLineNo) & "'"
                    sInsertSQLFieldName &= ",hh"
                    ' Left 2, Mid from character 4 for 2, and Right 2 split the duration text. For
                    ' example, "01:02:03" gives "01", "02" and "03".
                    sInsertSQLValues = sInsertSQLValues & ",'" & Microsoft.VisualBasic.Left(varRecordingCallDuration(srcdLineNo), 2) & "'"
                    sInsertSQLFieldName &= ",mm"
                    sInsertSQLValues = sInsertSQLValues & ",'" & Mid(varRecordingCallDuration(srcdLineNo), 4, 2) & "'"
                    sInsertSQLFieldName &= ",ss"
                    sInsertSQLValues = sInsertSQLValues & ",'" & Microsoft.VisualBasic.Right(varRecordingCallDuration(srcdLineNo), 2) & "'"
                    sInsertSQLFieldName &= ",Pthflenm"
                    sInsertSQLValues = sInsertSQLValues & ",?"
                    lstInsertSQLValues.Add(varPathFileNameRecordingCallNow(srcdLineNo).Trim)
                    sInsertSQLFieldName &= ",InctmIni"
                    sInsertSQLValues = sInsertSQLValues & ",'" & m_vdteIncomingCallAgentStartTime(srcdLineNo).ToString("HH:mm:ss") & "'"
                    sInsertSQLFieldName &= ",InctmFin"
                    sInsertSQLValues = sInsertSQLValues & ",'" & m_vdteIncomingCallAgentEndTime(srcdLineNo).ToString("HH:mm:ss") & "'"
                    sInsertSQLFieldName &= ",InctmDur"
                    sInsertSQLValues = sInsertSQLValues & ",'" & m_vstrRecordingPreIncomingCallDuration(srcdLineNo) & "'"
                    sInsertSQLFieldName &= ",Incsttus"
                    sInsertSQLValues = sInsertSQLValues & ",?"
                    ' Unlike most values here, the incoming result is added untrimmed.
                    lstInsertSQLValues.Add(m_vStrIncomingCallAgentResult(srcdLineNo))
                    sInsertSQLFieldName &= ",cllid"
                    sInsertSQLValues = sInsertSQLValues & ",?"
                    lstInsertSQLValues.Add(m_vStrIncomingCallAgentCallId(srcdLineNo))

                    'Insert into Access using ADO and OLE DB provider
                    If Microsoft.VisualBasic.Left(sInsertSQLFieldName.Trim, 1) = "," Then
                        sInsertSQLFieldName = Microsoft.VisualBasic.Right(sInsertSQLFieldName.Trim, sInsertSQLFieldName.Length - 1)
                    End If

                    If Microsoft.VisualBasic.Left(sInsertSQLValues.Trim, 1) = "," Then
                        sInsertSQLValues = Microsoft.VisualBasic.Right(sInsertSQLValues.Trim, sInsertSQLValues.Length - 1)
                    End If

                    ' sqlString is not declared in this method, so this assignment replaces a
                    ' value held outside it.
                    sqlString = "Insert into dtLmCRcd70110 ( " & sInsertSQLFieldName & " )  values (" & sInsertSQLValues & ")"

                    Try
                        ' A new connection is created on each save. If creating it fails, the
                        ' method logs the error and leaves.
                        OledbConnEvviTix3 = New OleDb.OleDbConnection(gStrConnectionStringDB1)
                    Catch vError As Exception
                        UpdateLog("Error 640001 " & vError.Message, CurDir.Trim & "\Logfile.txt")
                        Exit Sub
                    End Try

                    sqlCommand = New OleDbCommand(sqlString, OledbConnEvviTix3)
                    sqlCommand.CommandType = CommandType.Text
                    ' Nothing values become empty strings. The "?" names are not used for
                    ' matching, because OLE DB binds these parameters in the order they were
                    ' added.
                    For Each vValue As String In lstInsertSQLValues
                        sqlCommand.Parameters.AddWithValue("?", If(vValue, ""))
                    Next

                    Try
                        OledbConnEvviTix3.Open()
                        sqlCommand.ExecuteNonQuery()
                        OledbConnEvviTix3.Close()
                    Catch vError As Exception
                        UpdateLog("Error 640001 " & vError.Message, CurDir.Trim & "\Logfile.txt")
                        OledbConnEvviTix3.Close()
                    End Try

                    Exit Sub
                End If
            Catch vError As Exception
                ' The rethrown error goes to the outer handler, which logs it and returns. So the
                ' inner catch only passes errors along.
                Throw
            End Try
        Catch vError As Exception
            ' Errors that no inner handler caught end here: they are logged with the same code as
            ' the save errors, and nothing is saved.
            UpdateLog("Error 640001 " & vError.Message, CurDir.Trim & "\Logfile.txt")
            Exit Sub
        End Try
    End Sub

#End Region

End Class
