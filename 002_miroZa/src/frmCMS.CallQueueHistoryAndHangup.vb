' Dials and hangs up SIP lines on the call-center form, and reads and writes call timing in the
' queue table and the routing-history table. Each database method picks its path from shared
' flags. When both the stored-procedure flag and the database-type flag equal 1, it runs an ODBC
' stored procedure on a shared connection. Otherwise it runs text SQL through a new OleDb
' connection built from gStrConnectionStringDB1. Failures are written to Logfile.txt in the
' current directory with a numeric code and are not rethrown. The selected index of cboLineSel
' serves as the current line throughout, and cmdHangupCallClick routes to fmTAPIExHangup, which
' stops recording, disconnects and may start agent wrap-up.
Imports System.Math
Imports System.Data.Odbc
Imports AxVAXSIPUSERAGENTOCXLib
Imports System.Data.OleDb
Imports System.Timers
Imports miroZa.EvviTixVariables

Partial Public Class frmCMS
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Places an outbound call on the line chosen in cboLineSel, using the selected audio input and
    ''' output devices; results are reported through the status log or ErrorMessages.
    ''' </summary>
    Private Sub fBtnDial(ByVal pcmbNumberToDial As String)

        ' An empty number is caught here before any line or device is touched.
        If pcmbNumberToDial = "" Then
            MsgBox("Please enter a phone number.")
            Exit Sub
        End If
        Dim lineIndex As Integer
        Dim lngInboundCallType As Boolean
        ' Call Dial Method
        lineIndex = cboLineSel.SelectedIndex
        ' The audio list indices are shifted down by one, so the first entry of each list is
        ' passed as -1 and the second as 0.
        lngInboundCallType = vsuao.DialCall(lineIndex, pcmbNumberToDial, ListAudioIn.SelectedIndex - 1, _
            ListAudioOut.SelectedIndex - 1)
        If lngInboundCallType = False Then
            ErrorMessages()
        Else
            ' The line is shown one-based, and Str adds a leading space to positive numbers, so
            ' index 0 logs "Line- 1: Dialing.".
            AddToStatusLog("Line-" & Str(lineIndex + 1) & ": Dialing.")
        End If


    End Sub

    ''' <summary>
    ''' Returns the InctmIni start time stored for a call id, from the queue table, or from its
    ''' history variant when chkHistory is ticked on the stored-procedure path. If no row matches,
    ''' the Date default (midnight, 1 January of year 1) comes back. With several rows, the last row
    ''' read wins, and an empty InctmIni yields Now.
    ''' </summary>
    Public Function FindCallIdTimeStarted(ByVal ftsCallId As String) As DateTime
        Dim intLevel As Integer
        Dim fieldSrhd As String
        Dim criteriaToSrh As String
        Dim srtSQLInsertOrUpdt As String
        Dim srtSQLInsertOrUpdt2 As String
        Dim datDataReader As OdbcDataReader
        Dim datDataReader2 As OleDbDataReader
        Dim dtedffFnsdCllTme As DateTime
        Try
            fieldSrhd = "InctmIni"
            criteriaToSrh = " where cllid = ?"
            sqlString = "Select " & fieldSrhd & " from dtLmCRQu70112 " & criteriaToSrh
            srtSQLInsertOrUpdt = ""
            srtSQLInsertOrUpdt2 = ""
            intLevel = 0
            Dim CmdExQuCllDblCty As OdbcCommand
            Dim ParamExQuCllDblCty As OdbcParameter
            ' Both flags must be 1 for the stored-procedure path; every other combination falls
            ' through to the OleDb query below.
            If m_gvintWorkingStoreProc_SQLServer_Enabled = 1 And m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
                If chkHistory.Checked = False Then
                    srtSQLInsertOrUpdt = "{call spGetTable70112CllQueueTimeIniv2 (?, ?)}"
                Else
                    srtSQLInsertOrUpdt = "{call spGetTable70112CllQueueTimeIniv2Hstry (?, ?)}"
                End If

                CmdExQuCllDblCty = New OdbcCommand(srtSQLInsertOrUpdt, sqlConncnConCallCenterDEx)
                CmdExQuCllDblCty.CommandType = CommandType.StoredProcedure
                Try

                    ' ODBC binds these by position, so the order call id, then ACD group, must
                    ' match the procedure's parameter order.
                    ParamExQuCllDblCty = CmdExQuCllDblCty.Parameters.Add("@cllid", OdbcType.NVarChar, 160)
                    ParamExQuCllDblCty.Value = ftsCallId.Trim
                    ParamExQuCllDblCty = CmdExQuCllDblCty.Parameters.Add("@grp", OdbcType.NVarChar, 80)
                    ParamExQuCllDblCty.Value = varDialerAcdGroupSelected.Trim

                Catch ex As Exception
                    CmdExQuCllDblCty.Dispose()
                    Exit Function
                End Try
                intLevel = 7
                Try
                    sqlConncnConCallCenterDEx.Open()
                    datDataReader = CmdExQuCllDblCty.ExecuteReader()
                    intLevel = 4
                    If datDataReader.HasRows Then
                        intLevel = 9
                        Do While datDataReader.Read
                            If Not String.IsNullOrEmpty(datDataReader("InctmIni").ToString) Then
                                dtedffFnsdCllTme = datDataReader("InctmIni")
                            Else
                                dtedffFnsdCllTme = Now
                            End If
                        Loop
                    End If
                    sqlConncnConCallCenterDEx.Close()
                    ' Jumps over the OleDb block so the second data source is never queried once
                    ' the stored-procedure path has run, whether it succeeded or failed.
                    GoTo ExitFunctionWithoutExit
                Catch exCnctTp As Exception
                    sqlConncnConCallCenterDEx.Close()
                    UpdateLog("Error 840008 " & exCnctTp.Message, CurDir().Trim & "\Logfile.txt")
                    GoTo ExitFunctionWithoutExit
                End Try
            End If
            intLevel = 7
            Try
                OledbConnEvviTix2 = New OleDbConnection(gStrConnectionStringDB1)
            Catch exc As Exception

            End Try
            ' OleDb ignores parameter names in text commands, so the single value fills the only ?
            ' in the where clause.
            Dim CmdExQu2 As OleDbCommand = New OleDbCommand(sqlString, OledbConnEvviTix2)
            CmdExQu2.CommandType = CommandType.Text
            CmdExQu2.Parameters.AddWithValue("@cllid", Trim(ftsCallId))
            Try
                OledbConnEvviTix2.Open()
                datDataReader2 = CmdExQu2.ExecuteReader()
                intLevel = 4
                If datDataReader2.HasRows Then
                    intLevel = 9
                    Do While datDataReader2.Read
                        If Not String.IsNullOrEmpty(datDataReader2("InctmIni").ToString) Then
                            dtedffFnsdCllTme = datDataReader2("InctmIni")
                        Else
                            dtedffFnsdCllTme = Now
                        End If

                    Loop
                End If
                OledbConnEvviTix2.Close()
                datDataReader2.Close()
            Catch exCnctTp As Exception
                OledbConnEvviTix2.Close()
                UpdateLog("Error 840009 " & exCnctTp.Message, CurDir().Trim & "\Logfile.txt")
            End Try
