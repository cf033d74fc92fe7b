' Works out how long a dialer login session lasted and what it earns, then records it. The session
' bounds come from varLoginDialerStartTime and varLoginDialerEndTime, which must be set on the
' form before the call. On a holiday the whole session is extra time at twice the hourly rate. On
' other days each shift row of dtCmStff85125, read through an ODBC stored procedure or an OleDb
' query, splits the session into regular time at hPrc and extra time at hePrc. The total elapsed
' time, the split durations, the rates and the amounts are then inserted into the login-time table
' and passed to UpdateLoginDurationCallStationMon.
Partial Public Class frmCMS
    Inherits System.Windows.Forms.Form

    '------------------------------------------------------------------------------
    ' Calculates den total time schedule elapsed for Login
    '------------------------------------------------------------------------------
    Public Sub CalculateLoginTimeDuration()
        ' Point where a session is cut between regular and extra time: ntmfin on the login's date,
        ' or ntmIni on the logout's date. It is set only when the row's value is not empty, so it
        ' can carry over from an earlier row of the same loop.
        Dim varDateRgeForSchLge As Date
        ' Hourly rate for extra time, taken from hePrc, or twice hPrc on a holiday. It is saved as
        ' @hePrc and, divided by 3600, prices the extra seconds.
        Dim varDoubleSlsmnPrcsL1 As Double
        ' Hourly rate for regular time, taken from hPrc. Every case that has no regular time sets
        ' it to 0. It is saved as @hPrc.
        Dim varDoubleSlsmnPrcsAm As Double
        ' Start point handed to ElapsedTimeMS for the part of a split session that falls after
        ' midnight.
        Dim varDateRgeForSchLgmeHoliday As Date
        Dim aa As Integer
        ' Seconds of a session that crosses midnight. vLngHrExAm holds the part up to midnight and
        ' vLngHrExPm the part after it. vLngHrEx is their sum, which is then formatted as HH:mm:ss
        ' and priced.
        Dim vLngHrEx As Long
        Dim vLngHrExPm As Long
        Dim vLngHrExAm As Long
        ' Where the logout time (varErrorflag2) and the login time (varErrorflag1) fall against a
        ' shift row: 1 is inside ntmIni to ntmFin, 2 is before ntmIni, 3 is after ntmfin. They
        ' start at 0, which matches no pricing case, and are set again for each row.
        Dim varErrorflag2 As Integer
        Dim varErrorflag1 As Integer
        Dim vDbLstrSQL As String
        Dim varDbLstrSQLSp As String
        ' Reader for rows with ntmIni, ntmFin, hPrc and hePrc from the stored procedure in the
        ' ODBC path; varDtRdr_dtCmStff is the reader for the OleDb query path.
        Dim varRsDtCmStff As Odbc.OdbcDataReader
        Dim varDtRdr_dtCmStff As OleDb.OleDbDataReader
        Dim varDbLstrSQL As String
        ' Results of ElapsedTimeMS are turned into Date values so that Hour, Minute and Second can
        ' read them. varDateTimeHrInLgm holds the part up to midnight and varDateHrBehind the part
        ' after it. Only the time of day is read, so a part of a day or more loses its whole days.
        Dim varDateHrBehind As Date
        Dim varDateTimeHrInLgm As Date
        Dim varstrCurrentDateDialerLogOut As String
        Dim varstrCurrentDateDialerLogin As String
        ' Set when FindHollyDaysDate reports the current date as a holiday. It chooses between the
        ' doubled-rate path and the shift schedule path.
        Dim vblnIsHollyday As Boolean
        ' Money for the session: varDblAcumulateMTOAmountForSalesman is the regular amount, the
        ' ExtrTime one is the extra amount, and varDblTotalMTOAmount is their sum. All three are
        ' rounded to two decimals when saved.
        Dim varDblAcumulateMTOAmountForSalesmanExtrTime As Double
        Dim varDblTotalMTOAmount As Double
        Dim varDblAcumulateMTOAmountForSalesman As Double
        ' Holds two values in turn: first midnight after the login day, parsed from
        ' varCurrentDateDialerLogInOnTime, and then a fixed time of day.
        Dim varDateRgeForSchLgme As Date
        ' Rate per second, which is an hourly rate divided by 3600: 18 an hour gives 0.005 a
        ' second.
        Dim varHrExHrsPrc As Double
        Dim varCurrentDateDialerLogIn_dd As String
        Dim varTmeHHMMBrk_BrkTmesStartCallStationMon As String
        ' Midnight after the login day, kept as text. CStr and the later CDate both follow the
        ' current culture's date format.
        Dim varCurrentDateDialerLogInOnTime As String
        ' Extra-time duration as HH:mm:ss. When saved, it is cut by position into @ehh, @emm and
        ' @ess, so it must keep that layout or be empty.
        Dim vHorasDelTiempo As String
        Dim varCurrentDateDialerLogIn_mm As String
        ' Regular-time duration as HH:mm:ss. When saved, it is cut into @hh, @mm and @ss in the
        ' same way.
        Dim vTiempoHorasNormales As String
        Dim varCurrentDateDialerLogIn As String
        ' Total elapsed time of the session as HH:mm:ss, measured apart from any pricing. It fills
        ' @tmtDur with @thh, @tmm and @tss, and it is passed to UpdateLoginDurationCallStationMon.
        Dim vTIempoTrancurrido As String
        Dim varCurrentDateDialerLogIn_YYYY As String
        ' varOdbcProvStff reads the schedule and varOdbcProvLogIn saves the record through the
        ' shared ODBC connection. varOdbcProv2 and varOdbcProv2Lgm do the same two jobs through
        ' OleDb.
        Dim varOdbcProvStff As Odbc.OdbcCommand
        Dim varOdbcProv2 As OleDb.OleDbCommand
        Dim varOdbcProvLogIn As Odbc.OdbcCommand
        Dim varptrOdbcProvLogIn As Odbc.OdbcParameter
        Dim varOdbcProv2Lgm As OleDb.OleDbCommand

        Try
            ' Marks the start in the call-center log. The matching end message comes after the
            ' save step, whether or not the insert worked.
            WriteLogFilesCallCenter("------------[Updating Login Time. Started. ]----------------")
            aa = 1
            aa = 3
            varDbLstrSQL = ""
            vDbLstrSQL = ""
            aa = 5
            ' The three durations start empty rather than Nothing. A path that sets none of them
            ' then still passes the Trim, Left, Mid and Right calls made when the record is saved,
            ' and stores empty parts.
            vTiempoHorasNormales = ""
            vHorasDelTiempo = ""
            vTIempoTrancurrido = ""
            ' Flags at 0 match none of the pricing cases, so with no shift rows every duration and
            ' amount keeps its starting value.
            varErrorflag1 = 0
            varErrorflag2 = 0
            ' Amounts start at zero, so a failed or empty schedule read still saves a record with
            ' zero money.
            varDblAcumulateMTOAmountForSalesman = 0
            varDblAcumulateMTOAmountForSalesmanExtrTime = 0
            varDblTotalMTOAmount = 0

            ' The holiday check uses the current date from Now, not the session's date. In the
            ' yyyy/MM/dd pattern the slash stands for the current culture's date separator.
            varCurrentDateDialerLogIn = Now.ToString("yyyy/MM/dd")
            varCurrentDateDialerLogIn_YYYY = Now.Year.ToString.PadLeft(2, "0"c)
            ' Month and day are padded to two digits for FindHollyDaysDate, so March becomes 03
            ' and the 5th becomes 05.
            varCurrentDateDialerLogIn_mm = Now.Month.ToString.PadLeft(2, "0"c)
            varCurrentDateDialerLogIn_dd = Now.Day.ToString.PadLeft(2, "0"c)

            aa = 6
            WriteLogFilesCallCenter("Searching hollydays")
            aa = 6
            ' Because the date comes from Now, a session that starts before midnight and is saved
            ' after it is checked against the day on which it is saved.
            vblnIsHollyday = FindHollyDaysDate(varCurrentDateDialerLogIn_YYYY, varCurrentDateDialerLogIn_mm, varCurrentDateDialerLogIn_dd, varCurrentDateDialerLogIn)
            ' Midnight at the end of the login day. A session that crosses midnight has its
            ' first part measured up to this time.
            varCurrentDateDialerLogInOnTime = CStr(varLoginDialerStartTime.Date.AddDays(1))
            varTmeHHMMBrk_BrkTmesStartCallStationMon = "00:01:01"
            aa = 2

            ' Holiday path: no shift rows are read, and the whole session is priced as extra time.
            If vblnIsHollyday = True Then
                aa = 3
                ' Searches the salesman Prices if is enabled as Lot Option
                If FindIdFieldValueVariant("PymHrSls", 0) = True Then
                    varDoubleSlsmnPrcsL1 = FindSalesmanPrices(Trim(varSalesmanId), "hPrc")
                Else
                    ' Without the PymHrSls option, the rate comes from the hPrc field of
                    ' dtCmStff85125 through FindIdFieldValueCfg.
                    varDoubleSlsmnPrcsL1 = FindIdFieldValueCfg("dtCmStff85125", "hPrc", 3)
                End If

                aa = 5
                ' There is no regular rate on a holiday. @hPrc is saved as 0 and the regular
                ' duration stays empty.
                varDoubleSlsmnPrcsAm = 0
                ' The holiday rate is twice the regular hourly rate and is stored as the extra
                ' rate. An hPrc of 10 gives 20 an hour.
                varDoubleSlsmnPrcsL1 = varDoubleSlsmnPrcsL1 * 2
                WriteLogFilesCallCenter("On Hollyday. Calculating elapsed time")
                aa = 6

                varstrCurrentDateDialerLogin = varLoginDialerStartTime.ToString("HH:mm:ss")  ' Convierte la horas inicial del lgin
                varstrCurrentDateDialerLogOut = varLoginDialerEndTime.ToString("HH:mm:ss")  ' convierte la hora final del login

                ' The hours of the 24-hour times of start and end are compared as text. When
                ' the start's are greater, the session is treated as crossing midnight and is
                ' measured in two parts that are added together.
                If Strings.Left(varstrCurrentDateDialerLogin.Trim, 2) > Strings.Left(varstrCurrentDateDialerLogOut.Trim, 2) Then
                    aa = 7
                    vLngHrEx = 0
                    vLngHrExAm = 0
                    vLngHrExPm = 0

                    ' First part: from login up to midnight after the login day. For a login at
                    ' 22:30:00 this part spans 01:30:00.
                    varDateRgeForSchLgme = CDate(varCurrentDateDialerLogInOnTime)
                    varDateTimeHrInLgm = CDate(ElapsedTimeMS(varLoginDialerStartTime, varDateRgeForSchLgme))
                    varDateRgeForSchLgme = CDate(varTmeHHMMBrk_BrkTmesStartCallStationMon)
                    ' Second part: the time after midnight up to logout, as measured by
                    ' ElapsedTimeMS from varDateRgeForSchLgmeHoliday.
                    varDateHrBehind = CDate(ElapsedTimeMS(varDateRgeForSchLgmeHoliday, varLoginDialerEndTime))

                    ' Each part becomes seconds. 01:30:00 gives 1*3600 + 30*60 + 0 = 5400, and
                    ' 02:15:00 gives 2*3600 + 15*60 = 8100.
                    vLngHrExAm = Hour(varDateTimeHrInLgm) * 3600 + Minute(varDateTimeHrInLgm) * 60 + Second(varDateTimeHrInLgm)
                    vLngHrExPm = Hour(varDateHrBehind) * 3600 + Minute(varDateHrBehind) * 60 + Second(varDateHrBehind)

                    ' With parts of 5400 and 8100 seconds, the sum is 13500.
                    vLngHrEx = vLngHrExAm + vLngHrExPm
                    vTiempoHorasNormales = ""
                    ' In the formatting that follows, hours are Int(seconds / 3600) Mod 24,
                    ' minutes are Int(seconds / 60) Mod 60, and seconds are seconds Mod 60.
                    ' String.Format returns the Str text unchanged because that text holds no
                    ' placeholder. Str adds a leading space, which Trim removes, and PadLeft adds
                    ' the missing zero. 13500 gives 03:45:00, while 90000 wraps to 01:00:00
                    ' because of Mod 24.
                    varDblAcumulateMTOAmountForSalesman = 0
                    '---------------------------------------------------------------
                    vHorasDelTiempo = String.Concat(String.Format(Str(Int(Int(vLngHrEx / 3600) Mod 24)), "00").Trim.PadLeft(2, "0"c), ":", _
                                                    String.Format(Str(Int(Int(vLngHrEx / 60) Mod 60)), "00").Trim.PadLeft(2, "0"c), ":", _
                                                    String.Format(Str(Int(vLngHrEx Mod 60)), "00").Trim.PadLeft(2, "0"c))
                    '---------------------------------------------------------------
                    varHrExHrsPrc = varDoubleSlsmnPrcsL1 / 3600                      ' Calculates the price for second
                    ' At 20 an hour the per-second rate is 20 / 3600, so 13500 seconds earn 75.
                    varDblAcumulateMTOAmountForSalesmanExtrTime = varHrExHrsPrc * vLngHrEx                  ' Multiply the elapsed time for the price
                Else
                    ' When the hour test finds no midnight crossing, ElapsedTimeMS gives the
                    ' HH:mm:ss duration and ElapsedTimeInSecondsAmount prices it at the doubled
                    ' rate.
                    vTiempoHorasNormales = ""
                    varDblAcumulateMTOAmountForSalesman = 0

                    vHorasDelTiempo = ElapsedTimeMS(varLoginDialerStartTime, varLoginDialerEndTime)
                    varDblAcumulateMTOAmountForSalesmanExtrTime = ElapsedTimeInSecondsAmount(varLoginDialerStartTime, varLoginDialerEndTime, varDoubleSlsmnPrcsL1)
                End If
                ' The regular amount is 0 here, so the total equals the extra amount.
                varDblTotalMTOAmount = varDblAcumulateMTOAmountForSalesman + varDblAcumulateMTOAmountForSalesmanExtrTime
                aa = 16
            Else
                ' Non-holiday path: the session is priced against the shift rows. Any error in
                ' this path is swallowed, and the starting values are what gets saved.
                WriteLogFilesCallCenter("No hollyday were found")
                aa = 17
                Try
                    ' Determina el tipo de comando a ejecutar, sea Store procedure o instruccion query Sql.
                    If (m_gvintWorkingStoreProc_SQLServer_Enabled = 1) And (m_gvintWorkingDatabaseType_SQLServer_Access = 1) Then
                        aa = 443
                        ' Taken only when the stored-procedure option and the database type are
                        ' both 1. Otherwise the OleDb query further down reads dtCmStff85125
                        ' directly.
                        vDbLstrSQL = "{call spGetSQLAgentdStfftCmStff85125 }"
                        ' Crea comando Odbc
                        varOdbcProvStff = New Odbc.OdbcCommand(vDbLstrSQL, sqlConncnConCallCenterDEx)
                        ' The call uses ODBC escape syntax, so the command is marked as a stored
                        ' procedure.
                        varOdbcProvStff.CommandType = CommandType.StoredProcedure
                        Try
                        Catch ex As Exception
                            varOdbcProvStff.Dispose()
                        End Try
                        Try
                            ' Abre Coneccion, ejecuta SP, cierra conección.
                            sqlConncnConCallCenterDEx.Open()
                            ' The shared connection opened just before must be closed again before
                            ' the save step reopens it, since opening a connection that is already
                            ' open throws. Both the normal end and the Catch close it.
                            varRsDtCmStff = varOdbcProvStff.ExecuteReader
                            aa = 4
                            ' With no rows, nothing is priced, and the saved record keeps empty
                            ' durations and zero amounts.
                            If varRsDtCmStff.HasRows Then
                                aa = 9
                                ' Each row overwrites the rates, durations and amounts. When there
                                ' are several rows, the last one read decides what is saved.
                                While varRsDtCmStff.Read()
                                    ' The login time as HH:mm:ss is checked against the row's
                                    ' shift. With a shift of 08:00:00 to 18:00:00, a login at
                                    ' 07:30:00 gives 2, 12:00:00 gives 1, and 19:00:00 gives 3.
                                    If varLoginDialerStartTime.ToString("HH:mm:ss") >= varRsDtCmStff("ntmIni") And varLoginDialerStartTime.ToString("HH:mm:ss") <= varRsDtCmStff("ntmFin") Then
                                        varErrorflag1 = 1
                                    ElseIf varLoginDialerStartTime.ToString("HH:mm:ss") < varRsDtCmStff("ntmIni") Then
                                        varErrorflag1 = 2
                                    ElseIf varLoginDialerStartTime.ToString("HH:mm:ss") > varRsDtCmStff("ntmfin") Then
                                        varErrorflag1 = 3
                                    End If
                                    ' The logout time is classified the same way, and the pair of
                                    ' flags then picks one of four pricing cases.
                                    If varLoginDialerEndTime.ToString("HH:mm:ss") >= varRsDtCmStff("ntmIni") And varLoginDialerEndTime.ToString("HH:mm:ss") <= varRsDtCmStff("ntmFin") Then
                                        varErrorflag2 = 1
                                    ElseIf varLoginDialerEndTime.ToString("HH:mm:ss") < varRsDtCmStff("ntmIni") Then
                                        varErrorflag2 = 2
                                    ElseIf varLoginDialerEndTime.ToString("HH:mm:ss") > varRsDtCmStff("ntmfin") Then
                                        varErrorflag2 = 3
                                    End If
                                    ' Both ends on the same side: if both are inside, all time is
                                    ' regular; if both are before or both after, all time is
                                    ' extra.
                                    If varErrorflag1 = varErrorflag2 Then
                                        ' Whole session inside the shift: everything is regular
                                        ' time at hPrc, and the extra rate is 0.
                                        If varErrorflag1 = 1 Then
                                            ' When PymHrSls reads True, the rate comes from
                                            ' FindSalesmanPrices for the trimmed varSalesmanId.
                                            ' Otherwise it is the row's own hPrc.
                                            If FindIdFieldValueVariant("PymHrSls", 0) = True Then
                                                varDoubleSlsmnPrcsAm = FindSalesmanPrices(Trim(varSalesmanId), "hPrc")
                                            Else
                                                ' A DBNull field turns into an empty string through
                                                ' ToString, so a missing rate becomes 0 instead of
                                                ' failing the conversion.
                                                If Not String.IsNullOrEmpty(varRsDtCmStff("hPrc").ToString) Then
                                                    varDoubleSlsmnPrcsAm = varRsDtCmStff("hPrc")
                                                Else
                                                    varDoubleSlsmnPrcsAm = 0
                                                End If
                                            End If
                                            ' There is no extra time here, so the saved extra rate
                                            ' is 0.
                                            varDoubleSlsmnPrcsL1 = 0
                                            varstrCurrentDateDialerLogin = varLoginDialerStartTime.ToString("HH:mm:ss")  ' Convierte la horas inicial del lgin
                                            varstrCurrentDateDialerLogOut = varLoginDialerEndTime.ToString("HH:mm:ss")  ' convierte la hora final del login

                                            ' The same midnight hour test and two-part measure are
                                            ' used as on a holiday, but here the result goes to
                                            ' the regular duration and amount.
                                            If Strings.Left(varstrCurrentDateDialerLogin.Trim, 2) > Strings.Left(varstrCurrentDateDialerLogOut.Trim, 2) Then
                                                vLngHrEx = 0
                                                vLngHrExAm = 0
                                                vLngHrExPm = 0

                                                varDateRgeForSchLgme = CDate(varCurrentDateDialerLogInOnTime)
                                                varDateTimeHrInLgm = CDate(ElapsedTimeMS(varLoginDialerStartTime, varDateRgeForSchLgme))
                                                varDateRgeForSchLgme = CDate(varTmeHHMMBrk_BrkTmesStartCallStationMon)
                                                varDateHrBehind = CDate(ElapsedTimeMS(varDateRgeForSchLgmeHoliday, varLoginDialerEndTime))

                                                vLngHrExAm = Hour(varDateTimeHrInLgm) * 3600 + Minute(varDateTimeHrInLgm) * 60 + Second(varDateTimeHrInLgm)
                                                vLngHrExPm = Hour(varDateHrBehind) * 3600 + Minute(varDateHrBehind) * 60 + Second(varDateHrBehind)

                                                vLngHrEx = vLngHrExAm + vLngHrExPm
                                                ' The extra duration and amount are cleared, so only
                                                ' the regular side is saved for this row.
                                                vHorasDelTiempo = ""
                                                varDblAcumulateMTOAmountForSalesmanExtrTime = 0
                                                '---------------------------------------------------------------
                                                vTiempoHorasNormales = String.Concat(String.Format(Str(Int(Int(vLngHrEx / 3600) Mod 24)), "00").Trim.PadLeft(2, "0"c), ":", _
                                                                                     String.Format(Str(Int(Int(vLngHrEx / 60) Mod 60)), "00").Trim.PadLeft(2, "0"c), ":", _
                                                                                     String.Format(Str(Int(vLngHrEx Mod 60)), "00").Trim.PadLeft(2, "0"c))
                                                '---------------------------------------------------------------
                                                varHrExHrsPrc = varDoubleSlsmnPrcsAm / 3600                      ' Calculates the price for second
                                                ' At an hPrc of 18 the rate is 0.005 a second, so
                                                ' 13500 seconds earn 67.5.
                                                varDblAcumulateMTOAmountForSalesman = varHrExHrsPrc * vLngHrEx                  ' Multiply the elapsed time for the price
                                            Else
                                                vHorasDelTiempo = ""
                                                varDblAcumulateMTOAmountForSalesmanExtrTime = 0

                                                ' With no crossing, the whole span from login to
                                                ' logout is regular time.
                                                vTiempoHorasNormales = ElapsedTimeMS(varLoginDialerStartTime, varLoginDialerEndTime)
                                                varDblAcumulateMTOAmountForSalesman = ElapsedTimeInSecondsAmount(varLoginDialerStartTime, varLoginDialerEndTime, varDoubleSlsmnPrcsAm)
                                            End If
                                            ' The extra amount is 0 in this case, so the total is
                                            ' the regular amount.
                                            varDblTotalMTOAmount = varDblAcumulateMTOAmountForSalesman + varDblAcumulateMTOAmountForSalesmanExtrTime
                                        Else
                                            ' Both ends before the shift, or both after it: the
                                            ' whole session is extra time at hePrc. For example,
                                            ' 05:00:00 to 07:00:00 against a shift of 08:00:00 to
                                            ' 18:00:00 gives flags 2 and 2.
                                            If FindIdFieldValueVariant("PymHrSls", 0) = True Then
                                                varDoubleSlsmnPrcsL1 = FindSalesmanPrices(Trim(varSalesmanId), "hePrc")
                                            Else
                                                If Not String.IsNullOrEmpty(varRsDtCmStff("hePrc").ToString) Then
                                                    varDoubleSlsmnPrcsL1 = varRsDtCmStff("hePrc")
                                                Else
                                                    varDoubleSlsmnPrcsL1 = 0
                                                End If
                                            End If
                                            ' There is no regular time, so the saved regular rate
                                            ' is 0.
                                            varDoubleSlsmnPrcsAm = 0
                                            varstrCurrentDateDialerLogin = varLoginDialerStartTime.ToString("HH:mm:ss")  ' Convierte la horas inicial del lgin
                                            varstrCurrentDateDialerLogOut = varLoginDialerEndTime.ToString("HH:mm:ss")  ' convierte la hora final del login

                                            ' Same midnight hour test as above. Here both parts go
                                            ' to the extra duration and amount.
                                            If Strings.Left(varstrCurrentDateDialerLogin.Trim, 2) > Strings.Left(varstrCurrentDateDialerLogOut.Trim, 2) Then
                                                vLngHrEx = 0
                                                vLngHrExAm = 0
                                                vLngHrExPm = 0

                                                varDateRgeForSchLgme = CDate(varCurrentDateDialerLogInOnTime)
                                                varDateTimeHrInLgm = CDate(ElapsedTimeMS(varLoginDialerStartTime, varDateRgeForSchLgme))
                                                varDateRgeForSchLgme = CDate(varTmeHHMMBrk_BrkTmesStartCallStationMon)
                                                varDateHrBehind = CDate(ElapsedTimeMS(varDateRgeForSchLgmeHoliday, varLoginDialerEndTime))

                                                vLngHrExAm = Hour(varDateTimeHrInLgm) * 3600 + Minute(varDateTimeHrInLgm) * 60 + Second(varDateTimeHrInLgm)
                                                vLngHrExPm = Hour(varDateHrBehind) * 3600 + Minute(varDateHrBehind) * 60 + Second(varDateHrBehind)

                                                vLngHrEx = vLngHrExAm + vLngHrExPm
                                                vTiempoHorasNormales = ""
                                                varDblAcumulateMTOAmountForSalesman = 0
                                                '---------------------------------------------------------------
                                                vHorasDelTiempo = String.Concat(String.Format(Str(Int(Int(vLngHrEx / 3600) Mod 24)), "00").Trim.PadLeft(2, "0"c), ":", _
                                                                                String.Format(Str(Int(Int(vLngHrEx / 60) Mod 60)), "00").Trim.PadLeft(2, "0"c), ":", _
                                                                                String.Format(Str(Int(vLngHrEx Mod 60)), "00").Trim.PadLeft(2, "0"c))
                                                '---------------------------------------------------------------
                                                varHrExHrsPrc = varDoubleSlsmnPrcsL1 / 3600                      ' Calculates the price for second
                                                varDblAcumulateMTOAmountForSalesmanExtrTime = varHrExHrsPrc * vLngHrEx                  ' Multiply the elapsed time for the price
                                            Else
                                                vTiempoHorasNormales = ""
                                                varDblAcumulateMTOAmountForSalesman = 0

                                                ' When no crossing is found, the whole session is
                                                ' one extra span.
                                                vHorasDelTiempo = ElapsedTimeMS(varLoginDialerStartTime, varLoginDialerEndTime)
                                                varDblAcumulateMTOAmountForSalesmanExtrTime = ElapsedTimeInSecondsAmount(varLoginDialerStartTime, varLoginDialerEndTime, varDoubleSlsmnPrcsL1)
                                            End If
                                            ' The regular amount is 0 here, so the total is the
                                            ' extra amount.
                                            varDblTotalMTOAmount = varDblAcumulateMTOAmountForSalesman + varDblAcumulateMTOAmountForSalesmanExtrTime
                                        End If
                                    ElseIf varErrorflag1 = 1 And (varErrorflag2 = 2 Or varErrorflag2 = 3) Then
                                        ' Start inside and end outside the shift: the session
                                        ' is split at ntmfin of the login day. Time up to the
                                        ' split is priced at hPrc and the rest at hePrc. When
                                        ' ntmfin is empty, varDateRgeForSchLge keeps the value
                                        ' set by an earlier row.
                                        If Not String.IsNullOrEmpty(varRsDtCmStff("ntmfin").ToString) Then
                                            ' CDate reads the row's ntmfin and TimeOfDay keeps
                                            ' only its time, which is added to the login's date. A
                                            ' login at 16:00:00 with an ntmfin of 18:00:00 splits
                                            ' at 18:00:00 on that day.
                                            varDateRgeForSchLge = varLoginDialerStartTime.Date.Add(CDate(varRsDtCmStff("ntmfin")).TimeOfDay)
                                        End If
                                        ' Both rates are needed, because this case has a regular
                                        ' part and an extra part.
                                        If FindIdFieldValueVariant("PymHrSls", 0) = True Then
                                            varDoubleSlsmnPrcsAm = FindSalesmanPrices(Trim(varSalesmanId), "hPrc")
                                            varDoubleSlsmnPrcsL1 = FindSalesmanPrices(Trim(varSalesmanId), "hePrc")
                                        Else
                                            If Not String.IsNullOrEmpty(varRsDtCmStff("hPrc").ToString) Then
                                                varDoubleSlsmnPrcsAm = varRsDtCmStff("hPrc")
                                            Else
                                                varDoubleSlsmnPrcsAm = 0
                                            End If
                                            If Not String.IsNullOrEmpty(varRsDtCmStff("hePrc").ToString) Then
                                                varDoubleSlsmnPrcsL1 = varRsDtCmStff("hePrc")
                                            Else
                                                varDoubleSlsmnPrcsL1 = 0
                                            End If
                                        End If

                                        ' The regular part runs from login to the split point.
                                        varstrCurrentDateDialerLogin = varLoginDialerStartTime.ToString("HH:mm:ss")  ' Convierte la horas inicial del lgin
                                        varstrCurrentDateDialerLogOut = varDateRgeForSchLge.ToString("HH:mm:ss")  ' convierte la hora final del login

                                        ' The hour test now compares the login with the split
                                        ' point rather than with the logout.
                                        If Strings.Left(varstrCurrentDateDialerLogin.Trim, 2) > Strings.Left(varstrCurrentDateDialerLogOut.Trim, 2) Then
                                            vLngHrEx = 0
                                            vLngHrExAm = 0
                                            vLngHrExPm = 0

                                            varDateRgeForSchLgme = CDate(varCurrentDateDialerLogInOnTime)
                                            varDateTimeHrInLgm = CDate(ElapsedTimeMS(varLoginDialerStartTime, varDateRgeForSchLgme))
                                            varDateRgeForSchLgme = CDate(varTmeHHMMBrk_BrkTmesStartCallStationMon)
                                            ' The after-midnight piece of the regular part ends at
                                            ' the split point instead of at logout.
                                            varDateHrBehind = CDate(ElapsedTimeMS(varDateRgeForSchLgmeHoliday, varDateRgeForSchLge))

                                            vLngHrExAm = Hour(varDateTimeHrInLgm) * 3600 + Minute(varDateTimeHrInLgm) * 60 + Second(varDateTimeHrInLgm)
                                            vLngHrExPm = Hour(varDateHrBehind) * 3600 + Minute(varDateHrBehind) * 60 + Second(varDateHrBehind)

                                            vLngHrEx = vLngHrExAm + vLngHrExPm
                                            '---------------------------------------------------------------
                                            vTiempoHorasNormales = String.Concat(String.Format(Str(Int(Int(vLngHrEx / 3600) Mod 24)), "00").Trim.PadLeft(2, "0"c), ":", _
                                                                                 String.Format(Str(Int(Int(vLngHrEx / 60) Mod 60)), "00").Trim.PadLeft(2, "0"c), ":", _
                                                                                 String.Format(Str(Int(vLngHrEx Mod 60)), "00").Trim.PadLeft(2, "0"c))
                                            '---------------------------------------------------------------
                                            varHrExHrsPrc = varDoubleSlsmnPrcsAm / 3600
                                            ' Priced at the regular rate. The holiday path, by
                                            ' contrast, prices its crossing seconds at the extra
                                            ' rate.
                                            varDblAcumulateMTOAmountForSalesman = varHrExHrsPrc * vLngHrEx
                                        Else
                                            ' For a login at 16:00:00 with a split at 18:00:00,
                                            ' the regular part spans two hours.
                                            vTiempoHorasNormales = ElapsedTimeMS(varLoginDialerStartTime, varDateRgeForSchLge)
                                            varDblAcumulateMTOAmountForSalesman = ElapsedTimeInSecondsAmount(varLoginDialerStartTime, varDateRgeForSchLge, varDoubleSlsmnPrcsAm)
                                        End If

                                        ' The extra part runs from the split point to logout. It
                                        ' is measured and priced separately from the regular part
                                        ' above.
                                        varstrCurrentDateDialerLogin = varDateRgeForSchLge.ToString("HH:mm:ss")
                                        varstrCurrentDateDialerLogOut = varLoginDialerEndTime.ToString("HH:mm:ss")

                                        ' A split at 18:00:00 with a logout at 01:00:00 compares
                                        ' 18 with 01, so it is treated as crossing midnight.
                                        If Strings.Left(varstrCurrentDateDialerLogin.Trim, 2) > Strings.Left(varstrCurrentDateDialerLogOut.Trim, 2) Then
                                            vLngHrEx = 0
                                            vLngHrExAm = 0
                                            vLngHrExPm = 0

                                            varDateRgeForSchLgme = CDate(varCurrentDateDialerLogInOnTime)
                                            ' Here the part before midnight starts at the split
                                            ' point: 18:00:00 to midnight spans six hours.
                                            varDateTimeHrInLgm = CDate(ElapsedTimeMS(varDateRgeForSchLge, varDateRgeForSchLgme))
                                            varDateRgeForSchLgme = CDate(varTmeHHMMBrk_BrkTmesStartCallStationMon)
                                            varDateHrBehind = CDate(ElapsedTimeMS(varDateRgeForSchLgmeHoliday, varLoginDialerEndTime))

                                            vLngHrExAm = Hour(varDateTimeHrInLgm) * 3600 + Minute(varDateTimeHrInLgm) * 60 + Second(varDateTimeHrInLgm)
                                            vLngHrExPm = Hour(varDateHrBehind) * 3600 + Minute(varDateHrBehind) * 60 + Second(varDateHrBehind)

                                            vLngHrEx = vLngHrExAm + vLngHrExPm
                                            '---------------------------------------------------------------
                                            vHorasDelTiempo = String.Concat(String.Format(Str(Int(Int(vLngHrEx / 3600) Mod 24)), "00").Trim.PadLeft(2, "0"c), ":", _
                                                                            String.Format(Str(Int(Int(vLngHrEx / 60) Mod 60)), "00").Trim.PadLeft(2, "0"c), ":", _
                                                                            String.Format(Str(Int(vLngHrEx Mod 60)), "00").Trim.PadLeft(2, "0"c))
                                            '---------------------------------------------------------------
                                            varHrExHrsPrc = varDoubleSlsmnPrcsL1 / 3600                      ' Calculates the price for second
                                            varDblAcumulateMTOAmountForSalesmanExtrTime = varHrExHrsPrc * vLngHrEx                  ' Multiply the elapsed time for the price
                                        Else
                                            ' With no crossing, for example a split at 18:00:00
                                            ' and a logout at 20:30:00, the extra time spans two
                                            ' and a half hours at hePrc.
                                            vHorasDelTiempo = ElapsedTimeMS(varDateRgeForSchLge, varLoginDialerEndTime)
                                            varDblAcumulateMTOAmountForSalesmanExtrTime = ElapsedTimeInSecondsAmount(varDateRgeForSchLge, varLoginDialerEndTime, varDoubleSlsmnPrcsL1)
                                        End If

                                        ' The total joins both parts of the split, each priced at
                                        ' its own rate.
                                        varDblTotalMTOAmount = varDblAcumulateMTOAmountForSalesman + varDblAcumulateMTOAmountForSalesmanExtrTime
                                    ElseIf varErrorflag2 = 1 And (varErrorflag1 = 2 Or varErrorflag1 = 3) Then
                                        ' End inside and start outside the shift: the session
                                        ' is split at ntmIni of the logout day. The part from
                                        ' ntmIni to logout is regular and the part from login
                                        ' to ntmIni is extra. When ntmIni is empty, the value
                                        ' from an earlier row is used.
                                        If Not String.IsNullOrEmpty(varRsDtCmStff("ntmIni").ToString) Then
                                            ' CDate and TimeOfDay take the time of ntmIni and
                                            ' place it on the logout's date. A logout at 10:00:00
                                            ' with an ntmIni of 08:00:00 splits at 08:00:00 on
                                            ' that day.
                                            varDateRgeForSchLge = varLoginDialerEndTime.Date.Add(CDate(varRsDtCmStff("ntmIni")).TimeOfDay)
                                        End If
                                        If FindIdFieldValueVariant("PymHrSls", 0) = True Then
                                            varDoubleSlsmnPrcsAm = FindSalesmanPrices(varSalesmanId.Trim, "hPrc")
                                            varDoubleSlsmnPrcsL1 = FindSalesmanPrices(varSalesmanId.Trim, "hePrc")
                                        Else
                                            If Not String.IsNullOrEmpty(varRsDtCmStff("hPrc").ToString) Then
                                                varDoubleSlsmnPrcsAm = varRsDtCmStff("hPrc")
                                            Else
                                                varDoubleSlsmnPrcsAm = 0
                                            End If
                                            If Not String.IsNullOrEmpty(varRsDtCmStff("hePrc").ToString) Then
                                                varDoubleSlsmnPrcsL1 = varRsDtCmStff("hePrc")
                                            Else
                                                varDoubleSlsmnPrcsL1 = 0
                                            End If
                                        End If

                                        ' The regular part runs from the split point to logout.
                                        varstrCurrentDateDialerLogin = varDateRgeForSchLge.ToString("HH:mm:ss")  ' Convierte la horas inicial del lgin
                                        varstrCurrentDateDialerLogOut = varLoginDialerEndTime.ToString("HH:mm:ss")  ' convierte la hora final del login

                                        ' The test uses the split point as the start. A split
                                        ' whose hour text is greater than the logout's is treated
                                        ' as a midnight crossing.
                                        If Strings.Left(varstrCurrentDateDialerLogin.Trim, 2) > Strings.Left(varstrCurrentDateDialerLogOut.Trim, 2) Then
                                            vLngHrEx = 0
                                            vLngHrExAm = 0
                                            vLngHrExPm = 0

                                            varDateRgeForSchLgme = CDate(varCurrentDateDialerLogInOnTime)
                                            varDateTimeHrInLgm = CDate(ElapsedTimeMS(varDateRgeForSchLge, varDateRgeForSchLgme))
                                            varDateRgeForSchLgme = CDate(varTmeHHMMBrk_BrkTmesStartCallStationMon)
                                            varDateHrBehind = CDate(ElapsedTimeMS(varDateRgeForSchLgmeHoliday, varLoginDialerEndTime))

                                            vLngHrExAm = Hour(varDateTimeHrInLgm) * 3600 + Minute(varDateTimeHrInLgm) * 60 + Second(varDateTimeHrInLgm)
                                            vLngHrExPm = Hour(varDateHrBehind) * 3600 + Minute(varDateHrBehind) * 60 + Second(varDateHrBehind)

                                            vLngHrEx = vLngHrExAm + vLngHrExPm
                                            '---------------------------------------------------------------
                                            vTiempoHorasNormales = String.Concat(String.Format(Str(Int(Int(vLngHrEx / 3600) Mod 24)), "00").Trim.PadLeft(2, "0"c), ":", _
                                                                                 String.Format(Str(Int(Int(vLngHrEx / 60) Mod 60)), "00").Trim.PadLeft(2, "0"c), ":", _
                                                                                 String.Format(Str(Int(vLngHrEx Mod 60)), "00").Trim.PadLeft(2, "0"c))
                                            '---------------------------------------------------------------
                                            varHrExHrsPrc = varDoubleSlsmnPrcsAm / 3600                      ' Calculates the price for second
                                            varDblAcumulateMTOAmountForSalesman = varHrExHrsPrc * vLngHrEx                  ' Multiply the elapsed time for the price
                                        Else
                                            ' A split at 08:00:00 and a logout at 10:00:00 give
                                            ' two hours of regular time.
                                            vTiempoHorasNormales = ElapsedTimeMS(varDateRgeForSchLge, varLoginDialerEndTime)
                                            varDblAcumulateMTOAmountForSalesman = ElapsedTimeInSecondsAmount(varDateRgeForSchLge, varLoginDialerEndTime, varDoubleSlsmnPrcsAm)
                                        End If

                                        ' The extra part runs from login to the split point.
                                        varstrCurrentDateDialerLogin = varLoginDialerStartTime.ToString("HH:mm:ss")
                                        varstrCurrentDateDialerLogOut = varDateRgeForSchLge.ToString("HH:mm:ss")

                                        ' A login at 21:00:00 with a split at 08:00:00 compares 21
                                        ' with 08, so the extra part is measured in two pieces
                                        ' around midnight.
                                        If Strings.Left(varstrCurrentDateDialerLogin.Trim, 2) > Strings.Left(varstrCurrentDateDialerLogOut.Trim, 2) Then
                                            vLngHrEx = 0
                                            vLngHrExAm = 0
                                            vLngHrExPm = 0

                                            varDateRgeForSchLgme = CDate(varCurrentDateDialerLogInOnTime)
                                            ' For that login, the piece up to midnight spans three
                                            ' hours, that is 10800 seconds.
                                            varDateTimeHrInLgm = CDate(ElapsedTimeMS(varLoginDialerStartTime, varDateRgeForSchLgme))
                                            varDateRgeForSchLgme = CDate(varTmeHHMMBrk_BrkTmesStartCallStationMon)
                                            varDateHrBehind = CDate(ElapsedTimeMS(varDateRgeForSchLgmeHoliday, varDateRgeForSchLge))

                                            vLngHrExAm = Hour(varDateTimeHrInLgm) * 3600 + Minute(varDateTimeHrInLgm) * 60 + Second(varDateTimeHrInLgm)
                                            vLngHrExPm = Hour(varDateHrBehind) * 3600 + Minute(varDateHrBehind) * 60 + Second(varDateHrBehind)

                                            vLngHrEx = vLngHrExAm + vLngHrExPm
                                            '---------------------------------------------------------------
                                            vHorasDelTiempo = String.Concat(String.Format(Str(Int(Int(vLngHrEx / 3600) Mod 24)), "00").Trim.PadLeft(2, "0"c), ":", _
                                                                            String.Format(Str(Int(Int(vLngHrEx / 60) Mod 60)), "00").Trim.PadLeft(2, "0"c), ":", _
                                                                            String.Format(Str(Int(vLngHrEx Mod 60)), "00").Trim.PadLeft(2, "0"c))
                                            '---------------------------------------------------------------
                                            varHrExHrsPrc = varDoubleSlsmnPrcsL1 / 3600                      ' Calculates the price for second
                                            varDblAcumulateMTOAmountForSalesmanExtrTime = varHrExHrsPrc * vLngHrEx                  ' Multiply the elapsed time for the price
                                        Else
                                            ' A login at 06:30:00 with a split at 08:00:00 gives
                                            ' an hour and a half of extra time.
                                            vHorasDelTiempo = ElapsedTimeMS(varLoginDialerStartTime, varDateRgeForSchLge)
                                            varDblAcumulateMTOAmountForSalesmanExtrTime = ElapsedTimeInSecondsAmount(varLoginDialerStartTime, varDateRgeForSchLge, varDoubleSlsmnPrcsL1)
                                        End If

                                        ' The total joins the regular and extra parts of this
                                        ' split.
                                        varDblTotalMTOAmount = varDblAcumulateMTOAmountForSalesman + varDblAcumulateMTOAmountForSalesmanExtrTime
                                    Else
                                        ' Any other flag combination prices the whole session
                                        ' as extra time at hePrc with a regular part of 0. A
                                        ' start before the shift with an end after it then has
                                        ' the shift taken out as regular time below.
                                        varDoubleSlsmnPrcsAm = 0
                                        ' Searches the salesman Prices from dtCmStff table
                                        If FindIdFieldValueVariant("PymHrSls", 0) = True Then
                                            ' The extra rate comes from FindSalesmanPrices or from
                                            ' the row; the regular rate was just set to 0.
                                            varDoubleSlsmnPrcsL1 = FindSalesmanPrices(Trim(varSalesmanId), "hePrc")
                                        Else
                                            If Not String.IsNullOrEmpty(varRsDtCmStff("hePrc").ToString) Then
                                                varDoubleSlsmnPrcsL1 = varRsDtCmStff("hePrc")
                                            Else
                                                varDoubleSlsmnPrcsL1 = 0
                                            End If
                                        End If

                                        ' The regular duration and amount start empty and zero.
                                        ' They are filled only for a start before the shift with
                                        ' an end after it.
                                        vTiempoHorasNormales = ""
                                        varDblAcumulateMTOAmountForSalesman = 0

                                        ' First measure of the whole session as extra time. One of
                                        ' the two branches below replaces it.
                                        vHorasDelTiempo = ElapsedTimeMS(varLoginDialerStartTime, varLoginDialerEndTime)
                                        varDblAcumulateMTOAmountForSalesmanExtrTime = ElapsedTimeInSecondsAmount(varLoginDialerStartTime, varLoginDialerEndTime, varDoubleSlsmnPrcsL1)

                                        ' A start after the shift with an end before it, such as
                                        ' 19:00:00 to 07:00:00 against 08:00:00 to 18:00:00, gives
                                        ' flags 3 and 2. It compares 19 with 07, so it is measured
                                        ' across midnight and stays all extra time.
                                        varstrCurrentDateDialerLogin = varLoginDialerStartTime.ToString("HH:mm:ss")  ' Convierte la horas inicial del lgin
                                        varstrCurrentDateDialerLogOut = varLoginDialerEndTime.ToString("HH:mm:ss")  ' convierte la hora final del login

                                        If Strings.Left(varstrCurrentDateDialerLogin.Trim, 2) > Strings.Left(varstrCurrentDateDialerLogOut.Trim, 2) Then
                                            vLngHrEx = 0
                                            vLngHrExAm = 0
                                            vLngHrExPm = 0

                                            varDateRgeForSchLgme = CDate(varCurrentDateDialerLogInOnTime)
                                            varDateTimeHrInLgm = CDate(ElapsedTimeMS(varLoginDialerStartTime, varDateRgeForSchLgme))
                                            varDateRgeForSchLgme = CDate(varTmeHHMMBrk_BrkTmesStartCallStationMon)
                                            varDateHrBehind = CDate(ElapsedTimeMS(varDateRgeForSchLgmeHoliday, varLoginDialerEndTime))

                                            vLngHrExAm = Hour(varDateTimeHrInLgm) * 3600 + Minute(varDateTimeHrInLgm) * 60 + Second(varDateTimeHrInLgm)
                                            vLngHrExPm = Hour(varDateHrBehind) * 3600 + Minute(varDateHrBehind) * 60 + Second(varDateHrBehind)

                                            vLngHrEx = vLngHrExAm + vLngHrExPm
                                            vTiempoHorasNormales = ""
                                            varDblAcumulateMTOAmountForSalesman = 0
                                            '---------------------------------------------------------------
                                            vHorasDelTiempo = String.Concat(String.Format(Str(Int(Int(vLngHrEx / 3600) Mod 24)), "00").Trim.PadLeft(2, "0"c), ":", _
                                                                            String.Format(Str(Int(Int(vLngHrEx / 60) Mod 60)), "00").Trim.PadLeft(2, "0"c), ":", _
                                                                            String.Format(Str(Int(vLngHrEx Mod 60)), "00").Trim.PadLeft(2, "0"c))
                                            '---------------------------------------------------------------
                                            varHrExHrsPrc = varDoubleSlsmnPrcsL1 / 3600                      ' Calculates the price for second
                                            varDblAcumulateMTOAmountForSalesmanExtrTime = varHrExHrsPrc * vLngHrEx                  ' Multiply the elapsed time for the price
                                        Else
                                            vTiempoHorasNormales = ""
                                            varDblAcumulateMTOAmountForSalesman = 0

                                            vHorasDelTiempo = ElapsedTimeMS(varLoginDialerStartTime, varLoginDialerEndTime)
                                            varDblAcumulateMTOAmountForSalesmanExtrTime = ElapsedTimeInSecondsAmount(varLoginDialerStartTime, varLoginDialerEndTime, varDoubleSlsmnPrcsL1)
                                        End If

                                        ' A session from before the shift to after it holds the
                                        ' whole shift: those hours are regular time at hPrc and
                                        ' only the rest stays extra time. Example: 07:00:00 to
                                        ' 19:00:00 against a shift of 08:00:00 to 18:00:00 gives
                                        ' ten hours regular and two extra.
                                        If varErrorflag1 = 2 And varErrorflag2 = 3 Then
                                            ' If PymHrSls is off and hPrc is empty, there is no
                                            ' Else, so the regular rate stays at the 0 set above.
                                            If FindIdFieldValueVariant("PymHrSls", 0) = True Then
                                                varDoubleSlsmnPrcsAm = FindSalesmanPrices(Trim(varSalesmanId), "hPrc")
                                            ElseIf Not String.IsNullOrEmpty(varRsDtCmStff("hPrc").ToString) Then
                                                varDoubleSlsmnPrcsAm = varRsDtCmStff("hPrc")
                                            End If
                                            ' The shift length is measured straight from the row's
                                            ' ntmIni and ntmFin values. A shift of 08:00:00 to
                                            ' 18:00:00 spans ten hours.
                                            vTiempoHorasNormales = ElapsedTimeMS(varRsDtCmStff("ntmIni"), varRsDtCmStff("ntmFin"))
                                            varDblAcumulateMTOAmountForSalesman = ElapsedTimeInSecondsAmount(varRsDtCmStff("ntmIni"), varRsDtCmStff("ntmFin"), varDoubleSlsmnPrcsAm)
                                            ' ElapsedTimeMS is applied to the two duration texts,
                                            ' from the regular duration to the whole-session
                                            ' duration, which leaves the extra time. 10:00:00 and
                                            ' 12:00:00 leave two hours.
                                            vHorasDelTiempo = ElapsedTimeMS(vTiempoHorasNormales, vHorasDelTiempo)
                                            ' The extra amount had counted the whole session at
                                            ' hePrc. Taking off the shift span priced at hePrc
                                            ' means the shift hours are paid only at hPrc.
                                            varDblAcumulateMTOAmountForSalesmanExtrTime = varDblAcumulateMTOAmountForSalesmanExtrTime - ElapsedTimeInSecondsAmount(varRsDtCmStff("ntmIni"), varRsDtCmStff("ntmFin"), varDoubleSlsmnPrcsL1)
                                        End If

                                        ' The total is the regular shift amount plus what remains
                                        ' of the extra amount.
                                        varDblTotalMTOAmount = varDblAcumulateMTOAmountForSalesman + varDblAcumulateMTOAmountForSalesmanExtrTime
                                    End If
                                End While
                            End If
                            ' Closed after all rows, so that the save step can open the same
                            ' connection again.
                            sqlConncnConCallCenterDEx.Close()
                        Catch ex As Exception
                            ' A failure part-way through the loop keeps whatever the rows read so
                            ' far had set, and the method still goes on to save those values.
                            sqlConncnConCallCenterDEx.Close()
                        End Try
                        aa = 450
                        ' Jumps past the OleDb read to the total-time step, so the schedule is
                        ' read through only one path.
                        GoTo goterminar
                    End If

                    ' OleDb path: the schedule comes straight from the dtCmStff85125 table.
                    varDbLstrSQL = "select * from dtCmStff85125"
                    Try
                        ' Each call builds a new connection in OledbConnEvviTix1 from
                        ' gStrConnectionStringDB1.
                        OledbConnEvviTix1 = New OleDb.OleDbConnection(gStrConnectionStringDB1)
                    Catch ex As Exception
                    End Try
                    varOdbcProv2 = New OleDb.OleDbCommand(varDbLstrSQL, OledbConnEvviTix1)
                    varOdbcProv2.CommandType = CommandType.Text

                    Try
                        OledbConnEvviTix1.Open()
                        ' The rows are priced exactly as in the ODBC loop; only the reader
                        ' differs.
                        varDtRdr_dtCmStff = varOdbcProv2.ExecuteReader
                        aa = 4
                        If varDtRdr_dtCmStff.HasRows Then
                            aa = 9
                            ' Each row again overwrites the results, so the last row read is the
                            ' one that is saved.
                            While varDtRdr_dtCmStff.Read()
                                ' Same three-way test for the login time. A login exactly at
                                ' ntmIni or ntmFin counts as inside, since both bounds are
                                ' inclusive.
                                If varLoginDialerStartTime.ToString("HH:mm:ss") >= varDtRdr_dtCmStff("ntmIni") And varLoginDialerStartTime.ToString("HH:mm:ss") <= varDtRdr_dtCmStff("ntmFin") Then
                                    varErrorflag1 = 1
                                ElseIf varLoginDialerStartTime.ToString("HH:mm:ss") < varDtRdr_dtCmStff("ntmIni") Then
                                    varErrorflag1 = 2
                                ElseIf varLoginDialerStartTime.ToString("HH:mm:ss") > varDtRdr_dtCmStff("ntmfin") Then
                                    varErrorflag1 = 3
                                End If
                                ' Logout test: with an ntmFin of 18:00:00, a logout at 18:00:00 is
                                ' inside and one at 18:00:01 is after.
                                If varLoginDialerEndTime.ToString("HH:mm:ss") >= varDtRdr_dtCmStff("ntmIni") And varLoginDialerEndTime.ToString("HH:mm:ss") <= varDtRdr_dtCmStff("ntmFin") Then
                                    varErrorflag2 = 1
                                ElseIf varLoginDialerEndTime.ToString("HH:mm:ss") < varDtRdr_dtCmStff("ntmIni") Then
                                    varErrorflag2 = 2
                                ElseIf varLoginDialerEndTime.ToString("HH:mm:ss") > varDtRdr_dtCmStff("ntmfin") Then
                                    varErrorflag2 = 3
                                End If
                                ' Same side for both ends: all regular time if inside, otherwise
                                ' all extra time.
                                If varErrorflag1 = varErrorflag2 Then
                                    If varErrorflag1 = 1 Then
                                        ' The regular rate comes from FindSalesmanPrices when
                                        ' PymHrSls reads True, and from the row's hPrc otherwise.
                                        If FindIdFieldValueVariant("PymHrSls", 0) = True Then
                                            varDoubleSlsmnPrcsAm = FindSalesmanPrices(Trim(varSalesmanId), "hPrc")
                                        Else
                                            If Not String.IsNullOrEmpty(varDtRdr_dtCmStff("hPrc").ToString) Then
                                                varDoubleSlsmnPrcsAm = varDtRdr_dtCmStff("hPrc")
                                            Else
                                                varDoubleSlsmnPrcsAm = 0
                                            End If
                                        End If
                                        ' The extra rate is 0 because the whole session is
                                        ' regular.
                                        varDoubleSlsmnPrcsL1 = 0
                                        varstrCurrentDateDialerLogin = varLoginDialerStartTime.ToString("HH:mm:ss")  ' Convierte la horas inicial del lgin
                                        varstrCurrentDateDialerLogOut = varLoginDialerEndTime.ToString("HH:mm:ss")  ' convierte la hora final del login

                                        ' The hour test catches a session that crosses midnight,
                                        ' and its seconds go to the regular side.
                                        If Strings.Left(varstrCurrentDateDialerLogin.Trim, 2) > Strings.Left(varstrCurrentDateDialerLogOut.Trim, 2) Then
                                            vLngHrEx = 0
                                            vLngHrExAm = 0
                                            vLngHrExPm = 0

                                            varDateRgeForSchLgme = CDate(varCurrentDateDialerLogInOnTime)
                                            varDateTimeHrInLgm = CDate(ElapsedTimeMS(varLoginDialerStartTime, varDateRgeForSchLgme))
                                            varDateRgeForSchLgme = CDate(varTmeHHMMBrk_BrkTmesStartCallStationMon)
                                            varDateHrBehind = CDate(ElapsedTimeMS(varDateRgeForSchLgmeHoliday, varLoginDialerEndTime))

                                            vLngHrExAm = Hour(varDateTimeHrInLgm) * 3600 + Minute(varDateTimeHrInLgm) * 60 + Second(varDateTimeHrInLgm)
                                            vLngHrExPm = Hour(varDateHrBehind) * 3600 + Minute(varDateHrBehind) * 60 + Second(varDateHrBehind)

                                            vLngHrEx = vLngHrExAm + vLngHrExPm
                                            vHorasDelTiempo = ""
                                            varDblAcumulateMTOAmountForSalesmanExtrTime = 0
                                            '---------------------------------------------------------------
                                            vTiempoHorasNormales = String.Concat(String.Format(Str(Int(Int(vLngHrEx / 3600) Mod 24)), "00").Trim.PadLeft(2, "0"c), ":", _
                                                                                 String.Format(Str(Int(Int(vLngHrEx / 60) Mod 60)), "00").Trim.PadLeft(2, "0"c), ":", _
                                                                                 String.Format(Str(Int(vLngHrEx Mod 60)), "00").Trim.PadLeft(2, "0"c))
                                            '---------------------------------------------------------------
                                            varHrExHrsPrc = varDoubleSlsmnPrcsAm / 3600                      ' Calculates the price for second
                                            ' At an hPrc of 12, 5400 seconds earn 12 / 3600 * 5400
                                            ' = 18.
                                            varDblAcumulateMTOAmountForSalesman = varHrExHrsPrc * vLngHrEx                  ' Multiply the elapsed time for the price
                                        Else
                                            vHorasDelTiempo = ""
                                            varDblAcumulateMTOAmountForSalesmanExtrTime = 0

                                            ' With no crossing, login to logout is one regular
                                            ' span.
                                            vTiempoHorasNormales = ElapsedTimeMS(varLoginDialerStartTime, varLoginDialerEndTime)
                                            varDblAcumulateMTOAmountForSalesman = ElapsedTimeInSecondsAmount(varLoginDialerStartTime, varLoginDialerEndTime, varDoubleSlsmnPrcsAm)
                                        End If
                                        ' The total equals the regular amount, since the extra
                                        ' amount is 0.
                                        varDblTotalMTOAmount = varDblAcumulateMTOAmountForSalesman + varDblAcumulateMTOAmountForSalesmanExtrTime
                                    Else
                                        ' Both ends outside the shift on the same side: the extra
                                        ' rate comes from FindSalesmanPrices or hePrc, and the
                                        ' regular rate is 0.
                                        If FindIdFieldValueVariant("PymHrSls", 0) = True Then
                                            varDoubleSlsmnPrcsL1 = FindSalesmanPrices(Trim(varSalesmanId), "hePrc")
                                        Else
                                            If Not String.IsNullOrEmpty(varDtRdr_dtCmStff("hePrc").ToString) Then
                                                varDoubleSlsmnPrcsL1 = varDtRdr_dtCmStff("hePrc")
                                            Else
                                                varDoubleSlsmnPrcsL1 = 0
                                            End If
                                        End If
                                        varDoubleSlsmnPrcsAm = 0
                                        varstrCurrentDateDialerLogin = varLoginDialerStartTime.ToString("HH:mm:ss")  ' Convierte la horas inicial del lgin
                                        varstrCurrentDateDialerLogOut = varLoginDialerEndTime.ToString("HH:mm:ss")  ' convierte la hora final del login

                                        ' A midnight crossing here puts both parts into extra
                                        ' time.
                                        If Strings.Left(varstrCurrentDateDialerLogin.Trim, 2) > Strings.Left(varstrCurrentDateDialerLogOut.Trim, 2) Then
                                            vLngHrEx = 0
                                            vLngHrExAm = 0
                                            vLngHrExPm = 0

                                            varDateRgeForSchLgme = CDate(varCurrentDateDialerLogInOnTime)
                                            varDateTimeHrInLgm = CDate(ElapsedTimeMS(varLoginDialerStartTime, varDateRgeForSchLgme))
                                            varDateRgeForSchLgme = CDate(varTmeHHMMBrk_BrkTmesStartCallStationMon)
                                            varDateHrBehind = CDate(ElapsedTimeMS(varDateRgeForSchLgmeHoliday, varLoginDialerEndTime))

                                            vLngHrExAm = Hour(varDateTimeHrInLgm) * 3600 + Minute(varDateTimeHrInLgm) * 60 + Second(varDateTimeHrInLgm)
                                            vLngHrExPm = Hour(varDateHrBehind) * 3600 + Minute(varDateHrBehind) * 60 + Second(varDateHrBehind)

                                            vLngHrEx = vLngHrExAm + vLngHrExPm
                                            vTiempoHorasNormales = ""
                                            varDblAcumulateMTOAmountForSalesman = 0
                                            '---------------------------------------------------------------
                                            vHorasDelTiempo = String.Concat(String.Format(Str(Int(Int(vLngHrEx / 3600) Mod 24)), "00").Trim.PadLeft(2, "0"c), ":", _
                                                                            String.Format(Str(Int(Int(vLngHrEx / 60) Mod 60)), "00").Trim.PadLeft(2, "0"c), ":", _
                                                                            String.Format(Str(Int(vLngHrEx Mod 60)), "00").Trim.PadLeft(2, "0"c))
                                            '---------------------------------------------------------------
                                            varHrExHrsPrc = varDoubleSlsmnPrcsL1 / 3600                      ' Calculates the price for second
                                            ' At an hePrc of 15, 7200 seconds earn 15 / 3600 *
                                            ' 7200 = 30.
                                            varDblAcumulateMTOAmountForSalesmanExtrTime = varHrExHrsPrc * vLngHrEx                  ' Multiply the elapsed time for the price
                                        Else
                                            vTiempoHorasNormales = ""
                                            varDblAcumulateMTOAmountForSalesman = 0

                                            ' Same-day span from login to logout, all of it extra
                                            ' time.
                                            vHorasDelTiempo = ElapsedTimeMS(varLoginDialerStartTime, varLoginDialerEndTime)
                                            varDblAcumulateMTOAmountForSalesmanExtrTime = ElapsedTimeInSecondsAmount(varLoginDialerStartTime, varLoginDialerEndTime, varDoubleSlsmnPrcsL1)
                                        End If
                                        ' The total equals the extra amount.
                                        varDblTotalMTOAmount = varDblAcumulateMTOAmountForSalesman + varDblAcumulateMTOAmountForSalesmanExtrTime
                                    End If
                                ElseIf varErrorflag1 = 1 And (varErrorflag2 = 2 Or varErrorflag2 = 3) Then
                                    ' Start inside and end outside: the split point is ntmfin on
                                    ' the login's date. It is left unchanged if the field is
                                    ' empty.
                                    If Not String.IsNullOrEmpty(varDtRdr_dtCmStff("ntmfin").ToString) Then
                                        ' Example: login at 17:00:00, ntmfin 18:00:00, logout at
                                        ' 02:00:00 the next day. The split is at 18:00:00 on the
                                        ' login day, so the regular part is 17:00:00 to 18:00:00.
                                        varDateRgeForSchLge = varLoginDialerStartTime.Date.Add(CDate(varDtRdr_dtCmStff("ntmfin")).TimeOfDay)
                                    End If
                                    ' Both rates are read, since the regular and extra parts are
                                    ' priced separately.
                                    If FindIdFieldValueVariant("PymHrSls", 0) = True Then
                                        varDoubleSlsmnPrcsAm = FindSalesmanPrices(Trim(varSalesmanId), "hPrc")
                                        varDoubleSlsmnPrcsL1 = FindSalesmanPrices(Trim(varSalesmanId), "hePrc")
                                    Else
                                        If Not String.IsNullOrEmpty(varDtRdr_dtCmStff("hPrc").ToString) Then
                                            varDoubleSlsmnPrcsAm = varDtRdr_dtCmStff("hPrc")
                                        Else
                                            varDoubleSlsmnPrcsAm = 0
                                        End If
                                        If Not String.IsNullOrEmpty(varDtRdr_dtCmStff("hePrc").ToString) Then
                                            varDoubleSlsmnPrcsL1 = varDtRdr_dtCmStff("hePrc")
                                        Else
                                            varDoubleSlsmnPrcsL1 = 0
                                        End If
                                    End If

                                    ' The regular part runs from login to the split point.
                                    varstrCurrentDateDialerLogin = varLoginDialerStartTime.ToString("HH:mm:ss")  ' Convierte la horas inicial del lgin
                                    varstrCurrentDateDialerLogOut = varDateRgeForSchLge.ToString("HH:mm:ss")  ' convierte la hora final del login

                                    If Strings.Left(varstrCurrentDateDialerLogin.Trim, 2) > Strings.Left(varstrCurrentDateDialerLogOut.Trim, 2) Then
                                        vLngHrEx = 0
                                        vLngHrExAm = 0
                                        vLngHrExPm = 0

                                        varDateRgeForSchLgme = CDate(varCurrentDateDialerLogInOnTime)
                                        varDateTimeHrInLgm = CDate(ElapsedTimeMS(varLoginDialerStartTime, varDateRgeForSchLgme))
                                        varDateRgeForSchLgme = CDate(varTmeHHMMBrk_BrkTmesStartCallStationMon)
                                        varDateHrBehind = CDate(ElapsedTimeMS(varDateRgeForSchLgmeHoliday, varDateRgeForSchLge))

                                        vLngHrExAm = Hour(varDateTimeHrInLgm) * 3600 + Minute(varDateTimeHrInLgm) * 60 + Second(varDateTimeHrInLgm)
                                        vLngHrExPm = Hour(varDateHrBehind) * 3600 + Minute(varDateHrBehind) * 60 + Second(varDateHrBehind)

                                        vLngHrEx = vLngHrExAm + vLngHrExPm
                                        '---------------------------------------------------------------
                                        vTiempoHorasNormales = String.Concat(String.Format(Str(Int(Int(vLngHrEx / 3600) Mod 24)), "00").Trim.PadLeft(2, "0"c), ":", _
                                                                             String.Format(Str(Int(Int(vLngHrEx / 60) Mod 60)), "00").Trim.PadLeft(2, "0"c), ":", _
                                                                             String.Format(Str(Int(vLngHrEx Mod 60)), "00").Trim.PadLeft(2, "0"c))
                                        '---------------------------------------------------------------
                                        varHrExHrsPrc = varDoubleSlsmnPrcsAm / 3600
                                        varDblAcumulateMTOAmountForSalesman = varHrExHrsPrc * vLngHrEx
                                    Else
                                        ' For a login at 17:00:00 with a split at 18:00:00, this
                                        ' is one hour at hPrc.
                                        vTiempoHorasNormales = ElapsedTimeMS(varLoginDialerStartTime, varDateRgeForSchLge)
                                        varDblAcumulateMTOAmountForSalesman = ElapsedTimeInSecondsAmount(varLoginDialerStartTime, varDateRgeForSchLge, varDoubleSlsmnPrcsAm)
                                    End If

                                    ' The extra part runs from the split point to logout.
                                    varstrCurrentDateDialerLogin = varDateRgeForSchLge.ToString("HH:mm:ss")
                                    varstrCurrentDateDialerLogOut = varLoginDialerEndTime.ToString("HH:mm:ss")

                                    ' In the example, 18 is compared with 02, which is a crossing,
                                    ' so the extra time is counted in two pieces.
                                    If Strings.Left(varstrCurrentDateDialerLogin.Trim, 2) > Strings.Left(varstrCurrentDateDialerLogOut.Trim, 2) Then
                                        vLngHrEx = 0
                                        vLngHrExAm = 0
                                        vLngHrExPm = 0

                                        varDateRgeForSchLgme = CDate(varCurrentDateDialerLogInOnTime)
                                        ' Before midnight, the extra part runs from 18:00:00 to
                                        ' midnight, six hours or 21600 seconds.
                                        varDateTimeHrInLgm = CDate(ElapsedTimeMS(varDateRgeForSchLge, varDateRgeForSchLgme))
                                        varDateRgeForSchLgme = CDate(varTmeHHMMBrk_BrkTmesStartCallStationMon)
                                        varDateHrBehind = CDate(ElapsedTimeMS(varDateRgeForSchLgmeHoliday, varLoginDialerEndTime))

                                        vLngHrExAm = Hour(varDateTimeHrInLgm) * 3600 + Minute(varDateTimeHrInLgm) * 60 + Second(varDateTimeHrInLgm)
                                        vLngHrExPm = Hour(varDateHrBehind) * 3600 + Minute(varDateHrBehind) * 60 + Second(varDateHrBehind)

                                        ' The two pieces of the extra part are added, then
                                        ' formatted and priced at hePrc.
                                        vLngHrEx = vLngHrExAm + vLngHrExPm
                                        '---------------------------------------------------------------
                                        vHorasDelTiempo = String.Concat(String.Format(Str(Int(Int(vLngHrEx / 3600) Mod 24)), "00").Trim.PadLeft(2, "0"c), ":", _
                                                                        String.Format(Str(Int(Int(vLngHrEx / 60) Mod 60)), "00").Trim.PadLeft(2, "0"c), ":", _
                                                                        String.Format(Str(Int(vLngHrEx Mod 60)), "00").Trim.PadLeft(2, "0"c))
                                        '---------------------------------------------------------------
                                        varHrExHrsPrc = varDoubleSlsmnPrcsL1 / 3600                      ' Calculates the price for second
                                        varDblAcumulateMTOAmountForSalesmanExtrTime = varHrExHrsPrc * vLngHrEx                  ' Multiply the elapsed time for the price
                                    Else
                                        ' With no crossing, there is one span from the split point
                                        ' to logout.
                                        vHorasDelTiempo = ElapsedTimeMS(varDateRgeForSchLge, varLoginDialerEndTime)
                                        varDblAcumulateMTOAmountForSalesmanExtrTime = ElapsedTimeInSecondsAmount(varDateRgeForSchLge, varLoginDialerEndTime, varDoubleSlsmnPrcsL1)
                                    End If

                                    ' Total of the split session.
                                    varDblTotalMTOAmount = varDblAcumulateMTOAmountForSalesman + varDblAcumulateMTOAmountForSalesmanExtrTime
                                ElseIf varErrorflag2 = 1 And (varErrorflag1 = 2 Or varErrorflag1 = 3) Then
                                    ' End inside and start outside: the split point is ntmIni on
                                    ' the logout's date. It is kept from an earlier row if the
                                    ' field is empty.
                                    If Not String.IsNullOrEmpty(varDtRdr_dtCmStff("ntmIni").ToString) Then
                                        ' Example: login at 23:00:00, logout at 09:00:00 the next
                                        ' day, ntmIni 08:00:00. The split is at 08:00:00 on the
                                        ' logout day.
                                        varDateRgeForSchLge = varLoginDialerEndTime.Date.Add(CDate(varDtRdr_dtCmStff("ntmIni")).TimeOfDay)
                                    End If
                                    If FindIdFieldValueVariant("PymHrSls", 0) = True Then
                                        varDoubleSlsmnPrcsAm = FindSalesmanPrices(varSalesmanId.Trim, "hPrc")
                                        varDoubleSlsmnPrcsL1 = FindSalesmanPrices(varSalesmanId.Trim, "hePrc")
                                    Else
                                        If Not String.IsNullOrEmpty(varDtRdr_dtCmStff("hPrc").ToString) Then
                                            varDoubleSlsmnPrcsAm = varDtRdr_dtCmStff("hPrc")
                                        Else
                                            varDoubleSlsmnPrcsAm = 0
                                        End If
                                        If Not String.IsNullOrEmpty(varDtRdr_dtCmStff("hePrc").ToString) Then
                                            varDoubleSlsmnPrcsL1 = varDtRdr_dtCmStff("hePrc")
                                        Else
                                            varDoubleSlsmnPrcsL1 = 0
                                        End If
                                    End If

                                    ' The regular part runs from the split point to logout,
                                    ' 08:00:00 to 09:00:00 in the example.
                                    varstrCurrentDateDialerLogin = varDateRgeForSchLge.ToString("HH:mm:ss")  ' Convierte la horas inicial del lgin
                                    varstrCurrentDateDialerLogOut = varLoginDialerEndTime.ToString("HH:mm:ss")  ' convierte la hora final del login

                                    If Strings.Left(varstrCurrentDateDialerLogin.Trim, 2) > Strings.Left(varstrCurrentDateDialerLogOut.Trim, 2) Then
                                        vLngHrEx = 0
                                        vLngHrExAm = 0
                                        vLngHrExPm = 0

                                        varDateRgeForSchLgme = CDate(varCurrentDateDialerLogInOnTime)
                                        varDateTimeHrInLgm = CDate(ElapsedTimeMS(varDateRgeForSchLge, varDateRgeForSchLgme))
                                        varDateRgeForSchLgme = CDate(varTmeHHMMBrk_BrkTmesStartCallStationMon)
                                        varDateHrBehind = CDate(ElapsedTimeMS(varDateRgeForSchLgmeHoliday, varLoginDialerEndTime))

                                        vLngHrExAm = Hour(varDateTimeHrInLgm) * 3600 + Minute(varDateTimeHrInLgm) * 60 + Second(varDateTimeHrInLgm)
                                        vLngHrExPm = Hour(varDateHrBehind) * 3600 + Minute(varDateHrBehind) * 60 + Second(varDateHrBehind)

                                        vLngHrEx = vLngHrExAm + vLngHrExPm
                                        '---------------------------------------------------------------
                                        vTiempoHorasNormales = String.Concat(String.Format(Str(Int(Int(vLngHrEx / 3600) Mod 24)), "00").Trim.PadLeft(2, "0"c), ":", _
                                                                             String.Format(Str(Int(Int(vLngHrEx / 60) Mod 60)), "00").Trim.PadLeft(2, "0"c), ":", _
                                                                             String.Format(Str(Int(vLngHrEx Mod 60)), "00").Trim.PadLeft(2, "0"c))
                                        '---------------------------------------------------------------
                                        varHrExHrsPrc = varDoubleSlsmnPrcsAm / 3600                      ' Calculates the price for second
                                        varDblAcumulateMTOAmountForSalesman = varHrExHrsPrc * vLngHrEx                  ' Multiply the elapsed time for the price
                                    Else
                                        ' Same-day regular span from the split point to logout.
                                        vTiempoHorasNormales = ElapsedTimeMS(varDateRgeForSchLge, varLoginDialerEndTime)
                                        varDblAcumulateMTOAmountForSalesman = ElapsedTimeInSecondsAmount(varDateRgeForSchLge, varLoginDialerEndTime, varDoubleSlsmnPrcsAm)
                                    End If

                                    ' The extra part runs from login to the split point, 23:00:00
                                    ' to 08:00:00 in the example.
                                    varstrCurrentDateDialerLogin = varLoginDialerStartTime.ToString("HH:mm:ss")
                                    varstrCurrentDateDialerLogOut = varDateRgeForSchLge.ToString("HH:mm:ss")

                                    ' Comparing 23 with 08 marks a crossing, so the extra part is
                                    ' measured up to midnight and after it.
                                    If Strings.Left(varstrCurrentDateDialerLogin.Trim, 2) > Strings.Left(varstrCurrentDateDialerLogOut.Trim, 2) Then
                                        vLngHrEx = 0
                                        vLngHrExAm = 0
                                        vLngHrExPm = 0

                                        varDateRgeForSchLgme = CDate(varCurrentDateDialerLogInOnTime)
                                        ' Up to midnight from 23:00:00 is one hour, that is 3600
                                        ' seconds.
                                        varDateTimeHrInLgm = CDate(ElapsedTimeMS(varLoginDialerStartTime, varDateRgeForSchLgme))
                                        varDateRgeForSchLgme = CDate(varTmeHHMMBrk_BrkTmesStartCallStationMon)
                                        varDateHrBehind = CDate(ElapsedTimeMS(varDateRgeForSchLgmeHoliday, varDateRgeForSchLge))

                                        vLngHrExAm = Hour(varDateTimeHrInLgm) * 3600 + Minute(varDateTimeHrInLgm) * 60 + Second(varDateTimeHrInLgm)
                                        vLngHrExPm = Hour(varDateHrBehind) * 3600 + Minute(varDateHrBehind) * 60 + Second(varDateHrBehind)

                                        vLngHrEx = vLngHrExAm + vLngHrExPm
                                        '---------------------------------------------------------------
                                        vHorasDelTiempo = String.Concat(String.Format(Str(Int(Int(vLngHrEx / 3600) Mod 24)), "00").Trim.PadLeft(2, "0"c), ":", _
                                                                        String.Format(Str(Int(Int(vLngHrEx / 60) Mod 60)), "00").Trim.PadLeft(2, "0"c), ":", _
                                                                        String.Format(Str(Int(vLngHrEx Mod 60)), "00").Trim.PadLeft(2, "0"c))
                                        '---------------------------------------------------------------
                                        varHrExHrsPrc = varDoubleSlsmnPrcsL1 / 3600                      ' Calculates the price for second
                                        varDblAcumulateMTOAmountForSalesmanExtrTime = varHrExHrsPrc * vLngHrEx                  ' Multiply the elapsed time for the price
                                    Else
                                        ' Same-day extra span from login to the split point.
                                        vHorasDelTiempo = ElapsedTimeMS(varLoginDialerStartTime, varDateRgeForSchLge)
                                        varDblAcumulateMTOAmountForSalesmanExtrTime = ElapsedTimeInSecondsAmount(varLoginDialerStartTime, varDateRgeForSchLge, varDoubleSlsmnPrcsL1)
                                    End If

                                    ' Total of the split session.
                                    varDblTotalMTOAmount = varDblAcumulateMTOAmountForSalesman + varDblAcumulateMTOAmountForSalesmanExtrTime
                                Else
                                    ' Any other flag combination is priced as in the ODBC
                                    ' branch.
                                    varDoubleSlsmnPrcsAm = 0
                                    ' Searches the salesman Prices from dtCmStff table
                                    If FindIdFieldValueVariant("PymHrSls", 0) = True Then
                                        varDoubleSlsmnPrcsL1 = FindSalesmanPrices(Trim(varSalesmanId), "hePrc")
                                    Else
                                        If Not String.IsNullOrEmpty(varDtRdr_dtCmStff("hePrc").ToString) Then
                                            varDoubleSlsmnPrcsL1 = varDtRdr_dtCmStff("hePrc")
                                        Else
                                            varDoubleSlsmnPrcsL1 = 0
                                        End If
                                    End If

                                    ' The regular side starts empty and zero here; only the
                                    ' before-and-after case fills it.
                                    vTiempoHorasNormales = ""
                                    varDblAcumulateMTOAmountForSalesman = 0

                                    ' The whole session is measured as extra time first, and the
                                    ' midnight test below replaces this result.
                                    vHorasDelTiempo = ElapsedTimeMS(varLoginDialerStartTime, varLoginDialerEndTime)
                                    varDblAcumulateMTOAmountForSalesmanExtrTime = ElapsedTimeInSecondsAmount(varLoginDialerStartTime, varLoginDialerEndTime, varDoubleSlsmnPrcsL1)

                                    varstrCurrentDateDialerLogin = varLoginDialerStartTime.ToString("HH:mm:ss")  ' Convierte la horas inicial del lgin
                                    varstrCurrentDateDialerLogOut = varLoginDialerEndTime.ToString("HH:mm:ss")  ' convierte la hora final del login

                                    ' A session such as 19:00:00 to 07:00:00 is measured in two
                                    ' parts around midnight and stays entirely extra.
                                    If Strings.Left(varstrCurrentDateDialerLogin.Trim, 2) > Strings.Left(varstrCurrentDateDialerLogOut.Trim, 2) Then
                                        vLngHrEx = 0
                                        vLngHrExAm = 0
                                        vLngHrExPm = 0

                                        varDateRgeForSchLgme = CDate(varCurrentDateDialerLogInOnTime)
                                        varDateTimeHrInLgm = CDate(ElapsedTimeMS(varLoginDialerStartTime, varDateRgeForSchLgme))
                                        varDateRgeForSchLgme = CDate(varTmeHHMMBrk_BrkTmesStartCallStationMon)
                                        varDateHrBehind = CDate(ElapsedTimeMS(varDateRgeForSchLgmeHoliday, varLoginDialerEndTime))

                                        vLngHrExAm = Hour(varDateTimeHrInLgm) * 3600 + Minute(varDateTimeHrInLgm) * 60 + Second(varDateTimeHrInLgm)
                                        vLngHrExPm = Hour(varDateHrBehind) * 3600 + Minute(varDateHrBehind) * 60 + Second(varDateHrBehind)

                                        vLngHrEx = vLngHrExAm + vLngHrExPm
                                        vTiempoHorasNormales = ""
                                        varDblAcumulateMTOAmountForSalesman = 0
                                        '---------------------------------------------------------------
                                        vHorasDelTiempo = String.Concat(String.Format(Str(Int(Int(vLngHrEx / 3600) Mod 24)), "00").Trim.PadLeft(2, "0"c), ":", _
                                                                        String.Format(Str(Int(Int(vLngHrEx / 60) Mod 60)), "00").Trim.PadLeft(2, "0"c), ":", _
                                                                        String.Format(Str(Int(vLngHrEx Mod 60)), "00").Trim.PadLeft(2, "0"c))
                                        '---------------------------------------------------------------
                                        varHrExHrsPrc = varDoubleSlsmnPrcsL1 / 3600                      ' Calculates the price for second
                                        varDblAcumulateMTOAmountForSalesmanExtrTime = varHrExHrsPrc * vLngHrEx                  ' Multiply the elapsed time for the price
                                    Else
                                        vTiempoHorasNormales = ""
                                        varDblAcumulateMTOAmountForSalesman = 0

                                        vHorasDelTiempo = ElapsedTimeMS(varLoginDialerStartTime, varLoginDialerEndTime)
                                        varDblAcumulateMTOAmountForSalesmanExtrTime = ElapsedTimeInSecondsAmount(varLoginDialerStartTime, varLoginDialerEndTime, varDoubleSlsmnPrcsL1)
                                    End If

                                    ' A session from before the shift to after it has the
                                    ' shift's hours as regular time at hPrc, as in the ODBC
                                    ' branch.
                                    If varErrorflag1 = 2 And varErrorflag2 = 3 Then
                                        ' Regular rate for the shift. If PymHrSls is off and hPrc
                                        ' is empty, it stays at 0.
                                        If FindIdFieldValueVariant("PymHrSls", 0) = True Then
                                            varDoubleSlsmnPrcsAm = FindSalesmanPrices(Trim(varSalesmanId), "hPrc")
                                        ElseIf Not String.IsNullOrEmpty(varDtRdr_dtCmStff("hPrc").ToString) Then
                                            varDoubleSlsmnPrcsAm = varDtRdr_dtCmStff("hPrc")
                                        End If
                                        ' The shift length, taken from the row's own ntmIni and
                                        ' ntmFin, becomes the regular duration.
                                        vTiempoHorasNormales = ElapsedTimeMS(varDtRdr_dtCmStff("ntmIni"), varDtRdr_dtCmStff("ntmFin"))
                                        varDblAcumulateMTOAmountForSalesman = ElapsedTimeInSecondsAmount(varDtRdr_dtCmStff("ntmIni"), varDtRdr_dtCmStff("ntmFin"), varDoubleSlsmnPrcsAm)
                                        ' The extra duration becomes the span between the regular
                                        ' duration and the whole-session duration.
                                        vHorasDelTiempo = ElapsedTimeMS(vTiempoHorasNormales, vHorasDelTiempo)
                                        ' The shift priced at hePrc is taken off the extra amount,
                                        ' so the shift is not counted at both rates.
                                        varDblAcumulateMTOAmountForSalesmanExtrTime = varDblAcumulateMTOAmountForSalesmanExtrTime - ElapsedTimeInSecondsAmount(varDtRdr_dtCmStff("ntmIni"), varDtRdr_dtCmStff("ntmFin"), varDoubleSlsmnPrcsL1)
                                    End If

                                    ' The total is the shift amount plus the remaining extra
                                    ' amount.
                                    varDblTotalMTOAmount = varDblAcumulateMTOAmountForSalesman + varDblAcumulateMTOAmountForSalesmanExtrTime
                                End If
                            End While
                        End If
                        ' Closed after all rows; the insert on this path uses its own connection
                        ' object.
                        OledbConnEvviTix1.Close()
                        varDtRdr_dtCmStff.Close()
                    Catch ex As Exception
                        ' On error the connection is closed, and whatever the rows read so far had
                        ' set is saved.
                        OledbConnEvviTix1.Close()
                    End Try
                Catch ex As Exception
                End Try
            End If
