' Rebuilds the call-status grid from the table of users who are not off line, reading the rows
' through either an ODBC stored procedure or a plain OLE DB SELECT, chosen by
' m_gvintWorkingDatabaseType_SQLServer_Access. Each row's columns are copied into locals and
' counted into an online total and an idle total. The row is then merged into dgrdListCallStatus,
' keyed by the extension in column 4, with an icon picked from the status text. The two reader
' loops are near copies: the ODBC loop fills fourteen cells per new row and the OLE DB loop fills
' seven, so a change to the row layout has to be made in both. After reading, the totals are
' written to the form-level predictive counters, the total label is set, and ShowUserStatusCount
' recounts the grid.
Imports miroZa.Modgrl
Imports System.Runtime.InteropServices
Imports System.Data.OleDb
Imports System.Data.Odbc
Imports System.ComponentModel
Imports System.IO.StreamReader
Imports Microsoft.VisualBasic.DateAndTime
Imports miroZa.ModuloConexion
Imports miroZa.ModuloVariables
Imports miroZa.EvviTixVariables
Imports System.Runtime.InteropServices.Marshal

Imports System.Convert
Imports System.Data
Imports System.Drawing
Imports System.Windows.Forms
Imports System.Threading.Thread
Imports System.Data.SqlClient
Imports System.Net.Sockets
Imports System.Text.ASCIIEncoding
Imports System.Drawing.Text
Imports System.Configuration
Imports System.Security.Cryptography
Imports System.Globalization.CultureInfo
Imports System
Imports Microsoft.Office.Interop

Partial Public Class frmCMS
    Inherits System.Windows.Forms.Form

#Region "Variables"
#End Region

