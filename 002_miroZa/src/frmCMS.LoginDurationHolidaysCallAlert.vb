' Keeps per-station call-center statistics and runs the incoming-call alert for frmCMS. Login
' durations are added to running totals on the form and averaged over the login count. The totals
' are then written to the station's row for today, through ODBC stored procedures on SQL Server or
' through OLE DB text queries, depending on two form-level flags. The holiday lookup uses the same
' split and answers True when a matching holiday row exists. The TimerIncomingCall tick polls
' form-level flags to show the alert dialog, answer or reject the selected call, or record a call
' that was neither answered nor rejected, and it waits on vboolUpdateStatusCallStationRunning
' before starting its own station update.
Imports System.Data.OleDb
Imports System.Data.Odbc
Imports System.Threading
Imports System.Data.SqlClient
Imports AxVAXSIPUSERAGENTOCXLib

Partial Public Class frmCMS
    Inherits System.Windows.Forms.Form


    'Variables relacionadas con la espera de aactualizacion

#Region "Variables - Definici'on de Variables y Constantes"


#End Region

#Region "Controls"

#End Region

#Region "Page Load"


#End Region

#Region "Timers"


#End Region

#Region "CallStation Monitor  Statistics"


    ''' <summary>
    ''' Adds one login's duration to the station's running totals and, if today's row for this host
    ''' already exists, rewrites its login start, end, duration, login count, total and average.
    ''' udcDuration must be time-of-day text such as 00:12:30 that converts to Date, and only the
    ''' HH:mm:ss part of udcTimeStart and udcTimeEnd is used. m_vcntMonDialerTotalLogin is read
    ''' here, not incremented, so the average is the new total divided by that count as it stands.
    ''' </summary>
    Public Sub UpdateLoginDurationCallStationMon(ByVal udcDuration As String, ByVal udcTimeStart As Date, ByVal udcTimeEnd As Date)
        Dim varDurationDialerLoginSecs As Long
        Dim intCurrentStep As Integer
        Dim sqlStrFields As String = ""
        Dim dtfecha As String
        Dim cmd As OleDbCommand
        Dim reader As OleDbDataReader
        Dim vstrtmLgSt As String
        Dim vstrtmLgEn As String
        Dim varDurationDialerLoginTimes As Date
        Dim varExistRegisterCallStationMon As Boolean
        Dim varDurationFormatSecs As Long
        Dim varDurationAvgDialerLoginSecs As Long
        Dim strFields As String
        Dim mcmd As OdbcCommand
        Dim mparam As OdbcParameter
        Dim reader5 As OdbcDataReader
        Dim cmdQH As OleDb.OleDbCommand
        Dim myAPDIFTime As Long
        Try
            ' Raised for the whole update and lowered at the end, so TimerIncomingCall_Tick waits
            ' instead of running its own station update at the same time.
            vboolUpdateStatusCallStationRunning = True
            intCurrentStep = 1
            Dim vstrqueryDT As String = ""
            Dim vstrstoreProc As String = ""
            intCurrentStep = 2
            intCurrentStep = 3
            intCurrentStep = 4
            ' In stored-procedure mode rows are keyed by a yyyyMMdd date; otherwise the date text
            ' comes from FormatDateInUse.
            If m_gvintWorkingStoreProc_SQLServer_Enabled = 1 Then
                dtfecha = Now.ToString("yyyyMMdd")
            Else
                dtfecha = FormatDateInUse(Now)
            End If
            intCurrentStep = 5
            ' Implicit String-to-Date conversion. Text that is not a valid time throws, and the
            ' outer Catch logs it, so the whole update is skipped. Only the time part is used
            ' next, so a duration of 24 hours or more cannot be represented.
            varDurationDialerLoginTimes = Trim(udcDuration)
            intCurrentStep = 21

            ' Converts the time to seconds, e.g. 01:02:03 gives 3600 + 120 + 3 = 3723.
            varDurationDialerLoginSecs = (Hour(varDurationDialerLoginTimes) * 3600) + (Minute(varDurationDialerLoginTimes) * 60) + Second(varDurationDialerLoginTimes)

            myAPDIFTime = varDurationDialerLoginSecs
            intCurrentStep = 12
            ' Running total in seconds, kept on the form. It grows on every call, even when no
            ' database row is updated afterwards.
            m_vcntMonTotalTimesDurationLogin = m_vcntMonTotalTimesDurationLogin + myAPDIFTime
            intCurrentStep = 2
            ' Long division with / gives a Double that is rounded back to Long, e.g. 100 seconds
            ' over 3 logins gives 33. With no logins counted, the total itself is used as the
            ' average, which avoids a division by zero.
            If m_vcntMonDialerTotalLogin > 0 Then
                varDurationAvgDialerLoginSecs = m_vcntMonTotalTimesDurationLogin / m_vcntMonDialerTotalLogin
            Else
                varDurationAvgDialerLoginSecs = m_vcntMonTotalTimesDurationLogin
            End If
            ' Column list for the existence check. In the OLE DB branch, dt is compared with
            ' dtfecha written into the SQL text, not passed as a parameter.
            strFields = "hstnm,tmLgSt,tmLgEn,tmLgDur,ttlg,ttlgDur,prmlgDur,dt,id"
            varExistRegisterCallStationMon = False

            ' Decides only whether today's row for the host exists. A failure before the row check
            ' leaves varExistRegisterCallStationMon False, so the update is skipped.
            Try

                If m_gvintWorkingStoreProc_SQLServer_Enabled = 1 And m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
                    intCurrentStep = 443
                    ' ODBC call syntax with positional ? markers. Parameters bind in the order
                    ' they are added below, host name then date, and the date is taken from Now at
                    ' this point in yyyyMMdd form.
                    vstrstoreProc = "{call spGetlogdurcllsttonMondtLmSttc70103 (?, ?)}"
                    mcmd = New OdbcCommand(vstrstoreProc, sqlConncnConEvviTix)
                    mcmd.CommandType = CommandType.StoredProcedure
                    Try
                        'Entrada - Parametros de entrada
                        mparam = mcmd.Parameters.Add("@hstnm", OdbcType.NVarChar, 80)
                        mparam.Value = varStrStationHostNameMonitoring.Trim
                        mparam = mcmd.Parameters.Add("@dt", OdbcType.NVarChar, 8)
                        mparam.Value = Now.ToString("yyyyMMdd")
                    Catch ex As Exception
                        mcmd.Dispose()
                    End Try

                    ' The shared form connection is opened just for this query and closed in both
                    ' outcomes. Only HasRows is read, not the row contents.
                    Try
                        sqlConncnConEvviTix.Open()
                        reader5 = mcmd.ExecuteReader()
                        intCurrentStep = 4
                        If reader5.HasRows Then
                            intCurrentStep = 9
                            varExistRegisterCallStationMon = True
                        Else
                            varExistRegisterCallStationMon = False
                        End If
                        sqlConncnConEvviTix.Close()
                    Catch ex As Exception
                        sqlConncnConEvviTix.Close()
                    End Try
                    intCurrentStep = 450
                Else


                    ' OLE DB also binds ? by position, so the single parameter added below fills
                    ' hstnm.
                    sqlString = "select " & strFields & " from dtLmSttc70103 " & "Where hstnm = ? and dt = " & dtfecha

                    Try
                        ' A new connection object is assigned to the form field on each call.
                        OledbConnEvviTix1 = New OleDbConnection(gStrConnectionStringDB1)
                    Catch ex As Exception
                    End Try

                    cmd = New OleDbCommand(sqlString, OledbConnEvviTix1)
                    cmd.CommandType = CommandType.Text
                    cmd.Parameters.AddWithValue("@hstnm", varStrStationHostNameMonitoring.Trim)

                    Try
                        OledbConnEvviTix1.Open()
                        reader = cmd.ExecuteReader()
                        intCurrentStep = 4
                        If reader.HasRows Then
                            intCurrentStep = 9
                            varExistRegisterCallStationMon = True
                        Else
                            varExistRegisterCallStationMon = False
                        End If

                        OledbConnEvviTix1.Close()
                        reader.Close()
                    Catch ex As Exception
                        OledbConnEvviTix1.Close()
                    End Try

                End If

            Catch ex As Exception
                UpdateLog("Error 640001 " & ex.Message, CurDir.Trim & "\Logfile.txt")
            End Try
            ' When no row exists for this host and date, nothing is written and only the in-memory
            ' totals change.
            If varExistRegisterCallStationMon Then

                Try
                    ' The update goes through sqlConncnConCallCenterDEx, a different connection
                    ' from the one used for the existence check.
                    If m_gvintWorkingStoreProc_SQLServer_Enabled = 1 And m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
                        vstrtmLgSt = Format(udcTimeStart, "HH:mm:ss")
                        vstrtmLgEn = Format(udcTimeEnd, "HH:mm:ss")

                        intCurrentStep = 443
                        ' Eight positional parameters, added in this order: host, date, start,
                        ' end, this login's duration, login count, total duration and average
                        ' duration.
                        vstrstoreProc = "{call SpUpdatedLgnDurCStLm (?, ?, ?, ?, ?, ?, ?, ?)}"
                        mcmd = New OdbcCommand(vstrstoreProc, sqlConncnConCallCenterDEx)
                        mcmd.CommandType = CommandType.StoredProcedure
                        Try
                            ' Entrada - Parametros de entrada
                            mparam = mcmd.Parameters.Add("@phstnm", OdbcType.NVarChar, 80)
                            mparam.Value = varStrStationHostNameMonitoring.Trim

                            mparam = mcmd.Parameters.Add("@pdt", OdbcType.NVarChar, 8)
                            mparam.Value = dtfecha.Trim

                            mparam = mcmd.Parameters.Add("@ptmLgSt", OdbcType.NVarChar, 8)
                            mparam.Value = vstrtmLgSt.Trim

                            mparam = mcmd.Parameters.Add("@ptmLgEn", OdbcType.NVarChar, 8)
                            mparam.Value = vstrtmLgEn.Trim

                            mparam = mcmd.Parameters.Add("@ptmLgDur", OdbcType.NVarChar, 8)
                            mparam.Value = udcDuration.Trim

                            mparam = mcmd.Parameters.Add("@pttlg", OdbcType.Int)
                            mparam.Value = m_vcntMonDialerTotalLogin

                            intCurrentStep = 28
                            varDurationFormatSecs = m_vcntMonTotalTimesDurationLogin

                            ' Converts seconds to HH:mm:ss. Str gives the number with a leading
                            ' space, String.Format returns that text unchanged because it has no
                            ' placeholder, and Trim plus PadLeft make two digits. Hours wrap at
                            ' 24, e.g. 90061 seconds gives 25 Mod 24 = 1 hour, 1501 Mod 60 = 1
                            ' minute and 1 second, which is 01:01:01.
                            Dim vstrformatDuration26 As String = String.Format(Str(Int(Int(varDurationFormatSecs / 3600) Mod 24)), "00").Trim.PadLeft(2, "0"c) & ":" & String.Format(Str(Int(Int(varDurationFormatSecs / 60) Mod 60)), "00").Trim.PadLeft(2, "0"c) & ":" & String.Format(Str(Int(varDurationFormatSecs Mod 60)), "00").Trim.PadLeft(2, "0"c)

                            intCurrentStep = 29
                            mparam = mcmd.Parameters.Add("@pttlgDur", OdbcType.NVarChar, 8)
                            mparam.Value = vstrformatDuration26

                            intCurrentStep = 30
                            varDurationFormatSecs = varDurationAvgDialerLoginSecs

                            ' Same conversion applied to the average, e.g. 3723 seconds gives
                            ' 01:02:03.
                            Dim vstrformatDuration27 As String = String.Format(Str(Int(Int(varDurationFormatSecs / 3600) Mod 24)), "00").Trim.PadLeft(2, "0"c) & ":" & String.Format(Str(Int(Int(varDurationFormatSecs / 60) Mod 60)), "00").Trim.PadLeft(2, "0"c) & ":" & String.Format(Str(Int(varDurationFormatSecs Mod 60)), "00").Trim.PadLeft(2, "0"c)

                            intCurrentStep = 31
                            mparam = mcmd.Parameters.Add("@pprmlgDur", OdbcType.NVarChar, 8)
                            mparam.Value = vstrformatDuration27
                        Catch ex As Exception
                            mcmd.Dispose()
                            vboolUpdateStatusCallStationRunning = False
                            Exit Sub
                        End Try
                        ' An execution failure is logged, and the method then continues to its
                        ' normal end.
                        Try
                            sqlConncnConCallCenterDEx.Open()
                            mcmd.ExecuteNonQuery()
                            sqlConncnConCallCenterDEx.Close()
                        Catch exc As Exception
                            UpdateLog("Error 640001 " & exc.Message, CurDir.Trim & "\Logfile.txt")
                            sqlConncnConCallCenterDEx.Close()
                        End Try
                        intCurrentStep = 450

                    Else
                        ' Builds the SET list with a comma before each pair, and the first comma
                        ' is stripped further down. Start, end, count and the two formatted totals
                        ' are written into the SQL text, while this login's duration is a ?
                        ' parameter.
                        sqlStrFields = ""
                        sqlStrFields = sqlStrFields & ", tmLgSt = '" & Format(udcTimeStart, "HH:mm:ss") & "'"
                        sqlStrFields = sqlStrFields & ", tmLgEn = '" & Format(udcTimeEnd, "HH:mm:ss") & "'"
                        sqlStrFields = sqlStrFields & ", tmLgDur = ?"

                        intCurrentStep = 8
                        sqlStrFields = sqlStrFields & ", ttlg = " & m_vcntMonDialerTotalLogin

                        varDurationFormatSecs = m_vcntMonTotalTimesDurationLogin

                        Dim vstrformatDuration20 As String = String.Format(Str(Int(Int(varDurationFormatSecs / 3600) Mod 24)), "00").Trim.PadLeft(2, "0"c) & ":" & String.Format(Str(Int(Int(varDurationFormatSecs / 60) Mod 60)), "00").Trim.PadLeft(2, "0"c) & ":" & String.Format(Str(Int(varDurationFormatSecs Mod 60)), "00").Trim.PadLeft(2, "0"c)

                        sqlStrFields = sqlStrFields & ", ttlgDur = '" & vstrformatDuration20 & "'"

                        varDurationFormatSecs = varDurationAvgDialerLoginSecs

                        Dim vstrformatDuration21 As String = String.Format(Str(Int(Int(varDurationFormatSecs / 3600) Mod 24)), "00").Trim.PadLeft(2, "0"c) & ":" & String.Format(Str(Int(Int(varDurationFormatSecs / 60) Mod 60)), "00").Trim.PadLeft(2, "0"c) & ":" & String.Format(Str(Int(varDurationFormatSecs Mod 60)), "00").Trim.PadLeft(2, "0"c)


                        sqlStrFields = sqlStrFields & ", prmlgDur = '" & vstrformatDuration21 & "'"

                        intCurrentStep = 9
                        ' Drops the leading comma, e.g. ", tmLgSt = '08:00:00', ..." becomes "
                        ' tmLgSt = '08:00:00', ...".
                        If Strings.Left(sqlStrFields.Trim, 1) = "," Then
                            sqlStrFields = Strings.Right(sqlStrFields.Trim, sqlStrFields.Length - 1)
                        End If

                        ' Two ? markers: tmLgDur comes before hstnm in the text, so the parameters
                        ' must be added in that order below.
                        sqlString = "Update dtLmSttc70103 set " & sqlStrFields & " where hstnm = ? and dt = " & dtfecha

                        Try
                            OledbConnEvviTix3 = New OleDbConnection(gStrConnectionStringDB1)
                        Catch ex As Exception
                            Exit Sub
                        End Try

                        cmdQH = New OleDbCommand(sqlString, OledbConnEvviTix3)
                        cmdQH.CommandType = CommandType.Text
                        ' Order matters here: OLE DB ignores these names and binds by position,
                        ' tmLgDur first and then hstnm.
                        cmdQH.Parameters.AddWithValue("@tmLgDur", Trim(udcDuration))
                        cmdQH.Parameters.AddWithValue("@hstnm", varStrStationHostNameMonitoring.Trim)

                        ' A failed update is not logged; the connection is closed and the method
                        ' continues.
                        Try
                            OledbConnEvviTix3.Open()
                            cmdQH.ExecuteNonQuery()
                            OledbConnEvviTix3.Close()
                        Catch ex As Exception
                            OledbConnEvviTix3.Close()
                        End Try
                    End If

                Catch ex As Exception
                    UpdateLog("Error 640001 " & ex.Message, CurDir.Trim & "\Logfile.txt")
                End Try
            End If
        Catch ex As Exception
            UpdateLog("Error 92118 " & ex.Message, CurDir.Trim & "\Logfile.txt")
        End Try
        ' Lowers the busy flag on the normal path and after logged errors.
        vboolUpdateStatusCallStationRunning = False
        Exit Sub
    End Sub


#End Region

#Region "Calender Events"


    ''' <summary>
    ''' Returns True when a holiday row matches the given day and month, either as a recurring
    ''' holiday or for the given year. Day, month and year are passed as trimmed text. A database
    ''' failure is logged or swallowed and yields False unless a match was already found.
    ''' </summary>
    Function FindHollyDaysDate(ByVal fhdYear As String, ByVal fhdMonth As String, ByVal fhdDay As String, ByVal fhdDate As String) As Boolean
        Dim vstrCounter As Integer = 0
        Dim sqlString As String = ""
        Dim sqlString2 As String = ""
        Dim IsHollyDayDate As Boolean = False
        Dim mcmd As OdbcCommand
        Dim mparam As OdbcParameter
        Dim reader5 As OdbcDataReader
        Dim cmd4 As OleDbCommand
        Dim reader4 As OleDbDataReader
        Try
            ' Both flags must be 1 for the stored-procedure route. Otherwise a single OLE DB query
            ' covers both kinds of holiday.
            If m_gvintWorkingStoreProc_SQLServer_Enabled = 1 And m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then

                Dim vstrstoreProc As String = "{call spGetSQLHllydaysdtCrHlDt60234 (?, ?, ?)}"
                ' First look for a recurring holiday on this day and month (Prptl = 1). Only when
                ' none is found, try a holiday tied to the year, fhdYear with four digits.
                Dim vstrstoreProc2 As String = "{call spGetSQLHllydays2yydtCrHlDt60234 (?, ?, ?)}"
                vstrCounter = 443
                mcmd = New OdbcCommand(vstrstoreProc, sqlConncnConEvviTix)
                mcmd.CommandType = CommandType.StoredProcedure
                Try
                    mparam = mcmd.Parameters.Add("@dd", OdbcType.NVarChar, 2)
                    mparam.Value = fhdDay.Trim
                    mparam = mcmd.Parameters.Add("@mm", OdbcType.NVarChar, 2)
                    mparam.Value = fhdMonth.Trim
                    mparam = mcmd.Parameters.Add("@Prptl", OdbcType.Bit)
                    mparam.Value = 1
                Catch ex As Exception
                    mcmd.Dispose()
                    Return ""
                End Try
                ' Only HasRows matters here. An error while querying leaves IsHollyDayDate False,
                ' so the year-specific lookup is still tried.
                Try
                    sqlConncnConEvviTix.Open()
                    reader5 = mcmd.ExecuteReader()
                    vstrCounter = 4
                    If reader5.HasRows Then
                        vstrCounter = 9
                        IsHollyDayDate = True
                    Else
                        IsHollyDayDate = False
                    End If
                    sqlConncnConEvviTix.Close()
                Catch ex As Exception
                    sqlConncnConEvviTix.Close()
                End Try
                If IsHollyDayDate = False Then
                    ' A new command is built on the same shared connection, which was closed after
                    ' the first lookup.
                    mcmd = New OdbcCommand(vstrstoreProc2, sqlConncnConEvviTix)
                    mcmd.CommandType = CommandType.StoredProcedure
                    Try
                        mparam = mcmd.Parameters.Add("@dd", OdbcType.NVarChar, 2)
                        mparam.Value = fhdDay.Trim
                        mparam = mcmd.Parameters.Add("@mm", OdbcType.NVarChar, 2)
                        mparam.Value = fhdMonth.Trim
                        mparam = mcmd.Parameters.Add("@yy", OdbcType.NVarChar, 4)
                        mparam.Value = fhdYear.Trim
                    Catch ex As Exception
                        mcmd.Dispose()
                        Return ""
                    End Try
                    Try
                        sqlConncnConEvviTix.Open()
                        reader5 = mcmd.ExecuteReader()
                        vstrCounter = 4
                        If reader5.HasRows Then
                            vstrCounter = 9
                            IsHollyDayDate = True
                        Else
                            IsHollyDayDate = False
                        End If
                        sqlConncnConEvviTix.Close()
                    Catch ex As Exception
                        sqlConncnConEvviTix.Close()
                    End Try
                End If
                vstrCounter = 450
                ' Returns here, so the OLE DB query below runs only when the stored-procedure
                ' route is off.
                Return IsHollyDayDate
            End If
            ' Access stores True as -1, so this matches recurring holidays by day and month, or a
            ' holiday of that day and month tied to the year fhdYear, as the stored procedures do.
            sqlString = "select yy,mm,dd,Prptl,dt from dtCrHlDt60234 where dd = ? and mm = ? and (Prptl = -1 or yy = ?) "

            Try
                OledbConnEvviTix1 = New OleDbConnection(gStrConnectionStringDB1)
            Catch ex As Exception
            End Try

            ' Three positional ? markers, filled in order: day, month, year.
            cmd4 = New OleDbCommand(sqlString, OledbConnEvviTix1)
            cmd4.CommandType = CommandType.Text
            cmd4.Parameters.AddWithValue("@dd", fhdDay.Trim)
            cmd4.Parameters.AddWithValue("@mm", fhdMonth.Trim)
            cmd4.Parameters.AddWithValue("@yy", fhdYear.Trim)

            Try
                OledbConnEvviTix1.Open()
                reader4 = cmd4.ExecuteReader()
                vstrCounter = 4
                ' Any matching row, recurring or for that year, makes the date a holiday.
                If reader4.HasRows Then
                    vstrCounter = 9
                    IsHollyDayDate = True
                Else
                    IsHollyDayDate = False
                End If
                OledbConnEvviTix1.Close()
                reader4.Close()
            Catch ex As Exception
                OledbConnEvviTix1.Close()
            End Try
        Catch ex As Exception
            UpdateLog("Error 640001 " & ex.Message, CurDir.Trim & "\Logfile.txt")
        End Try
        Return IsHollyDayDate
    End Function

