' Fills the ListView2 grid with queue statistics: a Status label column, one column per period of
' the selected range type, and a Total column. Rows are built in a fixed order: TOTAL, one row per
' entry of vArrayStatusCall, UNANSWERED, SERVICES LEVEL, TALK AVG. and USERS HANGUP. Each cell
' comes from a lookup method of the form, called with that period's bounds, the queue filter and
' two flags derived from the range type. Every row section recomputes the period bounds itself,
' and these must match the header loop so that values fall under the right titles. Whether
' pDateStartQ equals pDateEndQ selects a multi-period layout or a single-date layout, and any
' exception stops the fill and shows one message carrying a step code.
Partial Public Class frmCMS
    Inherits Form

#Region "StatisticQueue"

    Public Sub FillQueueStatistic(ByVal pDateStartQ As Date, ByVal pDateEndQ As Date, ByVal pTimeStartQ As Date, ByVal pDateRangeType As String, ByVal pQueueSelected As String)

        Dim vStartDate, DateTime1, DateTime2 As Date
        ' Err_number is set to a step code as the method proceeds and is shown by the Catch block,
        ' so a failure report points roughly at the section that threw; several codes such as 16,
        ' 62 and 63 are used in more than one place, so a code narrows the location only loosely.
        Dim Err_number As Integer = 0
        Dim vTmpInt As Integer
        Dim i As Long
        Dim qry, qrytot As String
        ' ManualDialing and distinctCounter are chosen once from the range type and then handed
        ' unchanged to every statistic lookup below, so all rows of one table are computed with
        ' the same two flags.
        Dim ManualDialing, distinctCounter As Boolean
        Dim tempDateS, tempDateE As Date
        Dim vSplitHours As Integer
        ' TimeRangeValue is the number of period columns for the chosen range type; RangeValue is
        ' reloaded from it before each row's loop.
        Dim TimeRangeValue, RangeValue As Long
        Dim vStartTimeRange As String
        Dim rdStat As String = ""
        Dim vQueue, vStat, Status1, Status2, Status3, tmpReason As String
        Dim vLine As String = ""

        vStat = ""
        Status1 = ""
        Status2 = ""
        Status3 = ""
        ManualDialing = False
        tmpReason = ""
        vQueue = ""
        vTmpInt = 0
        qrytot = ""

        Dim vTitle As String
        Dim vStart_Str_DateTime As String = ""
        Dim vFieldTItleData As String = ""

        vTitle = ""
        RangeValue = 0
        i = 0
        TimeRangeValue = 0
        vSplitHours = 0
        Err_number = 1
        distinctCounter = False
        distinctCounter = False
        Dim vCounterRowCall As Integer = 0
        vStartTimeRange = ""
        tempDateS = pTimeStartQ

        Dim vStr1, TheTime As String
        ' vTotalACD holds the running Total cell of the row being built and is reset between rows;
        ' because it is Long, any Double added to it is rounded to a whole number on each
        ' addition.
        Dim vCountRecords, vTmpLongColumnValue, vTotalACD As Long
        Dim vTmpLongTotalACD, vTotTime As Long
        Dim dblTotAvgTalkLevel, dblPtm, dblResultsVDN As Double
        Dim dblVDNAnsweredByOffered, dblTotalVDNAnsweredByOffered, dblTotalVDNCalls, dblVDNCalls As Double

        Try

            ' The grid is rebuilt from scratch on each call: items and columns are cleared, column
            ' 0 carries the row labels, and the period columns follow it.
            ListView2.Items.Clear()
            ListView2.Columns.Clear()
            ListView2.View = View.Details
            ListView2.Columns.Add("Status", 200, HorizontalAlignment.Left)

            ' Both "ALL" and a blank selection become an empty queue string, which every lookup
            ' then receives; any other selection is passed trimmed.
            If pQueueSelected.Trim = "ALL" Or pQueueSelected.Trim = "" Then
                vQueue = ""
            Else
                vQueue = pQueueSelected.Trim
            End If

            ' The range type fixes the table's shape: Hours gives 13 columns and is the only type
            ' that sets distinctCounter, Days gives 7, and Weekly, Monthly and Yearly give 4 wider
            ' columns of width 140, with only Monthly setting ManualDialing. With an unmatched
            ' type TimeRangeValue stays 0, so when the two dates differ no period columns or
            ' period cells are produced.
            Select Case pDateRangeType.Trim
                Case "Hours"
                    TimeRangeValue = 13
                    vSplitHours = 80
                    ManualDialing = False
                    distinctCounter = True
                Case "Days"
                    TimeRangeValue = 7
                    vSplitHours = 80
                    ManualDialing = False
                    distinctCounter = False
                Case "Weekly"
                    TimeRangeValue = 4
                    vSplitHours = 140
                    ManualDialing = False
                    distinctCounter = False
                Case "Monthly"
                    TimeRangeValue = 4
                    vSplitHours = 140
                    ManualDialing = True
                    distinctCounter = False
                Case "Yearly"
                    TimeRangeValue = 4
                    vSplitHours = 140
                    ManualDialing = False
                    distinctCounter = False
            End Select

            qry = ""

            qrytot = "select Id,ph,nm,CllTp,dt,slsmn,SlsmId,pthflenm from dtLmCRcd70110"
            qry = " where "

            rdStat = "Id,ph,nm,CllTp,dt,slsmn,SlsmId,pthflenm"

            Err_number = 3
            'write the columns header
            If pDateStartQ <> pDateEndQ Then

                Select Case pDateRangeType.Trim
                    Case "Days"
                        RangeValue = DateDiff("d", pDateStartQ, pDateEndQ)
                    Case "Weekly"
                        RangeValue = DateDiff("w", pDateStartQ, pDateEndQ)
                    Case "Monthly"
                        RangeValue = DateDiff("m", pDateStartQ, pDateEndQ)
                    Case "Yearly"
                        RangeValue = DateDiff("y", pDateStartQ, pDateEndQ)
                End Select

                ' The column count comes from TimeRangeValue, not from the distance between the
                ' two dates; pDateEndQ only selects this multi-period layout over the single-date
                ' one below. For example, Days yields 7 daily columns starting at pDateStartQ
                ' however far away pDateEndQ is.
                RangeValue = TimeRangeValue
                Err_number = 5
                If pDateRangeType.Trim = "Hours" Then
                    ' A parse failure here is caught and ignored, leaving vStartDate unchanged;
                    ' the same parse in the data sections has no inner guard, so there it ends the
                    ' method through the outer Catch.
                    Try
                        ' For Hours the start is the calendar day of pDateStartQ joined with the
                        ' time of day of pTimeStartQ; a start time of 08:00:00 gives 13 columns
                        ' titled 08:00 through 20:00.
                        vStartTimeRange = pDateStartQ.ToString("yyyy/MM/dd") & " " & pTimeStartQ.ToString("HH:mm:ss")
                        vStartDate = DateTime.Parse(vStartTimeRange)
                    Catch ex As Exception

                    End Try
                Else
                    vStartDate = pDateStartQ
                End If
                Err_number = 7
                ' The header offset i - 1 with i from 1 names the same periods that the data
                ' loops reach with offset i and i from 0.
                For i = 1 To RangeValue
                    Select Case pDateRangeType.Trim
                        Case "Hours"
                            ' Hourly titles show only HH:mm, so hours from different days would
                            ' look alike.
                            tempDateE = DateAdd("h", i - 1, vStartDate)
                            vStart_Str_DateTime = tempDateE.ToString("HH:mm")
                            vFieldTItleData = ""
                        Case "Days"
                            ' One column per day, titled with month abbreviation and day.
                            tempDateE = DateAdd("d", i - 1, vStartDate)
                            vStart_Str_DateTime = tempDateE.ToString("MMM dd")
                            vFieldTItleData = ""
                        Case "Weekly"
                            ' Weekly titles show the start and end of each week. Because
                            ' vStartDate moves one day per column, a start S gives the weeks S to
                            ' S+7, then S+8 to S+15, then S+16 to S+23, so no boundary day is
                            ' shared between neighbouring columns.
                            tempDateE = DateAdd("ww", i - 1, vStartDate)
                            vStart_Str_DateTime = tempDateE.ToString("MMM dd")
                            tempDateE = DateAdd("ww", i, vStartDate)
                            vFieldTItleData = tempDateE.ToString("MMM dd")
                            ' This shift must match the identical AddDays(1) in each data loop's
                            ' Weekly case; otherwise the cells would not line up with their
                            ' titles.
                            vStartDate = vStartDate.AddDays(1)
                        Case "Monthly"
                            ' Monthly titles pair the month at offset i-1 with one month later,
                            ' both as "MMM dd", so each title carries the day of month of
                            ' pDateStartQ, clamped by DateAdd to the last day in shorter months.
                            tempDateE = DateAdd("m", i - 1, vStartDate)
                            vStart_Str_DateTime = tempDateE.ToString("MMM dd")
                            tempDateE = DateAdd("m", i, vStartDate)
                            vFieldTItleData = tempDateE.ToString("MMM dd")
                        Case "Yearly"
                            ' Yearly titles are just two four-digit years, the period's year and
                            ' the next one.
                            tempDateE = DateAdd("yyyy", i - 1, vStartDate)
                            vStart_Str_DateTime = Format(tempDateE, "yyyy")
                            tempDateE = DateAdd("yyyy", i, vStartDate)
                            vFieldTItleData = Format(tempDateE, "yyyy")
                    End Select

                    ' Only Weekly, Monthly and Yearly fill vFieldTItleData, so only they get a
                    ' two-part "start end" title.
                    If vFieldTItleData.Trim <> "" Then
                        vTitle = vStart_Str_DateTime & " " & vFieldTItleData
                    Else
                        vTitle = vStart_Str_DateTime
                    End If

                    ListView2.View = View.Details
                    ' Period columns use the width chosen by range type: 80 for Hours and Days,
                    ' 140 for the others.
                    ListView2.Columns.Add(vTitle, vSplitHours, HorizontalAlignment.Left)

                Next 'write colums heads

            Else

                ' With a single date, Hours still produces 13 hourly columns from pTimeStartQ,
                ' while every other type collapses to one column for that day.
                RangeValue = TimeRangeValue
                Err_number = 12
                If pDateRangeType.Trim = "Hours" Then
                    vStartTimeRange = pDateStartQ.ToString("yyyy/MM/dd") & " " & pTimeStartQ.ToString("HH:mm:ss")
                    vStartDate = DateTime.Parse(vStartTimeRange)
                    'write the columns header for this range
                    For i = 1 To RangeValue
                        tempDateE = DateAdd("h", i - 1, vStartDate)
                        vStart_Str_DateTime = tempDateE.ToString("HH:mm")
                        vFieldTItleData = ""
                        If vFieldTItleData.Trim <> "" Then
                            vTitle = vStart_Str_DateTime & " " & vFieldTItleData
                        Else
                            vTitle = vStart_Str_DateTime
                        End If

                        Err_number = 16
                        ListView2.View = View.Details
                        ListView2.Columns.Add(vTitle, vSplitHours, HorizontalAlignment.Left)
                    Next
                Else
                    ' A single column with width fixed at 80 whatever vSplitHours holds, titled
                    ' with the selected day.
                    RangeValue = 1
                    vStartDate = pDateStartQ
                    vStart_Str_DateTime = pDateStartQ.ToString("MMM dd")

                    Err_number = 16
                    ListView2.View = View.Details
                    ListView2.Columns.Add(vStart_Str_DateTime, 80, HorizontalAlignment.Left)
                End If 'add title with date selected

            End If

            Err_number = 18
            ListView2.View = View.Details
            ' The Total column comes last; every row adds one cell per period and then one total
            ' cell, so its cells line up with these headers.
            ListView2.Columns.Add("Total", 80, HorizontalAlignment.Left)

            Err_number = 19
            vStr1 = ""
            vCountRecords = 0
            vTmpLongColumnValue = 0
            vTotalACD = 0

            Dim FillColors As Boolean = True
            Dim setTrue As Boolean = False

            vTmpLongColumnValue = 0
            vTotalACD = 0
            Dim vTotPct As Double = 0

            Err_number = 20
            ' The TOTAL row comes first; each of its cells is the lookup result for an empty
            ' status in that period, and its Total is their plain sum.
            vStat = "TOTAL"
            vCounterRowCall = 0

            vLine = vStat
            Err_number = 22

            'write the row with TOTAL
            Dim lstTotlA1 As New ListViewItem
            lstTotlA1.Text = vLine

            Err_number = 23
            If pDateStartQ <> pDateEndQ Then
                Err_number = 25
                ' Every row section below recomputes the start and the period bounds on its own,
                ' and each must follow the header rules exactly for its cells to fall under the
                ' right titles.
                RangeValue = TimeRangeValue

                If pDateRangeType.Trim = "Hours" Then
                    vStartTimeRange = pDateStartQ.ToString("yyyy/MM/dd") & " " & pTimeStartQ.ToString("HH:mm:ss")
                    vStartDate = DateTime.Parse(vStartTimeRange)
                Else
                    vStartDate = pDateStartQ
                End If

                Err_number = 26
                For i = 0 To RangeValue - 1
                    vCountRecords = vCountRecords + 1

                    Select Case pDateRangeType.Trim
                        Case "Hours"
                            ' For Hours and Days both bounds are the same instant, so the lookup
                            ' receives a single hour or day start; Weekly, Monthly and Yearly pass
                            ' the next period's start as DateTime2.
                            DateTime1 = DateAdd("h", i, vStartDate)
                            DateTime2 = DateTime1
                        Case "Days"
                            DateTime1 = DateAdd("d", i, vStartDate)
                            DateTime2 = DateTime1
                        Case "Weekly"
                            DateTime1 = DateAdd("ww", i, vStartDate)
                            DateTime2 = DateAdd("ww", i + 1, vStartDate)
                            vStartDate = vStartDate.AddDays(1)
                        Case "Monthly"
                            DateTime1 = DateAdd("m", i, vStartDate)
                            DateTime2 = DateAdd("m", i + 1, vStartDate)
                        Case "Yearly"
                            DateTime1 = DateAdd("yyyy", i, vStartDate)
                            DateTime2 = DateAdd("yyyy", i + 1, vStartDate)
                    End Select

                    'ACD offered calls 
                    Err_number = 27
                    ' In multi-period mode the third argument repeats DateTime1; only the
                    ' single-day, non-hourly branches pass pTimeStartQ there.
                    vTmpLongColumnValue = FindQueueStatisticValueDate(DateTime1, DateTime2, DateTime1, "", ManualDialing, vQueue, distinctCounter)
                    Err_number = 28
                    vTotalACD = vTotalACD + vTmpLongColumnValue
                    vLine = vLine & ";" & vTmpLongColumnValue
                    Err_number = 29
                    ' The value is a whole count, so rounding to two decimals leaves it unchanged;
                    ' the Decimal is turned into text for the sub-item.
                    lstTotlA1.SubItems.Add(Math.Round(CDec(vTmpLongColumnValue), 2))
                    vTmpLongColumnValue = 0
                    Err_number = 30
                Next

            Else 'total values for the same date .......hours

                If pDateRangeType.Trim = "Hours" Then
                    Err_number = 32
                    RangeValue = TimeRangeValue
                    vStartTimeRange = pDateStartQ.ToString("yyyy/MM/dd") & " " & pTimeStartQ.ToString("HH:mm:ss")
                    vStartDate = DateTime.Parse(vStartTimeRange)
                    DateTime1 = vStartDate
                    Err_number = 33
                    ' Single date with Hours: 13 hourly cells, each lookup bounded by the same
                    ' hour start.
                    For i = 0 To RangeValue - 1
                        vCountRecords = vCountRecords + 1
                        vCounterRowCall = vCounterRowCall + 1
                        DateTime1 = DateAdd("h", i, vStartDate)
                        DateTime2 = DateTime1

                        'ACD
                        Err_number = 34
                        vTmpLongColumnValue = FindQueueStatisticValueDate(DateTime1, DateTime2, DateTime1, "", ManualDialing, vQueue, distinctCounter)
                        vTotalACD = vTotalACD + vTmpLongColumnValue
                        vLine = vLine & ";" & vTmpLongColumnValue
                        Err_number = 35
                        lstTotlA1.SubItems.Add(Math.Round(CDec(vTmpLongColumnValue), 2))
                        vTmpLongColumnValue = 0
                    Next
                Else 'for days
                    Err_number = 37
                    'one day only selected
                    vCountRecords = vCountRecords + 1

                    vCounterRowCall = vCounterRowCall + 1

                    ' Formatting the date as text and assigning it back to a Date drops any time
                    ' of day, so DateTime1 is midnight of the selected day.
                    DateTime1 = pDateStartQ.ToString("yyyy/MM/dd")
                    Err_number = 38
                    ' Here the third argument is pTimeStartQ rather than DateTime1, and the queue
                    ' is passed trimmed.
                    vTmpLongColumnValue = FindQueueStatisticValueDate(DateTime1, DateTime1, pTimeStartQ, "", ManualDialing, vQueue.Trim, distinctCounter)
                    Err_number = 39
                    vLine = vLine & ";" & vTmpLongColumnValue
                    vTotalACD = vTotalACD + vTmpLongColumnValue
                    Err_number = 40
                    lstTotlA1.SubItems.Add(Math.Round(CDec(vTmpLongColumnValue), 2))
                    vTmpLongColumnValue = 0

                End If

            End If 'total values for the same date
            vLine = vLine & ";" & vTotalACD
            Err_number = 45
            ' Total cell of the TOTAL row: the sum of all its period counts.
            lstTotlA1.SubItems.Add(Math.Round(CDec(vTotalACD), 2))
            Err_number = 46
            ListView2.Items.Add(lstTotlA1)

            vTmpLongColumnValue = 0
            vTotalACD = 0
            vCountRecords = 1

            ' One row per entry of vArrayStatusCall, in its order; an empty collection yields no
            ' status rows, and the fixed summary rows still follow.
            For vTmpInt = 0 To CInt(vArrayStatusCall.Count) - 1

                Err_number = 47
                vStat = Trim(vArrayStatusCall(vTmpInt))

                Dim lstTotlA As New ListViewItem
                ' The label is set before the MISSED rename below, so the row still reads MISSED
                ' while its data is looked up under TRANSFERED.
                lstTotlA.Text = vStat.Trim

                Err_number = 48
                ' ADBANDONED rows also pass TRANSFERED2, OFFERED and TRANSFERED3 as extra statuses
                ' to the lookup, while other statuses pass three empty strings; clearing them on
                ' every iteration keeps an earlier ADBANDONED row from leaking its values into
                ' later rows.
                If vStat.Trim = "ADBANDONED" Then
                    Status1 = "TRANSFERED2"
                    Status2 = "OFFERED"
                    Status3 = "TRANSFERED3"
                    vLine = "ADBANDONED"
                Else
                    Status1 = ""
                    Status2 = ""
                    Status3 = ""
                    vLine = vStat
                End If

                ' A MISSED entry is counted under the TRANSFERED status.
                If vStat.Trim = "MISSED" Then
                    vStat = "TRANSFERED"
                End If

                tmpReason = vStat.Trim
                If tmpReason = "TRANSFERED" Then
                    tmpReason = "MISSED"
                End If

                Err_number = 49
                If pDateStartQ <> pDateEndQ Then

                    Err_number = 50
                    RangeValue = TimeRangeValue

                    If pDateRangeType.Trim = "Hours" Then
                        vStartTimeRange = pDateStartQ.ToString("yyyy/MM/dd") & " " & pTimeStartQ.ToString("HH:mm:ss")
                        vStartDate = DateTime.Parse(vStartTimeRange)
                    Else
                        vStartDate = pDateStartQ
                    End If

                    Err_number = 51
                    ' Same period bounds as the TOTAL row, so each status cell sits under the
                    ' matching column.
                    For i = 0 To RangeValue - 1

                        vCountRecords = vCountRecords + 1

                        Select Case pDateRangeType.Trim
                            Case "Hours"
                                DateTime1 = DateAdd("h", i, vStartDate)
                                DateTime2 = DateTime1
                            Case "Days"
                                DateTime1 = DateAdd("d", i, vStartDate)
                                DateTime2 = DateTime1
                            Case "Weekly"
                                DateTime1 = DateAdd("ww", i, vStartDate)
                                DateTime2 = DateAdd("ww", i + 1, vStartDate)
                                vStartDate = vStartDate.AddDays(1)
                            Case "Monthly"
                                DateTime1 = DateAdd("m", i, vStartDate)
                                DateTime2 = DateAdd("m", i + 1, vStartDate)
                            Case "Yearly"
                                DateTime1 = DateAdd("yyyy", i, vStartDate)
                                DateTime2 = DateAdd("yyyy", i + 1, vStartDate)
                        End Select

                        'ACD
                        vTmpLongColumnValue = FindQueueStatisticValueDate4Status(DateTime1, DateTime2, vStat, Status1, Status2, Status3, ManualDialing, vQueue.Trim, distinctCounter)

                        ' Each cell is the lookup count for this status and period, and it is also
                        ' added to the row's Total.
                        vTotalACD = vTotalACD + vTmpLongColumnValue
                        vLine = vLine & ";" & vTmpLongColumnValue
                        lstTotlA.SubItems.Add(String.Format(CStr(Math.Round(CDec(vTmpLongColumnValue), 2)), "###,###,##0.00"))

                        Err_number = 56

                    Next

                Else 'total

                    Err_number = 58
                    If pDateRangeType.Trim = "Hours" Then
                        Err_number = 59
                        RangeValue = TimeRangeValue
                        vStartTimeRange = pDateStartQ.ToString("yyyy/MM/dd") & " " & pTimeStartQ.ToString("HH:mm:ss")
                        Err_number = 60
                        vStartDate = DateTime.Parse(vStartTimeRange)
                        DateTime1 = vStartDate

                        Err_number = 61
                        For i = 0 To RangeValue - 1
                            vCountRecords = vCountRecords + 1
                            Err_number = 62
                            'ACD
                            DateTime1 = DateAdd("h", i, vStartDate)
                            DateTime2 = DateTime1
                            Err_number = 63
                            vTmpLongColumnValue = FindQueueStatisticValueDate4Status(DateTime1, DateTime2, vStat, Status1, Status2, Status3, ManualDialing, vQueue.Trim, distinctCounter)

                            Err_number = 164
                            vTotalACD = vTotalACD + vTmpLongColumnValue
                            vLine = vLine & ";" & vTmpLongColumnValue
                            Err_number = 65
                            ' Single date with Hours: 13 hourly counts for this status.
                            lstTotlA.SubItems.Add(Math.Round(CDec(vTmpLongColumnValue), 2))
                            Err_number = 69
                        Next
                    Else
                        Err_number = 70
                        vCountRecords = vCountRecords + 10
                        Err_number = 71
                        DateTime1 = (pDateStartQ.ToString("yyyy/MM/dd"))

                        'ACD
                        Err_number = 72
                        ' One day selected: a single count for midnight of the day, with no
                        ' separate time argument, unlike the TOTAL row.
                        vTmpLongColumnValue = FindQueueStatisticValueDate4Status(DateTime1, DateTime1, vStat, Status1, Status2, Status3, ManualDialing, vQueue.Trim, distinctCounter)

                        Err_number = 73
                        vLine = vLine & ";" & vTmpLongColumnValue
                        Err_number = 74
                        vTotalACD = vTotalACD + vTmpLongColumnValue
                        Err_number = 75
                        lstTotlA.SubItems.Add(Math.Round(CDec(vTmpLongColumnValue), 2))
                    End If

                End If 'total

                Err_number = 80
                vLine = vLine & ";" & vTotalACD
                ' Status row Total: the sum of its period counts.
                lstTotlA.SubItems.Add(Math.Round(CDec(vTotalACD), 2))

                ' ADBANDONED labels are always shown in red, whereas REJECTED turns red only when
                ' its total exceeds 5, for example 6 rejected calls over the range.
                If vStat.Trim = "ADBANDONED" Then
                    lstTotlA.SubItems(0).ForeColor = Color.Red
                End If

                Err_number = 62

                If vStat.Trim = "REJECTED" Then
                    If vTotalACD > 5 Then
                        lstTotlA.SubItems(0).ForeColor = Color.Red
                    End If
                End If

                Err_number = 63
                ListView2.Items.Add(lstTotlA)

                ' Reset so the next status row starts its Total from zero.
                vTmpLongColumnValue = 0
                vTotalACD = 0

            Next 'array status call
            Err_number = 94

            dblResultsVDN = 0
            dblPtm = 0
            vTmpLongColumnValue = 0
            vTotalACD = 0

            'UNANSWERED
            vStat = "UNANSWERED"
            ' UNANSWERED shows a percentage per period rather than a count.
            vLine = vStat

            Dim lstVDNType As New ListViewItem
            lstVDNType.Text = vStat.Trim

            If pDateStartQ <> pDateEndQ Then

                RangeValue = TimeRangeValue

                If pDateRangeType.Trim = "Hours" Then
                    vStartTimeRange = pDateStartQ.ToString("yyyy/MM/dd") & " " & pTimeStartQ.ToString("HH:mm:ss")
                    vStartDate = DateTime.Parse(vStartTimeRange)
                Else
                    vStartDate = pDateStartQ
                End If

                For i = 0 To RangeValue - 1
                    vCountRecords = vCountRecords + 1

                    Select Case pDateRangeType.Trim
                        Case "Hours"
                            DateTime1 = DateAdd("h", i, vStartDate)
                            DateTime2 = DateTime1
                        Case "Days"
                            DateTime1 = DateAdd("d", i, vStartDate)
                            DateTime2 = DateTime1
                        Case "Weekly"
                            DateTime1 = DateAdd("ww", i, vStartDate)
                            DateTime2 = DateAdd("ww", i + 1, vStartDate)
                            vStartDate = vStartDate.AddDays(1)
                        Case "Monthly"
                            DateTime1 = DateAdd("m", i, vStartDate)
                            DateTime2 = DateAdd("m", i + 1, vStartDate)
                        Case "Yearly"
                            DateTime1 = DateAdd("yyyy", i, vStartDate)
                            DateTime2 = DateAdd("yyyy", i + 1, vStartDate)
                    End Select

                    ' Unanswered count for the period, looked up with the four statuses
                    ' DISCONNECTED, ADBANDONED, TRANSFERED and OFFERED.
                    vTmpLongColumnValue = FindQueueStatisticValueDateUnAnswered(DateTime1, DateTime2, DateTime1, "DISCONNECTED", _
                                                                            "ADBANDONED", "TRANSFERED", "OFFERED", ManualDialing, vQueue.Trim, distinctCounter)
                    ' The divisor is the same empty-status count used for the TOTAL row.
                    dblResultsVDN = FindQueueStatisticValueDate(DateTime1, DateTime2, DateTime1, "", ManualDialing, vQueue.Trim, distinctCounter)

                    ' A zero divisor is replaced by 1, so a period with no TOTAL calls shows the
                    ' unanswered count times 100; for example, 2 unanswered gives 200%.
                    If dblResultsVDN = 0 Then
                        dblResultsVDN = 1
                    End If

                    ' Example: 3 unanswered out of 40 gives 3 * 100 / 40 = 7.5%.
                    dblPtm = (vTmpLongColumnValue * 100) / dblResultsVDN

                    ' The Total cell sums the period percentages rather than averaging them, and
                    ' because vTotalACD is Long each addition is rounded to a whole number: 7.5
                    ' and then 10 give 8 and then 18, shown as 18%.
                    vTotalACD = vTotalACD + dblPtm

                    vLine = vLine & ";" & dblPtm & "" & "%"

                    ' Period cells keep two decimals, for example 7.5%.
                    lstVDNType.SubItems.Add(Math.Round(dblPtm, 2).ToString.Trim & "" & "%")

                    Err_number = 16

                Next

            Else

                ' Single date with Hours: 13 hourly percentages computed the same way.
                If pDateRangeType.Trim = "Hours" Then

                    RangeValue = TimeRangeValue
                    vStartTimeRange = pDateStartQ.ToString("yyyy/MM/dd") & " " & pTimeStartQ.ToString("HH:mm:ss")
                    vStartDate = DateTime.Parse(vStartTimeRange)
                    DateTime1 = vStartDate

                    For i = 0 To RangeValue - 1
                        vCountRecords = vCountRecords + 1

                        DateTime1 = DateAdd("h", i, vStartDate)
                        DateTime2 = DateTime1

                        'Unanswered
                        vTmpLongColumnValue = FindQueueStatisticValueDateUnAnswered(DateTime1, DateTime2, DateTime1, "DISCONNECTED", _
                                                                                "ADBANDONED", "TRANSFERED", "OFFERED", ManualDialing, vQueue.Trim, distinctCounter)

                        'ACD
                        dblResultsVDN = FindQueueStatisticValueDate(DateTime1, DateTime1, DateTime1, "", ManualDialing, vQueue.Trim, distinctCounter)
                        If dblResultsVDN = 0 Then
                            dblResultsVDN = 1
                        End If
                        dblPtm = (vTmpLongColumnValue * 100) / dblResultsVDN

                        vTotalACD = vTotalACD + dblPtm

                        vLine = vLine & ";" & dblPtm & "" & "%"
                        lstVDNType.SubItems.Add(Math.Round(dblPtm, 2).ToString.Trim & "" & "%")

                        Err_number = 16

                    Next

                Else

                    vCountRecords = vCountRecords + 1

                    ' One day selected: DateTime1 is midnight of the day, and pTimeStartQ is the
                    ' third argument to both lookups.
                    DateTime1 = (pDateStartQ.ToString("yyyy/MM/dd"))
                    'Unanswered
                    vTmpLongColumnValue = FindQueueStatisticValueDateUnAnswered(DateTime1, DateTime1, pTimeStartQ, "DISCONNECTED", _
                                                                            "ADBANDONED", "TRANSFERED", "OFFERED", ManualDialing, vQueue.Trim, distinctCounter)
                    'ACD
                    dblResultsVDN = FindQueueStatisticValueDate(DateTime1, DateTime1, pTimeStartQ, "", ManualDialing, vQueue.Trim, distinctCounter)
                    If dblResultsVDN = 0 Then
                        dblResultsVDN = 1
                    End If
                    dblPtm = (vTmpLongColumnValue * 100) / dblResultsVDN

                    vLine = vLine & ";" & dblPtm & "" & "%"

                    vTotalACD = vTotalACD + dblPtm

                    lstVDNType.SubItems.Add(Math.Round(dblPtm, 2).ToString.Trim & "" & "%")
                    Err_number = 16

                End If

            End If

            ' Total cell: the per-period percentages as accumulated above.
            lstVDNType.SubItems.Add(Math.Round(CDec(vTotalACD), 2) & "" & "%")

            ListView2.Items.Add(lstVDNType)