ExitFunctionWithoutExit:

            FindCallIdTimeStarted = dtedffFnsdCllTme
        Catch ex As Exception
            UpdateLog("Error 90013 " & ex.Message, CurDir().Trim & "\Logfile.txt")
        End Try

    End Function
    ''' <summary>
    ''' Writes one routing-history row for a call's status, transfer and routing targets. On the
    ''' stored-procedure path, the time and date columns come from Now and the ucrdt and ucrTime
    ''' arguments are not used. On the OleDb path, both arguments are formatted into SQL literals.
    ''' </summary>
    Public Sub InsertCallRoutingHistory(ByVal ucrStrPh As String, ByVal ucrStrNm As String, ByVal ucrStrSttus As String, ByVal ucrStrTrsfrTo As String, _
                ByVal ucrStrRotdTo As String, ByVal ucrStrExtNmTo As String, ByVal ucrStrCllSttus As String, ByVal ucrdt As DateTime, ByVal ucrTime As DateTime)

        Dim intLevel As Integer
        Dim srtSQLInsertOrUpdt As String
        Dim strHstryIni As String
        Dim strDatTmeFormated As String
        Dim strtrnsfrdExtnNm As String
        Dim cCmd As Data.Odbc.OdbcCommand
        Dim cPrmtr As Data.Odbc.OdbcParameter
        Try
            strHstryIni = ""
            strtrnsfrdExtnNm = ""
            srtSQLInsertOrUpdt = ""
            intLevel = 0
            ' Same two-flag test as FindCallIdTimeStarted; this branch always ends with Exit Sub,
            ' so the OleDb insert runs only when the test fails.
            If m_gvintWorkingStoreProc_SQLServer_Enabled = 1 And m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
                strDatTmeFormated = (Now.ToString("yyyyMMdd"))
                strHstryIni = (Now.ToString("HH:mm:ss"))


                srtSQLInsertOrUpdt = "{call SpInsertCllRtngHstry (?, ?, ?, ?, ?, ?, ?, ?, ?)}"
                cCmd = New Data.Odbc.OdbcCommand(srtSQLInsertOrUpdt, sqlConncnConEvviTixStatus)
                cCmd.CommandType = CommandType.StoredProcedure
                Try
                    cPrmtr = cCmd.Parameters.Add("@pph", OdbcType.NVarChar, 30)
                    cPrmtr.Value = ucrStrPh.Trim
                    cPrmtr = cCmd.Parameters.Add("@pnm", OdbcType.NVarChar, 80)
                    cPrmtr.Value = ucrStrNm.Trim
                    cPrmtr = cCmd.Parameters.Add("@pSttus", OdbcType.NVarChar, 30)
                    cPrmtr.Value = ucrStrSttus.Trim
                    cPrmtr = cCmd.Parameters.Add("@pTrsfrTo", OdbcType.NVarChar, 40)
                    cPrmtr.Value = ucrStrTrsfrTo.Trim
                    cPrmtr = cCmd.Parameters.Add("@pRotdTo", OdbcType.NVarChar, 40)
                    cPrmtr.Value = ucrStrRotdTo.Trim
                    cPrmtr = cCmd.Parameters.Add("@pExtNmTo", OdbcType.NVarChar, 80)
                    cPrmtr.Value = ucrStrExtNmTo.Trim
                    ' "HH:mm:ss" is exactly eight characters, the declared size.
                    cPrmtr = cCmd.Parameters.Add("@pInctmIni", OdbcType.NVarChar, 8)
                    cPrmtr.Value = strHstryIni.Trim
                    cPrmtr = cCmd.Parameters.Add("@pCllSttus", OdbcType.NVarChar, 30)
                    cPrmtr.Value = ucrStrCllSttus.Trim
                    ' Sent as the string form of Now against a DateTime parameter, which leaves
                    ' the conversion to the driver.
                    cPrmtr = cCmd.Parameters.Add("@pdt", OdbcType.DateTime)
                    cPrmtr.Value = Now.ToString

                Catch ex As Exception
                    cCmd.Dispose()
                    Exit Sub
                End Try
                ' Index 8 is @pdt, the ninth parameter added above, so this sets a seven-digit
                ' fractional-second scale on the date only when the Azure flag is on.
                If m_vboolEnabledSQLAzureDbLocal Then
                    cCmd.Parameters(8).Scale = 7
                End If
                Try
                    sqlConncnConEvviTixStatus.Open()
                    cCmd.ExecuteNonQuery()
                    sqlConncnConEvviTixStatus.Close()
                Catch excps As Exception
                    sqlConncnConEvviTixStatus.Close()
                    UpdateLog("Error 840010 " & excps.Message, CurDir().Trim & "\Logfile.txt")
                End Try
                Exit Sub
            End If
            strDatTmeFormated = ConnModule.FormatDateInUse(ucrdt)
            ' Only seven ? placeholders remain, because InctmIni and dt are spliced in as quoted
            ' literals; the parameters below must be added in the order ph, nm, Sttus, TrsfrTo,
            ' RotdTo, ExtNmTo, CllSttus.
            sqlString = "Insert into dtAcHrtn55130 (ph,nm,Sttus,TrsfrTo,RotdTo,ExtNmTo,InctmIni,CllSttus,dt ) values (?,?,?,?,?,?,'" & _
                    ucrTime.ToString("HH:mm:ss") & "',?,'" & strDatTmeFormated & "')"

            Try
                OledbConnEvviTix4 = New OleDbConnection(gStrConnectionStringDB1)
            Catch exc As Exception

            End Try
            Dim CmdExQu4 As OleDbCommand = New OleDbCommand(sqlString, OledbConnEvviTix4)
            CmdExQu4.CommandType = CommandType.Text
            CmdExQu4.Parameters.AddWithValue("@ph", ucrStrPh.Trim)
            CmdExQu4.Parameters.AddWithValue("@nm", ucrStrNm.Trim)
            ' Unlike its neighbours, the status is passed without trimming.
            CmdExQu4.Parameters.AddWithValue("@Sttus", ucrStrSttus)
            CmdExQu4.Parameters.AddWithValue("@TrsfrTo", ucrStrTrsfrTo.Trim)
            CmdExQu4.Parameters.AddWithValue("@RotdTo", ucrStrRotdTo.Trim)
            CmdExQu4.Parameters.AddWithValue("@ExtNmTo", ucrStrExtNmTo.Trim)
            CmdExQu4.Parameters.AddWithValue("@CllSttus", ucrStrCllSttus.Trim)
            intLevel = 4
            Try
                OledbConnEvviTix4.Open()
                CmdExQu4.ExecuteNonQuery()
                OledbConnEvviTix4.Close()
            Catch exCnctTp As Exception
                OledbConnEvviTix4.Close()
                UpdateLog("Error 840011 " & exCnctTp.Message, CurDir().Trim & "\Logfile.txt")
            End Try
        Catch ex As Exception
            UpdateLog("Error 90015 " & ex.Message, CurDir().Trim & "\Logfile.txt")
        End Try
    End Sub
    ''' <summary>
    ''' Closes out a queued call row, matched by call id. It writes the agent, status, user action,
    ''' finish time, duration (both as text and split into hh, mm and ss), transfer extension, line,
    ''' queue flags and a service-level value measured in seconds. The duration runs from
    ''' pdtedateIni to the moment of the call.
    ''' </summary>
    Public Sub UpdateRecordedCallQueue(ByVal pstrPhoneCallingNow As String, _
            ByVal pstrCallId As String, ByVal pdtedateIni As DateTime, ByVal pstrStatus As String, _
            ByVal pstrUserAccion As String, ByVal pstrSalesManId As String, ByVal pstrSalesmanName As String, _
            ByVal pstrExtensionTransfer As String, ByVal pQueueEnabled As Integer, ByVal pstrLineNo As String, ByVal pCallQueue As Integer)

        Dim intLevel As Integer
        Dim srtSQLInsertOrUpdt As String
        Dim pdteAfterTimeStamp As DateTime
        Dim pstrCllLmFns As String
        Dim strAcdQueueLevelCalcStr As String

        Dim cCmd As Data.Odbc.OdbcCommand
        Dim cPrmtr As Data.Odbc.OdbcParameter
        strAcdQueueLevelCalcStr = ""
        intLevel = 1
        pstrCllLmFns = ""
        srtSQLInsertOrUpdt = ""
        intLevel = 2
        ' Now is captured once, so the duration, the service level and the finish time all refer
        ' to nearly the same instant.
        pdteAfterTimeStamp = Now
        intLevel = 4
        Dim beforeDateTimeParsed As DateTime = DateTime.Now
        Dim afterDateTimeParsed As DateTime = DateTime.Now
        Try
            ' Formatting and reparsing drops fractional seconds; if the reparse fails under the
            ' current culture, the untruncated value is used. Example: 10:00:05.700 becomes
            ' 10:00:05.
            beforeDateTimeParsed = Convert.ToDateTime(pdtedateIni.ToString("MM/dd/yyyy HH:mm:ss"))
        Catch exc As Exception
            beforeDateTimeParsed = pdtedateIni
        End Try
        Try
            afterDateTimeParsed = Convert.ToDateTime(pdteAfterTimeStamp.ToString("MM/dd/yyyy HH:mm:ss"))
        Catch exc As Exception
            afterDateTimeParsed = pdteAfterTimeStamp
        End Try
        intLevel = 5
        ' With a start of 10:00:05 and an end of 10:02:10, both truncated, the interval is 125
        ' seconds, which is what the seconds helper below receives.
        pstrCllLmFns = ConnModule.ElapsedTimeMS(beforeDateTimeParsed, afterDateTimeParsed)

        ' Stored in a shared field, so the value is also visible to other members after this call.
        vintAcdQueueServicesLevelCalc = getElapsedTimeInSeconds(beforeDateTimeParsed, afterDateTimeParsed)

        intLevel = 6
        m_gvstrTodayDate = ConnModule.FormatDateInUse(Now)

        Try


            ' This branch is chosen by the database-type flag alone; the stored-procedure flag is
            ' not consulted here, unlike the other two methods.
            If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
                intLevel = 443
                srtSQLInsertOrUpdt = "{call spUpdateSQLTable70112CllQueuer2 (?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?)}"


                cCmd = New Data.Odbc.OdbcCommand(srtSQLInsertOrUpdt, sqlConncnConEvviTix3)
                cCmd.CommandType = CommandType.StoredProcedure
                Try
                    cPrmtr = cCmd.Parameters.Add("@ph", OdbcType.NVarChar, 30)
                    cPrmtr.Value = pstrPhoneCallingNow.Trim
                    cPrmtr = cCmd.Parameters.Add("@cllid", OdbcType.NVarChar, 160)
                    cPrmtr.Value = pstrCallId.Trim
                    cPrmtr = cCmd.Parameters.Add("@slsmId", OdbcType.NVarChar, 6)
                    cPrmtr.Value = pstrSalesManId.Trim
                    cPrmtr = cCmd.Parameters.Add("@slsmn", OdbcType.NVarChar, 80)
                    cPrmtr.Value = pstrSalesmanName.Trim
                    cPrmtr = cCmd.Parameters.Add("@sttus", OdbcType.NVarChar, 60)
                    cPrmtr.Value = pstrStatus.Trim
                    cPrmtr = cCmd.Parameters.Add("@usrAcc", OdbcType.NVarChar, 80)
                    cPrmtr.Value = pstrUserAccion.Trim
                    cPrmtr = cCmd.Parameters.Add("@InctmFin", OdbcType.DateTime)
                    ' The finish time is sent as an "HH:mm:ss" string against a DateTime
                    ' parameter.
                    cPrmtr.Value = Now.ToString("HH:mm:ss")
                    cPrmtr = cCmd.Parameters.Add("@InctmDur", OdbcType.NVarChar, 50)
                    cPrmtr.Value = pstrCllLmFns.Trim
                    cPrmtr = cCmd.Parameters.Add("@Incsttus", OdbcType.NVarChar, 60)
                    cPrmtr.Value = pstrStatus.Trim
                    cPrmtr = cCmd.Parameters.Add("@hh", OdbcType.NVarChar, 2)
                    ' The hh, mm and ss slices take characters 1-2, 4-5 and the last two of the
                    ' duration text, so "00:02:05" gives "00", "02" and "05". A duration in
                    ' another shape would be split differently.
                    cPrmtr.Value = Strings.Left(pstrCllLmFns.Trim, 2)
                    cPrmtr = cCmd.Parameters.Add("@mm", OdbcType.NVarChar, 2)
                    cPrmtr.Value = Mid(pstrCllLmFns, 4, 2)
                    cPrmtr = cCmd.Parameters.Add("@ss", OdbcType.NVarChar, 2)
                    cPrmtr.Value = Strings.Right(pstrCllLmFns, 2)
                    cPrmtr = cCmd.Parameters.Add("@ExtTrnsfrd", OdbcType.NVarChar, 30)
                    cPrmtr.Value = pstrExtensionTransfer.Trim
                    cPrmtr = cCmd.Parameters.Add("@QueueEnbld", OdbcType.Int)
                    cPrmtr.Value = pQueueEnabled
                    cPrmtr = cCmd.Parameters.Add("@lne", OdbcType.NVarChar, 5)
                    cPrmtr.Value = pstrLineNo.Trim
                    cPrmtr = cCmd.Parameters.Add("@cllQ", OdbcType.Int)
                    cPrmtr.Value = pCallQueue
                    ' Seventeen parameters are added in the positional order the stored
                    ' procedure's placeholders expect; reordering any of them shifts every value
                    ' after it.
                    cPrmtr = cCmd.Parameters.Add("@svcslvl", OdbcType.BigInt)
                    cPrmtr.Value = vintAcdQueueServicesLevelCalc

                Catch ex As Exception
                    cCmd.Dispose()
                    Exit Sub
                End Try
                Try
                    sqlConncnConEvviTix3.Open()
                    cCmd.ExecuteNonQuery()
                    sqlConncnConEvviTix3.Close()
                Catch excps As Exception
                    sqlConncnConEvviTix3.Close()
                    UpdateLog("Error 840015 " & excps.Message, CurDir().Trim & "\Logfile.txt")
                End Try
                intLevel = 447
                Exit Sub
            End If

            ' Builds the SET clause, mixing ? placeholders with literals for the finish time,
            ' duration, hh, mm, ss, QueueEnbld, cllQ and svcslvl.
            strAcdQueueLevelCalcStr = " ph = ?"
            strAcdQueueLevelCalcStr = strAcdQueueLevelCalcStr & ", SlsmId = ?"
            strAcdQueueLevelCalcStr = strAcdQueueLevelCalcStr & ", slsmn = ?"
            strAcdQueueLevelCalcStr = strAcdQueueLevelCalcStr & ", sttus = ?"
            strAcdQueueLevelCalcStr = strAcdQueueLevelCalcStr & ", usrAcc = ?"
            strAcdQueueLevelCalcStr = strAcdQueueLevelCalcStr & ", InctmFin = '" & Now.ToString("HH:mm:ss") & "'"
            strAcdQueueLevelCalcStr = strAcdQueueLevelCalcStr & ", InctmDur = '" & pstrCllLmFns.Trim & "'"
            strAcdQueueLevelCalcStr = strAcdQueueLevelCalcStr & ", Incsttus = ?"
            strAcdQueueLevelCalcStr = strAcdQueueLevelCalcStr & ", hh = '" & Strings.Left(pstrCllLmFns, 2) & "'"
            strAcdQueueLevelCalcStr = strAcdQueueLevelCalcStr & ", mm = '" & Mid(pstrCllLmFns, 4, 2) & "'" 'mm Minute In the 70112
            strAcdQueueLevelCalcStr = strAcdQueueLevelCalcStr & ", ss = '" & Strings.Right(pstrCllLmFns, 2) & "'" 'ss Second In the 70112
            strAcdQueueLevelCalcStr = strAcdQueueLevelCalcStr & ", ExtTrnsfrd = ?"
            strAcdQueueLevelCalcStr = strAcdQueueLevelCalcStr & ", QueueEnbld = " & pQueueEnabled
            strAcdQueueLevelCalcStr = strAcdQueueLevelCalcStr & ", lne = ?"
            strAcdQueueLevelCalcStr = strAcdQueueLevelCalcStr & ", cllQ = " & pCallQueue
            strAcdQueueLevelCalcStr = strAcdQueueLevelCalcStr & ", svcslvl = " & vintAcdQueueServicesLevelCalc
            intLevel = 11

            intLevel = 31
            If Strings.Left(strAcdQueueLevelCalcStr.Trim, 1) = "," Then
                strAcdQueueLevelCalcStr = Strings.Right(strAcdQueueLevelCalcStr.Trim, strAcdQueueLevelCalcStr.Trim.Length - 1)
            End If
            sqlString = "Update dtLmCRQu70112" & " set " & _
                    strAcdQueueLevelCalcStr & " where cllid = ?"
            Try
                OledbConnEvviTix1 = New OleDbConnection(gStrConnectionStringDB1)
            Catch exc As Exception

            End Try
            ' OleDb fills placeholders by position: ph, SlsmId, slsmn, sttus, usrAcc, Incsttus,
            ' ExtTrnsfrd and lne from the SET clause, then cllid in the where clause. The Add
            ' calls below follow exactly that order.
            Dim CmdExQu As OleDbCommand = New OleDbCommand(sqlString, OledbConnEvviTix1)
            CmdExQu.CommandType = CommandType.Text
            CmdExQu.Parameters.AddWithValue("@ph", pstrPhoneCallingNow.Trim)
            CmdExQu.Parameters.AddWithValue("@SlsmId", pstrSalesManId.Trim)
            CmdExQu.Parameters.AddWithValue("@slsmn", pstrSalesmanName.Trim)
            CmdExQu.Parameters.AddWithValue("@sttus", pstrStatus.Trim)
            CmdExQu.Parameters.AddWithValue("@usrAcc", pstrUserAccion.Trim)
            CmdExQu.Parameters.AddWithValue("@Incsttus", pstrStatus.Trim)
            CmdExQu.Parameters.AddWithValue("@ExtTrnsfrd", pstrExtensionTransfer.Trim)
            CmdExQu.Parameters.AddWithValue("@lne", pstrLineNo.Trim)
            CmdExQu.Parameters.AddWithValue("@cllid", Trim(pstrCallId))
            intLevel = 4
            Try
                OledbConnEvviTix1.Open()
                CmdExQu.ExecuteNonQuery()
                OledbConnEvviTix1.Close()
            Catch exCnctTp As Exception
                OledbConnEvviTix1.Close()
                UpdateLog("Error 840016 " & exCnctTp.Message, CurDir().Trim & "\Logfile.txt")
            End Try

        Catch ex As Exception

            UpdateLog("Error 90016 " & ex.Message, CurDir().Trim & "\Logfile.txt")
        End Try
    End Sub
    ''' <summary>
    ''' Reports whether a call id appears in the third column of the incoming-call grid, compared
    ''' trimmed and case-insensitively. Each row is selected as it is scanned, so the selection ends
    ''' on the match or on the last row. An empty grid returns False.
    ''' </summary>
    Private Function FindCallIdFromList(ByVal CallId As String) As Boolean
        Dim intLevel As Integer
        Dim priStrCllId As String
        Dim boolCallIdFound As Boolean
        boolCallIdFound = False
        intLevel = 0
        Try
            For intLevel = 0 To (dgrdGrdIncomingCall.RowCount - 1)
                dgrdGrdIncomingCall.Rows(intLevel).Selected = True
                ' A row whose third cell is Nothing throws here; the exception is logged and the
                ' result stays False.
                priStrCllId = (dgrdGrdIncomingCall.Rows(intLevel).Cells(2).Value.ToString.ToUpper.Trim)
                If priStrCllId = CallId.ToUpper.Trim Then
                    boolCallIdFound = True
                    GoTo EndFindCallIdFromList
                End If
            Next intLevel
        Catch ex As Exception
            UpdateLog("Error 90019 " & ex.Message, CurDir().Trim & "\Logfile.txt")
        End Try