#Region "Procedures and Functions"

    ''' <summary>
    ''' Runs as one pass: reset the counters, pick the company filter, clear the grid, read every
    ''' returned row, then publish the totals. Rows are matched only against rows added earlier in
    ''' the same pass, because the grid is emptied first.
    ''' </summary>
    Sub RefreshCalculatedVariablesAndStatus()
        ' Raised for the duration of the refresh and lowered near the end, after the totals are
        ' published. The early Exit Sub taken when the company parameter cannot be added leaves it
        ' raised.
        vboolShowStatusCallStationRunning = True

        Dim vintCntFrmScrn As Integer
        Dim vboolFound As Boolean
        Dim vintTotalUsers As Integer
        Dim lngTmeLstActQlsd As Long = 0
        Dim vintCntExtns As Integer = 0
        vintCntFrmScrn = 0
        vintTotalUsers = 0

        Dim strSQL As String
        Dim DtRcrdLockTsk As OdbcDataReader 'SQLServer ODBC
        Dim DtLockStts As OleDbDataReader 'MySQL OLEDB
        Dim strSqlMysql As String

        Dim vboolShowExtns As Boolean
        Dim is_pass As Boolean
        Dim SveCllSssnId As Boolean
        Dim user_is_online As Boolean
        Dim boolPredIsAmongAgents As Boolean
        Dim call_id As String
        Dim vintNmbrExtnsInUsePredictive As Integer
        Dim vintNmbrExtnsInUse As Integer
        Dim call_date As Date
        Dim TimeNow As DateTime
        Dim call_group As String
        Dim user_hostname As String
        Dim vintRow As Integer = -1
        SveCllSssnId = False
        Dim valusr1 As Integer
        Dim idxLine As Integer = 0
        vintNmbrExtnsInUse = 0
        vintNmbrExtnsInUsePredictive = 0
        Dim user_ip_address As String
        Dim boolFalseAdded As Boolean
        Dim ActivaLaRutinaConVSP As Boolean
        Dim vvarSAcd As String
        Dim strFields As String
        Dim strWhere As String
        Dim user_account As String
        Dim call_talk_len As String
        Dim user_state As String
        Dim call_date_str As String
        Dim vstExtns As String
        Dim user_phone_number As String
        Dim varPlefix As String = ""
        vboolFound = False
        strSQL = ""
        user_state = ""
        user_account = ""
        Dim user_full_name As String
        Dim vvarTelphCallerNumber As String
        Dim vvarSlsmIdTemp As String
        Dim valosrtd As String = ""
        call_date_str = ""

        ' Both counters start from zero on every refresh, so the idle limit below applies to a
        ' single pass and not to a running total across refreshes.
        vAuxCONtimePromDurPorCallSessPredCounter = 0
        vintAcdNumberofUservalidtologinCounter = 0
        ' A zero limit is treated as unset and replaced by 16. A limit of 16 lets the idle counter
        ' climb to 17 before both the idle count and the grid display stop (see the idle check in
        ' the reader loop).
        If m_gvintAcdNumberofUservalidtologin = 0 Then
            m_gvintAcdNumberofUservalidtologin = 16
        End If

        ' ReDim without Preserve replaces the array with a new two-element one (indexes 0 and 1),
        ' dropping whatever it held before.
        ReDim vArrayTalkTimeBySeccionCalls(1)

        vvarSlsmIdTemp = ""
        vvarSAcd = ""
        call_id = ""
        boolFalseAdded = False
        Dim call_status As String = ""
        ActivaLaRutinaConVSP = False
        user_hostname = ""
        Dim call_session_id As String = ""
        call_group = ""
        user_ip_address = ""

        TimeNow = Now()

        is_pass = False

        user_full_name = ""
        vstExtns = ""
        user_phone_number = ""
        call_talk_len = ""

        valusr1 = 0

        ' Company filtering is wanted only when m_vboolEnabledCompanyID is set. It is switched off
        ' below when no company can be read from the combo boxes.
        boolPredIsAmongAgents = m_vboolEnabledCompanyID

        Try
            ' The ID combo is kept index-aligned with the visible company combo, so its text at
            ' the same index is taken as the company number.
            If cmbCompanySelected.Items.Count > 0 Then
                cmbCompanySelectedID.SelectedIndex = cmbCompanySelected.SelectedIndex
                ' Assigning the text to an Integer converts it implicitly. Non-numeric text
                ' throws, the catch turns filtering off, and the call falls back to the unfiltered
                ' procedure.
                valusr1 = cmbCompanySelectedID.Text.Trim
            Else
                boolPredIsAmongAgents = False
            End If
        Catch ex As Exception
            boolPredIsAmongAgents = False
        End Try

        vstExtns = ""

        ' Emptying the grid first means the lookup by extension later on only finds rows added
        ' earlier in this same pass, never rows left over from a previous refresh.
        dgrdListCallStatus.Rows.Clear()

        vintCntFrmScrn = 4
        vintNmbrExtnsInUse = 0
        vintNmbrExtnsInUsePredictive = 0

        valosrtd = ""

        vintCntFrmScrn = 5

        vboolShowExtns = False

        strFields = "*"
        ' Excludes rows whose sttus is 'Off line' and rows whose Oln is zero. This WHERE clause is
        ' used only on the OLE DB path; the stored procedures used on the ODBC path apply their
        ' own selection.
        strWhere = " where sttus <> 'Off line' "
        strWhere = strWhere & " and Oln <> 0"

        vintCntFrmScrn = 12
        ' Trim removes the leading space of the WHERE text. The resulting query is Select * from
        ' dtLmSttn70101 where sttus <> 'Off line'  and Oln <> 0.
        strSqlMysql = "Select " & strFields & " from dtLmSttn70101 " & strWhere.Trim()

        Dim cmd As Odbc.OdbcCommand 'SQLServer ODBC
        Dim param As Odbc.OdbcParameter
        Dim CmdMysql As OleDbCommand 'MySQL OLEDB
        Dim intStsCll As Integer
        Dim cntFndUsrPnl As Integer

        Try
            Dim dtNow As DateTime

            'Changes connection string  depending on the type of 
            'database server we have.
            If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
                ' The company-filtered procedure takes one placeholder, which is bound to valusr1
                ' below. The other procedure is called with no arguments.
                If boolPredIsAmongAgents = True Then
                    strSQL = "{call spGetSQLAgentsttsSttn70101ForAcdr3VWR4Cpny (?)}"
                Else
                    strSQL = "{call spGetSQLAgentsttsSttn70101ForAcdr3VWR4 }"
                End If

                ' Uses the shared connection sqlConncnConEvviTix, which is opened here and closed
                ' again on both the success and the failure path. If it is already open when this
                ' runs, Open throws and the error is logged as 1001003.
                cmd = New Odbc.OdbcCommand(strSQL, sqlConncnConEvviTix)
                cmd.CommandType = CommandType.StoredProcedure
                Try
                    If boolPredIsAmongAgents = True Then
                        param = cmd.Parameters.Add("@CpnyID", OdbcType.Int)
                        param.Value = valusr1
                    End If
                Catch ex As Exception
                    ' Leaving here skips the read and the publishing of totals at the end, so the
                    ' grid stays empty and the label and counters keep their previous values.
                    cmd.Dispose()
                    Exit Sub
                End Try

                Try
                    sqlConncnConEvviTix.Open()
                    DtRcrdLockTsk = cmd.ExecuteReader
                    vintCntFrmScrn = 4
                    If DtRcrdLockTsk.HasRows Then
                        vintCntFrmScrn = 9

                        While DtRcrdLockTsk.Read()
                            ' Every online row counts toward vintNmbrExtnsInUse whatever its
                            ' status. For example, three online rows with statuses idle, busy and
                            ' wrap-up add 3. The comparison with True is late-bound against the
                            ' raw column value.
                            If (Not String.IsNullOrEmpty(DtRcrdLockTsk("oln").ToString.Trim) AndAlso DtRcrdLockTsk("oln") = True) Then
                                vintNmbrExtnsInUse = vintNmbrExtnsInUse + 1
                                ActivaLaRutinaConVSP = True
                            Else
                                ActivaLaRutinaConVSP = False
                            End If

                            vintCntFrmScrn = 27
                            ' A DBNull column turns into an empty string through ToString, so
                            ' IsNullOrEmpty handles both null and blank values. Every field below
                            ' follows the same pattern and falls back to an empty string.
                            If Not String.IsNullOrEmpty(DtRcrdLockTsk("slsmn").ToString()) Then
                                vvarSAcd = DtRcrdLockTsk("slsmn").ToString().Trim()
                            Else
                                vvarSAcd = ""
                            End If

                            vintCntFrmScrn = 28
                            If Not String.IsNullOrEmpty(DtRcrdLockTsk("slsmid").ToString()) Then
                                vvarSlsmIdTemp = DtRcrdLockTsk("slsmid").ToString().Trim()
                            Else
                                vvarSlsmIdTemp = ""
                            End If

                            vintCntFrmScrn = 29
                            If Not String.IsNullOrEmpty(DtRcrdLockTsk("ph").ToString()) Then
                                vvarTelphCallerNumber = DtRcrdLockTsk("ph").ToString().Trim()
                            Else
                                vvarTelphCallerNumber = ""
                            End If

                            vintCntFrmScrn = 30
                            If Not String.IsNullOrEmpty(DtRcrdLockTsk("nm").ToString()) Then
                                user_full_name = DtRcrdLockTsk("nm").ToString().Trim()
                            Else
                                user_full_name = ""
                            End If

                            vintCntFrmScrn = 34
                            If Not String.IsNullOrEmpty(DtRcrdLockTsk("hstnm").ToString()) Then
                                user_hostname = DtRcrdLockTsk("hstnm").ToString().Trim()
                            Else
                                user_hostname = ""
                            End If

                            ' A row counts as free only when its status is idle, it is online, it
                            ' has an extension, and the idle counter has not yet passed the limit.
                            ' With the limit at 16, the counter can reach 17; after that, no
                            ' further rows are counted as free and none are shown.
                            If (Not String.IsNullOrEmpty(DtRcrdLockTsk("sttus").ToString()) AndAlso DtRcrdLockTsk("sttus").ToString().Trim().ToLower() = "idle" AndAlso Not String.IsNullOrEmpty(DtRcrdLockTsk("oln").ToString()) AndAlso CBool(DtRcrdLockTsk("oln").ToString()) = True AndAlso vintAcdNumberofUservalidtologinCounter <= m_gvintAcdNumberofUservalidtologin) Then
                                vintCntFrmScrn = 29
                                If Not String.IsNullOrEmpty(DtRcrdLockTsk("usrExt").ToString()) Then
                                    vintCntFrmScrn = 30
                                    ' vintNmbrExtnsInUsePredictive and the idle counter rise
                                    ' together, so inside one pass the free count equals the
                                    ' number of idle rows accepted so far.
                                    vintNmbrExtnsInUsePredictive = vintNmbrExtnsInUsePredictive + 1
                                    vintAcdNumberofUservalidtologinCounter = vintAcdNumberofUservalidtologinCounter + 1

                                    vintCntFrmScrn = 40
                                End If
                                vintCntFrmScrn = 41
                            End If

                            vintCntFrmScrn = 43
                            If Not String.IsNullOrEmpty(DtRcrdLockTsk("Cab").ToString()) Then
                                call_id = DtRcrdLockTsk("Cab").ToString().Trim()
                            Else
                                call_id = ""
                            End If

                            vintCntFrmScrn = 44
                            vintCntFrmScrn = 45
                            If Not String.IsNullOrEmpty(DtRcrdLockTsk("sttus").ToString()) Then
                                call_status = DtRcrdLockTsk("sttus").ToString().Trim()
                            Else
                                call_status = ""
                            End If

                            ' The extension becomes the grid key: it is written to column 4 and
                            ' compared against that column to decide between adding a row and
                            ' updating one.
                            If Not String.IsNullOrEmpty(DtRcrdLockTsk("usrExt").ToString()) Then
                                call_session_id = DtRcrdLockTsk("usrExt").ToString().Trim()
                            Else
                                call_session_id = ""
                            End If

                            vintCntFrmScrn = 46
                            If Not String.IsNullOrEmpty(DtRcrdLockTsk("hstnm").ToString()) Then
                                user_hostname = DtRcrdLockTsk("hstnm").ToString().Trim()
                            Else
                                user_hostname = ""
                            End If

                            vintCntFrmScrn = 48
                            If Not String.IsNullOrEmpty(DtRcrdLockTsk("IpAddr").ToString()) Then
                                user_ip_address = DtRcrdLockTsk("IpAddr").ToString().Trim()
                            Else
                                user_ip_address = ""
                            End If

                            vintCntFrmScrn = 49
                            If Not String.IsNullOrEmpty(DtRcrdLockTsk("GrpNm").ToString()) Then
                                ' The group name is stored untrimmed here and trimmed only when
                                ' the row's cells are created.
                                call_group = DtRcrdLockTsk("GrpNm").ToString()
                            Else
                                call_group = ""
                            End If

                            vintCntFrmScrn = 50
                            ' A dt value is converted with CDate and shown as day/month/year. When
                            ' dt is missing, today's date is shown instead, so the date cell is
                            ' never blank.
                            If Not String.IsNullOrEmpty(DtRcrdLockTsk("dt").ToString()) Then
                                call_date = CDate(DtRcrdLockTsk("dt"))
                                call_date_str = call_date.ToString("dd/MM/yyyy")
                            Else
                                dtNow = Now()
                                call_date_str = dtNow.ToString("dd/MM/yyyy")
                            End If

                            If Not String.IsNullOrEmpty(DtRcrdLockTsk("sttus").ToString()) Then
                                user_state = DtRcrdLockTsk("sttus").ToString().Trim()
                            Else
                                user_state = ""
                            End If

                            If Not String.IsNullOrEmpty(DtRcrdLockTsk("slsmn").ToString()) Then
                                user_account = DtRcrdLockTsk("slsmn").ToString().Trim()
                            Else
                                user_account = ""
                            End If

                            If Not String.IsNullOrEmpty(DtRcrdLockTsk("oln").ToString()) Then
                                user_is_online = CBool(DtRcrdLockTsk("oln"))
                            Else
                                user_is_online = False
                            End If

                            vintCntFrmScrn = 56
                            If Not String.IsNullOrEmpty(DtRcrdLockTsk("clldur").ToString()) Then
                                ' Keeps the last five characters of the duration. For example,
                                ' 00:03:25 becomes 03:25, and a value shorter than five characters
                                ' is kept whole.
                                call_talk_len = Microsoft.VisualBasic.Right(DtRcrdLockTsk("clldur").ToString().Trim(), 5)
                            Else
                                call_talk_len = ""
                            End If

                            ' The check runs after the idle counter may have been bumped for this
                            ' same row. The row whose slsmid equals varSalesmanId is never shown,
                            ' although it is still counted in the totals above.
                            If vintAcdNumberofUservalidtologinCounter <= m_gvintAcdNumberofUservalidtologin And Not vvarSlsmIdTemp.Trim() = varSalesmanId.Trim() Then
                                vintCntFrmScrn = 57
                                SveCllSssnId = False
                                intStsCll = 0
                                idxLine = -1
                                'Validando si existe en el al DataGrid justo al iniciar el recorrido para validar todos los usuarios...
                                Try
                                    ' Scans the rows already in the grid for the same extension.
                                    ' Because the grid was cleared at the start, a hit means an
                                    ' earlier row of this result set shares the extension,
                                    ' including two rows that both have an empty one.
                                    For intStsCll = 0 To dgrdListCallStatus.RowCount - 1
                                        ' Selects each row as it is scanned. What stays selected
                                        ' after the loop depends on the grid's selection settings.
                                        dgrdListCallStatus.Rows.Item(intStsCll).Selected = True

                                        ' The match ignores case and surrounding spaces. A cell
                                        ' whose value is Nothing makes ToString throw; the catch
                                        ' logs Error 90168, and because no match was recorded the
                                        ' row is then added as a new one.
                                        If dgrdListCallStatus.Rows.Item(intStsCll).Cells(4).Value.ToString.ToUpper.Trim = call_session_id.ToUpper.Trim Then
                                            SveCllSssnId = True
                                            idxLine = intStsCll
                                            Exit For
                                        End If
                                    Next

                                Catch ex As Exception
                                    Modgrl.UpdateLog("Error 90168 " & ex.Message, CurDir$().Trim & "\" & "Logfile.txt")
                                End Try

                                ' The image cell is never placed in the grid. It only carries the
                                ' chosen image, which is copied into column 1 of the target row.
                                Dim imgcell As New DataGridViewImageCell
                                Dim statuslbldgrdLstLstAcd As String

                                Try
                                    ' The icon is chosen from the raw status before the duration
                                    ' suffix is appended below, so a status like Busy [03:25]
                                    ' still maps to the busy icon. Any status not listed gets the
                                    ' same icon as idle.
                                    statuslbldgrdLstLstAcd = LCase(user_state)

                                    Select Case statuslbldgrdLstLstAcd
                                        Case "idle"
                                            imgcell.Value = My.Resources.ResourceManager.GetObject("User")
                                        Case "busy"
                                            imgcell.Value = My.Resources.ResourceManager.GetObject("Receptionist")
                                        Case "wrap-up"
                                            imgcell.Value = My.Resources.ResourceManager.GetObject("Appointment")
                                        Case "break"
                                            imgcell.Value = My.Resources.ResourceManager.GetObject("Time management")
                                        Case "offline queue"
                                            imgcell.Value = My.Resources.ResourceManager.GetObject("User logout")
                                        Case Else
                                            imgcell.Value = My.Resources.ResourceManager.GetObject("User")
                                    End Select
                                Catch ex As Exception
                                End Try

                                ' For example, status Busy with duration 03:25 is displayed as
                                ' Busy [03:25] in column 2, for both new and updated rows.
                                If call_talk_len.Trim() <> "" Then
                                    call_status = call_status.Trim() & " [" & call_talk_len.Trim() & "]"
                                End If

                                Try
                                    'Variable ssntd set to flase, user must no be in grid currently or previously.
                                    If Not SveCllSssnId Then 'Session Id does not exists in the list we need to add it in order to inform the user is doing an appointmet or wawhtever.
                                        Dim newRowAgent As New DataGridViewRow

                                        If vvarTelphCallerNumber.Trim() <> "" Then
                                            ' Cell order: 0 slsmn, 1 image placeholder, 2 status,
                                            ' 3 caller number and name in parentheses, 4 extension
                                            ' (the key), 5 group, 6 date, 7 slsmid, 8 host name, 9
                                            ' Cab, 10 empty, 11 caller number, 12 caller name, 13
                                            ' empty.
                                            newRowAgent.CreateCells(Me.dgrdListCallStatus, vvarSAcd.Trim(), "", call_status.Trim(), "(" & vvarTelphCallerNumber.Trim() & " " & user_full_name.Trim() & ")", call_session_id.Trim(), call_group.Trim(), call_date_str.Trim(), vvarSlsmIdTemp.Trim(), user_hostname.Trim(), call_id.Trim(), "", vvarTelphCallerNumber.Trim(), user_full_name.Trim(), "")
                                        Else
                                            newRowAgent.CreateCells(Me.dgrdListCallStatus, vvarSAcd.Trim(), "", call_status.Trim(), "", call_session_id.Trim(), call_group.Trim(), call_date_str.Trim(), vvarSlsmIdTemp.Trim(), user_hostname.Trim(), call_id.Trim(), "", "", "", "")
                                        End If

                                        ' Rows.Add returns the index of the new row, which is used
                                        ' right away to put the image into column 1.
                                        vintRow = Me.dgrdListCallStatus.Rows.Add(newRowAgent)

                                        dgrdListCallStatus.Rows(vintRow).Cells(1).Value = imgcell.Value

                                    Else
                                        'Esta la loguin - ok - status = busy | Idle | Wrap-up

                                        dgrdListCallStatus.Rows(idxLine).Cells(2).Value = call_status.Trim()

                                        ' For a repeated extension, only the status text and the
                                        ' icon are overwritten. Name, group, date and the other
                                        ' cells keep the values from the first row that had this
                                        ' extension.
                                        dgrdListCallStatus.Rows(idxLine).Cells(1).Value = imgcell.Value

                                    End If

                                    ' The grid is redrawn after each row rather than once after
                                    ' the loop.
                                    Me.dgrdListCallStatus.Refresh()

                                Catch ex As Exception
                                    WriteLogFilesACD("logAcd.log", "Error 1002002, Setting activation key. Please Contact your system manager." & Err.Description)
                                End Try

                                ' Goes straight to the next Read. Nothing else follows in the loop
                                ' body, so rows that fail the display check reach the same point
                                ' by falling through.
                                Continue While
                            End If
                        End While
                    End If
                    ' Closed only after the reader has been drained, so every returned row is
                    ' processed before the connection is released.
                    sqlConncnConEvviTix.Close()

                Catch ex As Exception
                    ' A failure partway through the rows keeps whatever grid rows and counts were
                    ' built before the error. Those partial totals are still published at the end.
                    sqlConncnConEvviTix.Close()
                    WriteLogFilesACD("logAcd.log", "Error 1001003, Reading agent status. Please Contact your system manager." & ex.Message.ToString)
                End Try

                ' Exit Try leaves the outer Try, skipping the OLE DB path entirely and continuing
                ' with the publishing of totals.
                Exit Try
            End If

            Try
                ' A new connection is built from gStrConnectionStringDB1 on every refresh and
                ' stored in the shared field. If construction fails, the error is logged and the
                ' command below is given whatever connection the field already holds.
                OledbConnEvviTix1 = New OleDb.OleDbConnection(gStrConnectionStringDB1)
            Catch ex As Exception
                WriteLogFilesACD("logAcd.log", "Error 1001002, Setting activation key. Please Contact your system manager." & Err.Description)
            End Try

            ' Runs the plain SELECT built earlier as text, without parameters, so on this path the
            ' company selection has no effect on the rows returned.
            CmdMysql = New OleDbCommand(strSqlMysql, OledbConnEvviTix1)
            CmdMysql.CommandType = CommandType.Text

            Try
                OledbConnEvviTix1.Open()
                DtLockStts = CmdMysql.ExecuteReader
                vintCntFrmScrn = 4
                If DtLockStts.HasRows Then
                    vintCntFrmScrn = 9
                    While DtLockStts.Read()
                        ' Same counting rule as the ODBC loop: each online row adds one to the
                        ' online total, whatever its status.
                        If (Not String.IsNullOrEmpty(DtLockStts("oln").ToString.Trim) AndAlso DtLockStts("oln") = True) Then
                            vintNmbrExtnsInUse = vintNmbrExtnsInUse + 1
                            ActivaLaRutinaConVSP = True
                        Else
                            ActivaLaRutinaConVSP = False
                        End If

                        vintCntFrmScrn = 27
                        If Not String.IsNullOrEmpty(DtLockStts("slsmn").ToString()) Then
                            vvarSAcd = DtLockStts("slsmn").ToString().Trim()
                        Else
                            vvarSAcd = ""
                        End If

                        vintCntFrmScrn = 28
                        If Not String.IsNullOrEmpty(DtLockStts("slsmid").ToString()) Then
                            vvarSlsmIdTemp = DtLockStts("slsmid").ToString().Trim()
                        Else
                            vvarSlsmIdTemp = ""
                        End If

                        vintCntFrmScrn = 29
                        If Not String.IsNullOrEmpty(DtLockStts("ph").ToString()) Then
                            vvarTelphCallerNumber = DtLockStts("ph").ToString().Trim()
                        Else
                            vvarTelphCallerNumber = ""
                        End If

                        vintCntFrmScrn = 30
                        If Not String.IsNullOrEmpty(DtLockStts("nm").ToString()) Then
                            user_full_name = DtLockStts("nm").ToString().Trim()
                        Else
                            user_full_name = ""
                        End If

                        vintCntFrmScrn = 34
                        If Not String.IsNullOrEmpty(DtLockStts("hstnm").ToString()) Then
                            user_hostname = DtLockStts("hstnm").ToString().Trim()
                        Else
                            user_hostname = ""
                        End If

                        ' Same idle rule as the ODBC loop. The limit and the counter are shared by
                        ' both loops, but only one loop runs per call.
                        If (Not String.IsNullOrEmpty(DtLockStts("sttus").ToString()) AndAlso DtLockStts("sttus").ToString().Trim().ToLower() = "idle" AndAlso Not String.IsNullOrEmpty(DtLockStts("oln").ToString()) AndAlso CBool(DtLockStts("oln").ToString()) = True AndAlso vintAcdNumberofUservalidtologinCounter <= m_gvintAcdNumberofUservalidtologin) Then
                            vintCntFrmScrn = 29
                            If Not String.IsNullOrEmpty(DtLockStts("usrExt").ToString()) Then
                                vintCntFrmScrn = 30
                                vintNmbrExtnsInUsePredictive = vintNmbrExtnsInUsePredictive + 1
                                vintAcdNumberofUservalidtologinCounter = vintAcdNumberofUservalidtologinCounter + 1

                                vintCntFrmScrn = 40
                            End If

                            vintCntFrmScrn = 41
                        End If

                        vintCntFrmScrn = 43
                        If Not String.IsNullOrEmpty(DtLockStts("Cab").ToString()) Then
                            call_id = DtLockStts("Cab").ToString().Trim()
                        Else
                            call_id = ""
                        End If

                        vintCntFrmScrn = 44
                        vintCntFrmScrn = 45
                        If Not String.IsNullOrEmpty(DtLockStts("sttus").ToString()) Then
                            call_status = DtLockStts("sttus").ToString().Trim()
                        Else
                            call_status = ""
                        End If

                        If Not String.IsNullOrEmpty(DtLockStts("usrExt").ToString()) Then
                            call_session_id = DtLockStts("usrExt").ToString().Trim()
                        Else
                            call_session_id = ""
                        End If

                        vintCntFrmScrn = 46
                        If Not String.IsNullOrEmpty(DtLockStts("hstnm").ToString()) Then
                            user_hostname = DtLockStts("hstnm").ToString().Trim()
                        Else
                            user_hostname = ""
                        End If

                        vintCntFrmScrn = 48
                        If Not String.IsNullOrEmpty(DtLockStts("IpAddr").ToString()) Then
                            user_ip_address = DtLockStts("IpAddr").ToString().Trim()
                        Else
                            user_ip_address = ""
                        End If

                        vintCntFrmScrn = 49
                        If Not String.IsNullOrEmpty(DtLockStts("GrpNm").ToString()) Then
                            call_group = DtLockStts("GrpNm").ToString()
                        Else
                            call_group = ""
                        End If

                        vintCntFrmScrn = 50
                        If Not String.IsNullOrEmpty(DtLockStts("dt").ToString()) Then
                            call_date = CDate(DtLockStts("dt"))
                            call_date_str = call_date.ToString("dd/MM/yyyy")
                        Else
                            dtNow = Now()
                            call_date_str = dtNow.ToString("dd/MM/yyyy")
                        End If

                        If Not String.IsNullOrEmpty(DtLockStts("sttus").ToString()) Then
                            user_state = DtLockStts("sttus").ToString().Trim()
                        Else
                            user_state = ""
                        End If

                        If Not String.IsNullOrEmpty(DtLockStts("slsmn").ToString()) Then
                            user_account = DtLockStts("slsmn").ToString().Trim()
                        Else
                            user_account = ""
                        End If

                        If Not String.IsNullOrEmpty(DtLockStts("oln").ToString()) Then
                            user_is_online = CBool(DtLockStts("oln"))
                        Else
                            user_is_online = False
                        End If

                        vintCntFrmScrn = 56

                        'Cambiado, ya que si es predictiva no debe validar si esta on line.
                        If vintAcdNumberofUservalidtologinCounter <= m_gvintAcdNumberofUservalidtologin And Not vvarSlsmIdTemp.Trim() = varSalesmanId.Trim() Then

                            vintCntFrmScrn = 57

                            ' The flag and index are reset for each row, so a match found for one
                            ' row never carries over to the next.
                            SveCllSssnId = False

                            cntFndUsrPnl = 0

                            idxLine = -1

                            'Validando si existe en el al DataGrid justo al iniciar el recorrido para validar todos los usuarios...

                            Try
                                For cntFndUsrPnl = 0 To dgrdListCallStatus.RowCount - 1
                                    dgrdListCallStatus.Rows.Item(cntFndUsrPnl).Selected = True

                                    ' Same extension lookup as the ODBC loop, comparing column 4
                                    ' with case ignored. A Nothing cell value makes ToString throw
                                    ' and is logged as Error 90168.
                                    If dgrdListCallStatus.Rows.Item(cntFndUsrPnl).Cells(4).Value.ToString.ToUpper.Trim = call_session_id.ToUpper.Trim Then

                                        SveCllSssnId = True
                                        idxLine = cntFndUsrPnl
                                        Exit For
                                    End If
                                Next

                            Catch ex As Exception
                                Modgrl.UpdateLog("Error 90168 " & ex.Message, CurDir$().Trim & "\" & "Logfile.txt")
                            End Try

                            Dim imgcell As New DataGridViewImageCell

                            Try
                                Dim statuslbldgrdLstLstAcd As String
                                statuslbldgrdLstLstAcd = LCase(user_state)

                                ' Same status-to-icon mapping as the ODBC loop; statuses that are
                                ' not listed fall back to the idle image.
                                Select Case statuslbldgrdLstLstAcd
                                    Case "idle"
                                        imgcell.Value = My.Resources.ResourceManager.GetObject("User")
                                    Case "busy"
                                        imgcell.Value = My.Resources.ResourceManager.GetObject("Receptionist")
                                    Case "wrap-up"
                                        imgcell.Value = My.Resources.ResourceManager.GetObject("Appointment")
                                    Case "break"
                                        imgcell.Value = My.Resources.ResourceManager.GetObject("Time management")
                                    Case "offline queue"
                                        imgcell.Value = My.Resources.ResourceManager.GetObject("User logout")
                                    Case Else
                                        imgcell.Value = My.Resources.ResourceManager.GetObject("User")
                                End Select
                            Catch ex As Exception
                            End Try

                            Try
                                'Variable ssntd set to flase, user must no be in grid currently or previously.
                                If Not SveCllSssnId Then 'Session Id does not exists in the list we need to add it in order to inform the user is doing an appointmet or wawhtever.
                                    Dim newRowAgent As New DataGridViewRow

                                    If vvarTelphCallerNumber.Trim() <> "" Then
                                        ' On this path only the first seven cells are given, so
                                        ' columns 7 to 13 keep their default values. This path
                                        ' does not append the duration suffix either, so the
                                        ' status appears without a bracketed time.
                                        newRowAgent.CreateCells(Me.dgrdListCallStatus, vvarSAcd.Trim(), "", call_status.Trim(), "(" & vvarTelphCallerNumber.Trim() & " " & user_full_name.Trim() & ")", call_session_id.Trim(), call_group.Trim(), call_date_str.Trim())
                                    Else
                                        newRowAgent.CreateCells(Me.dgrdListCallStatus, vvarSAcd.Trim(), "", call_status.Trim(), "", call_session_id.Trim(), call_group.Trim(), call_date_str.Trim())
                                    End If

                                    ' The index returned by Rows.Add is used to place the image
                                    ' into column 1 of the new row.
                                    vintRow = Me.dgrdListCallStatus.Rows.Add(newRowAgent)

                                    dgrdListCallStatus.Rows(vintRow).Cells(1).Value = imgcell.Value

                                Else
                                    'Esta la loguin - ok - status = busy | Idle | Wrap-up

                                    dgrdListCallStatus.Rows(idxLine).Cells(2).Value = call_status.Trim()

                                    ' For a repeated extension, only the status and the icon are
                                    ' replaced; the other cells keep their first values.
                                    dgrdListCallStatus.Rows(idxLine).Cells(1).Value = imgcell.Value

                                End If

                                ' The grid is redrawn once per displayed row.
                                Me.dgrdListCallStatus.Refresh()

                            Catch ex As Exception
                                WriteLogFilesACD("logAcd.log", "Error 1002002, Setting activation key. Please Contact your system manager." & Err.Description)
                            End Try

                            Continue While
                        End If

                    End While

                End If
                ' Released after the whole result set has been read.
                OledbConnEvviTix1.Close()

            Catch ex As Exception
                ' Only this path shows a message box on failure. Errors on the ODBC path are
                ' logged and close the connection.
                OledbConnEvviTix1.Close()

                WriteLogFilesACD("logAcd.log", "Error 1001004, Setting activation key. Please Contact your system manager." & ex.Message.ToString)
                MsgBox("Error, " & Err.Description)
            End Try

        Catch ex As Exception
            ' Catches errors raised outside the inner handlers, such as building the OLE DB
            ' command. Execution then continues to the publishing of totals with whatever was
            ' counted so far.
            WriteLogFilesACD("logAcd.log", "Error 1001005, Setting activation key. Please Contact your system manager." & ex.Message.ToString)
        End Try

        vintCntFrmScrn = 59

        ' Online total: every row read whose oln was true, including rows never shown in the grid
        ' because of the idle limit or the varSalesmanId match.
        vOPnumTotalAgentOnLinePred = vintNmbrExtnsInUse

        ' Free total: idle, online rows that have an extension, up to one more than the login
        ' limit. For example, a limit of 16 caps it at 17.
        vcntTotalFreeAgentPredictive = vintNmbrExtnsInUsePredictive

        ' Lowered only here, after both totals are written.
        vboolShowStatusCallStationRunning = False

        Try
            ' The label shows the number of rows displayed in the grid, not the online total, so
            ' the two can differ when rows are skipped or merged by extension. Any error while
            ' updating the label or recounting is ignored.
            lblTotalUsers.Text = dgrdListCallStatus.Rows.Count
            ShowUserStatusCount(dgrdListCallStatus)
        Catch ex As Exception

        End Try

    End Sub

#End Region


End Class
