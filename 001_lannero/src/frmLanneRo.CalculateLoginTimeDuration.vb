' Works out how long a login span from varLoginDialerStartTime to varLoginDialerEndTime lasted,
' splits it into regular and extra time with a money amount for each, and stores one record. When
' FindHollyDaysDate returns True, the whole span is extra time at twice the hPrc rate. Otherwise
' each rate-band row of dtCmStff85125 is compared with the start and end, and the last row read
' decides the split. Spans whose start hour sorts after the end hour are summed in two pieces
' around midnight and priced inline. The record goes out over ODBC or OLE DB, chosen by
' m_gvintWorkingDatabaseType_SQLServer_Access, and UpdateLoginDurationCallStationMon then receives
' the total time.
Imports System.Data.OleDb
Imports System.Data.Odbc
Imports System.ComponentModel
Imports System.Runtime.InteropServices
Imports VB = Microsoft.VisualBasic
Imports System.Xml
Imports System.Math
Imports System.Web.Script.Serialization
Imports System.Security.Cryptography


Partial Public Class frmLanneRo
    Inherits System.Windows.Forms.Form

#Region "Private methods"

    ''' <summary>
    ''' Takes no arguments and works only on class fields. It reads varLoginDialerStartTime and
    ''' varLoginDialerEndTime, so both must be set before the call, and it may fill in
    ''' varSalesmanId, varSalesmanName and varSalesmanEmail. Exceptions raised in the body are
    ''' caught at the end and shown in a message box rather than passed to the caller.
    ''' </summary>
    Public Sub CalculateLoginTimeDuration()

        ' Progress marker shown in the error message boxes. Several numbers are reused at more
        ' than one step (3, 4, 5, 6, 9, 443 and 450 each appear more than once), so a reported
        ' value can point to more than one place.
        Dim vvintErrLocation        As Integer = 0
        Dim vvcmdLm                 As OleDbCommand
        Dim vvrstLm                 As System.Data.OleDb.OleDbDataReader
        Dim vvstrSqlLm              As String = ""
        Dim vvOdbccmdLm             As OdbcCommand
        Dim vvOdbcrstLm             As OdbcDataReader
        Dim vvstrSQLCommand         As String = ""
        ' vvDate1 and vvDate2 hold the two pieces of a span that crosses midnight, and
        ' vvValueSeconds1 and vvValueSeconds2 hold those pieces in seconds. All four are reused by
        ' every midnight calculation in the method.
        Dim vvDate1                 As Date
        Dim vvDate2                 As Date
        Dim vvValueSeconds1         As Long
        Dim vvValueSeconds2         As Long

        ' Text forms of the boundaries used for midnight splits. The first is fixed once, before
        ' any branch, from the date of varLoginDialerStartTime, so every first piece ends on the
        ' start's own day.
        Dim vvstrStartTimeConstDefault  As String
        Dim vvstrEndTimeConstDefault    As String

        ' Boundary where a split span is cut: either ntmFin on the start's day or ntmIni on the
        ' end's day. It is declared outside the loop, so a row whose boundary column is empty
        ' reuses the value left by an earlier row.
        Dim vvvarTmFin          As Date

        ' vvvarLoginTime carries regular time, vvvarLoginTimeSf carries extra time and vvvarUpTime
        ' carries the whole span, all as "HH:mm:ss" text. They become the tmDur, tmeDur and tmtDur
        ' values of the stored record, and each is also split into two-character parts.
        Dim vvvarLoginTime      As String
        Dim vvvarLoginTimeSf    As String
        Dim vvvarUpTime         As String

        ' vvvarIniPricePart1 is the hourly rate for regular time and vvvarFinalPrice is the money
        ' for extra time. They are stored as hPrc and hemto.
        Dim vvvarIniPricePart1  As Double
        Dim vvvarFinalPrice      As Double

        ' Position of the start and of the end against one band row: 1 inside it, 2 before ntmIni,
        ' 3 after ntmFin. The pair of codes picks how that row prices the span.
        Dim vvintStartTimeCondition     As Integer
        Dim vvintEndTimeCondition       As Integer

        ' vvdblLmLgTmIni is the money for regular time (stored as hmto). vvdblLmLgTmFin holds the
        ' hourly rate for extra time (stored as hePrc), not an amount.
        Dim vvdblLmLgTmIni = 0.0#
        Dim vvdblLmLgTmFin = 0.0#

        ' Never assigned in this method, so it keeps the default Date value, midnight of 1 January
        ' of year 1. It serves as the midnight start of every second piece.
        Dim vvdttStartTime88 As DateTime

        Try

            ' Each stage is logged through WriteLogFilesCallCenter, so the log shows how far a
            ' call got.
            WriteLogFilesCallCenter("------------[Updating Login Time. Started. ]----------------")

            vvintErrLocation = 1

            '#################################################################
            vvintErrLocation = 3

            vvstrSqlLm = ""

            vvstrSQLCommand = ""

            vvintErrLocation = 5

            ' All three durations start empty, so a path that sets none of them stores empty text.
            vvvarLoginTime = ""
            vvvarLoginTimeSf = ""
            vvvarUpTime = ""

            ' Sum of regular and extra money. It stays 0 when no band row is read, and each row
            ' read replaces it.
            Dim vvvarFinalAmount    As Double = 0.0#

            ' The "/" in a .NET custom format is the culture's date separator, so this text
            ' follows the machine's regional settings rather than always using slashes.
            Dim vvstrModuleTypeStartFor As String = Now.ToString("yyyy/MM/dd")

            ' PadLeft(2, "0") leaves the four-digit year unchanged and turns a month or day such
            ' as 3 into "03".
            Dim vvYear1Hollydays    As String = Now.Year.ToString.PadLeft(2, "0")
            Dim vvMonthHollydays    As String = Now.Month.ToString.PadLeft(2, "0")
            Dim vvDayHollydays      As String = Now.Day.ToString.PadLeft(2, "0")

            vvintErrLocation = 6

            WriteLogFilesCallCenter("Searching hollydays")


            Dim vvboolGetHollyDay As Boolean = False

            vvintErrLocation = 6

            ' The holiday test uses today's date from Now, not the date of
            ' varLoginDialerStartTime.
            vvboolGetHollyDay = FindHollyDaysDate(vvYear1Hollydays, vvMonthHollydays, vvDayHollydays, vvstrModuleTypeStartFor)

            ' Spans that cross midnight are measured up to the first constant, 23:59:59 of the
            ' start's own day, so they leave out the last second before midnight.
            vvstrStartTimeConstDefault = varLoginDialerStartTime.ToString("yyyy-MM-dd") & " 23:59:59"
            vvstrEndTimeConstDefault = "00:01:01"


            vvintErrLocation = 2

            ' On a holiday no band row is read. The whole span is extra time, while regular time
            ' stays empty and its money stays 0.
            If vvboolGetHollyDay = True Then

                vvintErrLocation = 3

                ' When FindIdFieldValueVariant returns True for PymHrSls, FindSalesmanPrices
                ' supplies the hPrc rate of varSalesmanId. The same choice between salesman rates
                ' and table rates is repeated in every branch below.
                If FindIdFieldValueVariant("PymHrSls", 0) = True Then

                    vvdblLmLgTmFin = FindSalesmanPrices(varSalesmanId.Trim, "hPrc")


                Else

                    ' Otherwise the rate comes from FindIdFieldValueCfg over dtCmStff85125,
                    ' converted to Double.
                    vvdblLmLgTmFin = CType(FindIdFieldValueCfg("dtCmStff85125", "hPrc", 3), Double)


                End If


                vvintErrLocation = 5

                ' The regular rate is zeroed, so the record stores hPrc as 0 on a holiday.
                vvvarIniPricePart1 = 0.0#

                ' The holiday rate is twice the normal one. A base hPrc of 10 becomes 20 per hour,
                ' and that value is stored as hePrc.
                vvdblLmLgTmFin = vvdblLmLgTmFin * 2

                WriteLogFilesCallCenter("On Hollyday. Calculating elapsed time")

                vvintErrLocation = 6

                'Getting elapsed time

                If (varLoginDialerStartTime.ToString("HH") > varLoginDialerEndTime.ToString("HH")) Then

                    ' This branch is taken when the two-digit start hour sorts after the end
                    ' hour. The session is then treated as crossing
                    ' midnight and measured in two pieces that are added together. The test
                    ' compares the two-digit hours as text.
                    vvintErrLocation = 7

                    vvValueSeconds2 = 0
                    vvValueSeconds1 = 0

                    ' The first piece runs from the start to 23:59:59 on the start's day. For a
                    ' start of 22:00:00 and an end of 02:30:00, "22" sorts after "02", so this
                    ' path is used.
                    vvDate1 = CType(vvstrStartTimeConstDefault, Date)
                    vvDate1 = ElapsedTimeMS(varLoginDialerStartTime, vvDate1)


                    vvDate2 = CType(vvstrEndTimeConstDefault, Date)
                    ' The second piece runs from the midnight held in vvdttStartTime88 to the end.
                    ' The value parsed from vvstrEndTimeConstDefault on the line above is replaced
                    ' here.
                    vvDate2 = ElapsedTimeMS(vvdttStartTime88, varLoginDialerEndTime)


                    ' Assigning the result to a Date lets Hour, Minute and Second read it. Each
                    ' piece therefore counts only its hours, minutes and seconds of the day: a
                    ' piece of 01:59:59 gives 3600 + 3540 + 59 = 7199 seconds.
                    Dim Hours1 = Hour(vvDate1) * 3600
                    Dim Minutes1 = Minute(vvDate1) * 60
                    Dim Seconds1 = Second(vvDate1)

                    vvValueSeconds1 = Hours1 + Minutes1 + Seconds1


                    Dim Hours2 = Hour(vvDate2) * 3600
                    Dim Minutes2 = Minute(vvDate2) * 60
                    Dim Seconds2 = Second(vvDate2)

                    vvValueSeconds2 = Hours2 + Minutes2 + Seconds2

                    ' Pieces of 01:59:59 and 02:30:00 add up to 7199 + 9000 = 16199 seconds.
                    Dim dTotalSeconds As Long = vvValueSeconds1 + vvValueSeconds2

                    vvvarLoginTime = ""

                    vvdblLmLgTmIni = 0.0#

                    ' Builds "HH:mm:ss" from the seconds. Str gives text with a leading space.
                    ' String.Format returns that text unchanged, because "00" is only an unused
                    ' argument. Trim and PadLeft then make two digits. 16199 seconds gives 4, 29
                    ' and 59, so "04:29:59". Hours wrap at 24, so 90000 seconds prints as
                    ' "01:00:00".
                    vvvarLoginTimeSf = String.Format(Str(Int((Int(dTotalSeconds / 3600) Mod 24))), "00").Trim.PadLeft(2, "0") & ":" & String.Format(Str(Int((Int(dTotalSeconds / 60) Mod 60))), "00").Trim.PadLeft(2, "0") & ":" & String.Format(Str(Int(dTotalSeconds Mod 60)), "00").Trim.PadLeft(2, "0")

                    ' Prices per second at the hourly rate divided by 3600. At 20 per hour, 16199
                    ' seconds gives 20 / 3600 × 16199 ≈ 89.99.
                    vvvarFinalPrice = ((vvdblLmLgTmFin / 3600) * dTotalSeconds)

                Else

                    vvvarLoginTime = ""

                    vvdblLmLgTmIni = 0.0#

                    ' On the same-day path, the duration and the money come straight from
                    ' ElapsedTimeMS and ElapsedTimeInSecondsAmount over start and end.
                    vvvarLoginTimeSf = ElapsedTimeMS(varLoginDialerStartTime, varLoginDialerEndTime)
                    vvvarFinalPrice = ElapsedTimeInSecondsAmount(varLoginDialerStartTime, varLoginDialerEndTime, vvdblLmLgTmFin)

                End If

                ' Regular money is 0 here, so the total equals the extra money.
                vvvarFinalAmount = vvdblLmLgTmIni + vvvarFinalPrice

                vvintErrLocation = 16


            Else

                WriteLogFilesCallCenter("No hollyday were found")

                vvintErrLocation = 17

                '#################################################################

                Try

                    ' A value of 1 selects the ODBC path with stored procedures. Any other value
                    ' uses OLE DB with plain SQL text, both for reading bands and for storing the
                    ' record.
                    If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then

                        vvintErrLocation = 443

                        ' Returns the band rows; the command takes no parameters. They are read
                        ' on their own connection, because the rate lookups inside the loop open
                        ' and close sqlConncnConEvviTix.
                        vvstrSQLCommand = "{call spGetSQLAgentdStfftCmStff85125 }"

                        vvOdbccmdLm = New OdbcCommand(vvstrSQLCommand, sqlConncnConCallCenterDEx)
                        vvOdbccmdLm.CommandType = CommandType.StoredProcedure

                        Try

                            ' Opened only for this read, and closed after the loop or in the
                            ' catch. A failure while opening or reading is passed on, and no
                            ' record is stored.
                            sqlConncnConCallCenterDEx.Open()

                            vvOdbcrstLm = vvOdbccmdLm.ExecuteReader()

                            vvintErrLocation = 4

                            ' With no rows the loop never runs. Regular and extra time stay empty
                            ' and all money stays 0, yet a record is still written with
                            ' vvvarUpTime filled in.
                            If vvOdbcrstLm.HasRows Then

                                vvintErrLocation = 9

                                ' Every row assigns all of the duration, rate and money values, so
                                ' each row replaces the previous result. The row read last, in
                                ' whatever order the procedure returns rows, is the one stored.
                                While vvOdbcrstLm.Read

                                    ' The start is formatted as zero-padded 24-hour text and
                                    ' compared with the row's ntmIni and ntmFin values. Both ends
                                    ' are inclusive: against a band of 09:00:00 to 17:00:00, a
                                    ' start of exactly 09:00:00 gets code 1 and 08:59:59 gets code
                                    ' 2.
                                    If varLoginDialerStartTime.ToString("HH:mm:ss") >= vvOdbcrstLm.Item("ntmIni") And varLoginDialerStartTime.ToString("HH:mm:ss") <= vvOdbcrstLm.Item("ntmFin") Then

                                        vvintStartTimeCondition = 1
                                    ElseIf varLoginDialerStartTime.ToString("HH:mm:ss") < vvOdbcrstLm.Item("ntmIni") Then

                                        vvintStartTimeCondition = 2

                                    ElseIf varLoginDialerStartTime.ToString("HH:mm:ss") > vvOdbcrstLm.Item("ntmfin") Then

                                        vvintStartTimeCondition = 3

                                    End If

                                    ' The end is classified the same way, against the same row,
                                    ' into vvintEndTimeCondition.
                                    If varLoginDialerEndTime.ToString("HH:mm:ss") >= vvOdbcrstLm.Item("ntmIni") And varLoginDialerEndTime.ToString("HH:mm:ss") <= vvOdbcrstLm.Item("ntmFin") Then

                                        vvintEndTimeCondition = 1
                                    ElseIf varLoginDialerEndTime.ToString("HH:mm:ss") < vvOdbcrstLm.Item("ntmIni") Then

                                        vvintEndTimeCondition = 2

                                    ElseIf varLoginDialerEndTime.ToString("HH:mm:ss") > vvOdbcrstLm.Item("ntmfin") Then

                                        vvintEndTimeCondition = 3

                                    End If


                                    ' Equal codes mean no split. When both ends are inside the
                                    ' band, everything is priced as regular time. When both are
                                    ' before or both are after it, everything is priced as extra
                                    ' time.
                                    If vvintStartTimeCondition = vvintEndTimeCondition Then

                                        If vvintStartTimeCondition = 1 Then

                                            ' hPrc comes from FindSalesmanPrices when PymHrSls is
                                            ' True, and otherwise from the row.
                                            If FindIdFieldValueVariant("PymHrSls", 0) = True Then

                                                vvvarIniPricePart1 = FindSalesmanPrices(Trim(varSalesmanId), "hPrc")

                                            Else

                                                ' A NULL column reads as DBNull, whose ToString is
                                                ' empty, so a missing rate becomes 0 rather than
                                                ' being converted.
                                                If Not String.IsNullOrEmpty(vvOdbcrstLm.Item("hPrc").ToString) Then

                                                    vvvarIniPricePart1 = vvOdbcrstLm.Item("hPrc")
                                                Else
                                                    vvvarIniPricePart1 = 0.0#
                                                End If


                                            End If

                                            ' With no extra time, the extra rate is zeroed, so
                                            ' hePrc is stored as 0.
                                            vvdblLmLgTmFin = 0.0#

                                            'Getting elapsed time
                                            '-----------------------------------------------

                                            If (varLoginDialerStartTime.ToString("HH") > varLoginDialerEndTime.ToString("HH")) Then

                                                ' This midnight split feeds regular time. With a
                                                ' band of 00:00:00 to 23:59:59, a span from 22:00:00
                                                ' to 02:00:00 has both ends inside and takes this
                                                ' path.
                                                vvValueSeconds2 = 0
                                                vvValueSeconds1 = 0

                                                vvDate1 = CType(vvstrStartTimeConstDefault, Date)
                                                vvDate1 = ElapsedTimeMS(varLoginDialerStartTime, vvDate1)


                                                vvDate2 = CType(vvstrEndTimeConstDefault, Date)
                                                vvDate2 = ElapsedTimeMS(vvdttStartTime88, varLoginDialerEndTime)


                                                Dim Hours1 = Hour(vvDate1) * 3600
                                                Dim Minutes1 = Minute(vvDate1) * 60
                                                Dim Seconds1 = Second(vvDate1)

                                                vvValueSeconds1 = Hours1 + Minutes1 + Seconds1


                                                Dim Hours2 = Hour(vvDate2) * 3600
                                                Dim Minutes2 = Minute(vvDate2) * 60
                                                Dim Seconds2 = Second(vvDate2)

                                                vvValueSeconds2 = Hours2 + Minutes2 + Seconds2

                                                Dim dTotalSeconds As Long = vvValueSeconds1 + vvValueSeconds2

                                                vvvarLoginTimeSf = ""

                                                vvvarFinalPrice = 0.0#

                                                ' Regular duration, formatted as in the holiday
                                                ' branch. 22:00:00 to 02:00:00 gives 7199 + 7200 =
                                                ' 14399 seconds, "03:59:59".
                                                vvvarLoginTime = String.Format(Str(Int((Int(dTotalSeconds / 3600) Mod 24))), "00").Trim.PadLeft(2, "0") & ":" & String.Format(Str(Int((Int(dTotalSeconds / 60) Mod 60))), "00").Trim.PadLeft(2, "0") & ":" & String.Format(Str(Int(dTotalSeconds Mod 60)), "00").Trim.PadLeft(2, "0")

                                                ' Regular money at hPrc per hour. 14399 seconds at
                                                ' 10 per hour gives 39.997, stored as 40.00 after
                                                ' rounding.
                                                vvdblLmLgTmIni = ((vvvarIniPricePart1 / 3600) * dTotalSeconds)

                                            Else

                                                vvvarLoginTimeSf = ""

                                                vvvarFinalPrice = 0.0#

                                                ' Same-day span inside the band: the duration and
                                                ' money come from the helpers over start and end.
                                                vvvarLoginTime = ElapsedTimeMS(varLoginDialerStartTime, varLoginDialerEndTime)
                                                vvdblLmLgTmIni = ElapsedTimeInSecondsAmount(varLoginDialerStartTime, varLoginDialerEndTime, vvvarIniPricePart1)

                                            End If

                                            ' Extra money is 0 here, so the total is the regular
                                            ' money.
                                            vvvarFinalAmount = vvdblLmLgTmIni + vvvarFinalPrice

                                        Else

                                            ' Both ends are before ntmIni or both are after
                                            ' ntmFin, so the whole span is extra time at hePrc.
                                            If FindIdFieldValueVariant("PymHrSls", 0) = True Then

                                                vvdblLmLgTmFin = FindSalesmanPrices(Trim(varSalesmanId), "hePrc")

                                            Else

                                                If Not String.IsNullOrEmpty(vvOdbcrstLm.Item("hePrc").ToString) Then

                                                    vvdblLmLgTmFin = vvOdbcrstLm.Item("hePrc")
                                                Else
                                                    vvdblLmLgTmFin = 0.0#
                                                End If

                                            End If


                                            ' The regular rate is zeroed, so the record stores
                                            ' hPrc as 0.
                                            vvvarIniPricePart1 = 0.0#

                                            'Getting elapsed time
                                            '-----------------------------------------------

                                            If (varLoginDialerStartTime.ToString("HH") > varLoginDialerEndTime.ToString("HH")) Then

                                                ' A span from 08:00:00 to 07:00:00 the next day,
                                                ' against 09:00:00 to 17:00:00, has both codes 2.
                                                ' Because "08" sorts after "07", it takes this
                                                ' midnight path.
                                                vvValueSeconds2 = 0
                                                vvValueSeconds1 = 0

                                                vvDate1 = CType(vvstrStartTimeConstDefault, Date)
                                                vvDate1 = ElapsedTimeMS(varLoginDialerStartTime, vvDate1)


                                                vvDate2 = CType(vvstrEndTimeConstDefault, Date)
                                                vvDate2 = ElapsedTimeMS(vvdttStartTime88, varLoginDialerEndTime)


                                                Dim Hours1 = Hour(vvDate1) * 3600
                                                Dim Minutes1 = Minute(vvDate1) * 60
                                                Dim Seconds1 = Second(vvDate1)

                                                vvValueSeconds1 = Hours1 + Minutes1 + Seconds1


                                                Dim Hours2 = Hour(vvDate2) * 3600
                                                Dim Minutes2 = Minute(vvDate2) * 60
                                                Dim Seconds2 = Second(vvDate2)

                                                vvValueSeconds2 = Hours2 + Minutes2 + Seconds2

                                                Dim dTotalSeconds As Long = vvValueSeconds1 + vvValueSeconds2

                                                vvvarLoginTime = ""

                                                vvdblLmLgTmIni = 0.0#

                                                vvvarLoginTimeSf = String.Format(Str(Int((Int(dTotalSeconds / 3600) Mod 24))), "00").Trim.PadLeft(2, "0") & ":" & String.Format(Str(Int((Int(dTotalSeconds / 60) Mod 60))), "00").Trim.PadLeft(2, "0") & ":" & String.Format(Str(Int(dTotalSeconds Mod 60)), "00").Trim.PadLeft(2, "0")

                                                ' Extra money for the summed seconds at the hourly
                                                ' extra rate.
                                                vvvarFinalPrice = (vvdblLmLgTmFin / 3600) * dTotalSeconds

                                            Else

                                                vvvarLoginTime = ""

                                                vvdblLmLgTmIni = 0.0#

                                                vvvarLoginTimeSf = ElapsedTimeMS(varLoginDialerStartTime, varLoginDialerEndTime)
                                                ' Same-day span wholly before or after the band,
                                                ' priced through the helpers at the extra rate.
                                                vvvarFinalPrice = ElapsedTimeInSecondsAmount(varLoginDialerStartTime, varLoginDialerEndTime, vvdblLmLgTmFin)

                                            End If

                                            ' Regular money is 0 here, so the total is the extra
                                            ' money.
                                            vvvarFinalAmount = vvdblLmLgTmIni + vvvarFinalPrice

                                        End If

                                    ElseIf vvintStartTimeCondition = 1 And (vvintEndTimeCondition = 2 Or vvintEndTimeCondition = 3) Then

                                        ' Start inside and end outside: the span is cut at ntmFin.
                                        ' With a band of 09:00:00 to 17:00:00, a session from
                                        ' 15:00:00 to 19:30:00 gives two hours regular (start to
                                        ' ntmFin) and two and a half hours extra (ntmFin to end).
                                        ' The band's end is taken on the start's day. If ntmfin is
                                        ' empty, vvvarTmFin keeps the value from an earlier row, or
                                        ' the default Date on the first row.
                                        If Not String.IsNullOrEmpty(vvOdbcrstLm.Item("ntmfin").ToString) Then
                                            ' A ntmfin of 17:00:00 gives 17:00:00 on the day of
                                            ' varLoginDialerStartTime, whatever date the column
                                            ' value itself carries.
                                            vvvarTmFin = varLoginDialerStartTime.Date.Add(CDate(vvOdbcrstLm.Item("ntmfin")).TimeOfDay)
                                        End If

                                        ' Both rates are fetched, because the span is priced in
                                        ' two parts.
                                        If FindIdFieldValueVariant("PymHrSls", 0) = True Then

                                            vvvarIniPricePart1 = FindSalesmanPrices(Trim(varSalesmanId), "hPrc")
                                            vvdblLmLgTmFin = FindSalesmanPrices(Trim(varSalesmanId), "hePrc")


                                        Else

                                            If Not String.IsNullOrEmpty(vvOdbcrstLm.Item("hPrc").ToString) Then
                                                vvvarIniPricePart1 = vvOdbcrstLm.Item("hPrc")
                                            Else
                                                vvvarIniPricePart1 = 0.0#
                                            End If

                                            If Not String.IsNullOrEmpty(vvOdbcrstLm.Item("hePrc").ToString) Then
                                                vvdblLmLgTmFin = vvOdbcrstLm.Item("hePrc")
                                            Else
                                                vvdblLmLgTmFin = 0.0#
                                            End If


                                        End If

                                        'Calculating part 1

                                        If (varLoginDialerStartTime.ToString("HH") > vvvarTmFin.ToString("HH")) Then

                                            vvValueSeconds2 = 0
                                            vvValueSeconds1 = 0

                                            vvDate1 = CType(vvstrStartTimeConstDefault, Date)
                                            vvDate1 = ElapsedTimeMS(varLoginDialerStartTime, vvDate1)

                                            vvDate2 = CType(vvstrEndTimeConstDefault, Date)
                                            vvDate2 = ElapsedTimeMS(vvdttStartTime88, vvvarTmFin)

                                            Dim Hours1 = Hour(vvDate1) * 3600
                                            Dim Minutes1 = Minute(vvDate1) * 60
                                            Dim Seconds1 = Second(vvDate1)

                                            vvValueSeconds1 = Hours1 + Minutes1 + Seconds1

                                            Dim Hours2 = Hour(vvDate2) * 3600
                                            Dim Minutes2 = Minute(vvDate2) * 60
                                            Dim Seconds2 = Second(vvDate2)

                                            vvValueSeconds2 = Hours2 + Minutes2 + Seconds2

                                            'Totalizing seconds
                                            Dim dTotalSeconds As Long = vvValueSeconds1 + vvValueSeconds2

                                            'Formatting time
                                            vvvarLoginTime = String.Format(Str(Int((Int(dTotalSeconds / 3600) Mod 24))), "00").Trim.PadLeft(2, "0") & ":" & String.Format(Str(Int((Int(dTotalSeconds / 60) Mod 60))), "00").Trim.PadLeft(2, "0") & ":" & String.Format(Str(Int(dTotalSeconds Mod 60)), "00").Trim.PadLeft(2, "0")
                                            ' Regular money for part 1, at hPrc per hour.
                                            vvdblLmLgTmIni = ((vvvarIniPricePart1 / 3600) * dTotalSeconds)

                                        Else

                                            ' Part 1 runs from the start to the band end, as
                                            ' regular time.
                                            vvvarLoginTime = ElapsedTimeMS(varLoginDialerStartTime, vvvarTmFin)
                                            vvdblLmLgTmIni = ElapsedTimeInSecondsAmount(varLoginDialerStartTime, vvvarTmFin, vvvarIniPricePart1)

                                        End If

                                        'Calculating part 2

                                        If (vvvarTmFin.ToString("HH") > varLoginDialerEndTime.ToString("HH")) Then

                                            ' Part 2 crosses midnight when the band-end hour sorts
                                            ' after the end hour. A band ending at 17:00:00 and a
                                            ' session ending at 01:00:00 give 17:00:00 to 23:59:59
                                            ' plus 00:00:00 to 01:00:00, which is 25199 seconds,
                                            ' "07:59:59".
                                            vvValueSeconds2 = 0
                                            vvValueSeconds1 = 0

                                            vvDate1 = CType(vvstrStartTimeConstDefault, Date)
                                            vvDate1 = ElapsedTimeMS(vvvarTmFin, vvDate1)

                                            vvDate2 = CType(vvstrEndTimeConstDefault, Date)
                                            vvDate2 = ElapsedTimeMS(vvdttStartTime88, varLoginDialerEndTime)


                                            Dim Hours1 = Hour(vvDate1) * 3600
                                            Dim Minutes1 = Minute(vvDate1) * 60
                                            Dim Seconds1 = Second(vvDate1)

                                            vvValueSeconds1 = Hours1 + Minutes1 + Seconds1

                                            Dim Hours2 = Hour(vvDate2) * 3600
                                            Dim Minutes2 = Minute(vvDate2) * 60
                                            Dim Seconds2 = Second(vvDate2)

                                            vvValueSeconds2 = Hours2 + Minutes2 + Seconds2

                                            'Totalizing seconds
                                            Dim dTotalSeconds As Long = vvValueSeconds1 + vvValueSeconds2

                                            'Formatting time
                                            vvvarLoginTimeSf = String.Format(Str(Int((Int(dTotalSeconds / 3600) Mod 24))), "00").Trim.PadLeft(2, "0") & ":" & String.Format(Str(Int((Int(dTotalSeconds / 60) Mod 60))), "00").Trim.PadLeft(2, "0") & ":" & String.Format(Str(Int(dTotalSeconds Mod 60)), "00").Trim.PadLeft(2, "0")

                                            ' At hePrc 15 that is 15 / 3600 × 25199 ≈ 104.996,
                                            ' stored as 105.00.
                                            vvvarFinalPrice = ((vvdblLmLgTmFin / 3600) * dTotalSeconds)

                                        Else

                                            ' Part 2 runs from the band end to the end, as extra
                                            ' time.
                                            vvvarLoginTimeSf = ElapsedTimeMS(vvvarTmFin, varLoginDialerEndTime)

                                            vvvarFinalPrice = ElapsedTimeInSecondsAmount(vvvarTmFin, varLoginDialerEndTime, vvdblLmLgTmFin)

                                        End If


                                        ' The total adds both parts, each at its own rate.
                                        vvvarFinalAmount = vvdblLmLgTmIni + vvvarFinalPrice

                                    ElseIf vvintEndTimeCondition = 1 And (vvintStartTimeCondition = 2 Or vvintStartTimeCondition = 3) Then

                                        ' End inside and start outside: vvvarTmFin takes ntmIni on
                                        ' the end's day, and the span is cut there. With a band of 09:00:00 to
                                        ' 17:00:00, a session from 07:00:00 to 12:00:00 gives
                                        ' three hours regular (ntmIni to end) and two hours extra
                                        ' (start to ntmIni).
                                        If Not String.IsNullOrEmpty(vvOdbcrstLm.Item("ntmIni").ToString) Then
                                            ' A ntmIni of 09:00:00 gives 09:00:00 on the day of
                                            ' varLoginDialerEndTime.
                                            vvvarTmFin = varLoginDialerEndTime.Date.Add(CDate(vvOdbcrstLm.Item("ntmIni")).TimeOfDay)
                                        End If


                                        ' Both rates are fetched, because this span is also priced
                                        ' in two parts.
                                        If FindIdFieldValueVariant("PymHrSls", 0) = True Then

                                            vvvarIniPricePart1 = FindSalesmanPrices(varSalesmanId.Trim, "hPrc")
                                            vvdblLmLgTmFin = FindSalesmanPrices(varSalesmanId.Trim, "hePrc")

                                        Else


                                            If Not String.IsNullOrEmpty(vvOdbcrstLm.Item("hPrc").ToString) Then
                                                vvvarIniPricePart1 = vvOdbcrstLm.Item("hPrc")
                                            Else
                                                vvvarIniPricePart1 = 0.0#
                                            End If


                                            If Not String.IsNullOrEmpty(vvOdbcrstLm.Item("hePrc").ToString) Then
                                                vvdblLmLgTmFin = vvOdbcrstLm.Item("hePrc")
                                            Else
                                                vvdblLmLgTmFin = 0.0#
                                            End If


                                        End If

                                        ' The regular part runs from the band start held in
                                        ' vvvarTmFin to the end, at hPrc.
                                        If (vvvarTmFin.ToString("HH") > varLoginDialerEndTime.ToString("HH")) Then

                                            vvValueSeconds2 = 0
                                            vvValueSeconds1 = 0

                                            vvDate1 = CType(vvstrStartTimeConstDefault, Date)
                                            vvDate1 = ElapsedTimeMS(vvvarTmFin, vvDate1)

                                            vvDate2 = CType(vvstrEndTimeConstDefault, Date)
                                            vvDate2 = ElapsedTimeMS(vvdttStartTime88, varLoginDialerEndTime)


                                            Dim Hours1 = Hour(vvDate1) * 3600
                                            Dim Minutes1 = Minute(vvDate1) * 60
                                            Dim Seconds1 = Second(vvDate1)

                                            vvValueSeconds1 = Hours1 + Minutes1 + Seconds1

                                            Dim Hours2 = Hour(vvDate2) * 3600
                                            Dim Minutes2 = Minute(vvDate2) * 60
                                            Dim Seconds2 = Second(vvDate2)

                                            vvValueSeconds2 = Hours2 + Minutes2 + Seconds2

                                            'Totalizing seconds
                                            Dim dTotalSeconds As Long = vvValueSeconds1 + vvValueSeconds2

                                            'Formatting time
                                            vvvarLoginTime = String.Format(Str(Int((Int(dTotalSeconds / 3600) Mod 24))), "00").Trim.PadLeft(2, "0") & ":" & String.Format(Str(Int((Int(dTotalSeconds / 60) Mod 60))), "00").Trim.PadLeft(2, "0") & ":" & String.Format(Str(Int(dTotalSeconds Mod 60)), "00").Trim.PadLeft(2, "0")

                                            vvdblLmLgTmIni = ((vvvarIniPricePart1 / 3600) * dTotalSeconds)

                                        Else

                                            ' Same-day regular part, from the band start to the
                                            ' end.
                                            vvvarLoginTime = ElapsedTimeMS(vvvarTmFin, varLoginDialerEndTime)

                                            vvdblLmLgTmIni = ElapsedTimeInSecondsAmount(vvvarTmFin, varLoginDialerEndTime, vvvarIniPricePart1)

                                        End If

                                        ' The extra part runs from the start to the band start. A
                                        ' span from 22:00:00 to 10:00:00 against 09:00:00 to
                                        ' 17:00:00 takes the midnight path here: 7199 + 32400 =
                                        ' 39599 seconds, "10:59:59".
                                        If (varLoginDialerStartTime.ToString("HH") > vvvarTmFin.ToString("HH")) Then

                                            vvValueSeconds2 = 0
                                            vvValueSeconds1 = 0

                                            vvDate1 = CType(vvstrStartTimeConstDefault, Date)
                                            vvDate1 = ElapsedTimeMS(varLoginDialerStartTime, vvDate1)

                                            vvDate2 = CType(vvstrEndTimeConstDefault, Date)
                                            vvDate2 = ElapsedTimeMS(vvdttStartTime88, vvvarTmFin)


                                            Dim Hours1 = Hour(vvDate1) * 3600
                                            Dim Minutes1 = Minute(vvDate1) * 60
                                            Dim Seconds1 = Second(vvDate1)

                                            vvValueSeconds1 = Hours1 + Minutes1 + Seconds1

                                            Dim Hours2 = Hour(vvDate2) * 3600
                                            Dim Minutes2 = Minute(vvDate2) * 60
                                            Dim Seconds2 = Second(vvDate2)

                                            vvValueSeconds2 = Hours2 + Minutes2 + Seconds2

                                            'Totalizing seconds
                                            Dim dTotalSeconds As Long = vvValueSeconds1 + vvValueSeconds2

                                            'Formatting time
                                            vvvarLoginTimeSf = String.Format(Str(Int((Int(dTotalSeconds / 3600) Mod 24))), "00").Trim.PadLeft(2, "0") & ":" & String.Format(Str(Int((Int(dTotalSeconds / 60) Mod 60))), "00").Trim.PadLeft(2, "0") & ":" & String.Format(Str(Int(dTotalSeconds Mod 60)), "00").Trim.PadLeft(2, "0")

                                            ' At hePrc 15 that is 15 / 3600 × 39599 ≈ 164.996,
                                            ' stored as 165.00.
                                            vvvarFinalPrice = ((vvdblLmLgTmFin / 3600) * dTotalSeconds)

                                        Else
                                            ' Same-day extra part, from the start to the band
                                            ' start.
                                            vvvarLoginTimeSf = ElapsedTimeMS(varLoginDialerStartTime, vvvarTmFin)

                                            vvvarFinalPrice = ElapsedTimeInSecondsAmount(varLoginDialerStartTime, vvvarTmFin, vvdblLmLgTmFin)

                                        End If

                                        ' The total adds the regular and extra parts, each at its
                                        ' own rate.
                                        vvvarFinalAmount = vvdblLmLgTmIni + vvvarFinalPrice


                                    Else

                                        ' Any other pair of codes puts the whole span into extra
                                        ' time at hePrc. A start before the band with an end after
                                        ' it then has the band taken out as regular time below.
                                        vvvarIniPricePart1 = 0.0#

                                        ' Extra rate from the salesman or the row, as in the other
                                        ' branches.
                                        If FindIdFieldValueVariant("PymHrSls", 0) = True Then

                                            vvdblLmLgTmFin = FindSalesmanPrices(Trim(varSalesmanId), "hePrc")

                                        Else

                                            If Not String.IsNullOrEmpty(vvOdbcrstLm.Item("hePrc").ToString) Then
                                                vvdblLmLgTmFin = vvOdbcrstLm.Item("hePrc")
                                            Else
                                                vvdblLmLgTmFin = 0.0#
                                            End If

                                        End If

                                        ' Regular time starts empty here. It is filled only for
                                        ' the start-before, end-after pair further down.
                                        vvvarLoginTime = ""

                                        vvdblLmLgTmIni = 0.0#

                                        'Getting elapsed time
                                        '-----------------------------------------------

                                        vvvarLoginTimeSf = ElapsedTimeMS(varLoginDialerStartTime, varLoginDialerEndTime)
                                        vvvarFinalPrice = ElapsedTimeInSecondsAmount(varLoginDialerStartTime, varLoginDialerEndTime, vvdblLmLgTmFin)

                                        ' A span from 20:00:00 to 06:00:00 against 09:00:00 to
                                        ' 17:00:00 has codes 3 and 2, takes this midnight path,
                                        ' and is all extra time.
                                        If (varLoginDialerStartTime.ToString("HH") > varLoginDialerEndTime.ToString("HH")) Then

                                            vvValueSeconds2 = 0
                                            vvValueSeconds1 = 0

                                            vvDate1 = CType(vvstrStartTimeConstDefault, Date)
                                            vvDate1 = ElapsedTimeMS(varLoginDialerStartTime, vvDate1)


                                            vvDate2 = CType(vvstrEndTimeConstDefault, Date)
                                            vvDate2 = ElapsedTimeMS(vvdttStartTime88, varLoginDialerEndTime)


                                            Dim Hours1 = Hour(vvDate1) * 3600
                                            Dim Minutes1 = Minute(vvDate1) * 60
                                            Dim Seconds1 = Second(vvDate1)

                                            vvValueSeconds1 = Hours1 + Minutes1 + Seconds1


                                            Dim Hours2 = Hour(vvDate2) * 3600
                                            Dim Minutes2 = Minute(vvDate2) * 60
                                            Dim Seconds2 = Second(vvDate2)

                                            vvValueSeconds2 = Hours2 + Minutes2 + Seconds2

                                            Dim dTotalSeconds As Long = vvValueSeconds1 + vvValueSeconds2

                                            vvvarLoginTime = ""

                                            vvdblLmLgTmIni = 0.0#

                                            vvvarLoginTimeSf = String.Format(Str(Int((Int(dTotalSeconds / 3600) Mod 24))), "00").Trim.PadLeft(2, "0") & ":" & String.Format(Str(Int((Int(dTotalSeconds / 60) Mod 60))), "00").Trim.PadLeft(2, "0") & ":" & String.Format(Str(Int(dTotalSeconds Mod 60)), "00").Trim.PadLeft(2, "0")

                                            ' Extra money for the summed seconds at hePrc.
                                            vvvarFinalPrice = (vvdblLmLgTmFin / 3600) * dTotalSeconds

                                        Else

                                            vvvarLoginTime = ""

                                            vvdblLmLgTmIni = 0.0#

                                            vvvarLoginTimeSf = ElapsedTimeMS(varLoginDialerStartTime, varLoginDialerEndTime)
                                            vvvarFinalPrice = ElapsedTimeInSecondsAmount(varLoginDialerStartTime, varLoginDialerEndTime, vvdblLmLgTmFin)

                                        End If

                                        ' A span from before the band to after it holds the whole
                                        ' band: those hours are regular time at hPrc and only the
                                        ' rest stays extra time. For example, 07:00:00 to 18:00:00
                                        ' against a band of 09:00:00 to 17:00:00 gives eight hours
                                        ' regular and three extra.
                                        If vvintStartTimeCondition = 2 And vvintEndTimeCondition = 3 Then
                                            ' Regular rate for the band hours, from the salesman
                                            ' when PymHrSls is True.
                                            If FindIdFieldValueVariant("PymHrSls", 0) = True Then
                                                vvvarIniPricePart1 = FindSalesmanPrices(Trim(varSalesmanId), "hPrc")
                                            ElseIf Not String.IsNullOrEmpty(vvOdbcrstLm.Item("hPrc").ToString) Then
                                                vvvarIniPricePart1 = vvOdbcrstLm.Item("hPrc")
                                            End If
                                            ' The band length comes from the row's own ntmIni and
                                            ' ntmFin, not from the session times.
                                            vvvarLoginTime = ElapsedTimeMS(vvOdbcrstLm.Item("ntmIni"), vvOdbcrstLm.Item("ntmFin"))
                                            vvdblLmLgTmIni = ElapsedTimeInSecondsAmount(vvOdbcrstLm.Item("ntmIni"), vvOdbcrstLm.Item("ntmFin"), vvvarIniPricePart1)
                                            vvvarLoginTimeSf = ElapsedTimeMS(vvvarLoginTime, vvvarLoginTimeSf)
                                            ' The band's hours are priced at the extra rate and
                                            ' subtracted, so in the total those hours count once,
                                            ' at hPrc.
                                            vvvarFinalPrice = vvvarFinalPrice - ElapsedTimeInSecondsAmount(vvOdbcrstLm.Item("ntmIni"), vvOdbcrstLm.Item("ntmFin"), vvdblLmLgTmFin)
                                        End If

                                        ' The total is the band's regular money plus what is left
                                        ' of the extra money.
                                        vvvarFinalAmount = vvdblLmLgTmIni + vvvarFinalPrice

                                    End If

                                End While

                            End If

                            sqlConncnConCallCenterDEx.Close()

                        Catch myerror As System.Exception

                            sqlConncnConCallCenterDEx.Close()
                            Throw

                        End Try


                        vvintErrLocation = 450

                    Else

                        ' The OLE DB path reads every row of dtCmStff85125 directly. With no ORDER
                        ' BY, the row read last, which decides the result, follows the provider's
                        ' order.
                        vvstrSqlLm = "select * from dtCmStff85125"

                        Try
                            ' A new connection is made from gStrConnectionStringDB1 on every call.
                            ' A failure to create it is swallowed, and the command below then uses
                            ' whatever OledbConnEvviTix1 already holds.
                            OledbConnEvviTix1 = New OleDbConnection(gStrConnectionStringDB1)
                        Catch myerror As Exception
                        End Try

                        vvcmdLm = New OleDbCommand(vvstrSqlLm, OledbConnEvviTix1)
                        vvcmdLm.CommandType = System.Data.CommandType.Text

                        Try

                            ' A failure to open or read here closes the connection and is
                            ' rethrown, ending in the outer catch with no record stored, as in the
                            ' ODBC path.
                            OledbConnEvviTix1.Open()

                            vvrstLm = vvcmdLm.ExecuteReader()

                            vvintErrLocation = 4

                            If vvrstLm.HasRows Then

                                vvintErrLocation = 9

                                ' This loop applies the same band rules as the ODBC loop above,
                                ' row by row, with the last row deciding. A change to one loop
                                ' needs the same change in the other.
                                While vvrstLm.Read

                                    ' Same inclusive classification of start and end against
                                    ' ntmIni and ntmFin as in the ODBC reader.
                                    If varLoginDialerStartTime.ToString("HH:mm:ss") >= vvrstLm.Item("ntmIni") And varLoginDialerStartTime.ToString("HH:mm:ss") <= vvrstLm.Item("ntmFin") Then

                                        vvintStartTimeCondition = 1
                                    ElseIf varLoginDialerStartTime.ToString("HH:mm:ss") < vvrstLm.Item("ntmIni") Then

                                        vvintStartTimeCondition = 2

                                    ElseIf varLoginDialerStartTime.ToString("HH:mm:ss") > vvrstLm.Item("ntmfin") Then

                                        vvintStartTimeCondition = 3

                                    End If

                                    If varLoginDialerEndTime.ToString("HH:mm:ss") >= vvrstLm.Item("ntmIni") And varLoginDialerEndTime.ToString("HH:mm:ss") <= vvrstLm.Item("ntmFin") Then

                                        vvintEndTimeCondition = 1
                                    ElseIf varLoginDialerEndTime.ToString("HH:mm:ss") < vvrstLm.Item("ntmIni") Then

                                        vvintEndTimeCondition = 2

                                    ElseIf varLoginDialerEndTime.ToString("HH:mm:ss") > vvrstLm.Item("ntmfin") Then

                                        vvintEndTimeCondition = 3

                                    End If


                                    ' Equal codes: both ends inside gives regular time only, and
                                    ' otherwise the span is extra time only.
                                    If vvintStartTimeCondition = vvintEndTimeCondition Then

                                        If vvintStartTimeCondition = 1 Then

                                            ' hPrc comes from FindSalesmanPrices when PymHrSls is
                                            ' True, and otherwise from the row.
                                            If FindIdFieldValueVariant("PymHrSls", 0) = True Then

                                                vvvarIniPricePart1 = FindSalesmanPrices(Trim(varSalesmanId), "hPrc")

                                            Else

                                                ' An empty or NULL hPrc becomes a rate of 0.
                                                If Not String.IsNullOrEmpty(vvrstLm.Item("hPrc").ToString) Then

                                                    vvvarIniPricePart1 = vvrstLm.Item("hPrc")
                                                Else
                                                    vvvarIniPricePart1 = 0.0#
                                                End If


                                            End If

                                            ' With no extra time, the extra rate is zeroed, so
                                            ' hePrc is stored as 0.
                                            vvdblLmLgTmFin = 0.0#

                                            'Getting elapsed time
                                            '-----------------------------------------------

                                            If (varLoginDialerStartTime.ToString("HH") > varLoginDialerEndTime.ToString("HH")) Then

                                                ' Midnight split for a span with both ends inside
                                                ' the band, summed into regular seconds.
                                                vvValueSeconds2 = 0
                                                vvValueSeconds1 = 0

                                                vvDate1 = CType(vvstrStartTimeConstDefault, Date)
                                                vvDate1 = ElapsedTimeMS(varLoginDialerStartTime, vvDate1)


                                                vvDate2 = CType(vvstrEndTimeConstDefault, Date)
                                                vvDate2 = ElapsedTimeMS(vvdttStartTime88, varLoginDialerEndTime)


                                                Dim Hours1 = Hour(vvDate1) * 3600
                                                Dim Minutes1 = Minute(vvDate1) * 60
                                                Dim Seconds1 = Second(vvDate1)

                                                vvValueSeconds1 = Hours1 + Minutes1 + Seconds1


                                                Dim Hours2 = Hour(vvDate2) * 3600
                                                Dim Minutes2 = Minute(vvDate2) * 60
                                                Dim Seconds2 = Second(vvDate2)

                                                vvValueSeconds2 = Hours2 + Minutes2 + Seconds2

                                                Dim dTotalSeconds As Long = vvValueSeconds1 + vvValueSeconds2

                                                vvvarLoginTimeSf = ""

                                                vvvarFinalPrice = 0.0#

                                                vvvarLoginTime = String.Format(Str(Int((Int(dTotalSeconds / 3600) Mod 24))), "00").Trim.PadLeft(2, "0") & ":" & String.Format(Str(Int((Int(dTotalSeconds / 60) Mod 60))), "00").Trim.PadLeft(2, "0") & ":" & String.Format(Str(Int(dTotalSeconds Mod 60)), "00").Trim.PadLeft(2, "0")

                                                ' Regular money at hPrc per hour for the summed
                                                ' seconds.
                                                vvdblLmLgTmIni = ((vvvarIniPricePart1 / 3600) * dTotalSeconds)

                                            Else

                                                vvvarLoginTimeSf = ""

                                                vvvarFinalPrice = 0.0#

                                                vvvarLoginTime = ElapsedTimeMS(varLoginDialerStartTime, varLoginDialerEndTime)
                                                ' Same-day span inside the band, priced through the
                                                ' helper at hPrc.
                                                vvdblLmLgTmIni = ElapsedTimeInSecondsAmount(varLoginDialerStartTime, varLoginDialerEndTime, vvvarIniPricePart1)

                                            End If

                                            vvvarFinalAmount = vvdblLmLgTmIni + vvvarFinalPrice

                                        Else

                                            ' Both ends before or both after the band: the extra
                                            ' rate comes from the salesman or the row.
                                            If FindIdFieldValueVariant("PymHrSls", 0) = True Then

                                                vvdblLmLgTmFin = FindSalesmanPrices(Trim(varSalesmanId), "hePrc")

                                            Else

                                                If Not String.IsNullOrEmpty(vvrstLm.Item("hePrc").ToString) Then

                                                    vvdblLmLgTmFin = vvrstLm.Item("hePrc")
                                                Else
                                                    vvdblLmLgTmFin = 0.0#
                                                End If

                                            End If


                                            ' The regular rate is zeroed, so hPrc is stored as 0.
                                            vvvarIniPricePart1 = 0.0#

                                            'Getting elapsed time
                                            '-----------------------------------------------

                                            If (varLoginDialerStartTime.ToString("HH") > varLoginDialerEndTime.ToString("HH")) Then

                                                ' Midnight split for a span wholly outside the band,
                                                ' summed into extra seconds.
                                                vvValueSeconds2 = 0
                                                vvValueSeconds1 = 0

                                                vvDate1 = CType(vvstrStartTimeConstDefault, Date)
                                                vvDate1 = ElapsedTimeMS(varLoginDialerStartTime, vvDate1)


                                                vvDate2 = CType(vvstrEndTimeConstDefault, Date)
                                                vvDate2 = ElapsedTimeMS(vvdttStartTime88, varLoginDialerEndTime)


                                                Dim Hours1 = Hour(vvDate1) * 3600
                                                Dim Minutes1 = Minute(vvDate1) * 60
                                                Dim Seconds1 = Second(vvDate1)

                                                vvValueSeconds1 = Hours1 + Minutes1 + Seconds1


                                                Dim Hours2 = Hour(vvDate2) * 3600
                                                Dim Minutes2 = Minute(vvDate2) * 60
                                                Dim Seconds2 = Second(vvDate2)

                                                vvValueSeconds2 = Hours2 + Minutes2 + Seconds2

                                                Dim dTotalSeconds As Long = vvValueSeconds1 + vvValueSeconds2

                                                vvvarLoginTime = ""

                                                vvdblLmLgTmIni = 0.0#

                                                vvvarLoginTimeSf = String.Format(Str(Int((Int(dTotalSeconds / 3600) Mod 24))), "00").Trim.PadLeft(2, "0") & ":" & String.Format(Str(Int((Int(dTotalSeconds / 60) Mod 60))), "00").Trim.PadLeft(2, "0") & ":" & String.Format(Str(Int(dTotalSeconds Mod 60)), "00").Trim.PadLeft(2, "0")

                                                ' Extra money for the summed seconds at hePrc.
                                                vvvarFinalPrice = (vvdblLmLgTmFin / 3600) * dTotalSeconds

                                            Else

                                                vvvarLoginTime = ""

                                                vvdblLmLgTmIni = 0.0#

                                                vvvarLoginTimeSf = ElapsedTimeMS(varLoginDialerStartTime, varLoginDialerEndTime)
                                                ' Same-day span outside the band, priced through the
                                                ' helper at hePrc.
                                                vvvarFinalPrice = ElapsedTimeInSecondsAmount(varLoginDialerStartTime, varLoginDialerEndTime, vvdblLmLgTmFin)

                                            End If

                                            vvvarFinalAmount = vvdblLmLgTmIni + vvvarFinalPrice

                                        End If

                                    ElseIf vvintStartTimeCondition = 1 And (vvintEndTimeCondition = 2 Or vvintEndTimeCondition = 3) Then

                                        ' Band end on the start's day. An empty ntmfin keeps the
                                        ' boundary left by an earlier row.
                                        If Not String.IsNullOrEmpty(vvrstLm.Item("ntmfin").ToString) Then
                                            vvvarTmFin = varLoginDialerStartTime.Date.Add(CDate(vvrstLm.Item("ntmfin")).TimeOfDay)
                                        End If

                                        ' Both rates are needed for the two-part split at the band
                                        ' end.
                                        If FindIdFieldValueVariant("PymHrSls", 0) = True Then

                                            vvvarIniPricePart1 = FindSalesmanPrices(Trim(varSalesmanId), "hPrc")
                                            vvdblLmLgTmFin = FindSalesmanPrices(Trim(varSalesmanId), "hePrc")


                                        Else

                                            If Not String.IsNullOrEmpty(vvrstLm.Item("hPrc").ToString) Then
                                                vvvarIniPricePart1 = vvrstLm.Item("hPrc")
                                            Else
                                                vvvarIniPricePart1 = 0.0#
                                            End If

                                            If Not String.IsNullOrEmpty(vvrstLm.Item("hePrc").ToString) Then
                                                vvdblLmLgTmFin = vvrstLm.Item("hePrc")
                                            Else
                                                vvdblLmLgTmFin = 0.0#
                                            End If


                                        End If

                                        'Calculating part 1

                                        If (varLoginDialerStartTime.ToString("HH") > vvvarTmFin.ToString("HH")) Then

                                            vvValueSeconds2 = 0
                                            vvValueSeconds1 = 0

                                            vvDate1 = CType(vvstrStartTimeConstDefault, Date)
                                            vvDate1 = ElapsedTimeMS(varLoginDialerStartTime, vvDate1)

                                            vvDate2 = CType(vvstrEndTimeConstDefault, Date)
                                            vvDate2 = ElapsedTimeMS(vvdttStartTime88, vvvarTmFin)

                                            Dim Hours1 = Hour(vvDate1) * 3600
                                            Dim Minutes1 = Minute(vvDate1) * 60
                                            Dim Seconds1 = Second(vvDate1)

                                            vvValueSeconds1 = Hours1 + Minutes1 + Seconds1

                                            Dim Hours2 = Hour(vvDate2) * 3600
                                            Dim Minutes2 = Minute(vvDate2) * 60
                                            Dim Seconds2 = Second(vvDate2)

                                            vvValueSeconds2 = Hours2 + Minutes2 + Seconds2

                                            'Totalizing seconds
                                            Dim dTotalSeconds As Long = vvValueSeconds1 + vvValueSeconds2

                                            'Formatting time
                                            vvvarLoginTime = String.Format(Str(Int((Int(dTotalSeconds / 3600) Mod 24))), "00").Trim.PadLeft(2, "0") & ":" & String.Format(Str(Int((Int(dTotalSeconds / 60) Mod 60))), "00").Trim.PadLeft(2, "0") & ":" & String.Format(Str(Int(dTotalSeconds Mod 60)), "00").Trim.PadLeft(2, "0")
                                            ' Regular money for the start-to-band-end part, at
                                            ' hPrc.
                                            vvdblLmLgTmIni = ((vvvarIniPricePart1 / 3600) * dTotalSeconds)

                                        Else

                                            ' Same-day regular part, from the start to the band
                                            ' end.
                                            vvvarLoginTime = ElapsedTimeMS(varLoginDialerStartTime, vvvarTmFin)
                                            vvdblLmLgTmIni = ElapsedTimeInSecondsAmount(varLoginDialerStartTime, vvvarTmFin, vvvarIniPricePart1)

                                        End If

                                        'Calculating part 2

                                        If (vvvarTmFin.ToString("HH") > varLoginDialerEndTime.ToString("HH")) Then

                                            ' Extra part across midnight, from the band end
                                            ' through 23:59:59 and then from midnight to the end.
                                            vvValueSeconds2 = 0
                                            vvValueSeconds1 = 0

                                            vvDate1 = CType(vvstrStartTimeConstDefault, Date)
                                            vvDate1 = ElapsedTimeMS(vvvarTmFin, vvDate1)

                                            vvDate2 = CType(vvstrEndTimeConstDefault, Date)
                                            vvDate2 = ElapsedTimeMS(vvdttStartTime88, varLoginDialerEndTime)


                                            Dim Hours1 = Hour(vvDate1) * 3600
                                            Dim Minutes1 = Minute(vvDate1) * 60
                                            Dim Seconds1 = Second(vvDate1)

                                            vvValueSeconds1 = Hours1 + Minutes1 + Seconds1

                                            Dim Hours2 = Hour(vvDate2) * 3600
                                            Dim Minutes2 = Minute(vvDate2) * 60
                                            Dim Seconds2 = Second(vvDate2)

                                            vvValueSeconds2 = Hours2 + Minutes2 + Seconds2

                                            'Totalizing seconds
                                            Dim dTotalSeconds As Long = vvValueSeconds1 + vvValueSeconds2

                                            'Formatting time
                                            vvvarLoginTimeSf = String.Format(Str(Int((Int(dTotalSeconds / 3600) Mod 24))), "00").Trim.PadLeft(2, "0") & ":" & String.Format(Str(Int((Int(dTotalSeconds / 60) Mod 60))), "00").Trim.PadLeft(2, "0") & ":" & String.Format(Str(Int(dTotalSeconds Mod 60)), "00").Trim.PadLeft(2, "0")

                                            ' Extra money for that part at hePrc.
                                            vvvarFinalPrice = ((vvdblLmLgTmFin / 3600) * dTotalSeconds)

                                        Else

                                            ' Same-day extra part, from the band end to the end.
                                            vvvarLoginTimeSf = ElapsedTimeMS(vvvarTmFin, varLoginDialerEndTime)

                                            vvvarFinalPrice = ElapsedTimeInSecondsAmount(vvvarTmFin, varLoginDialerEndTime, vvdblLmLgTmFin)

                                        End If


                                        ' The total adds both parts.
                                        vvvarFinalAmount = vvdblLmLgTmIni + vvvarFinalPrice

                                    ElseIf vvintEndTimeCondition = 1 And (vvintStartTimeCondition = 2 Or vvintStartTimeCondition = 3) Then

                                        ' Band start on the end's day. An empty ntmIni keeps the
                                        ' boundary left by an earlier row.
                                        If Not String.IsNullOrEmpty(vvrstLm.Item("ntmIni").ToString) Then
                                            vvvarTmFin = varLoginDialerEndTime.Date.Add(CDate(vvrstLm.Item("ntmIni")).TimeOfDay)
                                        End If


                                        If FindIdFieldValueVariant("PymHrSls", 0) = True Then

                                            ' Both rates come from the salesman when PymHrSls is
                                            ' True.
                                            vvvarIniPricePart1 = FindSalesmanPrices(varSalesmanId.Trim, "hPrc")
                                            vvdblLmLgTmFin = FindSalesmanPrices(varSalesmanId.Trim, "hePrc")

                                        Else


                                            If Not String.IsNullOrEmpty(vvrstLm.Item("hPrc").ToString) Then
                                                vvvarIniPricePart1 = vvrstLm.Item("hPrc")
                                            Else
                                                vvvarIniPricePart1 = 0.0#
                                            End If


                                            If Not String.IsNullOrEmpty(vvrstLm.Item("hePrc").ToString) Then
                                                vvdblLmLgTmFin = vvrstLm.Item("hePrc")
                                            Else
                                                vvdblLmLgTmFin = 0.0#
                                            End If


                                        End If

                                        ' The regular part runs from the band start to the end, at
                                        ' hPrc.
                                        If (vvvarTmFin.ToString("HH") > varLoginDialerEndTime.ToString("HH")) Then

                                            vvValueSeconds2 = 0
                                            vvValueSeconds1 = 0

                                            vvDate1 = CType(vvstrStartTimeConstDefault, Date)
                                            vvDate1 = ElapsedTimeMS(vvvarTmFin, vvDate1)

                                            vvDate2 = CType(vvstrEndTimeConstDefault, Date)
                                            vvDate2 = ElapsedTimeMS(vvdttStartTime88, varLoginDialerEndTime)


                                            Dim Hours1 = Hour(vvDate1) * 3600
                                            Dim Minutes1 = Minute(vvDate1) * 60
                                            Dim Seconds1 = Second(vvDate1)

                                            vvValueSeconds1 = Hours1 + Minutes1 + Seconds1

                                            Dim Hours2 = Hour(vvDate2) * 3600
                                            Dim Minutes2 = Minute(vvDate2) * 60
                                            Dim Seconds2 = Second(vvDate2)

                                            vvValueSeconds2 = Hours2 + Minutes2 + Seconds2

                                            'Totalizing seconds
                                            Dim dTotalSeconds As Long = vvValueSeconds1 + vvValueSeconds2

                                            'Formatting time
                                            vvvarLoginTime = String.Format(Str(Int((Int(dTotalSeconds / 3600) Mod 24))), "00").Trim.PadLeft(2, "0") & ":" & String.Format(Str(Int((Int(dTotalSeconds / 60) Mod 60))), "00").Trim.PadLeft(2, "0") & ":" & String.Format(Str(Int(dTotalSeconds Mod 60)), "00").Trim.PadLeft(2, "0")

                                            ' Regular money for the summed seconds at hPrc.
                                            vvdblLmLgTmIni = ((vvvarIniPricePart1 / 3600) * dTotalSeconds)

                                        Else

                                            ' Same-day regular part, from the band start to the
                                            ' end.
                                            vvvarLoginTime = ElapsedTimeMS(vvvarTmFin, varLoginDialerEndTime)

                                            vvdblLmLgTmIni = ElapsedTimeInSecondsAmount(vvvarTmFin, varLoginDialerEndTime, vvvarIniPricePart1)

                                        End If

                                        ' The extra part runs from the start to the band start,
                                        ' split at midnight when the start hour sorts after the
                                        ' band-start hour.
                                        If (varLoginDialerStartTime.ToString("HH") > vvvarTmFin.ToString("HH")) Then

                                            vvValueSeconds2 = 0
                                            vvValueSeconds1 = 0

                                            vvDate1 = CType(vvstrStartTimeConstDefault, Date)
                                            vvDate1 = ElapsedTimeMS(varLoginDialerStartTime, vvDate1)

                                            vvDate2 = CType(vvstrEndTimeConstDefault, Date)
                                            vvDate2 = ElapsedTimeMS(vvdttStartTime88, vvvarTmFin)


                                            Dim Hours1 = Hour(vvDate1) * 3600
                                            Dim Minutes1 = Minute(vvDate1) * 60
                                            Dim Seconds1 = Second(vvDate1)

                                            vvValueSeconds1 = Hours1 + Minutes1 + Seconds1

                                            Dim Hours2 = Hour(vvDate2) * 3600
                                            Dim Minutes2 = Minute(vvDate2) * 60
                                            Dim Seconds2 = Second(vvDate2)

                                            vvValueSeconds2 = Hours2 + Minutes2 + Seconds2

                                            'Totalizing seconds
                                            Dim dTotalSeconds As Long = vvValueSeconds1 + vvValueSeconds2

                                            'Formatting time
                                            vvvarLoginTimeSf = String.Format(Str(Int((Int(dTotalSeconds / 3600) Mod 24))), "00").Trim.PadLeft(2, "0") & ":" & String.Format(Str(Int((Int(dTotalSeconds / 60) Mod 60))), "00").Trim.PadLeft(2, "0") & ":" & String.Format(Str(Int(dTotalSeconds Mod 60)), "00").Trim.PadLeft(2, "0")

                                            ' Extra money for the summed seconds at hePrc.
                                            vvvarFinalPrice = ((vvdblLmLgTmFin / 3600) * dTotalSeconds)

                                        Else
                                            ' Same-day extra part, from the start to the band
                                            ' start.
                                            vvvarLoginTimeSf = ElapsedTimeMS(varLoginDialerStartTime, vvvarTmFin)

                                            vvvarFinalPrice = ElapsedTimeInSecondsAmount(varLoginDialerStartTime, vvvarTmFin, vvdblLmLgTmFin)

                                        End If

                                        ' The total adds both parts.
                                        vvvarFinalAmount = vvdblLmLgTmIni + vvvarFinalPrice


                                    Else

                                        ' Any other pair of codes is priced as in the ODBC branch.
                                        vvvarIniPricePart1 = 0.0#

                                        ' Extra rate from the salesman or the row, as in the ODBC
                                        ' branch.
                                        If FindIdFieldValueVariant("PymHrSls", 0) = True Then

                                            vvdblLmLgTmFin = FindSalesmanPrices(Trim(varSalesmanId), "hePrc")

                                        Else

                                            If Not String.IsNullOrEmpty(vvrstLm.Item("hePrc").ToString) Then
                                                vvdblLmLgTmFin = vvrstLm.Item("hePrc")
                                            Else
                                                vvdblLmLgTmFin = 0.0#
                                            End If

                                        End If

                                        vvvarLoginTime = ""

                                        ' Regular money starts at 0. It is filled only for the
                                        ' start-before, end-after pair below.
                                        vvdblLmLgTmIni = 0.0#

                                        'Getting elapsed time
                                        '-----------------------------------------------

                                        vvvarLoginTimeSf = ElapsedTimeMS(varLoginDialerStartTime, varLoginDialerEndTime)
                                        vvvarFinalPrice = ElapsedTimeInSecondsAmount(varLoginDialerStartTime, varLoginDialerEndTime, vvdblLmLgTmFin)

                                        If (varLoginDialerStartTime.ToString("HH") > varLoginDialerEndTime.ToString("HH")) Then

                                            ' Midnight split for a span outside the band, all
                                            ' extra time.
                                            vvValueSeconds2 = 0
                                            vvValueSeconds1 = 0

                                            vvDate1 = CType(vvstrStartTimeConstDefault, Date)
                                            vvDate1 = ElapsedTimeMS(varLoginDialerStartTime, vvDate1)


                                            vvDate2 = CType(vvstrEndTimeConstDefault, Date)
                                            vvDate2 = ElapsedTimeMS(vvdttStartTime88, varLoginDialerEndTime)


                                            Dim Hours1 = Hour(vvDate1) * 3600
                                            Dim Minutes1 = Minute(vvDate1) * 60
                                            Dim Seconds1 = Second(vvDate1)

                                            vvValueSeconds1 = Hours1 + Minutes1 + Seconds1


                                            Dim Hours2 = Hour(vvDate2) * 3600
                                            Dim Minutes2 = Minute(vvDate2) * 60
                                            Dim Seconds2 = Second(vvDate2)

                                            vvValueSeconds2 = Hours2 + Minutes2 + Seconds2

                                            Dim dTotalSeconds As Long = vvValueSeconds1 + vvValueSeconds2

                                            vvvarLoginTime = ""

                                            vvdblLmLgTmIni = 0.0#

                                            vvvarLoginTimeSf = String.Format(Str(Int((Int(dTotalSeconds / 3600) Mod 24))), "00").Trim.PadLeft(2, "0") & ":" & String.Format(Str(Int((Int(dTotalSeconds / 60) Mod 60))), "00").Trim.PadLeft(2, "0") & ":" & String.Format(Str(Int(dTotalSeconds Mod 60)), "00").Trim.PadLeft(2, "0")

                                            ' Extra money for the summed seconds at hePrc.
                                            vvvarFinalPrice = (vvdblLmLgTmFin / 3600) * dTotalSeconds

                                        Else

                                            vvvarLoginTime = ""

                                            vvdblLmLgTmIni = 0.0#

                                            vvvarLoginTimeSf = ElapsedTimeMS(varLoginDialerStartTime, varLoginDialerEndTime)
                                            vvvarFinalPrice = ElapsedTimeInSecondsAmount(varLoginDialerStartTime, varLoginDialerEndTime, vvdblLmLgTmFin)

                                        End If

                                        ' A span from before the band to after it holds the whole
                                        ' band: those hours are regular time at hPrc and only the
                                        ' rest stays extra time. For example, 07:00:00 to 18:00:00
                                        ' against a band of 09:00:00 to 17:00:00 gives eight hours
                                        ' regular and three extra.
                                        If vvintStartTimeCondition = 2 And vvintEndTimeCondition = 3 Then
                                            ' Regular rate for the band hours. An empty row hPrc
                                            ' leaves the 0 set above.
                                            If FindIdFieldValueVariant("PymHrSls", 0) = True Then
                                                vvvarIniPricePart1 = FindSalesmanPrices(Trim(varSalesmanId), "hPrc")
                                            ElseIf Not String.IsNullOrEmpty(vvrstLm.Item("hPrc").ToString) Then
                                                vvvarIniPricePart1 = vvrstLm.Item("hPrc")
                                            End If
                                            ' Band length taken from the row's own ntmIni and
                                            ' ntmFin.
                                            vvvarLoginTime = ElapsedTimeMS(vvrstLm.Item("ntmIni"), vvrstLm.Item("ntmFin"))
                                            vvdblLmLgTmIni = ElapsedTimeInSecondsAmount(vvrstLm.Item("ntmIni"), vvrstLm.Item("ntmFin"), vvvarIniPricePart1)
                                            vvvarLoginTimeSf = ElapsedTimeMS(vvvarLoginTime, vvvarLoginTimeSf)
                                            ' The band's hours at the extra rate are taken back
                                            ' out of the extra money.
                                            vvvarFinalPrice = vvvarFinalPrice - ElapsedTimeInSecondsAmount(vvrstLm.Item("ntmIni"), vvrstLm.Item("ntmFin"), vvdblLmLgTmFin)
                                        End If

                                        ' The total is the band's regular money plus the remaining
                                        ' extra money.
                                        vvvarFinalAmount = vvdblLmLgTmIni + vvvarFinalPrice

                                    End If

                                End While

                            End If

                            ' The connection is closed before the reader here. In the catch below,
                            ' only the connection is closed.
                            OledbConnEvviTix1.Close()
                            vvrstLm.Close()

                        Catch myerror As System.Exception

                            OledbConnEvviTix1.Close()
                            Throw

                        End Try
                    End If

                Catch myerror As System.Exception
                    ' Any failure in reading bands is passed up to the outer catch, which shows a
                    ' message box. No record is written and UpdateLoginDurationCallStationMon is
                    ' not called.
                    Throw
                End Try

            End If

            vvintErrLocation = 92


            ' Reached from both the holiday and the band paths. The counter below goes up once per
            ' call at this point, before the insert is tried, so it also counts calls whose insert
            ' later fails.
            WriteLogFilesCallCenter("Elapsed time calculated")

            '#################################################################

            m_vcntMonDialerTotalLogin += 1

            vvintErrLocation = 93

            ' The whole span is measured again with no band split. A span from 22:00:00 to
            ' 02:30:00 gives 16199 seconds, "04:29:59".
            If (varLoginDialerStartTime.ToString("HH") > varLoginDialerEndTime.ToString("HH")) Then

                vvValueSeconds2 = 0
                vvValueSeconds1 = 0

                vvDate1 = CType(vvstrStartTimeConstDefault, Date)
                vvDate1 = ElapsedTimeMS(varLoginDialerStartTime, vvDate1)


                vvDate2 = CType(vvstrEndTimeConstDefault, Date)
                vvDate2 = ElapsedTimeMS(vvdttStartTime88, varLoginDialerEndTime)


                Dim Hours1 = Hour(vvDate1) * 3600
                Dim Minutes1 = Minute(vvDate1) * 60
                Dim Seconds1 = Second(vvDate1)

                vvValueSeconds1 = Hours1 + Minutes1 + Seconds1


                Dim Hours2 = Hour(vvDate2) * 3600
                Dim Minutes2 = Minute(vvDate2) * 60
                Dim Seconds2 = Second(vvDate2)

                vvValueSeconds2 = Hours2 + Minutes2 + Seconds2

                Dim dTotalSeconds As Long = vvValueSeconds1 + vvValueSeconds2


                ' Same text formatting as above, so the total time also wraps at 24 hours.
                vvvarUpTime = String.Format(Str(Int((Int(dTotalSeconds / 3600) Mod 24))), "00").Trim.PadLeft(2, "0") & ":" & String.Format(Str(Int((Int(dTotalSeconds / 60) Mod 60))), "00").Trim.PadLeft(2, "0") & ":" & String.Format(Str(Int(dTotalSeconds Mod 60)), "00").Trim.PadLeft(2, "0")

            Else
                ' Same-day spans take the total time directly from ElapsedTimeMS.
                vvvarUpTime = ElapsedTimeMS(varLoginDialerStartTime, varLoginDialerEndTime)

            End If

            vvintErrLocation = 99

            Try


                ' Cuts each text to "HH:mm:ss" when it is longer. A vvvarUpTime shorter than eight
                ' characters throws, and the catch skips the remaining lines, leaving the other
                ' two uncut.
                vvvarUpTime = vvvarUpTime.Substring(0, 8)
                ' VB.Left does not throw on shorter text, so these two are cut only when longer
                ' than eight characters.
                vvvarLoginTimeSf = VB.Left(vvvarLoginTimeSf, 8)
                vvvarLoginTime = VB.Left(vvvarLoginTime, 8)

            Catch ex As Exception

            End Try

            Try

                ' The station id comes from the global m_gvlngStationUniqueID. A failure here is
                ' swallowed, leaving m_vlngStationUniqueID as last set.
                m_vlngStationUniqueID = m_gvlngStationUniqueID

                If m_vlngStationUniqueID <= 0 Then
                    ' A value of 0 or less triggers a lookup by the trimmed varStationOnSales. The
                    ' result is not written back to the global, so the lookup runs again on each
                    ' call while the global stays at 0 or below.
                    m_vlngStationUniqueID = GetStationUniqueID(varStationOnSales.Trim)
                End If

            Catch myerror As System.Exception

            End Try

            WriteLogFilesCallCenter("Updating Login Time")

            vvintErrLocation = 991

            ' Empty salesman fields fall back to the logged-in user's values. The rate lookups
            ' above already ran, using varSalesmanId as it stood before this fallback.
            If varSalesmanId.Trim = "" Then
                varSalesmanId = gvstrGralUserLoggedInEnployeeID.Trim
            End If

            If varSalesmanName.Trim = "" Then
                varSalesmanName = gvstrGralUserLoggedInEnployeeName.Trim
            End If

            If varSalesmanEmail.Trim = "" Then
                varSalesmanEmail = gvstrGralUserLoggedInEnployeeEmail.Trim
            End If

            vvintErrLocation = 992

            vvstrSQLCommand = ""

            Try

                If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then

                    ' An empty login concept is stored as "In/Out". The default is kept in the
                    ' shared field, so later calls see it too.
                    If String.IsNullOrEmpty(m_gvstrLoginConceptSelected.Trim) Then
                        m_gvstrLoginConceptSelected = "In/Out"
                    End If

                    vvintErrLocation = 443

                    ' There are 26 markers, one for each parameter added below.
                    vvstrSQLCommand = "{call SpInsertAgntLgTmedtLmLgTm70125v2 (?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?)}"

                    vvOdbccmdLm = New OdbcCommand(vvstrSQLCommand, sqlConncnConCallCenterDEx)
                    vvOdbccmdLm.CommandType = CommandType.StoredProcedure

                    vvintErrLocation = 444

                    Try

                        ' ODBC binds parameters by position, not by name. The order of these Add
                        ' calls must match the procedure's parameter order, and the names only
                        ' label them.
                        vvOdbccmdLm.Parameters.Add("@SlsmId", Odbc.OdbcType.NVarChar, 6).Value = varSalesmanId.Trim
                        vvintErrLocation = 445
                        ' @dt and @tm each read Now separately, so they can differ slightly.
                        vvOdbccmdLm.Parameters.Add("@dt", Odbc.OdbcType.DateTime).Value = Now
                        vvintErrLocation = 446
                        vvOdbccmdLm.Parameters.Add("@tm", Odbc.OdbcType.DateTime).Value = Now
                        vvintErrLocation = 447
                        ' Start and end are sent as full DateTime values, date included.
                        vvOdbccmdLm.Parameters.Add("@tmini", Odbc.OdbcType.DateTime).Value = varLoginDialerStartTime
                        vvintErrLocation = 448
                        vvOdbccmdLm.Parameters.Add("@tmfin", Odbc.OdbcType.DateTime).Value = varLoginDialerEndTime
                        vvintErrLocation = 449
                        ' An empty regular time, as on holidays or for spans wholly outside the
                        ' band, is sent as empty text.
                        vvOdbccmdLm.Parameters.Add("@tmDur", Odbc.OdbcType.NVarChar, 50).Value = vvvarLoginTime.Trim
                        vvintErrLocation = 450
                        ' "02:30:15" splits into "02" by Left, "30" by Mid from position 4, and
                        ' "15" by Right. An empty text gives three empty parts.
                        vvOdbccmdLm.Parameters.Add("@hh", Odbc.OdbcType.NVarChar, 2).Value = VB.Left(vvvarLoginTime, 2)
                        vvintErrLocation = 451
                        vvOdbccmdLm.Parameters.Add("@mm", Odbc.OdbcType.NVarChar, 2).Value = Mid(vvvarLoginTime, 4, 2)
                        vvintErrLocation = 452
                        vvOdbccmdLm.Parameters.Add("@ss", Odbc.OdbcType.NVarChar, 2).Value = VB.Right(vvvarLoginTime, 2)
                        vvintErrLocation = 453
                        ' Extra time and its parts follow the same pattern as regular time.
                        vvOdbccmdLm.Parameters.Add("@tmeDur", Odbc.OdbcType.NVarChar, 50).Value = vvvarLoginTimeSf.Trim

                        vvintErrLocation = 454
                        vvOdbccmdLm.Parameters.Add("@ehh", Odbc.OdbcType.NVarChar, 2).Value = VB.Left(vvvarLoginTimeSf, 2)
                        vvintErrLocation = 455
                        vvOdbccmdLm.Parameters.Add("@emm", Odbc.OdbcType.NVarChar, 2).Value = Mid(vvvarLoginTimeSf, 4, 2)
                        vvintErrLocation = 456
                        vvOdbccmdLm.Parameters.Add("@ess", Odbc.OdbcType.NVarChar, 2).Value = VB.Right(vvvarLoginTimeSf, 2)

                        vvintErrLocation = 457
                        ' Total time and its parts come from vvvarUpTime.
                        vvOdbccmdLm.Parameters.Add("@tmtDur", Odbc.OdbcType.NVarChar, 50).Value = vvvarUpTime.Trim
                        vvintErrLocation = 458
                        vvOdbccmdLm.Parameters.Add("@thh", Odbc.OdbcType.NVarChar, 2).Value = VB.Left(vvvarUpTime, 2)
                        vvintErrLocation = 459
                        vvOdbccmdLm.Parameters.Add("@tmm", Odbc.OdbcType.NVarChar, 2).Value = Mid(vvvarUpTime, 4, 2)
                        vvintErrLocation = 460
                        vvOdbccmdLm.Parameters.Add("@tss", Odbc.OdbcType.NVarChar, 2).Value = VB.Right(vvvarUpTime, 2)
                        vvintErrLocation = 461
                        ' Math.Round with two digits rounds halves to even, so 0.125 is stored as
                        ' 0.12.
                        vvOdbccmdLm.Parameters.Add("@hPrc", Odbc.OdbcType.Double).Value = Round(vvvarIniPricePart1, 2)
                        vvintErrLocation = 462
                        ' @hePrc is the extra-time rate held in vvdblLmLgTmFin. @hmto and @hemto
                        ' are the regular and extra money.
                        vvOdbccmdLm.Parameters.Add("@hePrc", Odbc.OdbcType.Double).Value = Round(vvdblLmLgTmFin, 2)
                        vvintErrLocation = 463
                        vvOdbccmdLm.Parameters.Add("@hmto", Odbc.OdbcType.Double).Value = Round(vvdblLmLgTmIni, 2)
                        vvintErrLocation = 464
                        vvOdbccmdLm.Parameters.Add("@hemto", Odbc.OdbcType.Double).Value = Round(vvvarFinalPrice, 2)
                        vvintErrLocation = 465
                        vvOdbccmdLm.Parameters.Add("@ttMto", Odbc.OdbcType.Double).Value = Round(vvvarFinalAmount, 2)

                        vvintErrLocation = 466
                        ' Station id from the global or from the lookup above.
                        vvOdbccmdLm.Parameters.Add("@idSttn", Odbc.OdbcType.Numeric).Value = m_vlngStationUniqueID
                        vvintErrLocation = 467
                        vvOdbccmdLm.Parameters.Add("@lgds", Odbc.OdbcType.NVarChar, 30).Value = m_gvstrLoginConceptSelected.Trim

                        ' Host name of the monitored station, trimmed.
                        vvOdbccmdLm.Parameters.Add("@hstnm", Odbc.OdbcType.NVarChar, 80).Value = varStrStationHostNameMonitoring.Trim

                        vvOdbccmdLm.Parameters.Add("@CpnyID", Odbc.OdbcType.Int).Value = vintSelectedCallCpnyID


                    Catch myerror As System.Exception
                        ' A failure while building parameters disposes the command, shows the last
                        ' progress marker, and ends the method before anything is stored.
                        vvOdbccmdLm.Dispose()

                        MsgBox("Error #467686, Please contact your system manager. " & Err.Description & " " & vvintErrLocation)
                        WriteLogFilesCallCenter("Error creating parameters.")
                        Exit Sub

                    End Try


                    ' By the order of the Add calls, indexes 1 to 4 are @dt, @tm, @tmini and
                    ' @tmfin. Scale 7 sends seven digits of fractional seconds. Moving an Add call
                    ' above changes which parameters these lines touch.
                    If EvviTixVariables.m_vboolEnabledSQLAzureDbLocal Then
                        vvOdbccmdLm.Parameters(1).Scale = 7
                        vvOdbccmdLm.Parameters(2).Scale = 7
                        vvOdbccmdLm.Parameters(3).Scale = 7
                        vvOdbccmdLm.Parameters(4).Scale = 7
                    End If

                    vvintErrLocation = 468

                    Try
                        ' A failed open or insert is logged and the connection closed. The method
                        ' then ends without logging success or updating station monitoring.
                        sqlConncnConCallCenterDEx.Open()

                        vvintErrLocation = 469

                        ' The connection is opened only for this insert and closed right after it.
                        vvOdbccmdLm.ExecuteNonQuery()
                        sqlConncnConCallCenterDEx.Close()
                        vvintErrLocation = 470

                    Catch myerror As System.Exception
                        sqlConncnConCallCenterDEx.Close()
                        WriteLogFilesCallCenter("Error updating Login Time")
                        Exit Sub
                    End Try

                    vvintErrLocation = 471

                Else

                    ' There are 24 columns and 24 markers. Unlike the ODBC call, this path stores
                    ' the salesman name and the station label, but not the station id, login
                    ' concept, host name or company id.
                    vvstrSqlLm = "Insert into dtLmLgTm70125 (SlsmId,slsmn,Cab,  dt, tM, tmIni,tmFin,tmDur,hh,mm,ss,tmeDur, ehh,emm,ess,tmtDur,thh,tmm,tss,hPrc,hePrc,hmto,hemto,ttMto ) values (?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?)"

                    Try
                        ' A new connection is made on every call. Failing to create it shows a
                        ' message and ends the method before anything is stored.
                        OledbConnEvviTix3 = New OleDbConnection(gStrConnectionStringDB1)
                    Catch myerror As Exception
                        MessageBox.Show("Error 90180,:" & vbCrLf & myerror.Message)
                        Exit Sub
                    End Try

                    vvcmdLm = New OleDbCommand(vvstrSqlLm, OledbConnEvviTix3)
                    vvcmdLm.CommandType = CommandType.Text

                    ' OLE DB also binds by position, so the AddWithValue order must follow the
                    ' column list in the insert text.
                    vvcmdLm.Parameters.AddWithValue("@SlsmId", Trim(varSalesmanId))
                    vvcmdLm.Parameters.AddWithValue("@slsmn", Trim(varSalesmanName))
                    ' @Cab takes the station label shown on the form.
                    vvcmdLm.Parameters.AddWithValue("@Cab", lblStationInf.Text.Trim)
                    vvcmdLm.Parameters.AddWithValue("@dt", FormatDateInUse(Now))
                    ' @tM comes from FormatDateTime, which returns text in the VB general date
                    ' format.
                    vvcmdLm.Parameters.AddWithValue("@tM", FormatDateTime(Now))
                    ' Start and end are stored as time-of-day text only, so this record does not
                    ' carry their dates.
                    vvcmdLm.Parameters.AddWithValue("@tmIni", varLoginDialerStartTime.ToString("HH:mm:ss"))
                    vvcmdLm.Parameters.AddWithValue("@tmFin", varLoginDialerEndTime.ToString("HH:mm:ss"))
                    vvcmdLm.Parameters.AddWithValue("@tmDur", vvvarLoginTime)
                    vvcmdLm.Parameters.AddWithValue("@hh", VB.Left(vvvarLoginTime, 2))
                    vvcmdLm.Parameters.AddWithValue("@mm", Mid(vvvarLoginTime, 4, 2))
                    vvcmdLm.Parameters.AddWithValue("@ss", VB.Right(vvvarLoginTime, 2))
                    vvcmdLm.Parameters.AddWithValue("@tmeDur", vvvarLoginTimeSf)
                    vvcmdLm.Parameters.AddWithValue("@ehh", VB.Left(vvvarLoginTimeSf, 2))
                    vvcmdLm.Parameters.AddWithValue("@emm", Mid(vvvarLoginTimeSf, 4, 2))
                    vvcmdLm.Parameters.AddWithValue("@ess", VB.Right(vvvarLoginTimeSf, 2))
                    vvcmdLm.Parameters.AddWithValue("@tmtDur", vvvarUpTime)
                    vvcmdLm.Parameters.AddWithValue("@thh", VB.Left(vvvarUpTime, 2))
                    vvcmdLm.Parameters.AddWithValue("@tmm", Mid(vvvarUpTime, 4, 2))
                    vvcmdLm.Parameters.AddWithValue("@tss", VB.Right(vvvarUpTime, 2))
                    ' Rates and money are rounded to two digits, as in the ODBC path.
                    vvcmdLm.Parameters.AddWithValue("@hPrc", Round(vvvarIniPricePart1, 2))
                    vvcmdLm.Parameters.AddWithValue("@hePrc", Round(vvdblLmLgTmFin, 2))
                    vvcmdLm.Parameters.AddWithValue("@hmto", Round(vvdblLmLgTmIni, 2))
                    vvcmdLm.Parameters.AddWithValue("@hemto", Round(vvvarFinalPrice, 2))
                    vvcmdLm.Parameters.AddWithValue("@ttMto", Round(vvvarFinalAmount, 2))

                    Try

                        ' Opened only for the insert and closed right after it.
                        OledbConnEvviTix3.Open()
                        vvcmdLm.ExecuteNonQuery()
                        OledbConnEvviTix3.Close()

                    Catch myerror As System.Exception
                        ' A failed insert here is closed and logged, and the method ends before
                        ' the success message below.
                        OledbConnEvviTix3.Close()
                        WriteLogFilesCallCenter("Error updating Login Time")
                        Exit Sub

                    End Try

                End If

            Catch myerror As System.Exception
                ' Catches failures in the insert setup that are not handled above and logs them.
                ' Unlike the inner catches, it lets the method go on to log success and update
                ' station monitoring.
                WriteLogFilesCallCenter("Error updating Login Time")
            End Try

            vvintErrLocation = 993

            vvintErrLocation = 994

            '######################################################################

            vvintErrLocation = 101

            ' Written after either path unless an earlier exit was taken.
            WriteLogFilesCallCenter("Login Time succesfully updated")


            vvintErrLocation = 39

            ' Passes the total span text and both times to UpdateLoginDurationCallStationMon. This
            ' runs only when no earlier step ended the method.
            UpdateLoginDurationCallStationMon(vvvarUpTime, varLoginDialerStartTime, varLoginDialerEndTime)

        Catch ex As Exception
            ' CurDir is read at run time, so Logfile.txt is written to whatever the current
            ' directory is when the error occurs.
            UpdateLog("Error 92118 " & ex.Message, CurDir.Trim & "\Logfile.txt")
            ' The message box shows the last progress marker reached, from vvintErrLocation.
            MsgBox("Error #467638, Please contact your system manager. " & Err.Description & " " & vvintErrLocation)
        End Try

    End Sub

#End Region

End Class