EndFindCallIdFromList:
        FindCallIdFromList = boolCallIdFound
    End Function

    ''' <summary>
    ''' Hang-up button handler; it does nothing unless the extension host is online. A manually
    ''' dialed outbound call is hung up and DialDirect is re-enabled, other outbound calls go to
    ''' PhoneHangUpAndDialNext, and inbound calls are hung up directly.
    ''' </summary>
    Private Sub cmdHangupCallClick()
        If Not vboolExtensionHostOnLine Then Exit Sub
        vBoolchkStatusDialer = False
        Try
            If gmboolvarDialerOnOutBoundCall Then
                If vboolPDDialerDialingManual Then
                    fmTAPIExHangup()
                    If DialDirect.Enabled = False Then
                        DialDirect.Enabled = True
                    End If
                Else
                    PhoneHangUpAndDialNext()
                End If
            Else

                fmTAPIExHangup()
            End If

        Catch ex As Exception
            UpdateLog("Error 90017 " & ex.Message, CurDir().Trim & "\Logfile.txt")
        End Try
    End Sub


    ''' <summary>
    ''' Ends the call on the selected line. It clears the dialer and logoff timer flags, stops any
    ''' recording on that line, and then either performs a local disconnect or consumes a pending
    ''' remote-hangup flag. Afterwards it may start agent wrap-up and finally clears the
    ''' current-call variables.
    ''' </summary>
    Public Sub fmTAPIExHangup()
        Dim vntRetVal As Object
        Dim intLevel As Integer
        varTimeCountForLogoffTimer = 0
        gmboolvarDialerDialingCall = False
        vboolDialerDialingOutboundCallConecting = False
        vgPDboolTimerCycleCloseDialNext = False
        vgPDboolTimerCycleOpenDialNext = False
        Try

            ' Recording is stopped before the disconnect, using the file name kept for the same
            ' line index.
            If vBoolOnRecordingCall(cboLineSel.SelectedIndex) Then
                intLevel = 4
                fmTAPIExStopRecord(vstrVoIpSipFileNameBeingRecorded(cboLineSel.SelectedIndex), cboLineSel.SelectedIndex)
                intLevel = 5
            End If
            ' A remote hangup skips the end-time, disconnect and line-count work and only resets
            ' the flag, so the flag affects a single hangup.
            If EvviTixVariables.vboolRemoteHangUpPhoneByAgent = False Then
                intLevel = 6
                varCallEndTime = Now

                m_vdteOutboundCallAgentEndTime(cboLineSel.SelectedIndex) = Now
                intLevel = 7
                vStrtxtCallDuration = ElapsedTimeMS(varCallStartTime, varCallEndTime)
                intLevel = 8
                intLevel = 9
                UpdateStatusCallStationMon2("Hangup")
                intLevel = 10

                LineNo = cboLineSel.SelectedIndex
                vntRetVal = vsuao.Disconnect(LineNo)
                intLevel = 11
                If vntRetVal = False Then
                    ErrorMessages()
                End If
                ' The open-line count is clamped at zero, so repeated hangups cannot drive it
                ' negative, and the clamped count drives the line indicator picture.
                m_gvlngTotalLinesOpenNow = m_gvlngTotalLinesOpenNow - 1
                If m_gvlngTotalLinesOpenNow < 1 Then
                    m_gvlngTotalLinesOpenNow = 0
                End If
                fnSetOffPictLastLine(m_gvlngTotalLinesOpenNow)
                intLevel = 12
                vboolShowCallDurationEnabled = False
                m_vboolShowCallDurationEnabledArray(cboLineSel.SelectedIndex) = False
            Else
                EvviTixVariables.vboolRemoteHangUpPhoneByAgent = False
            End If
            intLevel = 13

            State = 2  ' hangup case
            intLevel = 14
            EvviTixVariables.vboolOnAnotherCallRingingDoubleLineRejectNoIdle = False
            intLevel = 15
            If m_vboolAgentWrapupTimeEnabledCampaign Then
                Dim vboolSoundStarted As Boolean
                Dim intlLineCounter As Long
                vboolSoundStarted = False
                ' Scans for any still-busy line and stops at the first one found. If auto-unhold
                ' is set to 1, that line is taken off hold; either way, finding it blocks wrap-up
                ' below.
                For intlLineCounter = 0 To (Int(vintVoIpSipTotalLine) - 1)
                    If vsuao.IsLineBusy(intlLineCounter) Then
                        If EvviTixVariables.m_gvintAutoUnholdLineWhenlineclosed = 1 Then
                            If vsuao.IsLineHold(intlLineCounter) = True Then
                                vsuao.UnHoldLine(intlLineCounter)
                            End If
                        End If

                        vboolSoundStarted = True
                        Exit For
                    End If
                Next intlLineCounter
                ' On the remote-hangup path LineNo still holds the value from an earlier call.
                ' Wrap-up starts when the line's call type equals the campaign's wrap-up call
                ' type, or when that campaign setting is 2.
                If m_vintAgentWrapupTimeCallTypeInbound(LineNo) = EvviTixVariables.m_gvintCampaignAgentWrapupTimeForCallType Or EvviTixVariables.m_gvintCampaignAgentWrapupTimeForCallType = 2 Then
                    If vboolSoundStarted = False Then
                        ' The already-started flag keeps a second hangup from restarting the
                        ' wrap-up timer.
                        If m_vboolAgentWrapupTimeAllreadyStarted = False Then
                            m_vboolAgentWrapupTimeAllreadyStarted = True
                            ' With parameter-driven wrap-up, nothing starts when the parameter
                            ' string is empty. Otherwise the default mode logs the agent out of
                            ' the Asterisk queue when that is enabled and reports a "Wrap-up"
                            ' status.
                            If m_vboolAgentWrapupTimeEnabledParams Then
                                If m_vlongAgentWrapupTimeParam <> "" Then
                                    m_vdteWrapupTimeStart = Now
                                    Call fSetWrapupTimeOnOffParams(Trim(m_vlongAgentWrapupTimeParam))
                                    lblWrapTime.Text = "Wrap-up Time : " & m_vlongAgentWrapupTime
                                    m_vboolAgentWrapupTimeOn = True
                                End If
                            Else
                                m_vdteWrapupTimeStart = Now
                                If m_gvboolAsteriskQueueEnabled = True Then
                                    Call fLogginQueueOff()
                                End If
                                UpdateStatusCallStationMon2("Wrap-up")
                                m_vboolAgentOffLineWrapupTimeOn = True
                                lblWrapTime.Text = "Wrap-up Time : " & m_vlongAgentWrapupTime
                                m_vboolAgentWrapupTimeOn = True
                            End If
                        End If
                    End If
                End If
            End If


            ' Runs on both the local and the remote hangup path, after the wrap-up decision has
            ' read any per-line state it needs.
            ClearVariableCallingNow()
        Catch ex As Exception
            UpdateLog("Error 90017 " & ex.Message, CurDir().Trim & "\Logfile.txt")
        End Try

    End Sub


End Class