#Region "services level"

            'Services level

            dblTotalVDNAnsweredByOffered = 0
            dblVDNAnsweredByOffered = 0
            dblVDNCalls = 0
            dblTotalVDNCalls = 0
            vTmpLongTotalACD = 0
            vTotTime = 0
            dblTotAvgTalkLevel = 0
            vTmpLongColumnValue = 0
            vTotalACD = 0
            dblPtm = 0
            dblResultsVDN = 0
            dblTotalVDNCalls = 0
            dblPtm = 0
            dblVDNCalls = 0
            dblTotalVDNAnsweredByOffered = 0

            'SERVICES LEVEL
            vStat = "SERVICES LEVEL"
            vLine = vStat

            ' SERVICES LEVEL is a per-period percentage built from four lookups.
            Dim lstServLevelType As New ListViewItem
            lstServLevelType.Text = vStat.Trim

            If pDateStartQ <> pDateEndQ Then

                RangeValue = TimeRangeValue
                If pDateRangeType.Trim = "Hours" Then
                    vStartTimeRange = pDateStartQ.ToString("yyyy/MM/dd") & " " & pTimeStartQ.ToString("HH:mm:ss")
                    vStartDate = DateTime.Parse(vStartTimeRange)
                Else
                    vStartDate = pDateStartQ
                End If

                For i = 0 To RangeValue - 1

                    vCountRecords = vCountRecords + 1

                    Select Case pDateRangeType.Trim
                        Case "Hours"
                            DateTime1 = DateAdd("h", i, vStartDate)
                            DateTime2 = DateTime1
                        Case "Days"
                            DateTime1 = DateAdd("d", i, vStartDate)
                            DateTime2 = DateTime1
                        Case "Weekly"
                            DateTime1 = DateAdd("ww", i, vStartDate)
                            DateTime2 = DateAdd("ww", i + 1, vStartDate)
                            vStartDate = vStartDate.AddDays(1)
                        Case "Monthly"
                            DateTime1 = DateAdd("m", i, vStartDate)
                            DateTime2 = DateAdd("m", i + 1, vStartDate)
                        Case "Yearly"
                            DateTime1 = DateAdd("yyyy", i, vStartDate)
                            DateTime2 = DateAdd("yyyy", i + 1, vStartDate)
                    End Select

                    ' dblVDNAnsweredByOffered takes the same unanswered count as the UNANSWERED
                    ' row, while dblTotalVDNAnsweredByOffered takes a services-level unanswered
                    ' count with the same four statuses.
                    dblVDNAnsweredByOffered = FindQueueStatisticValueDateUnAnswered(DateTime1, DateTime2, DateTime1, "DISCONNECTED", _
                                                                                "ADBANDONED", "TRANSFERED", "OFFERED", ManualDialing, vQueue.Trim, distinctCounter)

                    dblTotalVDNAnsweredByOffered = FindQueueStatisticValueUnansweredServicesLevel(DateTime1, DateTime2, DateTime1, "DISCONNECTED", _
                                                                                "ADBANDONED", "TRANSFERED", "OFFERED", ManualDialing, vQueue.Trim, distinctCounter)

                    'Answered
                    dblVDNCalls = FindQueueStatisticValueAnsweredServicesLevel(DateTime1, DateTime2, DateTime1, "ACCEPTED", ManualDialing, vQueue.Trim, distinctCounter)

                    'ACD
                    dblTotalVDNCalls = FindQueueStatisticValueDate(DateTime1, DateTime2, DateTime1, "ACCEPTED", ManualDialing, vQueue.Trim, distinctCounter)

                    ' If the ACCEPTED count plus the unanswered count is zero, the ACCEPTED count
                    ' becomes 1, so the divisor is 1 and the result is the numerator times 100.
                    If dblTotalVDNCalls + dblVDNAnsweredByOffered = 0 Then
                        dblTotalVDNCalls = 1
                    End If

                    ' Percentage = (answered services-level count + services-level unanswered
                    ' count) / (ACCEPTED count + unanswered count) * 100; for example, 30 + 2 over
                    ' 36 + 4 gives 80%.
                    dblPtm = ((dblVDNCalls + dblTotalVDNAnsweredByOffered) / (dblTotalVDNCalls + dblVDNAnsweredByOffered)) * 100

                    vTotalACD = vTotalACD + dblPtm
                    vLine = vLine & ";" & dblPtm & "" & "%"
                    lstServLevelType.SubItems.Add(Math.Round(dblPtm, 2).ToString.Trim & "" & "%")
                    ' Any period below 90% turns the row label red, and it stays red even when
                    ' later periods are higher; the 80% of the example above triggers it.
                    If dblPtm < 90 Then
                        lstServLevelType.SubItems(0).ForeColor = Color.Red
                    End If
                    Err_number = 16
                Next
            Else

                If pDateRangeType.Trim = "Hours" Then

                    RangeValue = TimeRangeValue
                    vStartTimeRange = pDateStartQ.ToString("yyyy/MM/dd") & " " & pTimeStartQ.ToString("HH:mm:ss")
                    vStartDate = DateTime.Parse(vStartTimeRange)
                    DateTime1 = vStartDate

                    For i = 0 To RangeValue - 1
                        vCountRecords = vCountRecords + 1
                        DateTime1 = DateAdd("h", i, vStartDate)
                        DateTime2 = DateTime1

                        ' Single date with Hours: the four lookups, the zero guard and the formula
                        ' repeat for each hour.
                        dblVDNAnsweredByOffered = FindQueueStatisticValueDateUnAnswered(DateTime1, DateTime2, DateTime1, "DISCONNECTED", _
                                                                                "ADBANDONED", "TRANSFERED", "OFFERED", ManualDialing, vQueue.Trim, distinctCounter)

                        dblTotalVDNAnsweredByOffered = FindQueueStatisticValueUnansweredServicesLevel(DateTime1, DateTime2, DateTime1, "DISCONNECTED", _
                                                                               "ADBANDONED", "TRANSFERED", "OFFERED", ManualDialing, vQueue.Trim, distinctCounter)
                        'Answered
                        dblVDNCalls = FindQueueStatisticValueAnsweredServicesLevel(DateTime1, DateTime2, DateTime1, "ACCEPTED", ManualDialing, vQueue.Trim, distinctCounter)

                        'ACD
                        dblTotalVDNCalls = FindQueueStatisticValueDate(DateTime1, DateTime2, DateTime1, "ACCEPTED", ManualDialing, vQueue.Trim, distinctCounter)

                        If dblTotalVDNCalls + dblVDNAnsweredByOffered = 0 Then
                            dblTotalVDNCalls = 1
                        End If

                        dblPtm = ((dblVDNCalls + dblTotalVDNAnsweredByOffered) / (dblTotalVDNCalls + dblVDNAnsweredByOffered)) * 100
                        vTotalACD = vTotalACD + dblPtm

                        vLine = vLine & ";" & dblPtm & "" & "%"
                        lstServLevelType.SubItems.Add(Math.Round(dblPtm, 2).ToString.Trim & "" & "%")
                        If dblPtm < 90 Then
                            lstServLevelType.SubItems(0).ForeColor = Color.Red
                        End If
                        Err_number = 16
                    Next

                Else
                    ' One day selected: the four lookups use midnight of the day, with pTimeStartQ
                    ' as the third argument.
                    vCountRecords = vCountRecords + 1

                    DateTime1 = (pDateStartQ.ToString("yyyy/MM/dd"))
                    dblVDNAnsweredByOffered = FindQueueStatisticValueDateUnAnswered(DateTime1, DateTime1, pTimeStartQ, "DISCONNECTED", _
                                                                            "ADBANDONED", "TRANSFERED", "OFFERED", ManualDialing, vQueue.Trim, distinctCounter)
                    dblTotalVDNAnsweredByOffered = FindQueueStatisticValueUnansweredServicesLevel(DateTime1, DateTime1, pTimeStartQ, "DISCONNECTED", _
                                                                           "ADBANDONED", "TRANSFERED", "OFFERED", ManualDialing, vQueue.Trim, distinctCounter)

                    'Answered
                    dblVDNCalls = FindQueueStatisticValueAnsweredServicesLevel(DateTime1, DateTime1, pTimeStartQ, "ACCEPTED", ManualDialing, vQueue.Trim, distinctCounter)

                    'ACD
                    dblTotalVDNCalls = FindQueueStatisticValueDate(DateTime1, DateTime1, pTimeStartQ, "ACCEPTED", ManualDialing, vQueue.Trim, distinctCounter)

                    If dblTotalVDNCalls + dblVDNAnsweredByOffered = 0 Then
                        dblTotalVDNCalls = 1
                    End If

                    dblPtm = ((dblVDNCalls + dblTotalVDNAnsweredByOffered) / (dblTotalVDNCalls + dblVDNAnsweredByOffered)) * 100
                    vTotalACD = vTotalACD + dblPtm

                    vLine = vLine & ";" & dblPtm & "" & "%"
                    lstServLevelType.SubItems.Add(Math.Round(dblPtm, 2).ToString.Trim & "" & "%")
                    If dblPtm < 90 Then
                        lstServLevelType.SubItems(0).ForeColor = Color.Red
                    End If
                    Err_number = 16
                End If

            End If

            ' The Total is the sum of the period percentages; for example, 13 hours at 95% each
            ' add up to 1235%, which passes the below-90 test that follows.
            vLine = vLine & ";" & vTotalACD & "%"
            Err_number = 119
            lstServLevelType.SubItems.Add(Math.Round(CDec(vTotalACD), 2).ToString.Trim & "%")
            If vTotalACD < 90 Then
                lstServLevelType.SubItems(0).ForeColor = Color.Red
            End If
            Err_number = 16

            ListView2.Items.Add(lstServLevelType)