' All three paths meet here: holiday, ODBC and OleDb.
goterminar:
            aa = 92
            WriteLogFilesCallCenter("Elapsed time calculated")

            ' Counts one more login for the monitor on every call that reaches this point.
            m_vcntMonDialerTotalLogin = m_vcntMonDialerTotalLogin + 1

            ' The total elapsed time is measured apart from pricing, using the same midnight test.
            varstrCurrentDateDialerLogin = varLoginDialerStartTime.ToString("HH:mm:ss")
            varstrCurrentDateDialerLogOut = varLoginDialerEndTime.ToString("HH:mm:ss")

            aa = 93
            ' A login at 22:30:00 with a logout at 02:15:00 compares 22 with 02 and is measured in
            ' two parts.
            If Strings.Left(varstrCurrentDateDialerLogin.Trim, 2) > Strings.Left(varstrCurrentDateDialerLogOut.Trim, 2) Then
                vLngHrEx = 0
                vLngHrExAm = 0
                vLngHrExPm = 0

                varDateRgeForSchLgme = CDate(varCurrentDateDialerLogInOnTime)
                varDateTimeHrInLgm = CDate(ElapsedTimeMS(varLoginDialerStartTime, varDateRgeForSchLgme))
                varDateRgeForSchLgme = CDate(varTmeHHMMBrk_BrkTmesStartCallStationMon)
                varDateHrBehind = CDate(ElapsedTimeMS(varDateRgeForSchLgmeHoliday, varLoginDialerEndTime))

                vLngHrExAm = Hour(varDateTimeHrInLgm) * 3600 + Minute(varDateTimeHrInLgm) * 60 + Second(varDateTimeHrInLgm)
                vLngHrExPm = Hour(varDateHrBehind) * 3600 + Minute(varDateHrBehind) * 60 + Second(varDateHrBehind)

                ' Parts of 5400 and 8100 seconds add up to 13500, which is formatted below as
                ' 03:45:00.
                vLngHrEx = vLngHrExAm + vLngHrExPm

                '---------------------------------------------------------------
                vTIempoTrancurrido = String.Concat(String.Format(Str(Int(Int(vLngHrEx / 3600) Mod 24)), "00").Trim.PadLeft(2, "0"c), ":", _
                                                   String.Format(Str(Int(Int(vLngHrEx / 60) Mod 60)), "00").Trim.PadLeft(2, "0"c), ":", _
                                                   String.Format(Str(Int(vLngHrEx Mod 60)), "00").Trim.PadLeft(2, "0"c))
            Else
                ' With no crossing, ElapsedTimeMS gives the total directly.
                vTIempoTrancurrido = ElapsedTimeMS(varLoginDialerStartTime, varLoginDialerEndTime)
            End If

            aa = 99
            WriteLogFilesCallCenter("Updating Login Time")
            aa = 991
            ' A blank salesman id or name falls back to the logged-in employee's id and name.
            If varSalesmanId.Trim = "" Then
                varSalesmanId = gvstrGralUserLoggedInEnployeeID.Trim
            End If
            If varSalesmanName.Trim = "" Then
                varSalesmanName = gvstrGralUserLoggedInEnployeeName.Trim
            End If
            aa = 992
            varDbLstrSQLSp = ""

            Try
                ' The same two settings that chose the schedule read decide whether the record
                ' goes through the stored procedure or an OleDb insert.
                If (m_gvintWorkingStoreProc_SQLServer_Enabled = 1) And (m_gvintWorkingDatabaseType_SQLServer_Access = 1) Then
                    aa = 443
                    ' Twenty-four positional markers. ODBC binds parameters by position, not by
                    ' name, so the Add calls below must follow the procedure's parameter order.
                    varDbLstrSQLSp = "{call SpInsertAgntLgTmedtLmLgTm70125 (?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?)}"

                    ' Crea comando Odbc
                    varOdbcProvLogIn = New Odbc.OdbcCommand(varDbLstrSQLSp, sqlConncnConCallCenterDEx)
                    varOdbcProvLogIn.CommandType = CommandType.StoredProcedure
                    Try
                        varptrOdbcProvLogIn = varOdbcProvLogIn.Parameters.Add("@SlsmId", Odbc.OdbcType.NVarChar, 6)
                        varptrOdbcProvLogIn.Value = varSalesmanId.Trim
                        varptrOdbcProvLogIn = varOdbcProvLogIn.Parameters.Add("@slsmn", Odbc.OdbcType.NVarChar, 80)
                        varptrOdbcProvLogIn.Value = varSalesmanName.Trim
                        ' Both the date field and the time field are given the current moment.
                        varptrOdbcProvLogIn = varOdbcProvLogIn.Parameters.Add("@dt", Odbc.OdbcType.DateTime)
                        varptrOdbcProvLogIn.Value = Now
                        varptrOdbcProvLogIn = varOdbcProvLogIn.Parameters.Add("@tm", Odbc.OdbcType.DateTime)
                        varptrOdbcProvLogIn.Value = Now
                        ' The station text shown on the form.
                        varptrOdbcProvLogIn = varOdbcProvLogIn.Parameters.Add("@cab", Odbc.OdbcType.NVarChar, 80)
                        varptrOdbcProvLogIn.Value = lblStationInf.Text.Trim
                        ' The session bounds are sent as full DateTime values here, unlike the
                        ' OleDb insert, which sends only their time text.
                        varptrOdbcProvLogIn = varOdbcProvLogIn.Parameters.Add("@tmini", Odbc.OdbcType.DateTime)
                        varptrOdbcProvLogIn.Value = varLoginDialerStartTime
                        varptrOdbcProvLogIn = varOdbcProvLogIn.Parameters.Add("@tmfin", Odbc.OdbcType.DateTime)
                        varptrOdbcProvLogIn.Value = varLoginDialerEndTime
                        ' Regular duration. The hh, mm and ss fields below cut it by position:
                        ' 02:30:00 gives 02, 30 and 00, and an empty duration gives three empty
                        ' strings.
                        varptrOdbcProvLogIn = varOdbcProvLogIn.Parameters.Add("@tmDur", Odbc.OdbcType.NVarChar, 50)
                        varptrOdbcProvLogIn.Value = vTiempoHorasNormales.Trim
                        varptrOdbcProvLogIn = varOdbcProvLogIn.Parameters.Add("@hh", Odbc.OdbcType.NVarChar, 2)
                        varptrOdbcProvLogIn.Value = Strings.Left(vTiempoHorasNormales, 2)
                        varptrOdbcProvLogIn = varOdbcProvLogIn.Parameters.Add("@mm", Odbc.OdbcType.NVarChar, 2)
                        varptrOdbcProvLogIn.Value = Mid(vTiempoHorasNormales, 4, 2)
                        varptrOdbcProvLogIn = varOdbcProvLogIn.Parameters.Add("@ss", Odbc.OdbcType.NVarChar, 2)
                        varptrOdbcProvLogIn.Value = Strings.Right(vTiempoHorasNormales, 2)
                        ' Extra duration and its parts, cut the same way.
                        varptrOdbcProvLogIn = varOdbcProvLogIn.Parameters.Add("@tmeDur", Odbc.OdbcType.NVarChar, 50)
                        varptrOdbcProvLogIn.Value = vHorasDelTiempo.Trim
                        varptrOdbcProvLogIn = varOdbcProvLogIn.Parameters.Add("@ehh", Odbc.OdbcType.NVarChar, 2)
                        varptrOdbcProvLogIn.Value = Strings.Left(vHorasDelTiempo, 2)
                        varptrOdbcProvLogIn = varOdbcProvLogIn.Parameters.Add("@emm", Odbc.OdbcType.NVarChar, 2)
                        varptrOdbcProvLogIn.Value = Mid(vHorasDelTiempo, 4, 2)
                        varptrOdbcProvLogIn = varOdbcProvLogIn.Parameters.Add("@ess", Odbc.OdbcType.NVarChar, 2)
                        varptrOdbcProvLogIn.Value = Strings.Right(vHorasDelTiempo, 2)
                        ' Total elapsed duration and its parts.
                        varptrOdbcProvLogIn = varOdbcProvLogIn.Parameters.Add("@tmtDur", Odbc.OdbcType.NVarChar, 50)
                        varptrOdbcProvLogIn.Value = vTIempoTrancurrido.Trim
                        varptrOdbcProvLogIn = varOdbcProvLogIn.Parameters.Add("@thh", Odbc.OdbcType.NVarChar, 2)
                        varptrOdbcProvLogIn.Value = Strings.Left(vTIempoTrancurrido, 2)
                        varptrOdbcProvLogIn = varOdbcProvLogIn.Parameters.Add("@tmm", Odbc.OdbcType.NVarChar, 2)
                        varptrOdbcProvLogIn.Value = Mid(vTIempoTrancurrido, 4, 2)
                        varptrOdbcProvLogIn = varOdbcProvLogIn.Parameters.Add("@tss", Odbc.OdbcType.NVarChar, 2)
                        varptrOdbcProvLogIn.Value = Strings.Right(vTIempoTrancurrido, 2)
                        ' Rates and amounts are rounded to two decimals with Math.Round's default
                        ' round-to-even rule, so 0.125 becomes 0.12.
                        varptrOdbcProvLogIn = varOdbcProvLogIn.Parameters.Add("@hPrc", Odbc.OdbcType.Double)
                        varptrOdbcProvLogIn.Value = Math.Round(varDoubleSlsmnPrcsAm, 2)
                        varptrOdbcProvLogIn = varOdbcProvLogIn.Parameters.Add("@hePrc", Odbc.OdbcType.Double)
                        varptrOdbcProvLogIn.Value = Math.Round(varDoubleSlsmnPrcsL1, 2)
                        varptrOdbcProvLogIn = varOdbcProvLogIn.Parameters.Add("@hmto", Odbc.OdbcType.Double)
                        varptrOdbcProvLogIn.Value = Math.Round(varDblAcumulateMTOAmountForSalesman, 2)
                        varptrOdbcProvLogIn = varOdbcProvLogIn.Parameters.Add("@hemto", Odbc.OdbcType.Double)
                        varptrOdbcProvLogIn.Value = Math.Round(varDblAcumulateMTOAmountForSalesmanExtrTime, 2)
                        varptrOdbcProvLogIn = varOdbcProvLogIn.Parameters.Add("@ttMto", Odbc.OdbcType.Double)
                        varptrOdbcProvLogIn.Value = Math.Round(varDblTotalMTOAmount, 2)
                    Catch ex As Exception
                        ' If a parameter cannot be built, the command is disposed and the method
                        ' returns at once, with no log entry, no record and no call to
                        ' UpdateLoginDurationCallStationMon.
                        varOdbcProvLogIn.Dispose()
                        Exit Sub
                    End Try

                    ' Determina si es necesario actualizar como SQL-Azure tipo Date para Cal Start Time y Total Time.
                    If m_vboolEnabledSQLAzureDbLocal = True Then
                        ' Parameters 2, 3, 5 and 6 are @dt, @tm, @tmini and @tmfin, and a scale of
                        ' 7 asks for seven fractional-second digits. These indexes depend on the
                        ' Add order above.
                        varOdbcProvLogIn.Parameters(2).Scale = 7
                        varOdbcProvLogIn.Parameters(3).Scale = 7
                        varOdbcProvLogIn.Parameters(5).Scale = 7
                        varOdbcProvLogIn.Parameters(6).Scale = 7
                    End If
                    '----------------------------------------------------------------------------------------------------------
                    ' Abre Coneccion, ejecuta SP, cierra conección.
                    '----------------------------------------------------------------------------------------------------------
                    Try
                        ' Opened only for the insert; the schedule read closed it earlier.
                        sqlConncnConCallCenterDEx.Open()
                        varOdbcProvLogIn.ExecuteNonQuery()
                        sqlConncnConCallCenterDEx.Close()
                    Catch ex As Exception
                        ' Insert errors are swallowed. The method still logs the update and calls
                        ' UpdateLoginDurationCallStationMon.
                        sqlConncnConCallCenterDEx.Close()
                    End Try

                    aa = 450
                    ' Skips the OleDb insert.
                    GoTo Grace_Period_Pst
                End If

                ' OleDb also binds the question marks by position, so the AddWithValue calls below
                ' must follow this column list. Here cab comes third, whereas in the
                ' stored-procedure call it is fifth.
                varDbLstrSQL = "Insert into dtLmLgTm70125 (SlsmId,slsmn,Cab, " & _
                               " dt, tM, tmIni,tmFin,tmDur,hh,mm,ss,tmeDur, " & _
                               "ehh,emm,ess,tmtDur,thh,tmm,tss,hPrc,hePrc,hmto,hemto,ttMto " & _
                               ") values (?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?)"

                Try
                    ' If the connection cannot be created, a message box is shown and the method
                    ' returns without saving or updating the station.
                    OledbConnEvviTix3 = New OleDb.OleDbConnection(gStrConnectionStringDB1)
                Catch ex As Exception
                    MessageBox.Show("Error al crear la conexión:" & vbCrLf & ex.Message)
                    Exit Sub
                End Try
                varOdbcProv2Lgm = New OleDb.OleDbCommand(varDbLstrSQL, OledbConnEvviTix3)
                varOdbcProv2Lgm.CommandType = CommandType.Text
                varOdbcProv2Lgm.Parameters.AddWithValue("@SlsmId", Trim(varSalesmanId))
                varOdbcProv2Lgm.Parameters.AddWithValue("@slsmn", Trim(varSalesmanName))
                varOdbcProv2Lgm.Parameters.AddWithValue("@cab", lblStationInf.Text.Trim)
                ' The date goes through ConnModule.FormatDateInUse, and the time is sent as the
                ' general-date text of Now.
                varOdbcProv2Lgm.Parameters.AddWithValue("@dt", ConnModule.FormatDateInUse(Now))
                varOdbcProv2Lgm.Parameters.AddWithValue("@tm", FormatDateTime(Now, DateFormat.GeneralDate))
                ' The session bounds are sent only as HH:mm:ss text, so the date of each bound is
                ' not stored by this insert.
                varOdbcProv2Lgm.Parameters.AddWithValue("@tmini", varLoginDialerStartTime.ToString("HH:mm:ss"))
                varOdbcProv2Lgm.Parameters.AddWithValue("@tmfin", varLoginDialerEndTime.ToString("HH:mm:ss"))
                ' Regular, extra and total durations with their positional parts, in the same
                ' layout as the stored-procedure call.
                varOdbcProv2Lgm.Parameters.AddWithValue("@tmDur", vTiempoHorasNormales)
                varOdbcProv2Lgm.Parameters.AddWithValue("@hh", Strings.Left(vTiempoHorasNormales, 2))
                varOdbcProv2Lgm.Parameters.AddWithValue("@mm", Mid(vTiempoHorasNormales, 4, 2))
                varOdbcProv2Lgm.Parameters.AddWithValue("@ss", Strings.Right(vTiempoHorasNormales, 2))
                varOdbcProv2Lgm.Parameters.AddWithValue("@tmeDur", vHorasDelTiempo)
                varOdbcProv2Lgm.Parameters.AddWithValue("@ehh", Strings.Left(vHorasDelTiempo, 2))
                varOdbcProv2Lgm.Parameters.AddWithValue("@emm", Mid(vHorasDelTiempo, 4, 2))
                varOdbcProv2Lgm.Parameters.AddWithValue("@ess", Strings.Right(vHorasDelTiempo, 2))
                varOdbcProv2Lgm.Parameters.AddWithValue("@tmtDur", vTIempoTrancurrido)
                varOdbcProv2Lgm.Parameters.AddWithValue("@thh", Strings.Left(vTIempoTrancurrido, 2))
                varOdbcProv2Lgm.Parameters.AddWithValue("@tmm", Mid(vTIempoTrancurrido, 4, 2))
                varOdbcProv2Lgm.Parameters.AddWithValue("@tss", Strings.Right(vTIempoTrancurrido, 2))
                ' Rates and amounts rounded to two decimals.
                varOdbcProv2Lgm.Parameters.AddWithValue("@hPrc", Math.Round(varDoubleSlsmnPrcsAm, 2))
                varOdbcProv2Lgm.Parameters.AddWithValue("@hePrc", Math.Round(varDoubleSlsmnPrcsL1, 2))
                varOdbcProv2Lgm.Parameters.AddWithValue("@hmto", Math.Round(varDblAcumulateMTOAmountForSalesman, 2))
                varOdbcProv2Lgm.Parameters.AddWithValue("@hemto", Math.Round(varDblAcumulateMTOAmountForSalesmanExtrTime, 2))
                varOdbcProv2Lgm.Parameters.AddWithValue("@ttMto", Math.Round(varDblTotalMTOAmount, 2))
                Try
                    ' A separate connection, OledbConnEvviTix3, is opened for the insert and
                    ' closed on success or error.
                    OledbConnEvviTix3.Open()
                    varOdbcProv2Lgm.ExecuteNonQuery()
                    OledbConnEvviTix3.Close()
                Catch ex As Exception
                    OledbConnEvviTix3.Close()
                End Try
            Catch ex As Exception
            End Try

' Both save paths end here.
Grace_Period_Pst:
            aa = 993
            aa = 994
            aa = 101
            ' Logged even when the insert failed silently.
            WriteLogFilesCallCenter("Login Time allready updated")
            aa = 39
            ' Passes the total elapsed text and the session bounds to the station monitor update.
            UpdateLoginDurationCallStationMon(vTIempoTrancurrido, varLoginDialerStartTime, varLoginDialerEndTime)

        Catch varOdbcCm As Exception
            ' Any exception not caught further in ends here. It is written with code 92118 to
            ' Logfile.txt in the current directory, and every step after the failure is skipped.
            UpdateLog("Error 92118 " & varOdbcCm.Message, CurDir().Trim & "\Logfile.txt")
        End Try
    End Sub
End Class
