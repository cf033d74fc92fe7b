' Fills a grid with the callers waiting in the agent's queue, and runs the form's phone controls:
' going on or off line, resetting the SIP lines, dial pad tones, hang-up, hold and unhold, and
' line-status checks. The queue refresh reads from one of two sources, chosen by
' m_gvintWorkingDatabaseType_SQLServer_Access. Type 1 uses an ODBC stored procedure; any other
' value uses an OleDb text query. Either way it rebuilds dgrdListQueueTime. Phone actions go
' through the vsuao control, using line indices 0 to vintVoIpSipTotalLine - 1, with cboLineSel as
' the current line. Button captions such as "Hold"/"UnHold" and "Go Off"/"Go On" act as state that
' decides what the next click does. Shared fields such as Result, ItemText and
' vboolTransferCallDone carry values between these methods and the rest of the form.
Imports System.ComponentModel
Imports System.Threading

Imports VB = Microsoft.VisualBasic
Imports Microsoft.Office.Interop
Imports System.io
Imports System.Drawing.Color
Imports System.Data.SqlClient
Imports System.Math
Imports AxVAXSIPUSERAGENTOCXLib


Partial Public Class frmCMS
    Inherits System.Windows.Forms.Form

    '' Call back logic

    '' Declare automatic dial dialer variable.

    Public Sub FillListQueueTimeStatus()
        ' Raised while the refresh runs and lowered at the end or in the outer Catch, so other
        ' code can tell that a refresh is in progress.
        vboolRefreshingCallToQueue = True
        Dim vl_line As Integer
        Dim varuniforSqlString As String = ""
        Dim vl_dr As OleDb.OleDbDataReader

        Dim vl_QueueTimeCurrenDate As Date
        Dim vl_strQueueNumber As String
        Dim vl_accagents As Object = ""
        Dim vl_strGroup As String = ""
        Dim vl_measured_enabled As Integer = 0
        Dim vl_FieldsOrder As String = ""
        Dim varFILTER As String = ""
        Dim vl_whoReserved As Integer
        Dim vltempCounter As String = ""
        Dim vl_i As Integer
        Dim vl_RowNNTC As Integer
        Dim vl_boolFoundQueue As Boolean
        Dim vl_HowManyRows_inbound As Integer
        vAuxCONtimePromDurPorCallSessPredCounter = 0

        ' ReDim with upper bound 1 leaves a fresh two-element array (indices 0 and 1) and discards
        ' the previous talk-time contents.
        ReDim vArrayTalkTimeBySeccionCalls(1) ''Talk time

        Dim vl_Lne As String = ""
        Dim vl_Reserved As String = ""

        Dim vl_boolinbound_call_queue_notify_dialing As Boolean = False
        '' Flag to know id the info is related for an inbound call
        Dim vl_boolRowInfoIsFromInboundCall As Boolean = False

        Dim vl_status As String = ""
        Dim vl_autoDialCallTime As String = ""
        Dim vlfnm As String
        Dim vlfph As String
        Dim vl_cllid As String = ""
        Dim vl_Initcll As Integer = 0
        Dim vl_Logged_in_accagentsStr As String = ""
        Dim vl_accagentsRespTime As Integer = 0
        Dim vl_DateIni As Date
        Dim vl_DateEnd As Date
        Dim vl_FillLine As Integer = 0

        lblQueueWaiting.Text = ""
        ' The grid is rebuilt from nothing on each call. The call-id lookup in the ODBC branch can
        ' therefore only match rows added earlier in this same read.
        dgrdListQueueTime.Rows.Clear()
        vl_FillLine = 1

        vl_FillLine = 2
        vl_boolFoundQueue = False
        vl_i = -1
        ' The numeric queue id is used only by the ODBC branch. The OleDb branch filters by the
        ' group name in varDialerAcdGroupSelected instead.
        varDialerAcdGroupSelectedQueueID = FindSkillMenuQueueID(Trim(gvstrGralUserLoggedInEnployeeGroupMonitoring))

        vl_FillLine = 4
        vl_HowManyRows_inbound = 0
        Dim vl_AuxCONtimePromDurPorCallSessPredCounter2 As Integer = 0

        Try
            varuniforSqlString = ""

            If (m_gvintWorkingDatabaseType_SQLServer_Access = 1) Then
                ' The two ? placeholders in the ODBC call escape are bound by position. The
                ' parameters must be added in this order, group id then date; their names play no
                ' part in the binding.
                varuniforSqlString = "{call spGetTable70112CllinQueueListr2VWR2_dt (?,?)}"
                Dim sqlCmnd As New Odbc.OdbcCommand(varuniforSqlString, sqlConncnConEvviTix2)
                sqlCmnd.CommandType = CommandType.StoredProcedure
                Dim sparamt As Odbc.OdbcParameter
                Try
                    sparamt = sqlCmnd.Parameters.Add("@fidQgrp", Odbc.OdbcType.Numeric)
                    sparamt.Value = varDialerAcdGroupSelectedQueueID
                    sparamt = sqlCmnd.Parameters.Add("@fdt", Odbc.OdbcType.DateTime)
                    ' The current time is passed as the reference date for the procedure.
                    sparamt.Value = Now()
                Catch ex As Exception
                    sqlCmnd.Dispose()
                    Exit Sub
                End Try

                vl_FillLine = 5

                Try
                    ' The shared connection is opened here and closed either after the read loop
                    ' or in the Catch below.
                    sqlConncnConEvviTix2.Open()
                    Dim vl_dr2 As Odbc.OdbcDataReader
                    vl_dr2 = sqlCmnd.ExecuteReader
                    vl_FillLine = 4
                    ' Each row is one waiting caller. DBNull.ToString gives an empty string, so
                    ' the IsNullOrEmpty checks turn null columns into "" or 0.
                    Do While vl_dr2.Read


                        ''SABER TIEMPO INICIAL
                        If vl_dr2.HasRows Then

                            If (Not String.IsNullOrEmpty((vl_dr2.Item("fph").ToString))) Then
                                vlfph = vl_dr2.Item("fph").ToString
                            Else
                                vlfph = ""
                            End If

                            If (Not String.IsNullOrEmpty((vl_dr2.Item("fnm").ToString))) Then
                                vlfnm = vl_dr2.Item("fnm").ToString.Trim
                            Else
                                vlfnm = ""
                            End If
                            ' The label is overwritten for every row, so after the loop it shows
                            ' the last caller read.
                            lblQueueWaiting.Text = "Waiting: " & Trim(vlfph.Trim) & " " & Trim(vlfnm.Trim)


                            If (Not String.IsNullOrEmpty((vl_dr2.Item("flne").ToString))) Then
                                vl_Lne = vl_dr2.Item("flne").ToString.Trim
                            Else
                                vl_Lne = ""
                            End If


                            If (Not String.IsNullOrEmpty((vl_dr2.Item("fcllid").ToString))) Then
                                vl_cllid = vl_dr2.Item("fcllid").ToString.Trim
                            Else
                                vl_cllid = ""
                            End If
                            If (Not String.IsNullOrEmpty((vl_dr2.Item("fIntcll").ToString))) Then
                                ' The column value is converted straight to Integer. A non-numeric
                                ' value throws and ends the whole read through the Catch that logs
                                ' 92120; rows already added stay in the grid.
                                vl_Initcll = vl_dr2.Item("fIntcll")
                            Else
                                vl_Initcll = 0
                            End If

                            ' Cleared for each row so that a caller with no start time, or an
                            ' unreadable one, shows a blank elapsed time rather than the previous
                            ' caller's value.
                            vltempCounter = ""
                            Try
                                If (Not String.IsNullOrEmpty((vl_dr2.Item("finctmini").ToString))) Then
                                    vl_DateIni = vl_dr2.Item("finctmini")
                                    vl_DateEnd = Now()
                                    ' Elapsed time runs from the queue start to now. For example,
                                    ' a start of 10:00:00 read at 10:02:30 spans 150 seconds, and
                                    ' that span is handed to getElapsedTimeInSeconds.
                                    vltempCounter = getElapsedTimeInSeconds(vl_DateIni, vl_DateEnd)
                                End If
                            Catch ex As Exception

                            End Try
                            vl_boolFoundQueue = False
                            vl_RowNNTC = 0
                            vl_i = -1
                            Try
                                ' Linear search on column 4 (call id), trimmed and compared
                                ' without regard to case; each row scanned is also selected. If a
                                ' cell is empty and throws, error 90068 is logged and the row is
                                ' treated as not found, so a new row is added.
                                For vl_RowNNTC = 0 To (dgrdListQueueTime.Rows.Count - 1)
                                    dgrdListQueueTime.Rows(vl_RowNNTC).Selected = True
                                    If ((UCase(dgrdListQueueTime.Rows(vl_RowNNTC).Cells(4).Value.ToString.Trim)) = UCase(vl_cllid.Trim)) Then

                                        vl_boolFoundQueue = True
                                        vl_i = vl_RowNNTC
                                        Exit For
                                    End If
                                Next
                            Catch ex As Exception
                                UpdateLog("Error 90068 " & ex.Message, CurDir.Trim & "\Logfile.txt")
                            End Try
                            If (Not vl_boolFoundQueue) Then
                                Dim row1 As New DataGridViewRow
                                ' The cell order fixes the column indices: 0 phone, 1 line, 2
                                ' name, 3 elapsed, 4 call id, 5 Intcll. The lookup at 155 and the
                                ' update at 173 rely on that layout.
                                row1.CreateCells(dgrdListQueueTime, vlfph.Trim, vl_Lne.Trim, vlfnm.Trim, vltempCounter.Trim, vl_cllid.Trim, vl_Initcll.ToString.Trim)
                                dgrdListQueueTime.Rows.Add(row1)
                                dgrdListQueueTime.Refresh()

                            Else
                                If (vl_i <> -1) Then
                                    ' A duplicate call id within the same result only refreshes
                                    ' the elapsed column; the first row's phone, line and name are
                                    ' kept.
                                    dgrdListQueueTime.Rows(vl_i).Cells(3).Value = vltempCounter.Trim
                                End If
                                dgrdListQueueTime.Refresh()
                            End If
                            vl_FillLine = 12
                        End If
                    Loop

                    sqlConncnConEvviTix2.Close()

                Catch ex As Exception
                    UpdateLog("Error 92120 " & ex.Message, CurDir.Trim & "\Logfile.txt")
                    sqlConncnConEvviTix2.Close()
                End Try

            Else

                varuniforSqlString = ""

                ' Fields are read by name below, so the order of this list does not affect the
                ' reading.
                vl_FieldsOrder = "ph,nm,inctmini,QueueEnbld,lne,cllid,Intcll"

                ' Together these filters keep only rows whose QueueEnbld is neither 1 nor 0, whose
                ' group name matches, and whose line is not empty.
                varFILTER = " where QueueEnbld <> 1 "

                varFILTER = varFILTER & " and QueueEnbld <> 0"

                ' OleDb binds ? placeholders by position, so the "@GrpNm" name given at 214 is
                ' ignored and only the order of parameters counts.
                varFILTER = varFILTER & " and GrpNm = ?"

                varFILTER = varFILTER & " and lne <> ''"


                varuniforSqlString = "Select " & vl_FieldsOrder & " from " & "dtLmCRQu70112 " & varFILTER

                Try
                    ' A new connection object is created on each refresh. A failure here is
                    ' swallowed and surfaces at Open in the next Try, where it is logged as 92120.
                    OledbConnEvviTix2 = New OleDb.OleDbConnection(gStrConnectionStringDB1)

                Catch ex As Exception
                End Try

                Dim sqlCmnd As New OleDb.OleDbCommand(varuniforSqlString, OledbConnEvviTix2)

                sqlCmnd.CommandType = CommandType.Text
                sqlCmnd.Parameters.AddWithValue("@GrpNm", Trim(varDialerAcdGroupSelected))

                Try
                    OledbConnEvviTix2.Open()

                    vl_dr = sqlCmnd.ExecuteReader


                    vl_FillLine = 4
                    ' An empty result skips the loop entirely, leaving the grid empty and the
                    ' label blank.
                    If vl_dr.HasRows Then

                        vl_FillLine = 9

                        Do While vl_dr.Read
                            ''SABER TIEMPO INICIAL

                            If (Not String.IsNullOrEmpty((vl_dr.Item("ph").ToString))) Then
                                vlfph = vl_dr.Item("ph").ToString.Trim
                            Else
                                vlfph = ""
                            End If

                            If (Not String.IsNullOrEmpty((vl_dr.Item("nm").ToString))) Then
                                vlfnm = vl_dr.Item("nm").ToString.Trim
                            Else
                                vlfnm = ""
                            End If
                            lblQueueWaiting.Text = "Waiting: " & Trim(vlfph.Trim) & " " & Trim(vlfnm.Trim)

                            If (Not String.IsNullOrEmpty((vl_dr.Item("lne").ToString))) Then
                                vl_Lne = vl_dr.Item("lne").ToString.Trim
                            Else
                                vl_Lne = ""
                            End If

                            If (Not String.IsNullOrEmpty((vl_dr.Item("cllid").ToString))) Then
                                vl_cllid = vl_dr.Item("cllid").ToString.Trim
                            Else
                                vl_cllid = ""
                            End If
                            If (Not String.IsNullOrEmpty((vl_dr.Item("Intcll").ToString))) Then
                                vl_Initcll = vl_dr.Item("Intcll")
                            Else
                                vl_Initcll = 0
                            End If

                            ' In this branch a missing start time gives a blank elapsed value. A
                            ' date that cannot be converted throws into the Catch at 280.
                            If (Not String.IsNullOrEmpty((vl_dr.Item("inctmini").ToString))) Then
                                vl_DateIni = vl_dr.Item("inctmini")
                                vl_DateEnd = Now()
                                vltempCounter = getElapsedTimeInSeconds(vl_DateIni, vl_DateEnd)
                            Else
                                vltempCounter = ""
                            End If
                            ' This branch has no duplicate lookup. Every row read adds a grid row,
                            ' so the same call id returned twice appears twice.
                            Dim row1 As New DataGridViewRow
                            row1.CreateCells(dgrdListQueueTime, vlfph.Trim, vl_Lne.Trim, vlfnm.Trim, vltempCounter.Trim, vl_cllid.Trim, vl_Initcll.ToString.Trim)
                            dgrdListQueueTime.Rows.Add(row1)

                            dgrdListQueueTime.Refresh()
                            vl_FillLine = 12
                        Loop

                    End If

                    OledbConnEvviTix2.Close()
                    vl_dr.Close()

                Catch ex As Exception
                    UpdateLog("Error 92120 " & ex.Message, CurDir.Trim & "\Logfile.txt")
                    OledbConnEvviTix2.Close()

                End Try
            End If


            ' Reached even after the inner Catches, because they log and do not rethrow.
            vboolRefreshingCallToQueue = False

        Catch ex As Exception
            vboolRefreshingCallToQueue = False
            UpdateLog("Error 92120 " & ex.Message, CurDir.Trim & "\Logfile.txt")
        End Try

    End Sub

    ''' <summary>
    ''' The button caption is the state: "Go Off" takes the station off line, and "Go On" resets the
    ''' lines and puts it back on line.
    ''' </summary>
    Private Sub cmdOnOffLine_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOnOffLine.Click
        Try
            Dim vl_step As Integer = 0
            Dim vl_boolLinesBusy As Boolean = False
            Dim Counter2 As Integer
            Dim vl_MsgText As String = ""

            Dim vl_HowManyCalls As Integer = 0

            vintLineNo2ToTrnasferFrom = -1

            If (Trim(cmdOnOffLine.Text) = "Go Off") Then

                vl_boolLinesBusy = False

                ' Checks every SIP line, for example indices 0 to 3 when there are 4 lines. With 0
                ' lines the loop is skipped and no prompt appears.
                For Counter2 = 0 To (Int(vintVoIpSipTotalLine) - 1)
                    If vsuao.IsLineBusy(Counter2) Then
                        vl_boolLinesBusy = True
                    End If
                Next

                If (vl_boolLinesBusy) Then
                    vl_MsgText = "You have an open line, Are you sure you want to go off line? "
                    vl_step = 10
                    ' The prompt appears only when some line is busy. Answering No leaves before
                    ' any state has changed.
                    If (MsgBox(vl_MsgText, MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Going off line") = vbNo) Then
                        Exit Sub
                    End If
                End If

                ' In POS interface mode 2, going off line needs authorization at level 16. The
                ' flag is cleared first, so only the dialog setting it to True lets the change go
                ' ahead.
                If (m_gvintPOSOnlineInterfaceInUse = 2) Then
                    boolVarLoginNivel = 16
                    boolLoginNivelAutorizado = False
                    Dim vfrmAuthorization As New frmAuthorization()
                    vfrmAuthorization.ShowDialog()
                    If Not boolLoginNivelAutorizado Then
                        Exit Sub
                    End If
                End If

                ' The order is: report Unregistered, tear down SIP, wait 1.5 seconds, then mark
                ' the station off line in both the monitor and the statistic records.
                UpdateStatusCallStationMon2("Unregistered")

                fnUnInitilize()
                Thread.Sleep(1500)

                SetOffOnLineCallStationMon(False, "Off line", "", "")

                SetOffOnLineCallStationMonStatistic(True, "Off line", "", "")

                ' Leaving here means the "Go On" test below is never checked in the same click,
                ' even if the calls above change the caption.
                Exit Sub

            End If

            If (Trim(cmdOnOffLine.Text) = "Go On") Then

                ' mnuResetLine returns without reinitializing if any line is busy, yet the on-line
                ' updates below still run.
                mnuResetLine()

                SetOffOnLineCallStationMon(True, "Off line", varSalesmanName, varStationOnSales)

                SetOffOnLineCallStationMonStatistic(True, "Off line", varSalesmanName, varStationOnSales)


            End If
        Catch ex As Exception
            UpdateLog("Error 310107 " & ex.Message, CurDir.Trim & "\Logfile.txt")
        End Try
    End Sub

    ''' <summary>
    ''' Tears down and re-creates the SIP lines, but only when every line is idle.
    ''' </summary>
    Public Sub mnuResetLine()
        Dim vl_step As Integer = 0
        Dim vlMultLoopCounter As Integer = 0
        Dim vl_boolLinesBusy As Boolean
        Dim vl_iNoCallAviable As Integer
        Dim vl_dateVar As Date
        Dim lbUnfree As Long
        Dim vl_boolExtentionBusy As Boolean
        Dim vl_CallerId As String
        Dim vl_DialToNm As String
        Dim vl_DialToNmDia As String

        Try
            ' A single busy line makes the method return silently, with no message and no change.
            For vlMultLoopCounter = 0 To (Int(vintVoIpSipTotalLine) - 1)
                If vsuao.IsLineBusy(vlMultLoopCounter) Then
                    Exit Sub
                End If
            Next
            lblDisplayInfo.Text = ""

            vl_step = 1

            ' A short pause separates the uninitialize step from the fnInitialize call below.
            fnUnInitilize()
            Thread.Sleep(100)

            vl_step = 2
            ' The line selector is emptied before fnInitialize runs again.
            cboLineSel.Items.Clear()

            vl_step = 3
            vl_boolExtentionBusy = False
            lbUnfree = 0

            vl_step = 4

            vl_step = 5

            fnInitialize()

            vl_step = 8

            vl_step = 9

            vl_step = 10
            ' The default line is set only when that option is enabled.
            If vboolActivateVoIpSipStationLineDefault Then
                SetLineModemDefault()
            End If

            vl_step = 11

        Catch ex As Exception
            ' Any failure is shown to the user as message 109092, together with Err.Description.
            MsgBox("Message 109092," & Err.Description & ". Please notify your system manager.")
        End Try
    End Sub

    ''' <summary>
    ''' Sends one DTMF tone on the selected line and swallows any error.
    ''' </summary>
    Private Sub SetBtnDialPad(ByVal pvalue As String)
        Try
            vsuao.DigitDTMF(cboLineSel.SelectedIndex, Trim(pvalue))

        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Digit keys 0 to 9 both append to the number box and send the tone. Star and hash at 467 and
    ''' 470 only send the tone. When no line is selected, SelectedIndex is -1, and these handlers
    ''' have no Try around DigitDTMF.
    ''' </summary>
    Private Sub BtnDialPad1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDialPad1.Click
        cmbNumberToDial.Text = cmbNumberToDial.Text & "1"
        vsuao.DigitDTMF(cboLineSel.SelectedIndex, "1")
    End Sub
    Private Sub BtnDialPad2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDialPad2.Click
        cmbNumberToDial.Text = cmbNumberToDial.Text & "2"
        vsuao.DigitDTMF(cboLineSel.SelectedIndex, "2")
    End Sub
    Private Sub BtnDialPad3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDialPad3.Click
        cmbNumberToDial.Text = cmbNumberToDial.Text & "3"
        vsuao.DigitDTMF(cboLineSel.SelectedIndex, "3")
    End Sub
    Private Sub BtnDialPad4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDialPad4.Click
        cmbNumberToDial.Text = cmbNumberToDial.Text & "4"
        vsuao.DigitDTMF(cboLineSel.SelectedIndex, "4")
    End Sub
    Private Sub BtnDialPad5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDialPad5.Click
        cmbNumberToDial.Text = cmbNumberToDial.Text & "5"
        vsuao.DigitDTMF(cboLineSel.SelectedIndex, "5")
    End Sub
    Private Sub BtnDialPad6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDialPad6.Click
        cmbNumberToDial.Text = cmbNumberToDial.Text & "6"
        vsuao.DigitDTMF(cboLineSel.SelectedIndex, "6")
    End Sub
    Private Sub BtnDialPad7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDialPad7.Click
        cmbNumberToDial.Text = cmbNumberToDial.Text & "7"
        vsuao.DigitDTMF(cboLineSel.SelectedIndex, "7")
    End Sub
    Private Sub BtnDialPad8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDialPad8.Click
        cmbNumberToDial.Text = cmbNumberToDial.Text & "8"
        vsuao.DigitDTMF(cboLineSel.SelectedIndex, "8")
    End Sub
    Private Sub BtnDialPad9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDialPad9.Click
        cmbNumberToDial.Text = cmbNumberToDial.Text & "9"
        vsuao.DigitDTMF(cboLineSel.SelectedIndex, "9")
    End Sub
    Private Sub BtnDialPad0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDialPad0.Click
        cmbNumberToDial.Text = cmbNumberToDial.Text & "0"
        vsuao.DigitDTMF(cboLineSel.SelectedIndex, "0")
    End Sub
    Private Sub BtnDialPadStar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDialPadStar.Click
        vsuao.DigitDTMF(cboLineSel.SelectedIndex, "*")
    End Sub
    Private Sub BtnDialPadNo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDialPadNo.Click
        vsuao.DigitDTMF(cboLineSel.SelectedIndex, "#")
    End Sub

    Private Sub cmdHangupCall_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdHangupCall.Click
        Dim vl_step As Integer = 0
        Dim vlBoolActiverLineaHold As Boolean = False

        ' Nothing happens while the extension host is off line.
        If (Not vboolExtensionHostOnLine) Then
            Exit Sub
        End If
        vBoolchkStatusDialer = False
        vboolStartClockTalkTime = False
        vintLineNo2ToTrnasferFrom = -1

        ' For an outbound dialer call, a manual dial is hung up, dropped and DialDirect is
        ' re-enabled. Otherwise PhoneHangUpAndDialNext handles the hang-up.
        If gmboolvarDialerOnOutBoundCall Then
            If vboolPDDialerDialingManual Then

                vboolPDDialerDialingManual = False
                fmTAPIExHangup()
                DropCallDirect(vintTempVarWhoHangupClick)
                If (Not DialDirect.Enabled) Then
                    DialDirect.Enabled = True
                End If
            Else
                PhoneHangUpAndDialNext()
            End If

        Else
            ' OrElse stops a missing selection (-1) from indexing the array. The status becomes
            ' "HANG UP" unless the customer has already disconnected the selected line, in which
            ' case it becomes "CUSTOMER HANGUP".
            If (cboLineSel.SelectedIndex < 0) OrElse (Not vArrayboolCustomerDisconnectedCall(cboLineSel.SelectedIndex)) Then
                varStrStatusUserAccionFromDialerAuto = "HANG UP"
            Else
                If (Trim(varStrStatusUserAccionFromDialerAuto.Trim) <> "CUSTOMER HANGUP") Then
                    varStrStatusUserAccionFromDialerAuto = "CUSTOMER HANGUP"
                End If
            End If

            fmTAPIExHangup()
            DropCallDirect(vintTempVarWhoHangupClick)

        End If


        ' Captions are reset to their defaults so that the next Hold or Transfer click starts from
        ' a fresh state.
        If cmdHold.Text = "UnHold" Then
            cmdHold.Text = "Hold"
        End If


        If BnTransferDial.Text = "Dial To" Then
            BnTransferDial.Text = "Transfer To"
        End If


        vboolEnabledDialTo = False
        StopDialTone()

    End Sub

    Private Sub cmdHold_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdHold.Click

        Dim vlBoolActiverLineaHold As Boolean = False
        Dim vlLineasHold As Long = 0
        Dim vl_i As Long

        Try
            vlLineasHold = 0
            ' Counts how many lines are currently on hold, across all SIP lines.
            For vl_i = 0 To (Int(vintVoIpSipTotalLine) - 1)
                If vsuao.IsLineHold(vl_i) Then
                    vlLineasHold = vlLineasHold + 1
                End If
            Next


            ' If no line is held but the caption still says UnHold, the caption is set back to
            ' Hold, so this click holds a line instead.
            If (vlLineasHold = 0) Then
                If (cmdHold.Text = "UnHold") Then
                    cmdHold.Text = "Hold"
                End If

            End If

            If (cmdHold.Text = "Hold") Then
                vl_i = cboLineSel.SelectedIndex
                ' With no selection this passes -1, and a line that is not busy falls through to
                ' the scan below.
                If vsuao.IsLineBusy(vl_i) Then

                    ' Result is a shared field. On False, ErrorMessages runs and the handler stops
                    ' with the caption unchanged.
                    Result = vsuao.HoldLine(vl_i)
                    If (Result = False) Then
                        ErrorMessages()
                        Exit Sub
                    End If

                    cmdHold.Text = "UnHold"
                    ''To hold transfer variable
                    vboolTransferCallDone = True
                    fnCheckPickLineHold(vl_i)
                Else
                    ' The fallback holds only the first busy line that is not already on hold, and
                    ' selects it in cboLineSel, which fires any SelectedIndexChanged handler on
                    ' that combo.
                    For vl_i = 0 To (Int(vintVoIpSipTotalLine) - 1)
                        If vsuao.IsLineBusy(vl_i) Then
                            cboLineSel.SelectedIndex = vl_i

                            If Not vsuao.IsLineHold(vl_i) Then

                                Result = vsuao.HoldLine(vl_i)

                                If (Result = False) Then
                                    ErrorMessages()
                                    Exit For
                                End If
                                vboolTransferCallDone = True
                                cmdHold.Text = "UnHold"
                                fnCheckPickLineHold(vl_i)
                                Exit For
                            End If

                        End If
                    Next
                End If


            ElseIf (cmdHold.Text = "UnHold") Then

                ' The unhold path mirrors the hold path: first the selected line, then a scan for
                ' a held line.
                vl_i = cboLineSel.SelectedIndex
                If vsuao.IsLineHold(vl_i) Then

                    Result = vsuao.UnHoldLine(vl_i)
                    If (Result = False) Then
                        ErrorMessages()
                        Exit Sub
                    End If
                    vboolTransferCallDone = False
                    cmdHold.Text = "Hold"
                    fnCheckPickLineHold(vl_i)
                Else
                    For vl_i = 0 To (Int(vintVoIpSipTotalLine) - 1)
                        ' This scan judges busy lines from the ListView text through
                        ' CheckIfLineIsBusy, whereas the hold scan asks vsuao.IsLineBusy.
                        If CheckIfLineIsBusy(vl_i) Then
                            cboLineSel.SelectedIndex = vl_i
                            If vsuao.IsLineHold(vl_i) Then
                                Result = vsuao.UnHoldLine(vl_i)
                                If (Result = False) Then
                                    ErrorMessages()
                                    Exit For
                                End If
                                vboolTransferCallDone = False
                                cmdHold.Text = "Hold"
                                fnCheckPickLineHold(vl_i)
                                Exit For
                            End If
                        End If
                    Next
                End If
            End If

            vlBoolActiverLineaHold = False
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Returns True when column 1 of the line's ListView row does not contain "free"; for example
    ''' "busy" gives True and "free" gives False. A missing row throws, is caught, and leaves the
    ''' default False. The shared field ItemText is overwritten.
    ''' </summary>
    Public Function CheckIfLineIsBusy(ByVal clbLineNo As Integer) As Boolean
        Try
            ItemText = ListViewLineStatus.Items.Item(clbLineNo).SubItems(1).Text
            If InStr(ItemText, "free") = 0 Then
                CheckIfLineIsBusy = True
                Exit Function
            End If
        Catch ex As Exception

        End Try
    End Function

    Public Function CheckIfAnyLineIsBusy() As Boolean
        Try
            Dim I As Integer = 0

            ' Returns True at the first line whose status text lacks "free". It returns False when
            ' every line is free, when there are no lines, or when reading a row fails.
            For I = 0 To Int(Me.vintVoIpSipTotalLine) - 1
                ItemText = ListViewLineStatus.Items.Item(I).SubItems(1).Text
                If InStr(ItemText, "free") = 0 Then
                    CheckIfAnyLineIsBusy = True
                    Exit Function
                End If
            Next

        Catch ex As Exception

        End Try
    End Function


End Class
