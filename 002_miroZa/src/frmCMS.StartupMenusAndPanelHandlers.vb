Partial Public Class frmCMS
    Inherits System.Windows.Forms.Form

#Region "Queue statistics (dtLmCRQu70112)"

    ''' <summary>
    ''' Queue calls of one period of the statistics: with pDistinct (hours) the hour from D1; when
    ''' D1 and D2 are the same day, that day from the time of day of T; otherwise from D1 up to D2.
    ''' pQueue "" means every queue. Without pManualDialing only inbound calls count.
    ''' </summary>
    Private Function QueueStatisticRows(ByVal D1 As Date, ByVal D2 As Date, ByVal T As Date, ByVal pManualDialing As Boolean, ByVal pQueue As String, ByVal pDistinct As Boolean) As DataRow()
        Dim vdteIni As Date
        Dim vdteFin As Date
        Dim vstrQueue As String = pQueue.Trim
        ' Three period shapes, all with an exclusive end because the query uses "<" on it. With
        ' pDistinct and D1 at 10:00, the period runs from 10:00 to 11:00. When D1 and D2 fall on
        ' the same day and T is 08:30, it runs from 08:30 to the next midnight. Otherwise D1 and
        ' D2 are used as given, so any time part of D2 cuts the last day short.
        If pDistinct Then
            vdteIni = D1
            vdteFin = D1.AddHours(1)
        ElseIf D1.Date = D2.Date Then
            ' Only the time of day of T is used and the time part of D1 is dropped. D1 at 14:00
            ' with T at 09:15 therefore starts the period at 09:15 of D1's day.
            vdteIni = D1.Date.Add(T.TimeOfDay)
            vdteFin = D1.Date.AddDays(1)
        Else
            vdteIni = D1
            vdteFin = D2
        End If
        ' A blank queue becomes "%", which the LIKE in the query matches against every group. A
        ' queue name without wildcards matches only that group.
        If vstrQueue = "" Then vstrQueue = "%"
        ' The procedure call and the plain select both take start, end and queue pattern as their
        ' three parameters, in that order. The select lists only the columns that the helpers
        ' below read (sttus, usrAcc, CllTp, svcslvl, svcslvlcfg, hh, mm, ss). A new column read
        ' from these rows must also be added to that list.
        Dim dtCalls As DataTable = FindDataRowsSpOledb(Nothing, "{call spGetSQLQueueStatisticdtLmCRQu70112 (?,?,?)}", _
            "select sttus, usrAcc, CllTp, svcslvl, svcslvlcfg, hh, mm, ss from dtLmCRQu70112 where InctmIni >= ? and InctmIni < ? and Grp like ?", vdteIni, vdteFin, vstrQueue)
        ' With manual dialing every row is returned, whatever its call type. Select() with no
        ' filter returns all rows of the table as an array.
        If pManualDialing Then Return dtCalls.Select()
        Dim lstCalls As New List(Of DataRow)
        For Each rowCall As DataRow In dtCalls.Rows
            ' A blank call type counts as inbound. The comparison is upper-cased, so "Inbound" and
            ' "INBOUND" are kept and "Outbound" is dropped. Because Or is used, both RowText calls
            ' run for each row.
            If RowText(rowCall, "CllTp") = "" Or RowText(rowCall, "CllTp").ToUpper = "INBOUND" Then lstCalls.Add(rowCall)
        Next
        Return lstCalls.ToArray
    End Function

    ''' <summary>
    ''' True when the status of the call is one of pStatuses (blank entries ignored); with no status
    ''' given every call matches.
    ''' </summary>
    Private Function QueueCallHasStatus(ByVal pRow As DataRow, ByVal ParamArray pStatuses() As String) As Boolean
        ' vboolAny records whether any non-blank status was passed. QueueCallHasStatus(row, "",
        ' "ACCEPTED") tests only ACCEPTED. QueueCallHasStatus(row, "", "") has nothing to test, so
        ' the loop ends with vboolAny False and the call matches.
        Dim vboolAny As Boolean = False
        For Each vstrStatus As String In pStatuses
            If vstrStatus.Trim <> "" Then
                vboolAny = True
                ' The wanted status is trimmed and upper-cased, while the row's status is only
                ' upper-cased. The first status that matches returns at once, so the order of the
                ' statuses does not change the result.
                If RowText(pRow, "sttus").ToUpper = vstrStatus.Trim.ToUpper Then Return True
            End If
        Next
        ' This is reached only when nothing matched. It returns False when at least one real
        ' status was given and True when all were blank.
        Return Not vboolAny
    End Function

    ''' <summary>
    ''' True when the call waited no longer than the service level set for it (svcslvlcfg).
    ''' </summary>
    Private Function QueueCallInServiceLevel(ByVal pRow As DataRow) As Boolean
        ' Val reads the leading number of the text and gives 0 for blank or non-numeric text. A
        ' wait of "25" against a level of "20" is outside (25 <= 20 is false), and "20" against
        ' "20" is inside. A row with both fields blank compares 0 <= 0 and counts as within the
        ' level.
        Return Val(RowText(pRow, "svcslvl")) <= Val(RowText(pRow, "svcslvlcfg"))
    End Function

    ''' <summary>
    ''' Calls of the period with status pStatus ("" every call offered).
    ''' </summary>
    Public Function FindQueueStatisticValueDate(ByVal D1 As Date, ByVal D2 As Date, ByVal T As Date, ByVal pStatus As String, ByVal pManualDialing As Boolean, ByVal pQueue As String, ByVal pDistinct As Boolean) As Long
        ' A blank pStatus counts every row of the period, because QueueCallHasStatus treats an
        ' empty status list as a match for every call.
        Dim vlngCount As Long = 0
        For Each rowCall As DataRow In QueueStatisticRows(D1, D2, T, pManualDialing, pQueue, pDistinct)
            If QueueCallHasStatus(rowCall, pStatus) Then vlngCount = vlngCount + 1
        Next
        Return vlngCount
    End Function

    ''' <summary>
    ''' Calls of the period that were not answered: status pStatus1 to pStatus4.
    ''' </summary>
    Public Function FindQueueStatisticValueDateUnAnswered(ByVal D1 As Date, ByVal D2 As Date, ByVal T As Date, ByVal pStatus1 As String, ByVal pStatus2 As String, ByVal pStatus3 As String, ByVal pStatus4 As String, _
                                                          ByVal pManualDialing As Boolean, ByVal pQueue As String, ByVal pDistinct As Boolean) As Long
        Dim vlngCount As Long = 0
        For Each rowCall As DataRow In QueueStatisticRows(D1, D2, T, pManualDialing, pQueue, pDistinct)
            ' Blank arguments among the four are skipped by QueueCallHasStatus, so a caller with
            ' fewer unanswered statuses can leave the rest "".
            If QueueCallHasStatus(rowCall, pStatus1, pStatus2, pStatus3, pStatus4) Then vlngCount = vlngCount + 1
        Next
        Return vlngCount
    End Function

    ''' <summary>
    ''' Calls of the period (from D1) with status pStatus or one of pStatus1 to pStatus3.
    ''' </summary>
    Public Function FindQueueStatisticValueDate4Status(ByVal D1 As Date, ByVal D2 As Date, ByVal pStatus As String, ByVal pStatus1 As String, ByVal pStatus2 As String, ByVal pStatus3 As String, _
                                                       ByVal pManualDialing As Boolean, ByVal pQueue As String, ByVal pDistinct As Boolean) As Long
        Dim vlngCount As Long = 0
        ' D1 is passed again as the time T. For a same-day period the count therefore starts at
        ' D1's own time of day, and a D1 at midnight covers the whole day.
        For Each rowCall As DataRow In QueueStatisticRows(D1, D2, D1, pManualDialing, pQueue, pDistinct)
            If QueueCallHasStatus(rowCall, pStatus, pStatus1, pStatus2, pStatus3) Then vlngCount = vlngCount + 1
        Next
        Return vlngCount
    End Function

    ''' <summary>
    ''' Unanswered calls of the period (status pStatus1 to pStatus4) that ended within the service
    ''' level.
    ''' </summary>
    Public Function FindQueueStatisticValueUnansweredServicesLevel(ByVal D1 As Date, ByVal D2 As Date, ByVal T As Date, ByVal pStatus1 As String, ByVal pStatus2 As String, ByVal pStatus3 As String, ByVal pStatus4 As String, _
                                                                   ByVal pManualDialing As Boolean, ByVal pQueue As String, ByVal pDistinct As Boolean) As Long
        Dim vlngCount As Long = 0
        For Each rowCall As DataRow In QueueStatisticRows(D1, D2, T, pManualDialing, pQueue, pDistinct)
            ' AndAlso runs the service-level test only for rows whose status already matched.
            If QueueCallHasStatus(rowCall, pStatus1, pStatus2, pStatus3, pStatus4) AndAlso QueueCallInServiceLevel(rowCall) Then vlngCount = vlngCount + 1
        Next
        Return vlngCount
    End Function

    ''' <summary>
    ''' Calls of the period with status pStatus (ACCEPTED) answered within the service level.
    ''' </summary>
    Public Function FindQueueStatisticValueAnsweredServicesLevel(ByVal D1 As Date, ByVal D2 As Date, ByVal T As Date, ByVal pStatus As String, _
                                                                 ByVal pManualDialing As Boolean, ByVal pQueue As String, ByVal pDistinct As Boolean) As Long
        Dim vlngCount As Long = 0
        For Each rowCall As DataRow In QueueStatisticRows(D1, D2, T, pManualDialing, pQueue, pDistinct)
            ' The status and the service level must both hold. With pStatus "" every
            ' answered-or-not call within its level is counted.
            If QueueCallHasStatus(rowCall, pStatus) AndAlso QueueCallInServiceLevel(rowCall) Then vlngCount = vlngCount + 1
        Next
        Return vlngCount
    End Function

    ''' <summary>
    ''' Average talk time, in seconds, of the calls of the period (from D1) with status pStatus (""
    ''' every call) that have a duration (hh, mm, ss); 0 when there is none.
    ''' </summary>
    Public Function FindAgentStatisticCallDurSecondsStatus(ByVal D1 As Date, ByVal D2 As Date, ByVal pStatus As String, _
                                                           ByVal pManualDialing As Boolean, ByVal pQueue As String, ByVal pDistinct As Boolean) As Double
        Dim vdblTotal As Double = 0
        Dim vlngCount As Long = 0
        For Each rowCall As DataRow In QueueStatisticRows(D1, D2, D1, pManualDialing, pQueue, pDistinct)
            If QueueCallHasStatus(rowCall, pStatus) Then
                ' The duration is rebuilt from its three text parts. hh "0", mm "2" and ss "15"
                ' give 0*3600 + 2*60 + 15 = 135 seconds, and blank parts count as 0.
                Dim vdblSeconds As Double = Val(RowText(rowCall, "hh")) * 3600 + Val(RowText(rowCall, "mm")) * 60 + Val(RowText(rowCall, "ss"))
                ' Calls with no duration are neither summed nor counted, so they do not pull the
                ' average down. Durations 135, 0 and 45 give (135 + 45) / 2 = 90.
                If vdblSeconds > 0 Then
                    vdblTotal = vdblTotal + vdblSeconds
                    vlngCount = vlngCount + 1
                End If
            End If
        Next
        ' When no call has a duration, 0 is returned instead of dividing by zero.
        If vlngCount = 0 Then Return 0
        Return vdblTotal / vlngCount
    End Function

    ''' <summary>
    ''' Calls of the period (from D1) the agent ended with action pUserAccion (HANGUP matches "HANG
    ''' UP"; the customer's hang-ups do not).
    ''' </summary>
    Public Function FindQueueStatisticCallHangupDate(ByVal D1 As Date, ByVal D2 As Date, ByVal pUserAccion As String, _
                                                     ByVal pManualDialing As Boolean, ByVal pQueue As String, ByVal pDistinct As Boolean) As Long
        Dim vlngCount As Long = 0
        For Each rowCall As DataRow In QueueStatisticRows(D1, D2, D1, pManualDialing, pQueue, pDistinct)
            ' Spaces are removed on both sides and case is ignored, so "Hang up" in usrAcc equals
            ' "HANGUP". A blank pUserAccion counts the calls whose usrAcc is blank or holds only
            ' spaces.
            If RowText(rowCall, "usrAcc").Replace(" ", "").ToUpper = pUserAccion.Replace(" ", "").Trim.ToUpper Then vlngCount = vlngCount + 1
        Next
        Return vlngCount
    End Function

#End Region

#Region "Recorded calls, queue calls and supervisions"

    ''' <summary>
    ''' The period chosen with two date pickers: with pUseTime from the start date and time to the
    ''' end date and time, otherwise the whole days from the start date to the end date.
    ''' </summary>
    Private Sub QueryPeriod(ByVal pDateIni As Date, ByVal pDateFin As Date, ByVal pTimeIni As Date, ByVal pTimeFin As Date, ByVal pUseTime As Boolean, _
                            ByRef pPeriodIni As Date, ByRef pPeriodFin As Date)
        ' The callers query with ">=" start and "<" end, so the end computed here is exclusive.
        ' With times, day 3 at 09:00 to day 3 at 17:30 leaves out a call at 17:30 itself.
        If pUseTime Then
            pPeriodIni = pDateIni.Date.Add(pTimeIni.TimeOfDay)
            pPeriodFin = pDateFin.Date.Add(pTimeFin.TimeOfDay)
        Else
            ' Without times the end moves to the midnight after the end date. Day 3 to day 5 then
            ' reads day 3 at 00:00 up to day 6 at 00:00, which includes every call of day 5.
            pPeriodIni = pDateIni.Date
            pPeriodFin = pDateFin.Date.AddDays(1)
        End If
    End Sub

    ''' <summary>
    ''' Adds "column = 'value'" to a DataView filter when the value is not ALL and the table has the
    ''' column.
    ''' </summary>
    Private Function AddRowFilter(ByVal pFilter As String, ByVal pTable As DataTable, ByVal pColumn As String, ByVal pValue As String) As String
        ' The filter is returned unchanged for a blank value, for "ALL" in any case, or when the
        ' table lacks the column. A criterion on a column that the query did not return is
        ' therefore dropped instead of failing.
        If pValue.Trim = "" Or pValue.Trim.ToUpper = "ALL" Or Not pTable.Columns.Contains(pColumn) Then Return pFilter
        If pFilter <> "" Then pFilter = pFilter & " and "
        ' Convert to string lets numeric id columns compare with the combo text, and doubling
        ' quotes keeps a value like O'Neil a single literal. Two calls produce, for example,
        ' "Convert(SlsmId, 'System.String') = '12' and Convert(CllTp, 'System.String') =
        ' 'Inbound'".
        Return pFilter & "Convert(" & pColumn & ", 'System.String') = '" & pValue.Trim.Replace("'", "''") & "'"
    End Function

    ''' <summary>
    ''' The value of the ID combo at the index chosen in its name combo ("ALL" when none).
    ''' </summary>
    Private Function ComboPairValue(ByVal pNames As ComboBox, ByVal pIds As ComboBox) As String
        ' The name combo and the ID combo are kept in step by index. An index past the end of the
        ' ID list gives "ALL" rather than an index error.
        If pNames.SelectedIndex < 0 Or pNames.Text.Trim.ToUpper = "ALL" Or pNames.SelectedIndex >= pIds.Items.Count Then Return "ALL"
        Return pIds.Items(pNames.SelectedIndex).ToString.Trim
    End Function

    ''' <summary>
    ''' Shows the rows in the DataGrid of query pIndex, with the columns, titles, widths and formats
    ''' set for it (strCamposTabla...), and keeps them in ds, dtb and dv for the searches.
    ''' </summary>
    Private Sub ShowQueryInGrid(ByVal pIndex As Integer, ByVal pTable As DataTable, ByVal pFilter As String, ByVal pGrid As DataGrid)
        Try
            ' The filter string is applied by the DataView, and a malformed filter throws into the
            ' Catch below. The empty sort keeps the order of the query.
            Dim dvQuery As New DataView(pTable, pFilter, "", DataViewRowState.CurrentRows)
            ' ToTable copies only the rows that passed the filter into a new table named after the
            ' layout slot. Later searches, counts and exports then work on exactly what the grid
            ' shows.
            dtb(pIndex) = dvQuery.ToTable(strTabla(pIndex))
            ' A fresh DataSet is made each time to hold the new copy, replacing the one from the
            ' previous query of this slot.
            ds(pIndex) = New DataSet
            ds(pIndex).Tables.Add(dtb(pIndex))
            dv(pIndex) = New DataView(dtb(pIndex))
            clctrl = New ClassDataControles
            ' The comma lists for this slot come from SetQueryParams, so pIndex must be one of the
            ' slots 0 to 4 set up there.
            clctrl.RellenarGridsVistas(pGrid, dv(pIndex), strTabla(pIndex), strCamposTabla(pIndex), strTitulosColumnasTabla(pIndex), strSizeColumnasTabla(pIndex), _
                                       strFormatoColumnasTabla(pIndex), strIndiceTabla(pIndex), True)
        Catch ex As Exception
            ' The error is only written to the log file and nothing is shown to the user. Slots
            ' assigned before the failing step keep their new values.
            UpdateLog("Error 3701001 " & ex.Message, CurDir.Trim & "\Logfile.txt")
        End Try
    End Sub

    ''' <summary>
    ''' Lists the recorded calls (dtLmCRcd70110, or its history dtLmCRcR70110) of the dates chosen,
    ''' of the agent, call type and disposition chosen ("ALL" for every one), and of the company
    ''' selected when companies are in use.
    ''' </summary>
    Public Sub StartQueryRecordedCalls()
        Dim vdteIni As Date
        Dim vdteFin As Date
        Dim vstrFilter As String = ""
        Dim dtCalls As DataTable
        ' The period comes from the date and time pickers of the recorded-calls tab. Whether the
        ' time pickers count depends on chkusedatetime.
        QueryPeriod(dtpInitDate.Value, dtpEndDate.Value, dtpInitTime.Value, dtpEndTime.Value, chkusedatetime.Checked, vdteIni, vdteFin)
        If chkHistoryCalls.Checked Then
            ' History reads the history table and the default reads the working table. Both take
            ' the same two parameters and sort by tmini.
            dtCalls = FindDataRowsSpOledb(Nothing, "{call spGetSQLTable70110CllRcdByDateHstry (?,?)}", "select * from dtLmCRcR70110 where tmini >= ? and tmini < ? order by tmini", vdteIni, vdteFin)
        Else
            dtCalls = FindDataRowsSpOledb(Nothing, "{call spGetSQLTable70110CllRcdByDate (?,?)}", "select * from dtLmCRcd70110 where tmini >= ? and tmini < ? order by tmini", vdteIni, vdteFin)
        End If
        ' The whole period is read first and the agent, type, disposition and company are then
        ' filtered in memory by the DataView.
        vstrFilter = AddRowFilter(vstrFilter, dtCalls, "SlsmId", ComboPairValue(cmbUserFilter, cmbUserIDFilter))
        vstrFilter = AddRowFilter(vstrFilter, dtCalls, "CllTp", cmbCallTypeFilter.Text)
        If cmbDisposition.Text.Trim <> "" And cmbDisposition.Text.Trim.ToUpper <> "ALL" Then
            ' The rows hold the disposition's id in idUsrAcc, so the chosen text is turned into
            ' its id. The blank/ALL test here avoids that lookup, even though AddRowFilter would
            ' skip "ALL" anyway.
            vstrFilter = AddRowFilter(vstrFilter, dtCalls, "idUsrAcc", CStr(FindIDStatusUserAccion(cmbDisposition.Text.Trim)))
        End If
        ' The company filter applies only when companies are enabled and a company id above 0 is
        ' chosen. btnCloseCompanySel_Click stores -1 for a non-numeric id, which skips this
        ' filter.
        If m_vboolEnabledCompanyID And vintSelectedDefaultCpnyID > 0 Then
            vstrFilter = AddRowFilter(vstrFilter, dtCalls, "CpnyID", CStr(vintSelectedDefaultCpnyID))
        End If
        ShowQueryInGrid(0, dtCalls, vstrFilter, dgrdCallList)
        ' The count is taken from dtb(0), the filtered copy, so it matches the rows in the grid
        ' rather than everything read from the database.
        lblTotalCall.Text = dtb(0).Rows.Count.ToString
    End Sub

    ''' <summary>
    ''' Lists the queue calls (dtLmCRQu70112, or its history dtLmCRQu70114) of the dates chosen, of
    ''' the agent, queue and disposition chosen ("ALL" for every one).
    ''' </summary>
    Public Sub StartQueryRecordedCallQueue()
        Dim vdteIni As Date
        Dim vdteFin As Date
        Dim vstrFilter As String = ""
        Dim dtCalls As DataTable
        QueryPeriod(dtpInitDateQ.Value, dtpEndDateQ.Value, dtpInitTimeQ.Value, dtpEndTimeQ.Value, chkusedatetimeQ.Checked, vdteIni, vdteFin)
        ' History reads the history queue table and the default reads the working one. Both are
        ' limited by ring start InctmIni with the exclusive end from QueryPeriod.
        If chkQueueHistory.Checked Then
            dtCalls = FindDataRowsSpOledb(Nothing, "{call spGetSQLTable70112CllQueueByDateHstry (?,?)}", "select * from dtLmCRQu70114 where InctmIni >= ? and InctmIni < ? order by InctmIni", vdteIni, vdteFin)
        Else
            dtCalls = FindDataRowsSpOledb(Nothing, "{call spGetSQLTable70112CllQueueByDate (?,?)}", "select * from dtLmCRQu70112 where InctmIni >= ? and InctmIni < ? order by InctmIni", vdteIni, vdteFin)
        End If
        vstrFilter = AddRowFilter(vstrFilter, dtCalls, "SlsmId", ComboPairValue(cmbUserFilterQ, cmbUserIDFilterQ))
        ' Queue and disposition are matched on the text of their combos. The first entry of the
        ' disposition list, "ALL", leaves the status unfiltered.
        vstrFilter = AddRowFilter(vstrFilter, dtCalls, "Grp", cmbQueueList.Text)
        vstrFilter = AddRowFilter(vstrFilter, dtCalls, "sttus", cmbDispositionQ.Text)
        ShowQueryInGrid(1, dtCalls, vstrFilter, dgrdQueueCalls)
        ' The total is taken from the filtered copy in slot 1, which the export also reads.
        lblTotalQueue.Text = dtb(1).Rows.Count.ToString
    End Sub

    ''' <summary>
    ''' Lists the supervised calls (dtLmSpCl70118) of the dates chosen, of the agent, supervisor and
    ''' queue chosen ("ALL" for every one).
    ''' </summary>
    Public Sub StartQueryRecordedCallSupervised()
        Dim vdteIni As Date
        Dim vdteFin As Date
        Dim vstrFilter As String = ""
        QueryPeriod(dtpInitDateQV.Value, dtpEndDateQV.Value, dtpInitTimeQV.Value, dtpEndTimeQv.Value, chkusedatetimeQV.Checked, vdteIni, vdteFin)
        ' Supervisions are limited by their save date dt, which SaveSupervisedCall sets to Now.
        Dim dtCalls As DataTable = FindDataRowsSpOledb(Nothing, "{call spGetSQLdtLmSpCl70118ByDate (?,?)}", "select * from dtLmSpCl70118 where dt >= ? and dt < ? order by dt", vdteIni, vdteFin)
        ' The column names keep the case used in this table (slsmId, spvsrId). The filter text
        ' passes them to the DataView as written.
        vstrFilter = AddRowFilter(vstrFilter, dtCalls, "slsmId", ComboPairValue(cmbUserFilterQV, cmbUserIDFilterQV))
        vstrFilter = AddRowFilter(vstrFilter, dtCalls, "spvsrId", ComboPairValue(cmbSupervFilterQV, cmbSupervIDFilterQV))
        vstrFilter = AddRowFilter(vstrFilter, dtCalls, "Grp", cmbQueueQV.Text)
        ' Slot 2 holds the supervisions, and no total label is updated for them.
        ShowQueryInGrid(2, dtCalls, vstrFilter, dgrdSupervisions)
    End Sub

    ''' <summary>
    ''' Saves the review of the call supervised now (dtLmSpCl70118): the caller's phone and name,
    ''' the agent, station, host, extension and queue selected, this supervisor, the valuation and
    ''' the note.
    ''' </summary>
    Public Sub SaveSupervisedCall()
        ' The thirteen values must stay in the order of the column list and of the thirteen "?" of
        ' the procedure call. varSalesmanId and varSalesmanName identify the supervisor who is
        ' logged in, and dt is the moment of saving.
        If ExecuteSpOledb("{call spInsertSQLdtLmSpCl70118 (?,?,?,?,?,?,?,?,?,?,?,?,?)}", _
                          "insert into dtLmSpCl70118 (ph, nm, slsmId, slsmn, cab, hstnm, ExtNo, Grp, spvsrId, spvsrn, vltn, nte, dt) values (?,?,?,?,?,?,?,?,?,?,?,?,?)", _
                          txtPhoneClient.Text.Trim, txtClientName.Text.Trim, txtUserIDSelected.Text.Trim, txtUserSelected.Text.Trim, txtStationSelected.Text.Trim, _
                          txtHostnameSelected.Text.Trim, txtExtensionSelected.Text.Trim, txtQueueSelected.Text.Trim, varSalesmanId.Trim, varSalesmanName.Trim, _
                          cmbValuation.Text.Trim, txtNote.Text.Trim, Now) Then
            ' The message appears only when ExecuteSpOledb reports success, and nothing is shown
            ' otherwise.
            lblDisplayInfo.Text = "Supervision saved"
        End If
    End Sub

#End Region

#Region "Products out of sales"

    ''' <summary>
    ''' Lists the products out of sales (dtItmout20120) of location pLocation (every location when
    ''' ""), those whose item code or name starts with pSearch when it is given.
    ''' </summary>
    Public Sub StartQueryProductsOutofSales(ByVal pSearch As String, ByVal pLocation As String)
        Dim vstrFilter As String = ""
        Dim vstrLocation As String = pLocation.Trim
        ' Both a blank location and "ALL" become "%", which the LIKE on stcd matches for every
        ' location.
        If vstrLocation = "" Or vstrLocation.ToUpper = "ALL" Then vstrLocation = "%"
        Dim dtItems As DataTable = FindDataRowsSpOledb(Nothing, "{call spGetSQLTabledtItmout20120Lst (?)}", "select * from dtItmout20120 where stcd like ? order by itmcd", vstrLocation)
        If pSearch.Trim <> "" Then
            ' Quotes are doubled because the search text goes into a DataView filter literal.
            Dim vstrSearch As String = pSearch.Trim.Replace("'", "''")
            ' With pSearch "AB" the filter becomes "itmcd like 'AB%' or itmds like 'AB%'". If only
            ' one of the columns exists, only that part is used. If neither exists, the filter
            ' stays empty and every product is listed.
            If dtItems.Columns.Contains("itmcd") Then vstrFilter = "itmcd like '" & vstrSearch & "%'"
            If dtItems.Columns.Contains("itmds") Then vstrFilter = vstrFilter & IIf(vstrFilter = "", "", " or ") & "itmds like '" & vstrSearch & "%'"
        End If
        ' Slot 4 is the out-of-sales layout, so dtb(4) and dv(4) afterwards hold the listed rows
        ' for btnfindout_Click and btnDeleteAll_Click.
        ShowQueryInGrid(4, dtItems, vstrFilter, dgrdOutofsales)
    End Sub

#End Region


#Region "Start: login and load section"

    ''' <summary>
    ''' First tick after Load: once Load got through its checks the user logs in (frmLoginModule),
    ''' then the screen's lists, SIP account, station and timers are loaded, once.
    ''' </summary>
    Private Sub TimerLogin_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerLogin.Tick
        ' Stopped first, so no tick runs while the modal login dialog pumps messages.
        TimerLogin.Enabled = False
        ' This form is recorded as the active form both for the dialer and in general.
        vstrActiveFormOnDialer = Me.Name
        vstrGeneralActiveForm = Me.Name
        Try
            ' Until the program-initialised flag is set, the tick does nothing more, and because
            ' the timer was stopped above it stays stopped.
            If m_vintCallCenterDExProgramInitialized = True Then
                If boolLoginUser = False Then
                    ' The login level and the guaranteed flag are set before the dialog opens.
                    boolVarLoginNivel = 1
                    boolVarLoginGarantizado = False
                    Dim frmlogin As New frmLoginModule
                    frmlogin.ShowDialog()
                    ' boolLoginUser is set once the dialog returns, so any later tick does not
                    ' show the login again.
                    boolLoginUser = True
                End If
                WriteLogFilesCallCenter("Login successfull ")
                ' vboolStartLoadSectionDone makes StartLoadSection run once even if this timer is
                ' started again. varLoginDialerStartTime marks the start of the login time, which
                ' btnRestarBreakTime_Click resets after a break.
                If vboolStartLoadSectionDone = False Then
                    varLoginDialerStartTime = Now
                    StartLoadSection()
                    vboolStartLoadSectionDone = True
                End If
                If boolLoginUserShowMenu = False Then
                    boolLoginUserShowMenu = True
                    ' The station host name is taken from the assigned station only the first
                    ' time.
                    If boolUploadedTempList = False Then
                        boolUploadedTempList = True
                        varStrStationIdHostName = varAgentStationAssigned
                    End If
                End If
            End If
        Catch ex As Exception
            UpdateLog("Error 3702001 " & ex.Message, CurDir.Trim & "\Logfile.txt")
        End Try
    End Sub

    ''' <summary>
    ''' Loads what the screen needs after the login: the shared lists (ODBC), this host's station,
    ''' the SIP account and line count, the per-line slots, the search and grid settings, the
    ''' station rows of the monitor, the branch lists, today's callbacks and the timers.
    ''' </summary>
    Public Sub StartLoadSection()
        Dim vgcDataControles As New ClassDataControles
        Try
            ' The host name is resolved once. It keys the station lookup below, the SIP host row
            ' in SetConfigurationSipServerSettings and the keep-alive.
            If varStrStationHostNameMonitoring.Trim = "" Then varStrStationHostNameMonitoring = FindHostName()
            WriteLogFilesCallCenter("Loading lists")
            ' Only with database type 1 are the five shared tables replaced and filled in one
            ' call. The table array and the procedure-name array are paired by position, so both
            ' must keep the same order. With other types the earlier tables stay, and
            ' SetConfigurationSipServerSettings falls back to its own queries.
            If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
                dtCfstts35108StatusList_DT = New DataTable
                dtAcaMnu55101QueueList_DT = New DataTable
                dtSpSrvr92101SIPServerAccount_DT = New DataTable
                dtLgnVopHstNmHostNameSipExtension_DT = New DataTable
                dtCfcabn35115StationList_DT = New DataTable
                vgcDataControles.FillGeneralDataTablesArray(New DataTable() {dtCfstts35108StatusList_DT, dtAcaMnu55101QueueList_DT, dtSpSrvr92101SIPServerAccount_DT, _
                                                                             dtLgnVopHstNmHostNameSipExtension_DT, dtCfcabn35115StationList_DT}, _
                                                            New String() {"spGetSQLSpdtCfstts35108srcLst", "spGetagntgrpspdtAcaMnu55101Lst", "spGetCSQLTablesdtSpSrvr92101Lst", _
                                                                          "spGetCLognInfVopByHostNmLst", "spGetSQLdtCfcabn35115lst"}, sqlConncnConEvviTixStart2)
            End If

            ' The station this host works as, and the queue (group) of the user who logged in.
            Dim dtStation As DataTable = FindDataRowsSpOledb(Nothing, "{call spGetSQLdtCfcabn35115srcHstnm (?)}", "select * from dtCfcabn35115 where hstnm = ?", varStrStationHostNameMonitoring.Trim)
            ' The station name is replaced only when a row with a non-blank dsc exists, and
            ' otherwise keeps its earlier value.
            If dtStation.Rows.Count > 0 AndAlso RowText(dtStation.Rows(0), "dsc") <> "" Then varStationOnSales = RowText(dtStation.Rows(0), "dsc")
            varDialerAcdGroupSelected = gvstrGralUserLoggedInEnployeeGroup.Trim
            ' The monitored queue starts as the user's own group. btnStartSecondQueue_Click
            ' changes it and btnStopSecondQueue_Click restores it.
            If gvstrGralUserLoggedInEnployeeGroupMonitoring.Trim = "" Then gvstrGralUserLoggedInEnployeeGroupMonitoring = gvstrGralUserLoggedInEnployeeGroup.Trim

            WriteLogFilesCallCenter("Setting Sip Server Account")
            ' The account is chosen in order: one already selected, the stored default, then the
            ' value of the field "SpAccntDef".
            If vstrSipServerAccountSelectedDefault.Trim = "" Then vstrSipServerAccountSelectedDefault = FindIdFieldValue("SpAccntDef")
            If vstrSipServerAccountSelected.Trim = "" Then vstrSipServerAccountSelected = vstrSipServerAccountSelectedDefault.Trim
            ' This must run before ReDimLineArrays because it sets vintVoIpSipTotalLine, which
            ' sizes the per-line arrays. It also sets the login user that the next line copies.
            SetConfigurationSipServerSettings(vstrSipServerAccountSelected.Trim)
            vstrUserExtension = vstrVoIpSipLoginUserId.Trim

            WriteLogFilesCallCenter("Setting Global Arrays")
            ReDimLineArrays()
            ' SetQueryParams fills the search combos and grid layouts that the query and search
            ' handlers read.
            SetQueryParams()

            lblStationInf.Text = varStationOnSales.Trim.ToLower
            lblUserInf.Text = varUserNameLoginDialer.Trim.ToLower
            lblProxyInf.Text = vstrSipServerAccountSelected.Trim & " : " & vstrVoIpSIPProxyServer.Trim
            lblExtension.Text = vstrVoIpSipLoginUserId.Trim
            lblCampaign.Text = gvarDialerCampaignSelected.Trim

            ' The station is then shown off line both in the monitor and in the statistics, and
            ' stays so until it goes on line.
            SetearStationHostName(varStationOnSales, varSalesmanName)
            SetOffOnLineCallStationMon(True, "Off line", varSalesmanName, varStationOnSales)
            SetOffOnLineCallStationMonStatistic(True, "Off line", varSalesmanName, varStationOnSales)

            ' The branch lists are filled only when stored procedures are enabled on the SQL
            ' Server database. The first entry, "ALL", lets ComboPairValue pass no branch filter.
            If m_gvintWorkingStoreProc_SQLServer_Enabled = 1 And m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
                Fill2ComboSqlSpLocal("rxnm", "rxcd", "ALL", "ALL", "{call spGetSQLSpdtIvWhse15111Lst}", 2, "", sqlConncnConEvviTix)
            End If
            ShowTodayCallBackPending()

            ' Timers of the screen: queue list, incoming calls, reminders, keep-alive, clock and
            ' call time, status board and automatic registration.
            If m_gvlngTimerCounterToKeepAlive > 0 Then TimerKeepAliveAgent.Interval = CInt(m_gvlngTimerCounterToKeepAlive)
            ' The timers are started last. If any step above throws, the Catch skips these lines
            ' and no timer of the screen runs.
            TimerTickTransfer.Enabled = True
            TimerIncomingCall.Enabled = True
            TimerRemember.Enabled = True
            TimerKeepAliveAgent.Enabled = True
            TimerWrapup.Enabled = True
            TimerNotify.Enabled = True
            TimerRefreshUsers.Enabled = True
            Timer1.Enabled = True
        Catch ex As Exception
            UpdateLog("Error 3702002 " & ex.Message, CurDir.Trim & "\Logfile.txt")
        End Try
    End Sub

    ''' <summary>
    ''' Sizes the slots kept for each line (0 to the line count) and the incoming-call lists (one
    ''' spare slot), which start empty.
    ''' </summary>
    Private Sub ReDimLineArrays()
        ' At least one line is assumed. ReDim a(n) makes indexes 0 to n, so with 2 lines every
        ' per-line array has slots 0, 1 and 2, and line numbers 1 and 2 can be used as indexes
        ' directly.
        Dim vintLines As Integer = Math.Max(vintVoIpSipTotalLine, 1)
        ' The incoming-call list indexes and the open-line count restart at 0, to match the
        ' single-slot lists below.
        gIdxCallIdICall = 0
        gIdxCallerIdICall = 0
        gIdxCallerNameICall = 0
        gIdxRingCountICall = 0
        m_gvlngTotalLinesOpenNow = 0
        ' The incoming-call lists start with one slot, index 0, each.
        ReDim gArrayCallIdIncomingCallList(0)
        ReDim gArrayCallerIdIncomingCallList(0)
        ReDim gArrayCallerNameIncomingCallList(0)
        ReDim gArrayRingingIncomingCallList(0)
        ReDim gArrayRingingStartIncomingCallList(0)
        ReDim gArrayRingingStartIncomingCallListSelected(0)
        ReDim gArrayRingingEndIncomingCallListSelected(0)
        ReDim gArrayResultIncomingCallListSelected(0)
        ' ReDim without Preserve drops whatever the arrays held before, so this must not run while
        ' a call is in progress.
        ReDim vArrayboolCustomerDisconnectedCall(vintLines)
        ReDim vArrayStartDialAttempt(vintLines)
        ReDim vArrayEndDialAttempt(vintLines)
        ReDim m_vintAgentWrapupTimeCallTypeInbound(vintLines)
        ReDim m_vdteIncomingCallAgentStartTime(vintLines)
        ReDim m_vdteIncomingCallAgentEndTime(vintLines)
        ReDim m_vStrIncomingCallAgentResult(vintLines)
        ReDim m_vstrRecordingPreIncomingCallDuration(vintLines)
        ReDim m_vboolShowCallDurationEnabledArray(vintLines)
        ReDim m_vdteOutboundCallAgentStartTime(vintLines)
        ReDim m_vdteOutboundCallAgentEndTime(vintLines)
        ReDim m_vdteIncomingCallAdbandoneStartTime(vintLines)
        ReDim m_vdteIncomingCallAdbandoneEndTime(vintLines)
        ReDim m_vStrIncomingCallAgentCallId(vintLines)
        ReDim varPDPhoneClientCallingInboundNow(vintLines)
        ReDim varPDNameClientCallingInboundNow(vintLines)
        ReDim varPDPhoneClientCallingNow(vintLines)
        ReDim varPDNameClientCallingNow(vintLines)
        ReDim varPDAddressClientCallingNow(vintLines)
        ReDim varPDStateClientCallingNow(vintLines)
        ReDim varPDCityClientCallingNow(vintLines)
        ReDim varPDZipCodeClientCallingNow(vintLines)
        ReDim varPDStatusClientCallingNow(vintLines)
        ReDim varPDGroupClientCallingNow(vintLines)
        ReDim varPDNextDateToCallClientCallingNow(vintLines)
        ReDim varPDLastDateToCallClientCallingNow(vintLines)
        ReDim varPDLastDateOrderClientCallingNow(vintLines)
        ReDim varPDLastItemOrderClientCallingNow(vintLines)
        ReDim varPDLastRxOrderClientCallingNow(vintLines)
        ReDim varPDLastStoreOrderClientCallingNow(vintLines)
        ReDim varPDLastTrackIdOrderClientCallingNow(vintLines)
        ReDim vvarPDClientEmailCallingNow(vintLines)
        ReDim vvarPDClientFaxCallingNow(vintLines)
        ReDim vvarPDClientContactCallingNow(vintLines)
        ReDim varPDPhoneClientCallingNowQueue(vintLines)
        ReDim varPDNameClientCallingNowQueue(vintLines)
        ReDim varPDAddressClientCallingNowQueue(vintLines)
        ReDim varPDStateClientCallingNowQueue(vintLines)
        ReDim varPDCityClientCallingNowQueue(vintLines)
        ReDim varPDZipCodeClientCallingNowQueue(vintLines)
        ReDim varPDStatusClientCallingNowQueue(vintLines)
        ReDim varPDGroupClientCallingNowQueue(vintLines)
        ReDim varPhoneClientCallingNowPredictive(vintLines)
        ReDim varNameClientDialAttempt(vintLines)
        ReDim varStatusClientDialAttempt(vintLines)
        ReDim varGroupClientDialAttempt(vintLines)
        ReDim vArrayPhoneDialAttempt(vintLines)
        ReDim vArrayVoiceMailDialAttempt(vintLines)
        ReDim vArrayVoiceMessagesRingingStart(vintLines)
        ReDim vArrayVoiceMessagesOnHold(vintLines)
        ReDim vstrVoIpSipFileNameBeingRecorded(vintLines)
        ReDim vstrVoIpSipFileNameBeingRecordedQueue(vintLines)
        ReDim vboolAnswerOnIncomingCallSkillSetBased(vintLines)
        ReDim vstrSkillSetBasedExtensionRoutingTo(vintLines)
        ReDim vboolAnswerOnIncomingCallInQueue(vintLines)
        ReDim vstrCallIDAnswerOnIncomingCallInQueue(vintLines)
        ReDim vstrCallerIdAnswerOnIncomingCallInQueue(vintLines)
        ReDim vstrCallerNameAnswerOnIncomingCallInQueue(vintLines)
        ReDim vStrEdFileNameRecordwaveOnOutBoundCall(vintLines)
        ReDim vStrEdFileNameRecordwaveOnInBoundCall(vintLines)
        ReDim vBoolOnRecordingCall(vintLines)
        ReDim vStrEdFileNameRecordwaveOnOutBoundCallQueue(vintLines)
        ReDim vStrEdFileNameRecordwaveOnInBoundCallQueue(vintLines)
        ReDim vBoolOnRecordingCallQueue(vintLines)
        ReDim varStation(vintLines)
        ReDim varAgentName(vintLines)
        ReDim varPathDir(vintLines)
        ReDim varClientToRecord(vintLines)
        ReDim varRecordingCallStartTime(vintLines)
        ReDim varRecordingCallEndTime(vintLines)
        ReDim varRecordingCallDuration(vintLines)
        ReDim varPathFileNameRecordingCallNow(vintLines)
        ReDim varCallTypeRecordingCallNow(vintLines)
        ' Only these string arrays are set to "" for every line. The other arrays keep the default
        ' value of their element type.
        For vintLine As Integer = 0 To vintLines
            varPDPhoneClientCallingNow(vintLine) = ""
            varPDNameClientCallingNow(vintLine) = ""
            varPDPhoneClientCallingInboundNow(vintLine) = ""
            varPDNameClientCallingInboundNow(vintLine) = ""
            varPDStatusClientCallingNow(vintLine) = ""
            varPDGroupClientCallingNow(vintLine) = ""
            varPDStateClientCallingNow(vintLine) = ""
            m_vStrIncomingCallAgentResult(vintLine) = ""
            m_vStrIncomingCallAgentCallId(vintLine) = ""
            varCallTypeRecordingCallNow(vintLine) = ""
            vstrVoIpSipFileNameBeingRecorded(vintLine) = ""
        Next
        ' The attachment list is given two slots, 0 and 1.
        ReDim vstrArrayEmailAtachment(1)
    End Sub

    ''' <summary>
    ''' Reads SIP server account pAccount from the account list (dtSpSrvr92101): proxy, domain,
    ''' outbound proxy, port, registration, line count, the general user and display name, the
    ''' recording and message folders, answering and the dial plan account; the host's own SIP user
    ''' (dtLgnVopHstNm) gives the forward-on-busy extension and replaces the login when the account does
    ''' not use the general one.
    ''' </summary>
    Public Sub SetConfigurationSipServerSettings(ByVal pAccount As String)
        ' The empty array lets the Length tests below work when the cached account table is
        ' missing.
        Dim rowsAccount() As DataRow = New DataRow() {}
        Try
            ' A blank account leaves every SIP setting as it was.
            If pAccount.Trim = "" Then Exit Sub
            If Not dtSpSrvr92101SIPServerAccount_DT Is Nothing AndAlso dtSpSrvr92101SIPServerAccount_DT.Columns.Contains("AccNm") Then
                ' The cached table is searched first, with quotes doubled for the Select filter.
                rowsAccount = dtSpSrvr92101SIPServerAccount_DT.Select("AccNm = '" & pAccount.Trim.Replace("'", "''") & "'")
            End If
            ' When the cache has no row, the account is read from the database. This is the path
            ' taken after TimerQuery_Tick empties the cache on an account change.
            If rowsAccount.Length = 0 Then
                rowsAccount = FindDataRowsSpOledb(Nothing, "{call spGetCSQLTablesdtSpSrvr92101 (?)}", "select * from dtSpSrvr92101 where AccNm = ?", pAccount.Trim).Select()
            End If
            ' Without a row only a log line is written and all earlier settings stay in force.
            If rowsAccount.Length = 0 Then
                WriteLogFilesCallCenter("No SIP server account " & pAccount.Trim)
                Exit Sub
            End If
            Dim rowAccount As DataRow = rowsAccount(0)
            ' The dial-plan string takes the account name.
            vstrdataDialPlanSQLString = pAccount.Trim
            vstrVoIpSIPProxyServer = RowText(rowAccount, "vopSpPxy")
            vstrVoIpSIPDomainServer = RowText(rowAccount, "locdom")
            vstrVoIpSipOutBoundProxyServer = RowText(rowAccount, "vopSpOPxy")
            ' The port changes only when the stored value is numeric, and otherwise keeps its
            ' earlier value.
            If IsNumeric(RowText(rowAccount, "SpPrt")) Then vintAppSIPPortVoIP = CInt(RowText(rowAccount, "SpPrt"))
            ' These flags are True for "1" or "true" in any case, and False for anything else,
            ' including blank.
            vboolVoIpSipRegisterToSipProxy = (RowText(rowAccount, "OnRgstrSipPxy") = "1" Or RowText(rowAccount, "OnRgstrSipPxy").ToUpper = "TRUE")
            vboolUseGeneralVoIpSipLoginParameters = (RowText(rowAccount, "OnGrlUsrSip") = "1" Or RowText(rowAccount, "OnGrlUsrSip").ToUpper = "TRUE")
            vboolUseGeneralVoIpSipDisplayName = (RowText(rowAccount, "OnDplyNmGrl") = "1" Or RowText(rowAccount, "OnDplyNmGrl").ToUpper = "TRUE")
            ' A missing or non-numeric line count gives 2 lines, which ReDimLineArrays then sizes
            ' for.
            If IsNumeric(RowText(rowAccount, "TtGrlLn")) Then
                vintVoIpSipTotalLine = CInt(RowText(rowAccount, "TtGrlLn"))
            Else
                vintVoIpSipTotalLine = 2
            End If
            ' The account's general login is loaded first and may be replaced by this host's own
            ' login below.
            vstrVoIpSipLoginUserId = RowText(rowAccount, "LgUsr")
            vstrVoIpSipAuthorizedUserId = RowText(rowAccount, "SingDetMonTp")
            vstrVoIpSipPassword = RowText(rowAccount, "Pwd")
            vstrVoIpSipDisplayName = RowText(rowAccount, "DplyNm")
            vstrVoIpSipDisplayNameAsExtension = RowText(rowAccount, "DplyNm")
            ' The recording and message folders are replaced only by non-blank values.
            If RowText(rowAccount, "CallRecPath") <> "" Then vStrPathToRecordCall = RowText(rowAccount, "CallRecPath")
            If RowText(rowAccount, "MsgRecPath") <> "" Then vStrEdPathFileRecordwaveOnAnswerMessages = RowText(rowAccount, "MsgRecPath")
            vStrEdPlayBackWaveFileName = RowText(rowAccount, "FileWavPB")
            gmboolvarAnswerMachineOn = (RowText(rowAccount, "AnsMshOn") = "1" Or RowText(rowAccount, "AnsMshOn").ToUpper = "TRUE")
            vstrMessagesPickupString = RowText(rowAccount, "MsgPckup")
            Dim rowsHost() As DataRow = New DataRow() {}
            ' The host row comes from the cached table when it has the hstnm column, and otherwise
            ' from a query. When the cache exists but holds no row for this host, no query is made
            ' and rowsHost stays empty.
            If Not dtLgnVopHstNmHostNameSipExtension_DT Is Nothing AndAlso dtLgnVopHstNmHostNameSipExtension_DT.Columns.Contains("hstnm") Then
                rowsHost = dtLgnVopHstNmHostNameSipExtension_DT.Select("hstnm = '" & varStrStationHostNameMonitoring.Trim.Replace("'", "''") & "'")
            Else
                rowsHost = FindDataRowsSpOledb(Nothing, "{call spGetCLognInfVopByHostNm (?)}", "select * from dtLgnVopHstNm where hstnm = ?", varStrStationHostNameMonitoring.Trim).Select()
            End If
            ' The forward-on-busy extension comes from the host row even when the general login is
            ' used.
            If rowsHost.Length > 0 Then vstrForwardOnBusyExtension = RowText(rowsHost(0), "fwdbsy")
            ' The host's own user, authorisation, password and extension name replace the general
            ' ones only when the account does not use the general login and a host row exists.
            ' Otherwise the general values stay.
            If Not vboolUseGeneralVoIpSipLoginParameters Then
                If rowsHost.Length > 0 Then
                    vstrVoIpSipLoginUserId = RowText(rowsHost(0), "lgusr")
                    vstrVoIpSipAuthorizedUserId = RowText(rowsHost(0), "lgauth")
                    vstrVoIpSipPassword = RowText(rowsHost(0), "pwd")
                    vstrVoIpSipDisplayNameAsExtension = RowText(rowsHost(0), "dplynm")
                    ' The display name follows the host only when the account does not use the
                    ' general display name either.
                    If Not vboolUseGeneralVoIpSipDisplayName Then vstrVoIpSipDisplayName = RowText(rowsHost(0), "dplynm")
                End If
            End If
        Catch ex As Exception
            UpdateLog("Error 3702003 " & ex.Message, CurDir.Trim & "\Logfile.txt")
        End Try
    End Sub

    ''' <summary>
    ''' The choices of the search and filter lists and the layout (table, columns, titles, widths,
    ''' formats, order) of the query grids: 0 recorded calls (column 15 is the recording file), 1
    ''' queue calls, 2 supervised calls (11 columns, as the export reads them), 3 products, 4
    ''' products out of sales (item, name, location first). Each hidden combo holds the column
    ''' names in the order of its list.
    ''' </summary>
    Private Sub SetQueryParams()
        ' Each choice list pairs by index with the column list below it. In the fourth pair,
        ' "CheckNo" at index 2 searches OrdrId. btnFindQO_Click copies the visible index onto the
        ' hidden combo, so both lists must keep the same order.
        Dim vstrChoices()() As String = New String()() { _
            New String() {"Name", "Phone"}, New String() {"Name", "Phone"}, New String() {"Name", "Phone", "User", "Supervisor", "Queue"}, _
            New String() {"Name", "Phone", "CheckNo", "User", "Location"}}
        Dim vstrColumns()() As String = New String()() { _
            New String() {"nm", "ph"}, New String() {"nm", "ph"}, New String() {"nm", "ph", "slsmn", "spvsrn", "Grp"}, _
            New String() {"nm", "ph", "OrdrId", "slsmn", "rxnm"}}
        ' These four combos are the searches of calls, queue calls, supervisions and orders. Index
        ' 3 here is the orders search, while grid slot 3 is the products.
        Dim vcmbSearch() As ComboBox = New ComboBox() {cmbSearchBy, cmbSearchByQ, cmbSearchByQV, cmbSearchByQO}
        For vintIdx As Integer = 0 To 3
            vcmbSearch(vintIdx).Items.Clear()
            vcmbSearch(vintIdx).Items.AddRange(vstrChoices(vintIdx))
            vcmbSearch(vintIdx).SelectedIndex = 0
            ' The hidden combos are created in code and never placed on the form. They only turn a
            ' chosen index into a column name.
            varComboIndicesReales(vintIdx) = New ComboBox
            varComboIndicesReales(vintIdx).Items.AddRange(vstrColumns(vintIdx))
            varComboIndicesReales(vintIdx).SelectedIndex = 0
        Next
        ' varComboIndicesReales3 pairs with cmbComplainFind by index: Order with IdOrd, Location
        ' with rxcd, Complaint with dsc.
        varComboIndicesReales3 = New ComboBox
        varComboIndicesReales3.Items.AddRange(New String() {"IdOrd", "rxcd", "dsc"})
        cmbComplainFind.Items.Clear()
        cmbComplainFind.Items.AddRange(New String() {"Order", "Location", "Complaint"})
        cmbComplainFind.SelectedIndex = 0
        ' "Starts with" is the only comparison offered.
        For Each vcmbCompare As ComboBox In New ComboBox() {cmbComplainCompare, cmbCompraciones, cmbcompareOut}
            vcmbCompare.Items.Clear()
            vcmbCompare.Items.Add("Starts with")
            vcmbCompare.SelectedIndex = 0
        Next
        ' btnFindProd_Click and btnfindout_Click read index 1 as the description field and any
        ' other index as the code.
        For Each vcmbField As ComboBox In New ComboBox() {cmbOrdenBusqueda, cmbOrderFindOut}
            vcmbField.Items.Clear()
            vcmbField.Items.AddRange(New String() {"Code", "Description"})
            vcmbField.SelectedIndex = 0
        Next
        cmbCallTypeFilter.Items.Clear()
        ' "ALL" comes first so that the default selection adds no filter in AddRowFilter.
        cmbCallTypeFilter.Items.AddRange(New String() {"ALL", "Inbound", "Outbound"})
        cmbCallTypeFilter.SelectedIndex = 0
        cmbDispositionQ.Items.Clear()
        ' Selecting index 0, "ALL", leaves the queue status unfiltered.
        cmbDispositionQ.Items.AddRange(New String() {"ALL", "ACCEPTED", "REJECTED", "ADBANDONED", "DISCONNECTED"})
        cmbDispositionQ.SelectedIndex = 0
        ' vArrayStatusCall differs from the combo above: it has MISSED where the combo has
        ' DISCONNECTED, and it has no "ALL".
        vArrayStatusCall = New String() {"ACCEPTED", "REJECTED", "ADBANDONED", "MISSED"}
        ' An existing selection of the period combo is kept, and only an empty selection moves to
        ' the first period.
        If cmbQueueRangeBy.Items.Count > 0 And cmbQueueRangeBy.SelectedIndex < 0 Then cmbQueueRangeBy.SelectedIndex = 0

        ' Each layout list has one entry per column and ends with a comma, which the export trims.
        ' Slot 0 has 16 columns, and the 16th, Pthflenm, is the recording file.
        strTabla(0) = "dtLmCRcd70110"
        strIndiceTabla(0) = "tmini"
        strCamposTabla(0) = "Id,ph,nm,CllTp,dt,tm,tmini,tmfin,tmdur,slsmn,SlsmId,cllid,InctmIni,InctmFin,InctmDur,Pthflenm,"
        strTitulosColumnasTabla(0) = "Id,Phone,Name,Type,Date,Time,Start,End,Duration,Agent,Agent Id,Call Id,Ring Start,Ring End,Ring Time,Recording,"
        strSizeColumnasTabla(0) = "40,90,140,60,75,60,120,120,60,120,60,120,120,120,60,250,"
        ' The formats are separated by ";" and match the columns by position. "d" (short date) is
        ' dt, "T" (long time) is tm, and "G" (general date and time) is tmini, tmfin, InctmIni and
        ' InctmFin. Empty entries use no format.
        strFormatoColumnasTabla(0) = ";;;;d;T;G;G;;;;;G;G;;;"
        strTabla(1) = "dtLmCRQu70112"
        strIndiceTabla(1) = "InctmIni"
        ' Slot 1 has 14 columns. The queue export reads this field list and the title list in the
        ' same order.
        strCamposTabla(1) = "ph,nm,CllTp,Grp,sttus,usrAcc,slsmn,SlsmId,InctmIni,InctmFin,InctmDur,lne,svcslvl,cllid,"
        strTitulosColumnasTabla(1) = "Phone,Name,Type,Queue,Status,Action,Agent,Agent Id,Start,End,Duration,Line,Wait (s),Call Id,"
        strSizeColumnasTabla(1) = "90,140,60,100,90,90,120,60,120,120,60,40,60,150,"
        ' Only positions 8 and 9, InctmIni and InctmFin, are formatted, with the general date and
        ' time "G".
        strFormatoColumnasTabla(1) = ";;;;;;;;G;G;;;;;"
        strTabla(2) = "dtLmSpCl70118"
        strIndiceTabla(2) = "dt"
        strCamposTabla(2) = "dt,ph,nm,slsmn,cab,ExtNo,Grp,spvsrn,vltn,nte,hstnm,"
        strTitulosColumnasTabla(2) = "Date,Phone,Name,User,Station,Extension,Queue,Supervisor,Valuation,Note,Host,"
        strSizeColumnasTabla(2) = "120,90,140,120,80,60,100,120,70,250,100,"
        ' Only the first column, dt, is formatted, as a general date and time.
        strFormatoColumnasTabla(2) = "G;;;;;;;;;;;"
        strTabla(3) = "dtRtLitm75101"
        ' btnFindProd_Click replaces this index column with the field being searched before it
        ' fills the grid.
        strIndiceTabla(3) = "itmcd"
        strCamposTabla(3) = "itmcd,ItmDs,"
        strTitulosColumnasTabla(3) = "Code,Description,"
        strSizeColumnasTabla(3) = "90,250,"
        strFormatoColumnasTabla(3) = ";;"
        strTabla(4) = "dtItmout20120"
        strIndiceTabla(4) = "itmcd"
        ' The six columns start with item, name and location. btnDeleteAll_Click deletes by the
        ' itmcd and stcd of each row.
        strCamposTabla(4) = "itmcd,itmds,stcd,nte,ntfyd,dt,"
        strTitulosColumnasTabla(4) = "Code,Description,Location,Note,Notified,Date,"
        strSizeColumnasTabla(4) = "90,200,70,200,60,120,"
        strFormatoColumnasTabla(4) = ";;;;;G;"
    End Sub

#End Region


#Region "Phone: lines, sound and codecs"

    ''' <summary>
    ''' Each line picture passes its own pair of open flag and line value to fnPickPictLine. Picture
    ''' n must stay wired to the variables of line n.
    ''' </summary>
    Private Sub pictImgLine1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pictImgLine1.Click
        fnPickPictLine(m_gvintPictLineOpen1, m_gvintLineOpenValue1)
    End Sub
    Private Sub pictImgLine2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pictImgLine2.Click
        fnPickPictLine(m_gvintPictLineOpen2, m_gvintLineOpenValue2)
    End Sub
    Private Sub pictImgLine3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pictImgLine3.Click
        fnPickPictLine(m_gvintPictLineOpen3, m_gvintLineOpenValue3)
    End Sub
    Private Sub pictImgLine4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pictImgLine4.Click
        fnPickPictLine(m_gvintPictLineOpen4, m_gvintLineOpenValue4)
    End Sub
    Private Sub pictImgLine5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pictImgLine5.Click
        fnPickPictLine(m_gvintPictLineOpen5, m_gvintLineOpenValue5)
    End Sub
    Private Sub pictImgLine6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pictImgLine6.Click
        fnPickPictLine(m_gvintPictLineOpen6, m_gvintLineOpenValue6)
    End Sub
    Private Sub pictImgLine7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pictImgLine7.Click
        fnPickPictLine(m_gvintPictLineOpen7, m_gvintLineOpenValue7)
    End Sub
    Private Sub pictImgLine8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pictImgLine8.Click
        fnPickPictLine(m_gvintPictLineOpen8, m_gvintLineOpenValue8)
    End Sub

    ''' <summary>
    ''' The off-line picture tells how to go on line; a double click goes on line.
    ''' </summary>
    Private Sub pictOffLine_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pictOffLine.Click
        ' A single click only shows the hint and does not change the line state.
        lblDisplayInfo.Text = "Off line. Double click to go on line."
    End Sub

    Private Sub pictOffLine_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pictOffLine.DoubleClick
        ' The double click goes on line only while the button reads "Go On". It reuses the
        ' button's own click handler, so both routes behave the same.
        If cmdOnOffLine.Text.Trim = "Go On" Then
            cmdOnOffLine_Click(cmdOnOffLine, e)
        End If
    End Sub

    Private Sub BnTransferDial_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BnTransferDial.MouseHover
        ' Hovering over the transfer button hides the speaker panel so it does not cover the
        ' button.
        PanelSpk.Visible = False
    End Sub

    ''' <summary>
    ''' A number typed while a transfer (1) or conference (2) waits for its number marks the
    ''' transfer as ready; otherwise there is no transfer pending.
    ''' </summary>
    Private Sub cmbNumberToDial_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbNumberToDial.TextChanged
        ' Values 1 and 2 mark a transfer or a conference waiting for its number. Any other value,
        ' including 0, clears the flag. Every text change sets the flag again, even one that
        ' empties the box.
        If vboolTransferConferenceCallActivate = 1 Or vboolTransferConferenceCallActivate = 2 Then
            vboolTransferCallDone = True
        Else
            vboolTransferCallDone = False
        End If
    End Sub

    ''' <summary>
    ''' The "x" on the speaker turns the speaker mute on or off.
    ''' </summary>
    Private Sub lblimgmuteon_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblimgmuteon.Click
        ' Only the check box is flipped here. The speaker mute follows the check box state.
        chkMuteSpk.Checked = Not chkMuteSpk.Checked
    End Sub

    Private Sub lblimgmuteon_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblimgmuteon.DoubleClick
        ' A double click on the "x" shows or hides the speaker panel without muting.
        PanelSpk.Visible = Not PanelSpk.Visible
    End Sub

    Private Sub lblimgmuteon_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblimgmuteon.MouseHover, lblimgspk.MouseHover
        ' Hovering over either the "x" or the speaker picture shows the panel.
        PanelSpk.Visible = True
    End Sub

    ''' <summary>
    ''' A double click on the speaker mutes or unmutes the microphone; "x" shows it is muted.
    ''' </summary>
    Private Sub lblimgspk_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblimgspk.DoubleClick
        ' The flag is flipped before MuteMic runs. An error from MuteMic is swallowed, so the
        ' label and the flag show the new state either way.
        PanelSpk.Visible = Not PanelSpk.Visible
        m_vboolMuteLineMIC = Not m_vboolMuteLineMIC
        Try
            If m_vboolMuteLineMIC Then
                lblimgspk.Text = "x"
            Else
                lblimgspk.Text = ""
            End If
            vsuao.MuteMic(m_vboolMuteLineMIC)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' The microphone starts unmuted, and lblimgspk_DoubleClick flips this flag.
    ''' </summary>
    Private m_vboolMuteLineMIC As Boolean = False

    ''' <summary>
    ''' The microphone picture opens the microphone volume panel; a double click mutes or unmutes
    ''' the microphone.
    ''' </summary>
    Private Sub lblMicSel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblMicSel.Click
        tbpMicSound.BringToFront()
        ' The microphone panel opens at a fixed position on the form, in pixels.
        tbpMicSound.Top = 120
        tbpMicSound.Left = 598
        tbpMicSound.Visible = True
    End Sub

    Private Sub lblMicSel_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblMicSel.DoubleClick
        ' Only the check box and the label change here. The "x" on the label shows the check box
        ' is set.
        CheckMuteMic.Checked = Not CheckMuteMic.Checked
        If CheckMuteMic.Checked Then
            lblMicSel.Text = "x"
        Else
            lblMicSel.Text = ""
        End If
    End Sub

    Private Sub cmdCloseMic_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCloseMic.Click
        tbpMicSound.Visible = False
    End Sub

    ''' <summary>
    ''' While a volume bar is moved its tool tip shows the level in percent.
    ''' </summary>
    Private Sub tbSpeaker_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbSpeaker.Scroll, tbMicphone.Scroll
        ' One handler serves both volume bars, so the bar is taken from sender.
        Dim vtbVolume As TrackBar = CType(sender, TrackBar)
        Try
            ' A bar with a maximum of 0 is skipped to avoid dividing by zero. Value 30 of maximum
            ' 40 shows "75%", rounded by CLng.
            If vtbVolume.Maximum > 0 Then
                Dim vToolTipVolume As New ToolTip()
                vToolTipVolume.SetToolTip(vtbVolume, CLng(vtbVolume.Value * 100 / vtbVolume.Maximum).ToString & "%")
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Moves the level of the microphone of this host with its bar. A move made by the program
    ''' itself (vboolSettingInitSoundMicT) is skipped once.
    ''' </summary>
    Private Sub tbMicphone_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbMicphone.ValueChanged
        ' The program sets vboolSettingInitSoundMicT before it moves the bar itself. Clearing it
        ' here skips only that one change, and later moves by the user reach the device.
        If vboolSettingInitSoundMicT Then
            vboolSettingInitSoundMicT = False
            Exit Sub
        End If
        ' Every device is checked, but only an active one named "microphone", in any case, is
        ' changed. An error on one device is swallowed so the loop continues.
        For Each dev In DevCol
            Try
                If dev.FriendlyName.ToString.ToLower.Trim = "microphone" And dev.State.ToString.Trim.ToLower = "active" Then
                    vTbMicSoundLevel = tbMicphone.Value
                    ' With vTbMicSoundTotal at 100 and the bar at 40, the percentage is 40 and the
                    ' device level becomes the scalar 0.4, on its 0 to 1 scale.
                    vTbMicSoundPercent = vTbMicSoundLevel * 100 / vTbMicSoundTotal
                    vMCSoundPercent = vTbMicSoundPercent
                    dev.AudioEndpointVolume.MasterVolumeLevelScalar = CSng(vMCSoundPercent / 100)
                End If
            Catch ex As Exception
            End Try
        Next
    End Sub

    ''' <summary>
    ''' The sound devices chosen are used by the next call; the choice is shown.
    ''' </summary>
    Private Sub ListAudioIn_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListAudioIn.SelectedIndexChanged, ListAudioOut.SelectedIndexChanged
        Dim vlstDevices As ListBox = CType(sender, ListBox)
        ' No selection (index -1) writes nothing. IIf returns Object, hence the ToString before
        ' the device name is appended.
        If vlstDevices.SelectedIndex >= 0 Then
            AddToStatusLog(IIf(vlstDevices Is ListAudioIn, "Audio in: ", "Audio out: ").ToString & vlstDevices.Text)
        End If
    End Sub

    Private Sub CheckDisturb_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckDisturb.CheckedChanged
        If CheckDisturb.Checked Then
            ' Do not disturb follows the check box in both directions.
            vsuao.EnableDonotDisturb()
        Else
            vsuao.DisableDonotDisturb()
        End If
    End Sub

    Private Sub CheckEchoCancel_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckEchoCancel.CheckedChanged
        If CheckEchoCancel.Checked Then
            vsuao.EnableEchoNoiseCancellation()
        Else
            vsuao.DisableEchoNoiseCancellation()
        End If
    End Sub

    Private Sub CheckAGC_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckAGC.CheckedChanged
        If CheckAGC.Checked Then
            ' Automatic gain control is switched on with 16 as its argument and switched off with
            ' no argument.
            vsuao.EnableAGC(16)
        Else
            vsuao.DisableAGC()
        End If
    End Sub

    Private Sub CheckMicBoost_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckMicBoost.CheckedChanged
        If CheckMicBoost.Checked Then
            vsuao.EnableMicBoost()
        Else
            vsuao.DisableMicBoost()
        End If
    End Sub

    Private Sub CheckForceInbandDTMF_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckForceInbandDTMF.CheckedChanged
        ' The forced in-band DTMF setting follows the check box in both directions.
        If CheckForceInbandDTMF.Checked Then
            vsuao.EnableForceInbandDTMF()
        Else
            vsuao.DisableForceInbandDTMF()
        End If
    End Sub

    ''' <summary>
    ''' Each codec box selects or drops its voice codec (numbers as GetCodecName: 0 GSM 6.10, 1
    ''' iLBC, 2 G.711 A-law, 3 G.711 u-law, 4 G.729).
    ''' </summary>
    Private Sub CheckCodec_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckGSM610.CheckedChanged, CheckiLBC.CheckedChanged, _
        CheckG711A.CheckedChanged, CheckG711U.CheckedChanged, CheckG729.CheckedChanged
        Dim vchkCodec As CheckBox = CType(sender, CheckBox)
        ' The position of the box in this array is the codec number sent to the phone, so the
        ' array order must follow the numbering given above. GSM 6.10 at position 0 sends 0, and
        ' G.729 at position 4 sends 4.
        Dim vintCodec As Integer = Array.IndexOf(New CheckBox() {CheckGSM610, CheckiLBC, CheckG711A, CheckG711U, CheckG729}, vchkCodec)
        If vchkCodec.Checked Then
            vsuao.SelectVoiceCodec(vintCodec)
        Else
            vsuao.DeselectVoiceCodec(vintCodec)
        End If
    End Sub

    ''' <summary>
    ''' Features and functions of the phone: codecs, sound processing and sound devices.
    ''' </summary>
    Private Sub FeaturesAndFunctionsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FeaturesAndFunctionsToolStripMenuItem.Click
        ' The settings panel opens in front of everything else at a fixed position on the form.
        tlpSettings.BringToFront()
        tlpSettings.Top = 100
        tlpSettings.Left = 396
        tlpSettings.Visible = True
    End Sub

    Private Sub cmbCloseSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbCloseSettings.Click
        tlpSettings.Visible = False
    End Sub

    ''' <summary>
    ''' Minimising the screen closes the speaker and microphone pop-up panels.
    ''' </summary>
    Private Sub frmCMS_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' Other resizes leave the pop-up panels as they are.
        If Me.WindowState = FormWindowState.Minimized Then
            PanelSpk.Visible = False
            tbpMicSound.Visible = False
        End If
    End Sub

#End Region

#Region "Timers"

    ''' <summary>
    ''' Automatic registration: after a failed registration the line is reset every
    ''' m_gvintTimeToAutoRegister ticks until it registers.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Try
            ' Ticks are counted only while auto-registration is active and no attempt is running.
            ' With m_gvintTimeToAutoRegister at 5, the fifth counted tick resets the line.
            If m_gboolAutoRegisterIsActive And m_gboolAutoRegisterIsTrying = False Then
                m_gintTimerCountAutoRegister = m_gintTimerCountAutoRegister + 1
                If m_gintTimerCountAutoRegister >= m_gvintTimeToAutoRegister Then
                    ' The counter restarts and the trying flag is set before the reset, so no
                    ' further ticks are counted until that flag is cleared again.
                    m_gintTimerCountAutoRegister = 0
                    m_gboolAutoRegisterIsTrying = True
                    mnuResetLine()
                End If
            End If
        Catch ex As Exception
            UpdateLog("Error 3703001 " & ex.Message, CurDir.Trim & "\Logfile.txt")
        End Try
    End Sub

    ''' <summary>
    ''' Redial after a busy or refused dialer call: the line is released and the next number of
    ''' the campaign is dialled.
    ''' </summary>
    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        ' Timer2 is one-shot: it is stopped first, so each redial needs it started again.
        Timer2.Enabled = False
        Try
            ' The flag is cleared before acting so a later tick cannot redial the same call twice.
            If vIntchkRunCaller = 1 Then
                vIntchkRunCaller = 0
                ' The order matters: the call is hung up and dropped so the line is free before
                ' cmdStartDialer dials the next number.
                fmTAPIExHangup()
                DropCallDirect(2)
                cmdStartDialer()
            End If
        Catch ex As Exception
            UpdateLog("Error 3703002 " & ex.Message, CurDir.Trim & "\Logfile.txt")
        End Try
    End Sub

    ''' <summary>
    ''' While the second queue is on, its waiting calls are listed every second.
    ''' </summary>
    Private Sub Timer3_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer3.Tick
        ' The tick is skipped while a refresh of the queue list is still running, so refreshes
        ' never overlap.
        If vboolRefreshingCallToQueue = False Then FillListQueueTimeStatus_DS()
    End Sub

    ''' <summary>
    ''' Tells the monitor this station is alive, and whether a line is busy.
    ''' </summary>
    Private Sub TimerKeepAliveAgent_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerKeepAliveAgent.Tick
        Try
            ' Without a known host name no keep-alive is sent. Errors are ignored so the timer
            ' keeps ticking.
            If varStrStationHostNameMonitoring.Trim <> "" Then
                UpdateKeepAliveHostnameAgent(varStrStationHostNameMonitoring.Trim, FindAnyLineBusy())
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Acts on what a dialog opened from this screen hands back: a customer chosen in a contact
    ''' search is shown, and a SIP account changed in the SIP settings is loaded and the line reset.
    ''' </summary>
    Private Sub TimerQuery_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerQuery.Tick
        Try
            ' The dialogs set these flags. Each is cleared and the timer stopped once handled, so
            ' the timer polls only until one of them reports back.
            If vboolExecutingQueryReturnClient = True Then
                vboolExecutingQueryReturnClient = False
                TimerQuery.Enabled = False
                ' A blank customer name closes the poll without showing anything.
                If m_gvstrcustomernameselected.Trim <> "" Then
                    FindClientDataFields(m_gvstrcustomernameselected.Trim)
                End If
            End If
            If vboolExecutingChangeInSIPAccount = True Then
                vboolExecutingChangeInSIPAccount = False
                TimerQuery.Enabled = False
                ' Clear keeps the columns but removes the rows. SetConfigurationSipServerSettings
                ' then finds no cached row and reads the changed account from the database.
                If Not dtSpSrvr92101SIPServerAccount_DT Is Nothing Then dtSpSrvr92101SIPServerAccount_DT.Clear()
                SetConfigurationSipServerSettings(vstrSipServerAccountSelected.Trim)
                vstrUserExtension = vstrVoIpSipLoginUserId.Trim
                lblProxyInf.Text = vstrSipServerAccountSelected.Trim & " : " & vstrVoIpSIPProxyServer.Trim
                lblExtension.Text = vstrVoIpSipLoginUserId.Trim
                ' The line is reset only after the new settings and labels are in place, and the
                ' station is then shown off line until it registers again.
                mnuResetLine()
                SetOffOnLineCallStationMon(True, "Off line", varSalesmanName, varStationOnSales)
                SetOffOnLineCallStationMonStatistic(True, "Off line", varSalesmanName, varStationOnSales)
            End If
        Catch ex As Exception
            UpdateLog("Error 3703003 " & ex.Message, CurDir.Trim & "\Logfile.txt")
        End Try
    End Sub

    ''' <summary>
    ''' After the ACD user manager closes, the agent lists and the status board are read again.
    ''' </summary>
    Private Sub TimerRefresh_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerRefresh.Tick
        ' While any ACD user manager window is open, the timer keeps running and checks again on
        ' the next tick.
        If Application.OpenForms.OfType(Of frmAcdGroupUsers).Any() Then Exit Sub
        TimerRefresh.Enabled = False
        Try
            If m_gvintWorkingStoreProc_SQLServer_Enabled = 1 And m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
                ' The agent list is refilled only when stored procedures are enabled on SQL
                ' Server. The status board refresh runs in every case.
                FillComboSqlSpUsersInfLocal("{call spGetSQLAgentAgSctylst}", 2, "", sqlConncnConEvviTix, 0)
            End If
            RefreshCalculatedVariablesAndStatus_DS()
        Catch ex As Exception
            UpdateLog("Error 3703004 " & ex.Message, CurDir.Trim & "\Logfile.txt")
        End Try
    End Sub

#End Region

#Region "Panels that need no work"

    ''' <summary>
    ''' Painting and entering these containers and clicking the My Orders tab page need nothing beyond
    ''' what the controls do themselves.
    ''' </summary>
    Private Sub PanelNoAction_Paint(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Panel27.Paint, Panel35.Paint, PanelData.Paint, tlpCloseBySteps.Paint, _
        GroupBox24.Enter, GroupBox33.Enter, gbPanelOdetails.Enter, TabPage8.Click
    End Sub

#End Region


#Region "Menus and small panels"

    Private Sub ACDUserManagerToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ACDUserManagerToolStripMenuItem.Click
        Dim frmAcdUsers As New frmAcdGroupUsers
        ' The manager opens without blocking. TimerRefresh waits for it to close and then reloads
        ' the lists.
        frmAcdUsers.Show()
        TimerRefresh.Enabled = True
    End Sub

    ''' <summary>
    ''' Opens the contacts with the phone on screen; a customer chosen there is shown here.
    ''' </summary>
    Private Sub ContactManagementToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ContactManagementToolStripMenuItem.Click
        Dim frmContact As New frmContacts
        ' The contacts form receives the phone on screen through its Tag. TimerQuery then polls
        ' for the customer chosen there.
        frmContact.Tag = txtPhoneClient.Text.Trim
        frmContact.Show()
        TimerQuery.Enabled = True
    End Sub

    ''' <summary>
    ''' Lists the dispositions (statuses) to choose for the call.
    ''' </summary>
    Private Sub DispositionManagerToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DispositionManagerToolStripMenuItem.Click
        Try
            ' The dispositions are read only while the list is empty, and later openings reuse
            ' them.
            If lstCallDisposition.Items.Count = 0 Then
                If m_gvintWorkingStoreProc_SQLServer_Enabled = 1 And m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
                    Dim clsClassData As New ClassDataControles
                    clsClassData.FillListSqlSp(lstCallDisposition, "sttus", "spGetSQLSpdtCfstts35108srcLst", 2, sqlConncnConEvviTix, 0)
                Else
                    ' Without SQL Server procedures, the plain select is passed with an empty
                    ' procedure text.
                    For Each rowStatus As DataRow In FindDataRowsSpOledb(Nothing, "", "select prfle, sttus from dtCfstts35108 order by sttus").Rows
                        lstCallDisposition.Items.Add(RowText(rowStatus, "sttus"))
                    Next
                End If
            End If
        Catch ex As Exception
            UpdateLog("Error 3704001 " & ex.Message, CurDir.Trim & "\Logfile.txt")
        End Try
        tlpCallDispositions.BringToFront()
        tlpCallDispositions.Top = 186
        tlpCallDispositions.Left = 396
        tlpCallDispositions.Visible = True
    End Sub

    ''' <summary>
    ''' The disposition chosen is kept for the call being closed.
    ''' </summary>
    Private Sub lstCallDisposition_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstCallDisposition.DoubleClick
        If lstCallDisposition.SelectedIndex < 0 Then Exit Sub
        ' The disposition is kept for the call being closed, and the Done flag marks that one was
        ' chosen.
        varStrStatusCampaingFromDispositioning = lstCallDisposition.Text.Trim
        vboolStatusCampaingFromDispositioningDone = True
        lblDisplayInfo.Text = "Disposition: " & lstCallDisposition.Text.Trim
        tlpCallDispositions.Visible = False
    End Sub

    Private Sub btnCloseDisposition_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCloseDisposition.Click
        tlpCallDispositions.Visible = False
    End Sub

    Private Sub btnCloseContactPhone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCloseContactPhone.Click
        tlpContactPhone.Visible = False
    End Sub

    Private Sub btnCloseBird_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCloseBird.Click
        tlpBirdday.Visible = False
    End Sub

    Private Sub btnCloseMap_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCloseMap.Click
        tlpBrowser.Visible = False
    End Sub

    Private Sub btnMoreFields_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMoreFields.Click
        tpMoreFields.Visible = False
    End Sub

    Private Sub btnCloseViewer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCloseViewer.Click
        tlpgrpOrderViewer.Visible = False
    End Sub

    Private vlblCustomLabelSelected As Label

    ''' <summary>
    ''' Opens the panel to rename a user defined field's label; the label's Tag names the dictionary
    ''' field after "@", e.g. "SNSNSNSXX.dtDcMstr45101@UsrdfndFld1".
    ''' </summary>
    Private Sub lblCustomLabel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblCustomLabel1.Click, lblCustomLabel2.Click, _
        lblCustomLabel3.Click, lblCustomLabel4.Click, lblCustomLabel5.Click, lblCustomLabel6.Click
        ' The label clicked is remembered so that Save knows which label and which dictionary
        ' field to change.
        vlblCustomLabelSelected = CType(sender, Label)
        txtCustomLabel.Text = vlblCustomLabelSelected.Text
        txtCustomNewLabel.Text = ""
        tlpSetNewLabel.BringToFront()
        tlpSetNewLabel.Top = 186
        tlpSetNewLabel.Left = 396
        tlpSetNewLabel.Visible = True
        txtCustomNewLabel.Focus()
    End Sub

    ''' <summary>
    ''' Stores the new caption in the label dictionary dtDcMstr45101 (language "01") and shows it.
    ''' </summary>
    Private Sub btnSaveNewLabel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveNewLabel.Click
        ' Nothing is saved when no label is selected or the new caption is blank.
        If vlblCustomLabelSelected Is Nothing OrElse txtCustomNewLabel.Text.Trim = "" Then Exit Sub
        Dim vstrLabelTag As String = CStr(vlblCustomLabelSelected.Tag)
        ' The field is what follows the first "@" of the Tag.
        ' "SNSNSNSXX.dtDcMstr45101@UsrdfndFld1" has its "@" at position 26, so Mid from 27 gives
        ' "UsrdfndFld1". A Tag without "@" makes InStr return 0 and the whole Tag is used.
        Dim vstrFieldName As String = Mid(vstrLabelTag, InStr(vstrLabelTag, "@") + 1).Trim
        Dim objLabelDictionary As New ClassDataControles
        ' Database type 1 writes through the ODBC connection and any other type through OLE DB.
        If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
            objLabelDictionary.UpdateTableDictionaryOdbc(vstrFieldName, txtCustomNewLabel.Text.Trim, "01", "dtDcMstr45101", sqlConncnConEvviTix)
        Else
            objLabelDictionary.UpdateTableDictionaryOledb(vstrFieldName, txtCustomNewLabel.Text.Trim, "01", "dtDcMstr45101", OledbConnEvviTix3)
        End If
        ' The new caption is shown on the label after the update call.
        vlblCustomLabelSelected.Text = txtCustomNewLabel.Text.Trim
        ' The selection is cleared so a second Save does nothing until another label is clicked.
        vlblCustomLabelSelected = Nothing
        tlpSetNewLabel.Visible = False
    End Sub

    Private Sub btnCancelNewLabel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancelNewLabel.Click
        vlblCustomLabelSelected = Nothing
        tlpSetNewLabel.Visible = False
    End Sub

    ''' <summary>
    ''' Opens the urgent note to send with the call when it is transferred.
    ''' </summary>
    Private Sub btnCallNote_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCallNote.Click
        ' A note opened here is being written, so closing it must not delete a stored note.
        vboolDeleteCallTrnasferMessage = False
        ShowCallTransferNote(txtPhoneClient.Text, "")
        txtCallUrgentNote.Focus()
    End Sub

    ''' <summary>
    ''' Closes the urgent note; a note received with a transferred call has been read and is
    ''' removed.
    ''' </summary>
    Private Sub btnCloseCallUrgentNote_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCloseCallUrgentNote.Click
        ' The stored note is deleted only when it was received with a transferred call (flag set)
        ' and has a key. The fields are then emptied so the next note starts blank.
        If vboolDeleteCallTrnasferMessage And vstrNoteDeleteCallTrnasferMessage.Trim <> "" Then
            ExecuteSpOledb("{call spDeleteSQLdtLmTrNt70117 (?)}", "delete from dtLmTrNt70117 where ntky = ?", vstrNoteDeleteCallTrnasferMessage.Trim)
            vboolDeleteCallTrnasferMessage = False
            vstrPhoneDeleteCallTrnasferMessage = ""
            vstrNoteDeleteCallTrnasferMessage = ""
            txtCallUrgentNote.Text = ""
            txtTransferNotePhone.Text = ""
        End If
        tlpUrgentCallNote.Visible = False
    End Sub

    ''' <summary>
    ''' Shows the filter of the status board; Apply lists only the agents of the state chosen.
    ''' </summary>
    Private Sub btnAppllyFilterUsers_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAppllyFilterUsers.Click
        tlbFilterUser.BringToFront()
        tlbFilterUser.Top = 186
        tlbFilterUser.Left = 396
        tlbFilterUser.Visible = True
    End Sub

    Private Sub btnCloseUserFilter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCloseUserFilter.Click
        tlbFilterUser.Visible = False
        ' The board is emptied and rebuilt with the filter, unless a refresh is already running,
        ' in which case that refresh fills it.
        dgrdListCallStatus.Rows.Clear()
        If vboolShowStatusCallStationRunning = False Then RefreshCalculatedVariablesAndStatus_DS()
    End Sub

    ''' <summary>
    ''' Removes the waiting call chosen from the queue (it no longer waits) and lists the queue.
    ''' </summary>
    Private Sub tstQRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tstQRemove.Click
        ' The queue row carries its call id in Tag. A row without one has nothing to remove.
        If dgrdListQueueTime.CurrentRow Is Nothing OrElse dgrdListQueueTime.CurrentRow.Tag Is Nothing Then Exit Sub
        Dim vstrCallId As String = dgrdListQueueTime.CurrentRow.Tag.ToString.Trim
        If vstrCallId = "" Then Exit Sub
        ' The caller shown in the question is taken from the first cell of the row.
        If MsgBox("Remove the call of " & dgrdListQueueTime.CurrentRow.Cells(0).Value.ToString.Trim & " from the queue?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Queue") = MsgBoxResult.No Then Exit Sub
        ' The call is not deleted. It is disabled (QueueEnbld = 0) and its action set to REMOVED,
        ' passed in the order of the two "?": action, then call id.
        ExecuteSpOledb("{call spUpdateSQLTable70112QueueRemove (?,?)}", "update dtLmCRQu70112 set QueueEnbld = 0, usrAcc = ? where cllid = ?", "REMOVED", vstrCallId)
        FillListQueueTimeStatus_DS()
    End Sub

    ''' <summary>
    ''' Keeps the row pressed in the waiting queue and the area the mouse must leave to start
    ''' dragging it to an agent (MouseMove).
    ''' </summary>
    Private Sub dgrdListQueueTime_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgrdListQueueTime.MouseDown
        ' HitTest returns -1 outside the rows. With a DragSize of 4x4 and a press at (100, 50),
        ' the rectangle spans from (98, 48), 4 pixels each way. A press outside the rows keeps the
        ' empty rectangle instead.
        fromIndex = dgrdListQueueTime.HitTest(e.X, e.Y).RowIndex
        If fromIndex > -1 Then
            Dim vszDrag As Size = SystemInformation.DragSize
            dragRect = New Rectangle(New Point(e.X - (vszDrag.Width \ 2), e.Y - (vszDrag.Height \ 2)), vszDrag)
        Else
            dragRect = Rectangle.Empty
        End If
    End Sub

#End Region

#Region "Company selection"

    ''' <summary>
    ''' This holds the name of the button that opened the company panel. It is used only in the log
    ''' line written on Ok.
    ''' </summary>
    Private m_vstrCompanySelectionFor As String = ""

    ''' <summary>
    ''' Each search offers the choice of company; Ok keeps it for the next query.
    ''' </summary>
    Private Sub btnSelCompany_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelCompanyCall.Click, btnSelCompanyComplain.Click, _
        btnSelCompanyOrd.Click, btnSelCompanyOut.Click, btnSelCompanyPrd.Click, btnSelCompanyQueue.Click
        m_vstrCompanySelectionFor = CType(sender, Control).Name
        tlpSelectCompany.BringToFront()
        tlpSelectCompany.Top = 186
        tlpSelectCompany.Left = 396
        tlpSelectCompany.Visible = True
    End Sub

    Private Sub cmbCompanySelected_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbCompanySelected.SelectedIndexChanged
        ' The name combo and the ID combo are paired by index. An index of -1 clears the ID
        ' selection, and an index past the ID list leaves it unchanged.
        If cmbCompanySelected.SelectedIndex < cmbCompanySelectedID.Items.Count Then
            cmbCompanySelectedID.SelectedIndex = cmbCompanySelected.SelectedIndex
        End If
    End Sub

    Private Sub btnCloseCompanySel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCloseCompanySel.Click
        ' A blank or non-numeric id stores -1, which StartQueryRecordedCalls treats as no company.
        ' Every search button shares this one value.
        If IsNumeric(cmbCompanySelectedID.Text.Trim) Then
            vintSelectedDefaultCpnyID = CInt(cmbCompanySelectedID.Text.Trim)
        Else
            vintSelectedDefaultCpnyID = -1
        End If
        tlpSelectCompany.Visible = False
        WriteLogFilesCallCenter("Company " & vintSelectedDefaultCpnyID.ToString & " for " & m_vstrCompanySelectionFor)
    End Sub

#End Region

#Region "Breaks"

    ''' <summary>
    ''' Break options (dtCfAcde35144): the list, and the option chosen or typed.
    ''' </summary>
    Private Sub ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem1.Click
        ' Only the typed option is cleared. The list keeps what it last held.
        txtBreakOption.Text = ""
        tlpBreakOptionList.BringToFront()
        tlpBreakOptionList.Top = 100
        tlpBreakOptionList.Left = 396
        tlpBreakOptionList.Visible = True
    End Sub

    Private Sub RefreshBreakOptions()
        ' The list is rebuilt from the table after each insert or delete, so it shows what is
        ' stored.
        lstBreakOptions.Items.Clear()
        If m_gvintWorkingStoreProc_SQLServer_Enabled = 1 And m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
            Dim clsClassData As New ClassDataControles
            clsClassData.FillListSqlSp(lstBreakOptions, "acde", "spGetSQLSpdtCfAcde35144Lst", 2, sqlConncnConEvviTix, 0)
        Else
            For Each rowOption As DataRow In FindDataRowsSpOledb(Nothing, "", "select acde from dtCfAcde35144 order by acde").Rows
                lstBreakOptions.Items.Add(RowText(rowOption, "acde"))
            Next
        End If
    End Sub

    Private Sub lstBreakOptions_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstBreakOptions.SelectedIndexChanged
        If lstBreakOptions.SelectedIndex >= 0 Then txtBreakOption.Text = lstBreakOptions.Text.Trim
    End Sub

    Private Sub btnAddBkOpt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddBkOpt.Click
        If txtBreakOption.Text.Trim = "" Then Exit Sub
        ' Blank or already listed options are ignored. FindStringExact ignores case, so "LUNCH"
        ' counts as a duplicate of "Lunch".
        If lstBreakOptions.FindStringExact(txtBreakOption.Text.Trim) >= 0 Then Exit Sub
        ' The list is reloaded only when the insert reports success.
        If ExecuteSpOledb("{call spInsertSQLSpdtCfAcde35144 (?)}", "insert into dtCfAcde35144 (acde) values (?)", txtBreakOption.Text.Trim) Then
            RefreshBreakOptions()
            txtBreakOption.Text = ""
        End If
    End Sub

    Private Sub btnDelBkOpt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelBkOpt.Click
        If lstBreakOptions.SelectedIndex < 0 Then Exit Sub
        If MsgBox("Delete the break option " & lstBreakOptions.Text.Trim & "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Break options") = MsgBoxResult.No Then Exit Sub
        ' The option is deleted by its text, so every stored row with that exact text is removed.
        If ExecuteSpOledb("{call spDeleteSQLSpdtCfAcde35144 (?)}", "delete from dtCfAcde35144 where acde = ?", lstBreakOptions.Text.Trim) Then
            RefreshBreakOptions()
            txtBreakOption.Text = ""
        End If
    End Sub

    Private Sub btnCloseBkOpt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCloseBkOpt.Click
        tlpBreakOptionList.Visible = False
    End Sub

    ''' <summary>
    ''' Break time left today of an agent (dtAgTmBk25120): shown when the agent is chosen, changed
    ''' with Save.
    ''' </summary>
    Private Sub UserBreakTimeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UserBreakTimeToolStripMenuItem.Click
        tlpPanelBreakTime.BringToFront()
        tlpPanelBreakTime.Top = 186
        tlpPanelBreakTime.Left = 396
        tlpPanelBreakTime.Visible = True
    End Sub

    Private Sub cmbUserBrkTm_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbUserBrkTm.SelectedIndexChanged
        ' The name combo and the ID combo are paired by index, and an out-of-range index does
        ' nothing.
        If cmbUserBrkTm.SelectedIndex < 0 Or cmbUserBrkTm.SelectedIndex >= cmbUserIDBrkTm.Items.Count Then Exit Sub
        cmbUserIDBrkTm.SelectedIndex = cmbUserBrkTm.SelectedIndex
        txtBreakTime.Text = FindAgentBreakTimeValue(cmbUserIDBrkTm.Text.Trim).ToString
    End Sub

    Private Sub btnSaveBk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveBk.Click
        ' IsNumeric accepts decimals, and CLng then rounds them, so "15.6" is saved as 16.
        If cmbUserIDBrkTm.Text.Trim = "" Or Not IsNumeric(txtBreakTime.Text.Trim) Then
            MsgBox("Please select the user and the break time.", MsgBoxStyle.Information)
            Exit Sub
        End If
        UpdateAgentBreakTimeValue(cmbUserIDBrkTm.Text.Trim, CLng(txtBreakTime.Text.Trim))
        lblDisplayInfo.Text = "Break time saved"
    End Sub

    Private Sub bnCloseBk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bnCloseBk.Click
        tlpPanelBreakTime.Visible = False
    End Sub

    ''' <summary>
    ''' Ends the break: the login time starts again, the phone is initialized and the station goes
    ''' back on line in the monitor.
    ''' </summary>
    Private Sub btnRestarBreakTime_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRestarBreakTime.Click
        ' The break timer stops first so it cannot fire while the phone is initialised again.
        TimerBreakTime.Enabled = False
        m_vboolInitilizingForBreakTime = True
        ' Login time counts again from now, and the two break flags are cleared so a later break
        ' can start afresh.
        varLoginDialerStartTime = Now
        m_vboolDialerUserBrakTimeAlreadyRunning = False
        m_vboolDialerUserBrakTimeAlreadyStarted = False
        tlpBreakTime.Visible = False
        fnInitialize()
        ' The station is shown off line once more and goes on line from there.
        m_vboolAgentBreakTimeQueueTimeOn = False
        SetOffOnLineCallStationMon(True, "Off line", varSalesmanName, varStationOnSales)
        SetOffOnLineCallStationMonStatistic(True, "Off line", varSalesmanName, varStationOnSales)
    End Sub

#End Region


#Region "Orders"

    ''' <summary>
    ''' Column pColumn of the order chosen in the order list; "" when there is none.
    ''' </summary>
    Private Function MyOrdersSelectedValue(ByVal pColumn As String) As String
        ' The cell's displayed text is used, trimmed. No current row or an unknown column gives
        ' "".
        If dgrdMyOrders.CurrentRow Is Nothing OrElse Not dgrdMyOrders.Columns.Contains(pColumn) Then Return ""
        Return dgrdMyOrders.CurrentRow.Cells(pColumn).FormattedValue.ToString.Trim
    End Function

    ''' <summary>
    ''' Lists the orders of the dates chosen (today unless the date filter is on), of the branch
    ''' and agent chosen ("ALL" for every one); with History the closed orders.
    ''' </summary>
    Private Sub cmdFilterCallsQO_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFilterCallsQO.Click
        ' The dates are yyyyMMdd strings compared with o.dt, and the end uses "<=", so the end day
        ' is included. Without the date filter both ends are today.
        Dim vstrDateIni As String = Now.ToString("yyyyMMdd")
        Dim vstrDateEnd As String = vstrDateIni
        Dim vstrBranch As String = ComboPairValue(cmbOrderBranch, cmbcmbOrderBranchID)
        Dim vstrAgent As String = ComboPairValue(cmbUserFilterQO, cmbUserIDFilterQO)
        If chkusedatetimeQO.Checked Then
            vstrDateIni = dtpInitDateOrd.Value.ToString("yyyyMMdd")
            vstrDateEnd = dtpEndDateOrd.Value.ToString("yyyyMMdd")
        End If
        ' "ALL" becomes "%", which the LIKE on branch code and agent id matches for every one.
        If vstrBranch = "ALL" Then vstrBranch = "%"
        If vstrAgent = "ALL" Then vstrAgent = "%"
        If chkHistoryOrders.Checked Then
            ' History reads the closed orders and the default reads the open ones. Both take the
            ' same four parameters in the same order.
            dtb1 = FindDataRowsSpOledb(Nothing, "{call spGetSQLTablesQrydtSoRhRh20199ByDate (?,?,?,?)}", _
                "SELECT o.* FROM dtSoRhRh20199 o INNER JOIN dtIvWhse15111 w ON o.idLcton = w.id WHERE o.dt >= ? AND o.dt <= ? AND w.rxcd LIKE ? AND o.slsmId LIKE ? ORDER BY o.dt, o.tm", _
                vstrDateIni, vstrDateEnd, vstrBranch, vstrAgent)
        Else
            dtb1 = FindDataRowsSpOledb(Nothing, "{call spGetSQLTablesQrydtSoRtOh20109ByDate (?,?,?,?)}", _
                "SELECT o.* FROM dtSoRtOh20109 o INNER JOIN dtIvWhse15111 w ON o.idLcton = w.id WHERE o.dt >= ? AND o.dt <= ? AND w.rxcd LIKE ? AND o.slsmId LIKE ? ORDER BY o.dt, o.tm", _
                vstrDateIni, vstrDateEnd, vstrBranch, vstrAgent)
        End If
        ' The view over dtb1 is what the order search moves through.
        dv1 = New DataView(dtb1)
        dgrdMyOrders.DataSource = dv1
        lblTotalOrder.Text = dtb1.Rows.Count.ToString
    End Sub

    Private Sub cmbOrderBranch_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbOrderBranch.SelectedIndexChanged
        If cmbOrderBranch.SelectedIndex < cmbcmbOrderBranchID.Items.Count Then cmbcmbOrderBranchID.SelectedIndex = cmbOrderBranch.SelectedIndex
    End Sub

    ''' <summary>
    ''' Selects in the order list the first order whose field chosen (name, phone, check number,
    ''' user, location) starts with the text given.
    ''' </summary>
    Private Sub btnFindQO_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFindQO.Click
        If cmbSearchByQO.Text = "" Then
            MsgBox("Must to select the criteria.", MsgBoxStyle.Critical)
            Exit Sub
        End If
        ' With no text or no orders listed yet, the search quietly does nothing.
        If cmbSearchParamsQO.Text.Trim = "" Or dtb1 Is Nothing Then Exit Sub
        Try
            ' The hidden combo follows the visible choice by index. "CheckNo" at index 2 searches
            ' the column OrdrId.
            varComboIndicesReales(3).SelectedIndex = cmbSearchByQO.SelectedIndex
            If Not dtb1.Columns.Contains(varComboIndicesReales(3).Text.Trim) Then Exit Sub
            clctrl = New ClassDataControles
            ' When nothing is found, the message appears only with Auto Search off. Auto Search
            ' also keeps the focus in the search box.
            If clctrl.FindDataGridView(varComboIndicesReales(3).Text.Trim, cmbSearchParamsQO.Text, dv1, dtb1, dgrdMyOrders) = False Then
                If chkAutoSearchQO.Checked = False Then MsgBox("Record not found.", MsgBoxStyle.OkOnly)
            ElseIf chkAutoSearchQO.Checked = False Then
                dgrdMyOrders.Focus()
            End If
            ' The text searched for is added, upper-cased, to the drop-down history unless an
            ' entry with that text, in any case, is already there.
            If cmbSearchParamsQO.FindStringExact(cmbSearchParamsQO.Text.Trim.ToUpper) < 0 Then cmbSearchParamsQO.Items.Add(cmbSearchParamsQO.Text.Trim.ToUpper)
        Catch ex As Exception
            UpdateLog("Error 3705001 " & ex.Message, CurDir.Trim & "\Logfile.txt")
        End Try
    End Sub

    Private Sub cmbSearchByQO_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbSearchByQO.SelectedIndexChanged
        ' Changing the field clears the text so an old value is not searched in the new field.
        cmbSearchParamsQO.Text = ""
    End Sub

    Private Sub cmbSearchParamsQO_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbSearchParamsQO.KeyDown
        If e.KeyCode = Keys.Enter Then btnFindQO_Click(sender, e)
    End Sub

    Private Sub cmbSearchParamsQO_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbSearchParamsQO.SelectedIndexChanged
        ' Choosing an earlier search from the drop-down runs it again.
        If cmbSearchParamsQO.SelectedIndex >= 0 Then btnFindQO_Click(sender, e)
    End Sub

    ''' <summary>
    ''' With Auto Search on, leaving the search box searches for its text.
    ''' </summary>
    Private Sub cmbSearchParamsQO_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles cmbSearchParamsQO.Validating
        ' Validating fires when the focus leaves the box, so with Auto Search on a search runs at
        ' every exit.
        If chkAutoSearchQO.Checked And cmbSearchParamsQO.Text.Trim <> "" Then btnFindQO_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Shows order pOrderId in the last order panel.
    ''' </summary>
    Private Sub ShowOrderInLastOrderPanel(ByVal pOrderId As String)
        If pOrderId.Trim = "" Then Exit Sub
        ' The company flag and id go with the order so it is shown for the chosen company.
        ShowLastOrderPizza(pOrderId.Trim, m_vboolEnabledCompanyID, vintSelectedDefaultCpnyID)
        tlpFN6LastOrderInfo.BringToFront()
        tlpFN6LastOrderInfo.Top = 40
        tlpFN6LastOrderInfo.Left = 396
        tlpFN6LastOrderInfo.Visible = True
    End Sub

    Private Sub dgrdMyOrders_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgrdMyOrders.CellContentClick
        ' Header clicks (row -1) are ignored.
        If e.RowIndex >= 0 Then ShowOrderInLastOrderPanel(MyOrdersSelectedValue("IdOrd"))
    End Sub

    Private Sub lblExpandDetails_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblExpandDetails.Click
        ShowOrderInLastOrderPanel(MyOrdersSelectedValue("IdOrd"))
    End Sub

    Private Sub btnMenu28CancelOLF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMenu28CancelOLF.Click
        tlpFN6LastOrderInfo.Visible = False
    End Sub

    ''' <summary>
    ''' Saves the complaint chosen for the order of the last order panel, for its branch.
    ''' </summary>
    Private Sub btnMenu29SendToBranchOLF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMenu29SendToBranchOLF.Click
        If txtCPInfo46LOFOrderID.Text.Trim = "" Or cmbCPInf11CustomerComplian.Text.Trim = "" Then
            MsgBox("Please select the order and the complaint.", vbInformation)
            Exit Sub
        End If
        ' The values follow the six "?" in order. tp is saved blank, dt as "yyyyMMdd HH:mm:ss"
        ' text, and the location is the one held for the order in
        ' vstrNotifyOrderComplainLocationid.
        If ExecuteSpOledb("{call SpInsertdtSoCmplOrd20511 (?,?,?,?,?,?)}", "INSERT INTO dtSoCmplOrd20511 (IdOrd, rxcd, dsc, tp, dt, slsmId) VALUES (?,?,?,?,?,?)", _
                          txtCPInfo46LOFOrderID.Text.Trim, vstrNotifyOrderComplainLocationid.Trim, cmbCPInf11CustomerComplian.Text.Trim, "", _
                          Now.ToString("yyyyMMdd HH:mm:ss"), varSalesmanId.Trim) Then
            MsgBox("The complaint has been saved.", vbInformation)
        End If
    End Sub

    ''' <summary>
    ''' Opens the status change of the order chosen in the order list (pNewStatus preselected when
    ''' given).
    ''' </summary>
    Private Sub OpenChangeOrderStatus(ByVal pNewStatus As String)
        ' The original check number is kept apart from txtCheckNo, which the user may edit before
        ' saving.
        lblOrderSelChange.Text = MyOrdersSelectedValue("IdOrd")
        lblNameSelChange.Text = MyOrdersSelectedValue("nm")
        lblCheckNoSelChange.Text = MyOrdersSelectedValue("OrdrId")
        lblOriginalCheckNo.Text = MyOrdersSelectedValue("OrdrId")
        lblStatusSelChange.Text = MyOrdersSelectedValue("sttus")
        lblTrackID.Text = MyOrdersSelectedValue("trckId")
        txtCheckNo.Text = lblCheckNoSelChange.Text
        If pNewStatus <> "" Then
            ' A status not in the list gives index -1. That clears the choice, and
            ' cmbNewStatus_SelectedIndexChanged then disables the change button.
            cmbNewStatus.SelectedIndex = cmbNewStatus.FindStringExact(pNewStatus)
        End If
        tlpChangeStatus.BringToFront()
        tlpChangeStatus.Visible = True
    End Sub

    Private Sub ChangeOrderStatusToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChangeOrderStatusToolStripMenuItem.Click, btnEditOrder.Click
        OpenChangeOrderStatus("")
    End Sub

    Private Sub lblCancelOrder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblCancelOrder.Click
        OpenChangeOrderStatus("RECEIVED-CANCELLED")
    End Sub

    Private Sub cmbNewStatus_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbNewStatus.SelectedIndexChanged
        ' The change button works only while a status is chosen.
        cmdChangeStatus.Enabled = cmbNewStatus.SelectedIndex >= 0
    End Sub

    ''' <summary>
    ''' Gives the order its new status and check number, and lists the orders again.
    ''' </summary>
    Private Sub cmdChangeStatus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdChangeStatus.Click
        If lblOrderSelChange.Text.Trim = "" Or cmbNewStatus.Text.Trim = "" Then
            MsgBox("Please select the order and its new status.", MsgBoxStyle.Information)
            Exit Sub
        End If
        ' The values follow the "?" in order: status, check number, then order id. Only
        ' dtSoRtOh20109 is updated.
        If ExecuteSpOledb("{call spUpdateSQLdtSoRtOh20109Sttus (?,?,?)}", "update dtSoRtOh20109 set sttus = ?, OrdrId = ? where IdOrd = ?", _
                          cmbNewStatus.Text.Trim, txtCheckNo.Text.Trim, lblOrderSelChange.Text.Trim) Then
            lblStatusSelChange.Text = cmbNewStatus.Text.Trim
            tlpChangeStatus.Visible = False
            ' The orders are listed again with the filters currently set.
            cmdFilterCallsQO_Click(sender, e)
        End If
    End Sub

    Private Sub cmdCloseChangeStatus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCloseChangeStatus.Click
        tlpChangeStatus.Visible = False
    End Sub

    Private Sub tstbtnExportOrder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tstbtnExportOrder.Click
        tstbtnOrderExportXls()
    End Sub

#End Region

#Region "Complaints"

    Private Sub ComplainManagementToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComplainManagementToolStripMenuItem.Click
        txtNewComplain.Text = ""
        tlpComplainList.BringToFront()
        tlpComplainList.Top = 100
        tlpComplainList.Left = 396
        tlpComplainList.Visible = True
    End Sub

    ''' <summary>
    ''' Reads the complaint list (dtSoCmpl20510) into the list of the panel and the complaint choice
    ''' of the last order panel.
    ''' </summary>
    Private Sub RefreshComplainLists()
        ' The three lists are filled in the same loop, so position n of each belongs to the same
        ' complaint. The delete relies on that to find the id.
        lstComplainList.Items.Clear()
        lstComplainIDList.Items.Clear()
        cmbCPInf11CustomerComplian.Items.Clear()
        For Each rowComplain As DataRow In FindDataRowsSpOledb(Nothing, "{call spGetSQLSpdtSoCmpl20510Lst}", "select * from dtSoCmpl20510 order by dsc").Rows
            lstComplainList.Items.Add(RowText(rowComplain, "dsc"))
            lstComplainIDList.Items.Add(RowText(rowComplain, "id"))
            cmbCPInf11CustomerComplian.Items.Add(RowText(rowComplain, "dsc"))
        Next
    End Sub

    Private Sub lstComplainList_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstComplainList.SelectedIndexChanged
        If lstComplainList.SelectedIndex < 0 Then Exit Sub
        ' The hidden ID list follows the chosen name, so its text is the id that Delete uses.
        If lstComplainList.SelectedIndex < lstComplainIDList.Items.Count Then lstComplainIDList.SelectedIndex = lstComplainList.SelectedIndex
        txtNewComplain.Text = lstComplainList.Text.Trim
    End Sub

    Private Sub btnNewComplain_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNewComplain.Click
        lstComplainList.ClearSelected()
        txtNewComplain.Text = ""
        txtNewComplain.Focus()
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        If txtNewComplain.Text.Trim = "" Then Exit Sub
        ' Blank or already listed complaints are ignored, and the exact match ignores case.
        If lstComplainList.FindStringExact(txtNewComplain.Text.Trim) >= 0 Then Exit Sub
        If ExecuteSpOledb("{call spInsertSQLSpdtSoCmpl20510 (?)}", "insert into dtSoCmpl20510 (dsc) values (?)", txtNewComplain.Text.Trim) Then
            RefreshComplainLists()
            txtNewComplain.Text = ""
        End If
    End Sub

    Private Sub btnDeleteComplain_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDeleteComplain.Click
        ' The delete needs both a chosen complaint and its id from the hidden list.
        If lstComplainList.SelectedIndex < 0 Or lstComplainIDList.Text.Trim = "" Then Exit Sub
        If MsgBox("Delete the complaint " & lstComplainList.Text.Trim & "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Complaints") = MsgBoxResult.No Then Exit Sub
        If ExecuteSpOledb("{call spDeleteSQLSpdtSoCmpl20510 (?)}", "delete from dtSoCmpl20510 where id = ?", lstComplainIDList.Text.Trim) Then
            RefreshComplainLists()
            txtNewComplain.Text = ""
        End If
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        tlpComplainList.Visible = False
    End Sub

    ''' <summary>
    ''' Lists the complaints saved on orders (dtSoCmplOrd20511) of the location chosen.
    ''' </summary>
    Private Sub btnRefreshComplain_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefreshComplain.Click
        Dim vstrLocation As String = cmbGeneralLocationId.Text.Trim
        ' A blank or "ALL" location becomes "%", which lists the complaints of every location.
        If vstrLocation = "" Or vstrLocation.ToUpper = "ALL" Then vstrLocation = "%"
        dtb2 = FindDataRowsSpOledb(Nothing, "{call spGetSQLdtSoCmplOrd20511Lst (?)}", "select * from dtSoCmplOrd20511 where rxcd like ? order by dt", vstrLocation)
        dv2 = New DataView(dtb2)
        dgrdComplains.DataSource = dv2
    End Sub

    Private Sub cmbGeneralLocation_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbGeneralLocation.SelectedIndexChanged
        ' The list is reloaded on every change, and it reads the location from the ID combo synced
        ' here.
        If cmbGeneralLocation.SelectedIndex < cmbGeneralLocationId.Items.Count Then cmbGeneralLocationId.SelectedIndex = cmbGeneralLocation.SelectedIndex
        btnRefreshComplain_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Shows the order of the complaint chosen in the last order panel.
    ''' </summary>
    Private Sub btnShowOrder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnShowOrder.Click
        If dgrdComplains.CurrentRow Is Nothing OrElse Not dgrdComplains.Columns.Contains("IdOrd") Then Exit Sub
        ' An order id taken from the complaints grid goes to the same panel that the order list
        ' uses.
        ShowOrderInLastOrderPanel(dgrdComplains.CurrentRow.Cells("IdOrd").FormattedValue.ToString)
    End Sub

    Private Sub ToolStripButton4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton4.Click
        tstbtnComplaintsExportXls()
    End Sub

#End Region


#Region "Products and branches out of sales"

    ''' <summary>
    ''' Finds products (dtRtLitm75101) by the field chosen (code or description): with the filter on
    ''' only those that start with the text are listed, otherwise all are listed and the first one
    ''' that starts with it is selected.
    ''' </summary>
    Private Sub btnFindProd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFindProd.Click
        ' Index 1 searches the description, and any other index, including none, searches the
        ' code. IIf returns Object, hence the ToString.
        Dim vstrField As String = IIf(cmbOrdenBusqueda.SelectedIndex = 1, "ItmDs", "itmcd").ToString
        Dim vstrFilter As String = ""
        Try
            ' The whole product table is read on every search, and the filter or positioning is
            ' then done in memory.
            Dim dtItems As DataTable = FindDataRowsSpOledb(Nothing, "{call spGetSQLdtRtLitm75101Lst}", "select itmcd, ItmDs from dtRtLitm75101 order by itmcd")
            ' With the filter box on, "PIZ" in the description field gives "ItmDs like 'PIZ%'".
            ' Quotes in the text are doubled for the filter literal.
            If CheckBox1.Checked And cmbParametroBusqueda.Text.Trim <> "" And dtItems.Columns.Contains(vstrField) Then
                vstrFilter = vstrField & " like '" & cmbParametroBusqueda.Text.Trim.Replace("'", "''") & "%'"
            End If
            ' Slot 3's index column is set to the searched field before the grid is built from it.
            strIndiceTabla(3) = vstrField
            ShowQueryInGrid(3, dtItems, vstrFilter, dgrdBuscarArticulos)
            ' With the filter off, every product is listed and BuscarDataView moves to the first
            ' match. CheckBox4 silences the not-found message.
            If Not CheckBox1.Checked And cmbParametroBusqueda.Text.Trim <> "" And dtb(3).Columns.Contains(vstrField) Then
                clctrl = New ClassDataControles
                If clctrl.BuscarDataView(vstrField, cmbParametroBusqueda.Text, dv(3), dtb(3), dgrdBuscarArticulos) = False And Not CheckBox4.Checked Then
                    MsgBox("Record not found.", MsgBoxStyle.OkOnly)
                End If
            End If
        Catch ex As Exception
            UpdateLog("Error 3706003 " & ex.Message, CurDir.Trim & "\Logfile.txt")
        End Try
    End Sub

    ''' <summary>
    ''' Takes the product chosen in the product list out of sales at a location: its code and
    ''' description go to the out of sales panel.
    ''' </summary>
    Private Sub btnItemOut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnItemOut.Click
        Try
            ' CurrentRowIndex is -1 when the grid has no current row.
            If dgrdBuscarArticulos.CurrentRowIndex < 0 Then
                MsgBox("Please select the product.", MsgBoxStyle.Information)
                Exit Sub
            End If
            ' Columns 0 and 1 of the grid are itmcd and ItmDs, as set by layout slot 3.
            txtItem.Text = dgrdBuscarArticulos.Item(dgrdBuscarArticulos.CurrentRowIndex, 0).ToString.Trim
            txtDescription.Text = dgrdBuscarArticulos.Item(dgrdBuscarArticulos.CurrentRowIndex, 1).ToString.Trim
            txtItemNote.Text = ""
            tlpGrpAddItems.BringToFront()
            tlpGrpAddItems.Top = 5
            tlpGrpAddItems.Left = 5
            tlpGrpAddItems.Visible = True
        Catch ex As Exception
            UpdateLog("Error 3706001 " & ex.Message, CurDir.Trim & "\Logfile.txt")
        End Try
    End Sub

    ''' <summary>
    ''' Puts one product out of sales at location pLocation with note pNote (dtItmout20120).
    ''' </summary>
    Private Function SaveProductOutofSales(ByVal pItem As String, ByVal pDescription As String, ByVal pLocation As String, ByVal pNote As String) As Boolean
        ' The values follow the seven columns in order: ntfyd starts at 0, dt is now and slsmId is
        ' the logged-in user. The Boolean from ExecuteSpOledb is returned to the callers.
        Return ExecuteSpOledb("{call spInsertSQLTabledtItmout20120 (?,?,?,?,?,?,?)}", _
                              "insert into dtItmout20120 (itmcd, itmds, stcd, nte, ntfyd, dt, slsmId) values (?,?,?,?,?,?,?)", _
                              pItem.Trim, pDescription.Trim, pLocation.Trim, pNote.Trim, 0, Now, varSalesmanId.Trim)
    End Function

    Private Sub btnSaveOut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveOut.Click
        If txtItem.Text.Trim = "" Or cmbLocationID.Text.Trim = "" Then
            MsgBox("Please select the product and the location.", MsgBoxStyle.Information)
            Exit Sub
        End If
        ' The panel closes and the list reloads for that location only when the insert reports
        ' success.
        If SaveProductOutofSales(txtItem.Text, txtDescription.Text, cmbLocationID.Text, txtItemNote.Text) Then
            tlpGrpAddItems.Visible = False
            StartQueryProductsOutofSales("", cmbLocationID.Text.Trim)
        End If
    End Sub

    Private Sub btnCancelOut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancelOut.Click
        tlpGrpAddItems.Visible = False
    End Sub

    ''' <summary>
    ''' Takes every product of the product list out of sales at a location.
    ''' </summary>
    Private Sub btnGroupOutALL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGroupOutALL.Click
        ' The products must be listed first, because dtb(3) is the list that is taken out of
        ' sales.
        If dtb(3) Is Nothing OrElse dtb(3).Rows.Count = 0 Then
            MsgBox("Please find the products first.", MsgBoxStyle.Information)
            Exit Sub
        End If
        txtItemNoteAll.Text = ""
        tlpGrpAddAll.BringToFront()
        tlpGrpAddAll.Top = 5
        tlpGrpAddAll.Left = 126
        tlpGrpAddAll.Visible = True
    End Sub

    Private Sub btnSaveOutAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveOutAll.Click
        If cmbLocationIDAll.Text.Trim = "" Or dtb(3) Is Nothing Then
            MsgBox("Please select the location.", MsgBoxStyle.Information)
            Exit Sub
        End If
        ' Each product of the listed copy, which is filtered when the filter box was on, is
        ' inserted one by one. Each insert runs whatever the result of the one before.
        For Each rowItem As DataRow In dtb(3).Rows
            SaveProductOutofSales(RowText(rowItem, "itmcd"), RowText(rowItem, "ItmDs"), cmbLocationIDAll.Text, txtItemNoteAll.Text)
        Next
        tlpGrpAddAll.Visible = False
        StartQueryProductsOutofSales("", cmbLocationIDAll.Text.Trim)
    End Sub

    Private Sub btnCancelOutAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancelOutAll.Click
        tlpGrpAddAll.Visible = False
    End Sub

    Private Sub cmbLocationName_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLocationName.SelectedIndexChanged
        ' The name combo and the ID combo are paired by index, so the ID combo gives the location
        ' code saved.
        If cmbLocationName.SelectedIndex < cmbLocationID.Items.Count Then cmbLocationID.SelectedIndex = cmbLocationName.SelectedIndex
    End Sub

    Private Sub cmbLocationAll_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLocationAll.SelectedIndexChanged
        If cmbLocationAll.SelectedIndex < cmbLocationIDAll.Items.Count Then cmbLocationIDAll.SelectedIndex = cmbLocationAll.SelectedIndex
    End Sub

    Private Sub cmbLocationOutSls_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLocationOutSls.SelectedIndexChanged
        If cmbLocationOutSls.SelectedIndex < cmbLocationIdOutSls.Items.Count Then cmbLocationIdOutSls.SelectedIndex = cmbLocationOutSls.SelectedIndex
        ' Choosing a location lists its products out of sales at once, with no search text.
        StartQueryProductsOutofSales("", cmbLocationIdOutSls.Text.Trim)
    End Sub

    Private Sub btnRefreshOut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefreshOut.Click
        StartQueryProductsOutofSales("", cmbLocationIdOutSls.Text.Trim)
    End Sub

    ''' <summary>
    ''' With the filter on, lists the products out of sales whose code or name starts with the text;
    ''' otherwise selects the first one in the list.
    ''' </summary>
    Private Sub btnfindout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnfindout.Click
        ' With the filter on, or before any list exists, the search goes back to the database with
        ' the text as a prefix. Otherwise the current list is searched in place.
        If chkUsefilterOut.Checked Or dv(4) Is Nothing Then
            StartQueryProductsOutofSales(cmbParameterOut.Text.Trim, cmbLocationIdOutSls.Text.Trim)
            Exit Sub
        End If
        Try
            clctrl = New ClassDataControles
            ' Index 1 of the field combo searches the name, and any other index searches the code.
            If clctrl.BuscarDataView(IIf(cmbOrderFindOut.SelectedIndex = 1, "itmds", "itmcd").ToString, cmbParameterOut.Text, dv(4), dtb(4), dgrdOutofsales) = False Then
                MsgBox("Record not found.", MsgBoxStyle.OkOnly)
            End If
        Catch ex As Exception
            UpdateLog("Error 3706002 " & ex.Message, CurDir.Trim & "\Logfile.txt")
        End Try
    End Sub

    ''' <summary>
    ''' Puts every product out of sales at the location back on sale.
    ''' </summary>
    Private Sub btnDeleteAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDeleteAll.Click
        ' Nothing is listed, so there is nothing to put back on sale.
        If dtb(4) Is Nothing OrElse dtb(4).Rows.Count = 0 Then Exit Sub
        If MsgBox("Put every product of the list back on sale?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Out of sales") = MsgBoxResult.No Then Exit Sub
        For Each rowItem As DataRow In dtb(4).Rows
            ' Each listed row is deleted by its item and location pair, so the same item out of
            ' sales at other locations stays.
            ExecuteSpOledb("{call SpDeletedtItmout20120 (?, ?)}", "delete from dtItmout20120 where itmcd = ? and stcd = ?", RowText(rowItem, "itmcd"), RowText(rowItem, "stcd"))
        Next
        StartQueryProductsOutofSales("", cmbLocationIdOutSls.Text.Trim)
    End Sub

    ''' <summary>
    ''' A whole branch out of sales or back on sale (outsls of the branch, dtIvWhse15111).
    ''' </summary>
    Private Sub BranchOutOfSalesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BranchOutOfSalesToolStripMenuItem.Click
        tlpPanelLocationOutofSales.BringToFront()
        tlpPanelLocationOutofSales.Visible = True
    End Sub

    Private Sub cmbLocationOutOfSales_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLocationOutOfSales.SelectedIndexChanged
        If cmbLocationOutOfSales.SelectedIndex < cmbLocationIDOutOfSales.Items.Count Then cmbLocationIDOutOfSales.SelectedIndex = cmbLocationOutOfSales.SelectedIndex
    End Sub

    Private Sub btnLocationOutofSales_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLocationOutofSales.Click, btnLocationOnSales.Click
        ' Which button sent the event decides the value: 1 takes the branch out of sales and 0
        ' puts it back.
        Dim vintOutOfSales As Integer = IIf(sender Is btnLocationOutofSales, 1, 0)
        ' "ALL" is refused, because only one branch code can be updated at a time.
        If cmbLocationIDOutOfSales.Text.Trim = "" Or cmbLocationIDOutOfSales.Text.Trim.ToUpper = "ALL" Then
            MsgBox("Please select the location.", MsgBoxStyle.Information)
            Exit Sub
        End If
        ' The values follow the "?" in order: outsls, then branch code.
        If ExecuteSpOledb("{call spUpdateSQLdtIvWhse15111OutSls (?,?)}", "update dtIvWhse15111 set outsls = ? where rxcd = ?", vintOutOfSales, cmbLocationIDOutOfSales.Text.Trim) Then
            lblDisplayInfo.Text = cmbLocationOutOfSales.Text.Trim & IIf(vintOutOfSales = 1, " out of sales", " on sales").ToString
        End If
    End Sub

    Private Sub btnCloseLocationOut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCloseLocationOut.Click
        tlpPanelLocationOutofSales.Visible = False
    End Sub

    ''' <summary>
    ''' Ready time of a branch, in minutes (rdyTm of dtIvWhse15111): shown when the branch is chosen,
    ''' changed with Save.
    ''' </summary>
    Private Sub BranchReadyTimeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BranchReadyTimeToolStripMenuItem.Click
        tlpPanelReadyTime.BringToFront()
        tlpPanelReadyTime.Top = 186
        tlpPanelReadyTime.Left = 396
        tlpPanelReadyTime.Visible = True
    End Sub

    Private Sub cmbLocationRdyTm_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLocationRdyTm.SelectedIndexChanged
        If cmbLocationRdyTm.SelectedIndex < cmbLocationIdRdyTm.Items.Count Then cmbLocationIdRdyTm.SelectedIndex = cmbLocationRdyTm.SelectedIndex
    End Sub

    Private Sub cmbLocationIdRdyTm_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLocationIdRdyTm.SelectedIndexChanged
        ' A blank or "ALL" branch clears the box. Otherwise the branch's stored ready time is
        ' shown.
        If cmbLocationIdRdyTm.Text.Trim = "" Or cmbLocationIdRdyTm.Text.Trim.ToUpper = "ALL" Then
            txtReadyTime.Text = ""
        Else
            txtReadyTime.Text = FindStoresReadyTimeInformations(cmbLocationIdRdyTm.Text.Trim)
        End If
    End Sub

    Private Sub btnSaveRd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveRd.Click
        ' The ready time must be numeric, and CInt rounds a decimal such as "12.5" to 12.
        If cmbLocationIdRdyTm.Text.Trim = "" Or cmbLocationIdRdyTm.Text.Trim.ToUpper = "ALL" Or Not IsNumeric(txtReadyTime.Text.Trim) Then
            MsgBox("Please select the location and the ready time.", MsgBoxStyle.Information)
            Exit Sub
        End If
        If ExecuteSpOledb("{call spUpdateSQLdtIvWhse15111RdyTm (?,?)}", "update dtIvWhse15111 set rdyTm = ? where rxcd = ?", CInt(txtReadyTime.Text.Trim), cmbLocationIdRdyTm.Text.Trim) Then
            lblDisplayInfo.Text = "Ready time saved"
        End If
    End Sub

    Private Sub btnCloseRd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCloseRd.Click
        tlpPanelReadyTime.Visible = False
    End Sub

#End Region


#Region "End of day"

    ''' <summary>
    ''' End of day by steps: the dates, the steps already done (checked) and one button per step.
    ''' </summary>
    Private Sub EndOfDayToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EndOfDayToolStripMenuItem.Click
        ' The progress list and the count are cleared each time the panel opens.
        lstCloseProgress.Items.Clear()
        lblCount.Text = ""
        tlpCloseBySteps.BringToFront()
        tlpCloseBySteps.Top = 100
        tlpCloseBySteps.Left = 396
        tlpCloseBySteps.Visible = True
    End Sub

    ''' <summary>
    ''' End of day of a range of dates at once (Start), as imported into the cloud database.
    ''' </summary>
    Private Sub ImportFromAzureToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImportFromAzureToolStripMenuItem.Click
        tlpEndofDay.BringToFront()
        tlpEndofDay.Visible = True
    End Sub

    Private Function EndOfDayDateIni() As String
        ' Both ends are passed to the end-of-day steps as yyyyMMdd strings.
        Return dtpEndofDateIni.Value.ToString("yyyyMMdd")
    End Function

    Private Function EndOfDayDateFin() As String
        Return dtpEndofDateFin.Value.ToString("yyyyMMdd")
    End Function

    ''' <summary>
    ''' Runs every step of the end of day not done yet for the dates pDateIni to pDateFin
    ''' (yyyyMMdd): queue calls (each call, or the range at once with Batch), sales headers, sales
    ''' details, login times and skills, recorded calls, and last the emptying of the working
    ''' tables.
    ''' </summary>
    Private Sub RunEndOfDay(ByVal pDateIni As String, ByVal pDateFin As String)
        lstCloseProgress.Items.Clear()
        ' A step runs only while its check box is clear, and nothing here ticks the boxes. With
        ' only the queue step ticked, the sales headers, sales details, logins and recordings run,
        ' and the queue step does not.
        If Not chkCloseQueueClls.Checked Then
            ' Batch moves the whole range in one call, and the other choice moves the calls one by
            ' one.
            If rdbBatch.Checked Then
                StartEndofDayQueueRecords(pDateIni, pDateFin)
            Else
                StartEndofDayQueueRecords_Trx(pDateIni, pDateFin)
            End If
        End If
        If Not chkCloseSalesHeaders.Checked Then StartEndofDayOrderHeader_Trx(pDateIni, pDateFin)
        If Not chkCloseSalesDetails.Checked Then StartEndofDayOrderDetails_Trx(pDateIni, pDateFin)
        ' Login times and skill tables share one check box and run together.
        If Not chkCLoginDetails.Checked Then
            StartEndofDayLoginTime_Trx(pDateIni, pDateFin)
            StartEndofDaySkillTables_Trx(pDateIni, pDateFin)
        End If
        If Not chkCloseCallRecords.Checked Then StartEndofDayCallRecords(pDateIni, pDateFin)
        ' The tables are emptied only when their own box is clear and queue calls, sales headers
        ' and sales details are all ticked. Because this routine never ticks them, those three
        ' must already have been marked done before the run.
        If Not chkCEmptyTables.Checked And chkCloseQueueClls.Checked And chkCloseSalesHeaders.Checked And chkCloseSalesDetails.Checked Then
            StartEndofDayDeleteTableRecords_Trx(pDateIni, pDateFin)
        End If
        ' The final line is added however the steps above ended.
        lstCloseProgress.Items.Add("End of day done.")
    End Sub

    Private Sub cmdCloseAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCloseAll.Click
        If MsgBox("Start the end of day from " & dtpEndofDateIni.Value.ToShortDateString & " to " & dtpEndofDateFin.Value.ToShortDateString & "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "End of day") = MsgBoxResult.No Then Exit Sub
        ' This button takes its dates from the pickers of the step panel.
        RunEndOfDay(EndOfDayDateIni(), EndOfDayDateFin())
    End Sub

    Private Sub btnEndofDay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEndofDay.Click
        If MsgBox("Start the end of day from " & dtpEndofDateImportIni.Value.ToShortDateString & " to " & dtpEndofDateImportFin.Value.ToShortDateString & "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "End of day") = MsgBoxResult.No Then Exit Sub
        ' The import panel supplies its own dates, but the check boxes of the step panel still
        ' decide which steps run.
        RunEndOfDay(dtpEndofDateImportIni.Value.ToString("yyyyMMdd"), dtpEndofDateImportFin.Value.ToString("yyyyMMdd"))
        MsgBox("End of day done.", MsgBoxStyle.Information)
    End Sub

    Private Sub btnEndofDateClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEndofDateClose.Click
        tlpEndofDay.Visible = False
    End Sub

    Private Sub btnCloseEndofDayParts_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCloseEndofDayParts.Click
        tlpCloseBySteps.Visible = False
    End Sub

    Private Sub btnEQClls_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEQClls.Click
        ' The Batch choice applies to this button in the same way as in RunEndOfDay.
        If rdbBatch.Checked Then
            StartEndofDayQueueRecords(EndOfDayDateIni(), EndOfDayDateFin())
        Else
            StartEndofDayQueueRecords_Trx(EndOfDayDateIni(), EndOfDayDateFin())
        End If
    End Sub

    Private Sub btnEShdrs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEShdrs.Click
        StartEndofDayOrderHeader_Trx(EndOfDayDateIni(), EndOfDayDateFin())
    End Sub

    Private Sub btnESDtls_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnESDtls.Click
        StartEndofDayOrderDetails_Trx(EndOfDayDateIni(), EndOfDayDateFin())
    End Sub

    Private Sub btnELDtls_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnELDtls.Click
        StartEndofDayLoginTime_Trx(EndOfDayDateIni(), EndOfDayDateFin())
        StartEndofDaySkillTables_Trx(EndOfDayDateIni(), EndOfDayDateFin())
    End Sub

    Private Sub btnECllRecords_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnECllRecords.Click
        StartEndofDayCallRecords(EndOfDayDateIni(), EndOfDayDateFin())
    End Sub

    ''' <summary>
    ''' The working tables are emptied only after the queue calls and the sales have been moved.
    ''' </summary>
    Private Sub btnEmptyTbls_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEmptyTbls.Click
        ' The same rule applies as in RunEndOfDay: queue calls and both sales steps must be ticked
        ' as done.
        If Not (chkCloseQueueClls.Checked And chkCloseSalesHeaders.Checked And chkCloseSalesDetails.Checked) Then
            MsgBox("Please close the queue calls and the sales first.", MsgBoxStyle.Information)
            Exit Sub
        End If
        StartEndofDayDeleteTableRecords_Trx(EndOfDayDateIni(), EndOfDayDateFin())
    End Sub

    ''' <summary>
    ''' A step checked as done cannot be run again from its button; clearing the check allows it.
    ''' </summary>
    Private Sub chkCloseStep_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkCloseQueueClls.CheckedChanged, chkCloseSalesHeaders.CheckedChanged, _
        chkCloseSalesDetails.CheckedChanged, chkCLoginDetails.CheckedChanged, chkCloseCallRecords.CheckedChanged, chkCEmptyTables.CheckedChanged
        Dim vchkStep As CheckBox = CType(sender, CheckBox)
        ' The box and the button are paired by position in the two arrays. chkCloseSalesDetails at
        ' index 2 picks btnESDtls. The Object array is cast back to Button.
        Dim vbtnStep As Button = CType(New Object() {btnEQClls, btnEShdrs, btnESDtls, btnELDtls, btnECllRecords, btnEmptyTbls}( _
            Array.IndexOf(New CheckBox() {chkCloseQueueClls, chkCloseSalesHeaders, chkCloseSalesDetails, chkCLoginDetails, chkCloseCallRecords, chkCEmptyTables}, vchkStep)), Button)
        vbtnStep.Enabled = Not vchkStep.Checked
    End Sub

#End Region

#Region "Queue statistics and second queue"

    ''' <summary>
    ''' Shows the statistics of the queue chosen, by the period chosen: for the dates chosen when
    ''' Enable is on, for today otherwise.
    ''' </summary>
    Private Sub btnShowQStatistics_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnShowQStatistics.Click
        ' Without Enable, the start, end and time are all today at midnight.
        Dim vdteIni As Date = Today
        Dim vdteFin As Date = Today
        Dim vdteTime As Date = Today
        If chkEnableQS.Checked Then
            vdteIni = dtpInitDateQS.Value.Date
            vdteFin = dtpEndDateQS.Value.Date
            vdteTime = dtpInitTimeQS.Value
        End If
        ' A period must be chosen before any statistics are read.
        If cmbQueueRangeBy.Text.Trim = "" Then
            MsgBox("Please select the period.", MsgBoxStyle.Information)
            Exit Sub
        End If
        ' The wait cursor covers the reading of the statistics, and the default cursor returns
        ' afterwards.
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        FillQueueStatistic(vdteIni, vdteFin, vdteTime, cmbQueueRangeBy.Text.Trim, cmbQueueStatistics.Text.Trim)
        System.Windows.Forms.Cursor.Current = Cursors.Default
    End Sub

    Private Sub chkEnableQS_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkEnableQS.CheckedChanged
        ' The pickers can be used only with Enable on. With it off, btnShowQStatistics_Click
        ' ignores their values.
        dtpInitDateQS.Enabled = chkEnableQS.Checked
        dtpEndDateQS.Enabled = chkEnableQS.Checked
        dtpInitTimeQS.Enabled = chkEnableQS.Checked
    End Sub

    ''' <summary>
    ''' The end date of the statistics is never before the start date.
    ''' </summary>
    Private Sub dtpInitDateQS_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dtpInitDateQS.ValueChanged
        ' Moving the start past the end pulls the end along to the same value. Nothing here stops
        ' the end itself from being moved earlier.
        If dtpEndDateQS.Value.Date < dtpInitDateQS.Value.Date Then dtpEndDateQS.Value = dtpInitDateQS.Value
    End Sub

    Private Sub QueueForwardToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles QueueForwardToolStripMenuItem.Click
        tlpSecondQueueEnabled.BringToFront()
        tlpSecondQueueEnabled.Top = 186
        tlpSecondQueueEnabled.Left = 396
        tlpSecondQueueEnabled.Visible = True
    End Sub

    ''' <summary>
    ''' Second queue: the waiting calls of the queue chosen are listed (and can be handed to the
    ''' agents) instead of those of the user's own queue, until Stop.
    ''' </summary>
    Private Sub btnStartSecondQueue_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStartSecondQueue.Click
        If cmbSecondQueue.Text.Trim = "" Then
            MsgBox("Please select the queue.", MsgBoxStyle.Information)
            Exit Sub
        End If
        ' The monitored group is switched to the chosen queue, and Timer3 then lists its waiting
        ' calls on each tick.
        gvstrGralUserLoggedInEnployeeGroupMonitoring = cmbSecondQueue.Text.Trim
        dgrdListQueueTime.Rows.Clear()
        Timer3.Enabled = True
        lblDisplayInfo.Text = "Queue: " & cmbSecondQueue.Text.Trim
    End Sub

    Private Sub btnStopSecondQueue_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStopSecondQueue.Click
        Timer3.Enabled = False
        ' Stop returns to the user's own group and lists its queue once right away, since Timer3
        ' no longer does.
        gvstrGralUserLoggedInEnployeeGroupMonitoring = gvstrGralUserLoggedInEnployeeGroup.Trim
        dgrdListQueueTime.Rows.Clear()
        FillListQueueTimeStatus_DS()
        lblDisplayInfo.Text = "Queue: " & gvstrGralUserLoggedInEnployeeGroupMonitoring
    End Sub

    Private Sub cmdCloseSecondQueue_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCloseSecondQueue.Click
        tlpSecondQueueEnabled.Visible = False
    End Sub

#End Region

#Region "Recordings, exports and supervision"

    Private Sub chkusedatetime_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkusedatetime.CheckedChanged
        ' The time pickers count only with the box ticked, because QueryPeriod otherwise uses
        ' whole days.
        dtpInitTime.Enabled = chkusedatetime.Checked
        dtpEndTime.Enabled = chkusedatetime.Checked
    End Sub

    Private Sub chkusedatetimeQ_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkusedatetimeQ.CheckedChanged
        dtpInitTimeQ.Enabled = chkusedatetimeQ.Checked
        dtpEndTimeQ.Enabled = chkusedatetimeQ.Checked
    End Sub

    ''' <summary>
    ''' Moves the recording being played 5 seconds forward or back.
    ''' </summary>
    Private Sub txtButtonForward_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtButtonForward.Click
        ' The recording moves 5 seconds forward here and 5 seconds back on the rewind button.
        ForwardBackgroundSound(5)
    End Sub

    Private Sub txtButtonRewind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtButtonRewind.Click
        RewindBackgroundSound(5)
    End Sub

    ''' <summary>
    ''' Exports the queue calls listed to a workbook in a folder the user picks: titles in row 1,
    ''' the calls below.
    ''' </summary>
    Private Sub tstbtnCallQueueExportXls_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tstbtnCallQueueExportXls.Click
        Dim fldrdlg As New FolderBrowserDialog
        Try
            ' With no queue calls listed there is nothing to export.
            If dtb(1) Is Nothing OrElse dtb(1).Rows.Count = 0 Then Exit Sub
            fldrdlg.ShowNewFolderButton = True
            If fldrdlg.ShowDialog <> DialogResult.OK Then Exit Sub
            Dim xlApp As New Microsoft.Office.Interop.Excel.Application
            ' A new workbook is created and its first sheet is filled.
            Dim excelWorkbook As Microsoft.Office.Interop.Excel.Workbook = xlApp.Workbooks.Add(System.Reflection.Missing.Value)
            Dim excelWorksheet As Microsoft.Office.Interop.Excel.Worksheet = excelWorkbook.Sheets(1)
            ' The field and title lists come from layout slot 1, with the trailing comma trimmed
            ' so there is no empty last entry. They are paired by position, 14 each.
            Dim vstrFields() As String = strCamposTabla(1).TrimEnd(","c).Split(","c)
            Dim vstrTitles() As String = strTitulosColumnasTabla(1).TrimEnd(","c).Split(","c)
            ' Titles go in row 1 and data from row 2, in the order of dv(1). Field index 2, CllTp,
            ' lands in column C, which is vintCol + 1 = 3.
            For vintCol As Integer = 0 To vstrFields.Length - 1
                excelWorksheet.Cells(1, vintCol + 1) = vstrTitles(vintCol)
                For vintRow As Integer = 0 To dv(1).Count - 1
                    ' A field that the table lacks leaves its column holding only the title.
                    If dtb(1).Columns.Contains(vstrFields(vintCol)) Then
                        excelWorksheet.Cells(vintRow + 2, vintCol + 1) = dv(1)(vintRow)(vstrFields(vintCol)).ToString.Trim
                    End If
                Next
            Next
            Try
                ' The file is named "qrpt" followed by the time as yyyyMMddHHmmss, 14 digits, with
                ' the .xlsx extension, in the chosen folder.
                excelWorksheet.SaveAs(fldrdlg.SelectedPath & "\" & "qrpt" & Now.ToString("yyyyMMddHHmmss") & ".xlsx")
            Catch ex As Exception
                UpdateLog("Error 3707001 " & ex.Message, CurDir.Trim & "\Logfile.txt")
                MsgBox(ex.Message, MsgBoxStyle.Critical)
            End Try
            ' The workbook is closed without saving again and Excel is quit, both after a
            ' successful save and after a failed one.
            excelWorkbook.Close(False)
            xlApp.Quit()
        Catch ex As Exception
            UpdateLog("Error 3707001 " & ex.Message, CurDir.Trim & "\Logfile.txt")
        End Try
    End Sub

    ''' <summary>
    ''' Takes the call of the agent supervised and cuts the agent out of it.
    ''' </summary>
    Private Sub tstbtnIntercept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tstbtnIntercept.Click
        If txtHostnameSelected.Text.Trim = "" Then
            MsgBox("Please select the agent", MsgBoxStyle.Critical)
            Exit Sub
        End If
        ' The agent's host name is placed in vstrHostName before cmdTakeCallCut runs.
        vstrHostName = txtHostnameSelected.Text.Trim
        cmdTakeCallCut()
    End Sub

    ''' <summary>
    ''' Sends the agent supervised to a break (coaching row with enbld 3).
    ''' </summary>
    Private Sub tstbtnEndSession_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tstbtnEndSession.Click
        If txtHostnameSelected.Text.Trim = "" Then
            MsgBox("Please select the agent", MsgBoxStyle.Critical)
            Exit Sub
        End If
        ' The break is sent to the agent's host with a coaching state of 3. The message below
        ' names the agent from txtUserSelected.
        StartAgentCoaching(txtHostnameSelected.Text.Trim, "", 0, 3)
        lblDisplayInfo.Text = "Break sent to " & txtUserSelected.Text.Trim
    End Sub

#End Region


End Class