#End Region

#Region "Incoming - Handle Call Alert"

    ''' <summary>
    ''' Polls flags on each tick in two stages. The first stage shows the incoming-call dialog. The
    ''' second acts on the answer or reject choice, or records the call as unanswered when neither
    ''' was chosen.
    ''' </summary>
    Private Sub TimerIncomingCall_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerIncomingCall.Tick

        Dim frmIncomingcall As dlgIncomingCall
        Dim intPosX1 As Long
        Dim vIntCountCycles As Integer = 0
        Dim mintCurrentStep As Integer

        Try

            mintCurrentStep = 1
            ' The timer is off while the tick runs, so it cannot fire again mid-handler. It is
            ' switched back on at the ends of the Try; if anything throws, the Catch logs and
            ' switches it back on.
            TimerIncomingCall.Enabled = False
            mintCurrentStep = 2
            ' Each flag is cleared as soon as it is read, so each request is handled once.
            If vgboolPDIncomingcallDetectedTimerStarted Then
                vgboolPDIncomingcallDetectedTimerStarted = False
                mintCurrentStep = 3
                mintCurrentStep = 4
                If vgboolPDIncomingcallDetectedTimerStartedLocal Then
                    mintCurrentStep = 5
                    vgboolPDIncomingcallDetectedTimerStartedLocal = False
                    mintCurrentStep = 6
                    ' The loaded flag is set before the dialog is shown, so later ticks do not
                    ' open a second dialog while this one is up.
                    If vboolPDIncomingcallDetectedDialogBoxLoaded = False And vboolExitIncomingcallPopupRingingStop = False Then
                        mintCurrentStep = 7
                        vboolPDIncomingcallDetectedDialogBoxLoaded = True
                        mintCurrentStep = 8
                        intPosX1 = 0

                        frmIncomingcall = New dlgIncomingCall

                        ' Places the dialog against the right edge of the primary screen's working
                        ' area, 30 pixels from the top, e.g. a 1920-pixel area and a 400-pixel
                        ' dialog give X = 1520.
                        intPosX1 = Screen.PrimaryScreen.WorkingArea.Width

                        intPosX1 = intPosX1 - frmIncomingcall.Width

                        frmIncomingcall.Location = New Point(intPosX1, 30)
                        UpdateStatusCallStationMon2("Incoming Call")
                        frmIncomingcall.Show()
                        mintCurrentStep = 9
                        ' Re-enables the timer and leaves, so the processing stage waits for the
                        ' next tick.
                        TimerIncomingCall.Enabled = True
                        Exit Sub
                    End If
                Else
                    ' Without the local flag no dialog is shown, and the notifying flag is raised
                    ' instead.
                    vgboolPDIncomingcallDetectedTimerNotifying = True
                End If
                mintCurrentStep = 10
            End If

            If vgboolPDIncomingcallProcessingTimerStarted Then
                vgboolPDIncomingcallProcessingTimerStarted = False

                ' Answer and reject both clear the detected flag, and they act only if
                ' AssignSelectedIncomingCallRemote succeeds for gIncomingCallSelectedItemIndex.
                If vgboolPDIncomingcallDetectedTimerAnswerCall Then
                    mintCurrentStep = 11
                    vgboolPDIncomingcallDetectedTimerAnswerCall = False
                    mintCurrentStep = 12
                    vgboolPDIncomingcallDetectedTimerStarted = False
                    mintCurrentStep = 13
                    If AssignSelectedIncomingCallRemote(gIncomingCallSelectedItemIndex) Then
                        mintCurrentStep = 14
                        RemoteAnswerOnIncomingCall()
                    End If
                Else
                    mintCurrentStep = 15
                    If vgboolPDIncomingcallDetectedTimerRejectCall Then
                        mintCurrentStep = 16
                        vgboolPDIncomingcallDetectedTimerRejectCall = False
                        mintCurrentStep = 17
                        vgboolPDIncomingcallDetectedTimerStarted = False
                        mintCurrentStep = 18
                        If AssignSelectedIncomingCallRemote(gIncomingCallSelectedItemIndex) Then
                            RemoteHangupRejectingIncomingCall()
                        End If
                    Else

                        ' Neither answered nor rejected: a call with no recorded result is marked
                        ' ABANDONED. The selected call's ringing data is copied into per-line
                        ' arrays indexed by cboLineSel.SelectedIndex. With no line selected the
                        ' index is -1, so the copy throws, and the Catch logs it and re-enables
                        ' the timer.
                        If gArrayResultIncomingCallListSelected(gIncomingCallSelectedItemIndexArray) = "" Then
                            gArrayResultIncomingCallListSelected(gIncomingCallSelectedItemIndexArray) = "ABANDONED"
                        End If
                        m_vdteIncomingCallAgentStartTime(cboLineSel.SelectedIndex) = gArrayRingingStartIncomingCallListSelected(gIncomingCallSelectedItemIndexArray)
                        m_vdteIncomingCallAgentEndTime(cboLineSel.SelectedIndex) = gArrayRingingEndIncomingCallListSelected(gIncomingCallSelectedItemIndexArray)
                        m_vStrIncomingCallAgentResult(cboLineSel.SelectedIndex) = gArrayResultIncomingCallListSelected(gIncomingCallSelectedItemIndexArray)
                        m_vStrIncomingCallAgentCallId(cboLineSel.SelectedIndex) = gArrayCallIdIncomingCallList(gIncomingCallSelectedItemIndexArray)

                        ' The status falls back to the call result and then to ABANDONED, so it is
                        ' not left blank.
                        If Trim(varStrStatusUserAccionFromDialerAuto) = "" Then varStrStatusUserAccionFromDialerAuto = m_vStrIncomingCallAgentResult(cboLineSel.SelectedIndex)

                        If Trim(varStrStatusUserAccionFromDialerAuto) = "" Then varStrStatusUserAccionFromDialerAuto = "ABANDONED"

                        If m_gvintUpdateAnswerDurationCallStation = 1 Then

                            vbool = True
                            ' Waits for vboolUpdateStatusCallStationRunning to be False, then
                            ' holds it while UpdateAnswerDurationCallStationMon runs. The loop
                            ' does not sleep. After 1000 busy checks the flag is forced False, so
                            ' the next pass takes it even if an earlier update never lowered it.
                            Do While vbool

                                vIntCountCycles = vIntCountCycles + 1
                                If vboolUpdateStatusCallStationRunning = False Then

                                    vboolUpdateStatusCallStationRunning = True
                                    vbool = False

                                    ' Duration of the ringing period, worked out from its start
                                    ' and end times and stored per line before the station update
                                    ' uses it.
                                    m_vstrRecordingPreIncomingCallDuration(cboLineSel.SelectedIndex) = ElapsedTimeMS(m_vdteIncomingCallAgentStartTime(cboLineSel.SelectedIndex), m_vdteIncomingCallAgentEndTime(cboLineSel.SelectedIndex))

                                    UpdateAnswerDurationCallStationMon(m_vstrRecordingPreIncomingCallDuration(cboLineSel.SelectedIndex), m_vdteIncomingCallAgentStartTime(cboLineSel.SelectedIndex), m_vdteIncomingCallAgentEndTime(cboLineSel.SelectedIndex), "TtCllOffrd", m_vcntCountForTotalOfferedCallsInbound, "ttClladbdn", m_vcntCountForTotalAdbandoneCallsInbound, 2)

                                    vboolUpdateStatusCallStationRunning = False

                                    Exit Do
                                Else

                                    If vIntCountCycles >= 1000 Then
                                        vIntCountCycles = 0
                                        vboolUpdateStatusCallStationRunning = False
                                    End If

                                End If
                            Loop

                        End If

                        ' Records the call in the queue with REJECTED as both status and result,
                        ' using the ringing start and end times.
                        If varPDPhoneClientCallingInboundNow(cboLineSel.SelectedIndex).Trim = "NOPHONE" Then
                            UpdateCallQueueDuration(cboLineSel.SelectedIndex, varPDPhoneClientCallingInboundNow(cboLineSel.SelectedIndex).Trim, vstrVoIpSipLoginUserId.Trim, varSalesmanId.Trim, "REJECTED", "REJECTED", m_vStrIncomingCallAgentCallId(cboLineSel.SelectedIndex), gvstrGralUserLoggedInEnployeeGroup.Trim, m_vdteIncomingCallAgentStartTime(cboLineSel.SelectedIndex), m_vdteIncomingCallAgentEndTime(cboLineSel.SelectedIndex), 1)
                        Else
                            UpdateCallQueueDuration(cboLineSel.SelectedIndex, varPDPhoneClientCallingInboundNow(cboLineSel.SelectedIndex).Trim, vstrVoIpSipLoginUserId.Trim, varSalesmanId.Trim, "REJECTED", "REJECTED", m_vStrIncomingCallAgentCallId(cboLineSel.SelectedIndex), gvstrGralUserLoggedInEnployeeGroup.Trim, m_vdteIncomingCallAgentStartTime(cboLineSel.SelectedIndex), m_vdteIncomingCallAgentEndTime(cboLineSel.SelectedIndex), 1)
                        End If

                        ' Per-line call type, group and status are set before
                        ' SaveRecordedCallDurationRejected, which receives the line index.
                        varCallTypeRecordingCallNow(cboLineSel.SelectedIndex) = "InBound"
                        varPDGroupClientCallingNow(cboLineSel.SelectedIndex) = varGroupClientCallingNow.Trim
                        varPDStatusClientCallingNow(cboLineSel.SelectedIndex) = varStatusClientCallingNow.Trim

                        SaveRecordedCallDurationRejected(cboLineSel.SelectedIndex, m_vboolEnabledCompanyID, vintSelectedDefaultCpnyID)

                    End If
                End If
            End If
            mintCurrentStep = 19
            ' Re-enables the timer on the normal path.
            TimerIncomingCall.Enabled = True

        Catch ex As Exception
            UpdateLog("Error 640001 " & ex.Message, CurDir.Trim & "\Logfile.txt")
            TimerIncomingCall.Enabled = True
        End Try


    End Sub

#End Region

End Class