#End Region 'services level

            vTotalACD = 0
            vTmpLongColumnValue = 0
            vTotalACD = 0
            dblPtm = 0
            dblResultsVDN = 0
            dblTotalVDNCalls = 0
            dblPtm = 0
            dblVDNCalls = 0
            dblTotalVDNAnsweredByOffered = 0
            TheTime = ""

            'TALK AVG.
            vStat = "TALK AVG."
            Err_number = 121
            vLine = vStat

            ' TALK AVG. row: period cells come from a duration lookup whose result is treated as
            ' seconds.
            Dim lstTAvgTalkType As New ListViewItem
            lstTAvgTalkType.Text = vStat.Trim

            If pDateStartQ <> pDateEndQ Then

                Err_number = 122
                RangeValue = TimeRangeValue

                If pDateRangeType.Trim = "Hours" Then
                    vStartTimeRange = pDateStartQ.ToString("yyyy/MM/dd") & " " & pTimeStartQ.ToString("HH:mm:ss")
                    vStartDate = DateTime.Parse(vStartTimeRange)
                Else
                    vStartDate = pDateStartQ
                End If

                Err_number = 123

                For i = 0 To RangeValue - 1

                    vCountRecords = vCountRecords + 1
                    Err_number = 124

                    Select Case pDateRangeType.Trim
                        Case "Hours"
                            DateTime1 = DateAdd("h", i, vStartDate)
                            DateTime2 = DateTime1
                        Case "Days"
                            DateTime1 = DateAdd("d", i, vStartDate)
                            DateTime2 = DateTime1
                        Case "Weekly"
                            DateTime1 = DateAdd("ww", i, vStartDate)
                            DateTime2 = DateAdd("ww", i + 1, vStartDate)
                            vStartDate = vStartDate.AddDays(1)
                        Case "Monthly"
                            DateTime1 = DateAdd("m", i, vStartDate)
                            DateTime2 = DateAdd("m", i + 1, vStartDate)
                        Case "Yearly"
                            DateTime1 = DateAdd("yyyy", i, vStartDate)
                            DateTime2 = DateAdd("yyyy", i + 1, vStartDate)
                    End Select

                    Err_number = 1325

                    dblTotAvgTalkLevel = FindAgentStatisticCallDurSecondsStatus(DateTime1, DateTime2, "", ManualDialing, vQueue.Trim, distinctCounter)

                    ' TheTime is HH:mm:ss built from the seconds: whole hours mod 24, minutes mod
                    ' 60 and seconds mod 60, each stripped of the leading space that Str adds and
                    ' left-padded to two digits, so 3725 seconds gives 01:02:05.
                    TheTime = String.Format(Str(Int(Int(dblTotAvgTalkLevel / (60 * 60)) Mod 24)), "00").Trim.PadLeft(2, "0"c) & ":" & String.Format(Str(Int(Int(dblTotAvgTalkLevel / 60) Mod 60)), "00").Trim.PadLeft(2, "0"c) & ":" & String.Format(Str(Int(dblTotAvgTalkLevel Mod 60)), "00").Trim.PadLeft(2, "0"c)

                    Err_number = 127
                    ' vTotTime is Long, so each Double added to it is rounded to whole seconds.
                    vTotTime = vTotTime + dblTotAvgTalkLevel
                    Err_number = 127
                    vLine = vLine & ";" & TheTime
                    ' In multi-period mode the cell shows the raw seconds with an " s" suffix,
                    ' while TheTime goes only into vLine.
                    lstTAvgTalkType.SubItems.Add(dblTotAvgTalkLevel.ToString.Trim & " s")

                    Err_number = 16

                Next
                Err_number = 128
            Else
                Err_number = 129
                If pDateRangeType.Trim = "Hours" Then
                    RangeValue = TimeRangeValue
                    vStartTimeRange = pDateStartQ.ToString("yyyy/MM/dd") & " " & pTimeStartQ.ToString("HH:mm:ss")
                    vStartDate = DateTime.Parse(vStartTimeRange)
                    DateTime1 = vStartDate
                    For i = 0 To RangeValue - 1
                        vCountRecords = vCountRecords + 1
                        Err_number = 124
                        DateTime1 = DateAdd("h", i, vStartDate)
                        DateTime2 = DateTime1

                        Err_number = 1025
                        dblTotAvgTalkLevel = FindAgentStatisticCallDurSecondsStatus(DateTime1, DateTime2, "", ManualDialing, vQueue.Trim, distinctCounter)

                        ' Single-date hourly cells take the absolute value of the lookup result
                        ' and show TheTime instead of raw seconds.
                        dblTotAvgTalkLevel = Math.Abs(dblTotAvgTalkLevel)
                        TheTime = String.Format(Str(Int(Int(dblTotAvgTalkLevel / (60 * 60)) Mod 24)), "00").Trim.PadLeft(2, "0"c) & ":" & String.Format(Str(Int(Int(dblTotAvgTalkLevel / 60) Mod 60)), "00").Trim.PadLeft(2, "0"c) & ":" & String.Format(Str(Int(dblTotAvgTalkLevel Mod 60)), "00").Trim.PadLeft(2, "0"c)

                        Err_number = 126
                        vTotTime = vTotTime + dblTotAvgTalkLevel
                        Err_number = 127
                        vLine = vLine & ";" & TheTime
                        lstTAvgTalkType.SubItems.Add(TheTime.ToString.Trim)

                        Err_number = 16
                    Next
                Else
                    vCountRecords = vCountRecords + 1

                    DateTime1 = (pDateStartQ.ToString("yyyy/MM/dd"))

                    Err_number = 130
                    ' The result is held in the Long vTmpLongTotalACD, so fractional seconds are
                    ' rounded before formatting.
                    vTmpLongTotalACD = FindAgentStatisticCallDurSecondsStatus(DateTime1, DateTime1, "", ManualDialing, vQueue.Trim, distinctCounter)
                    vTmpLongTotalACD = Math.Abs(vTmpLongTotalACD)
                    TheTime = String.Format(Str(Int(Int(vTmpLongTotalACD / (60 * 60)) Mod 24)), "00").Trim.PadLeft(2, "0"c) & ":" & String.Format(Str(Int(Int(vTmpLongTotalACD / 60) Mod 60)), "00").Trim.PadLeft(2, "0"c) & ":" & String.Format(Str(Int(vTmpLongTotalACD Mod 60)), "00").Trim.PadLeft(2, "0"c)

                    Err_number = 131
                    vTotTime = vTotTime + vTmpLongTotalACD
                    vLine = vLine & ";" & TheTime
                    lstTAvgTalkType.SubItems.Add(TheTime.Trim)
                    Err_number = 16

                End If

            End If
            ' The total is the sum of all period seconds, formatted the same way; hours wrap at
            ' 24, so 90000 seconds (25 hours) is shown as 01:00:00.
            Err_number = 132
            'average total

            TheTime = Format(Int(Int(vTotTime / (60 * 60)) Mod 24), "00") & ":" & Format(Int(Int(vTotTime / 60) Mod 60), "00") & ":" & Format(Int(vTotTime Mod 60), "00")

            vLine = vLine & ";" & TheTime
            lstTAvgTalkType.SubItems.Add(TheTime.Trim)

            Err_number = 16
            ListView2.Items.Add(lstTAvgTalkType)

            'USERS HANGUP
            vStat = "USERS HANGUP"
            vLine = vStat

            ' USERS HANGUP row: one count per period from the hangup lookup, with the Total as
            ' their sum.
            Dim lstVStatus As New ListViewItem
            lstVStatus.Text = vStat.Trim

            If pDateStartQ <> pDateEndQ Then

                RangeValue = TimeRangeValue
                If pDateRangeType.Trim = "Hours" Then
                    vStartTimeRange = pDateStartQ.ToString("yyyy/MM/dd") & " " & pTimeStartQ.ToString("HH:mm:ss")
                    vStartDate = DateTime.Parse(vStartTimeRange)
                Else
                    vStartDate = pDateStartQ
                End If
                For i = 0 To RangeValue - 1
                    vCountRecords = vCountRecords + 1

                    Select Case pDateRangeType.Trim
                        Case "Hours"
                            DateTime1 = DateAdd("h", i, vStartDate)
                            DateTime2 = DateTime1
                        Case "Days"
                            DateTime1 = DateAdd("d", i, vStartDate)
                            DateTime2 = DateTime1
                        Case "Weekly"
                            DateTime1 = DateAdd("ww", i, vStartDate)
                            DateTime2 = DateAdd("ww", i + 1, vStartDate)
                            vStartDate = vStartDate.AddDays(1)
                        Case "Monthly"
                            DateTime1 = DateAdd("m", i, vStartDate)
                            DateTime2 = DateAdd("m", i + 1, vStartDate)
                        Case "Yearly"
                            DateTime1 = DateAdd("yyyy", i, vStartDate)
                            DateTime2 = DateAdd("yyyy", i + 1, vStartDate)
                    End Select

                    ' The status text passed for multi-period and hourly cells is "HANGUP".
                    vTmpLongColumnValue = FindQueueStatisticCallHangupDate(DateTime1, DateTime2, "HANGUP", ManualDialing, vQueue.Trim, distinctCounter)

                    If dblResultsVDN = 0 Then
                        dblResultsVDN = 1
                    End If

                    ' The count is used as it is; this row takes no percentage.
                    dblPtm = vTmpLongColumnValue
                    vTotalACD = vTotalACD + dblPtm

                    vLine = vLine & ";" & dblPtm

                    lstVStatus.SubItems.Add(Math.Round(CDec(vTmpLongColumnValue), 2).ToString.Trim)

                    Err_number = 16

                Next

            Else
                If pDateRangeType.Trim = "Hours" Then
                    RangeValue = TimeRangeValue
                    vStartTimeRange = pDateStartQ.ToString("yyyy/MM/dd") & " " & pTimeStartQ.ToString("HH:mm:ss")
                    vStartDate = DateTime.Parse(vStartTimeRange)

                    'for hours
                    DateTime1 = vStartDate
                    For i = 0 To RangeValue - 1
                        vCountRecords = vCountRecords + 1
                        DateTime1 = DateAdd("h", i, vStartDate)
                        DateTime2 = DateTime1

                        vTmpLongColumnValue = FindQueueStatisticCallHangupDate(DateTime1, DateTime2, "HANGUP", ManualDialing, vQueue.Trim, distinctCounter)

                        If dblResultsVDN = 0 Then
                            dblResultsVDN = 1
                        End If

                        dblPtm = vTmpLongColumnValue
                        vTotalACD = vTotalACD + dblPtm

                        vLine = vLine & ";" & dblPtm
                        lstVStatus.SubItems.Add(Math.Round(CDec(vTmpLongColumnValue), 2).ToString.Trim)
                    Next
                Else
                    vCountRecords = vCountRecords + 1

                    'one day only selected
                    DateTime1 = (pDateStartQ.ToString("yyyy/MM/dd"))

                    ' For one selected day the status text passed is "HANG UP", written with a
                    ' space.
                    vTmpLongColumnValue = FindQueueStatisticCallHangupDate(DateTime1, DateTime1, "HANG UP", ManualDialing, vQueue.Trim, distinctCounter)
                    vTotalACD = vTotalACD + vTmpLongColumnValue

                    lstVStatus.SubItems.Add(Math.Round(CDec(vTmpLongColumnValue), 2).ToString.Trim)
                End If

            End If

            ' Total cell: the sum of the hangup counts.
            lstVStatus.SubItems.Add(Math.Round(CDec(vTotalACD), 2).ToString.Trim)

            ' The USERS HANGUP label is red whatever its values are.
            lstVStatus.SubItems(0).ForeColor = Color.Red
            Err_number = 16
            ListView2.Items.Add(lstVStatus)

        Catch Ex As Exception
            ' Any exception ends the fill at that point: rows already added stay in ListView2, and
            ' the message shows the error text with the last Err_number reached.
            MsgBox("Error C445060, " & Err.Description & ". Please contact your system manager. " & Err_number, MsgBoxStyle.OkOnly)
        End Try

    End Sub

#End Region 'StatisticQueue

End Class
