' Handles the callback list, agent breaks and the per-line indicator pictures on the dialer form.
' ShowTodayCallBackPending reads today's callbacks from ODBC or OleDb into six parallel arrays and
' the dial combo. The break start and restart handlers run in opposite order: start checks that no
' line is busy, sets the break window from the agent's allowance, then uninitializes the phone
' object and starts TimerBreakTime. Restart stops that timer, reinitializes the phone object,
' marks the station "Off line" and clears the stored break duration. The remaining handlers toggle
' the speaker panel, the mic mute and the line pictures.
Imports System.Data.OleDb
Imports System.Threading

Partial Public Class frmLanneRo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Clock time when the current break began; set together with the Fin field in
    ''' GoBreakTime_Click.
    ''' </summary>
    Private m_vdteDialerUserRunBrakTimeIni As Date
    ''' <summary>
    ''' Clock time when the current break should end: start plus the allotted seconds, or the start
    ''' itself for a custom break, where the allowance is 0.
    ''' </summary>
    Private m_vdteDialerUserRunBrakTimeFin As Date

#Region "/**Arrays edition****/"
    ''' <summary>
    ''' The six arrays are parallel: index i of each holds one field of the same callback row. Erase
    ''' in ShowTodayCallBackPending resets them all to Nothing, so after a day with no callbacks
    ''' they stay Nothing rather than empty.
    ''' </summary>
    Public vstrArrayPhoneCallBack() As String
    Public vstrArrayNameCallBack() As String
    Public vstrArrayAgentNameCallBack() As String
    Public vstrArrayAgentIdCallBack() As String
    Public vstrArrayStatusCallBack() As String
    Public vstrArrayTimeToCallCallBack() As String

#End Region

    ''' <summary>
    ''' One picture per phone line. The names must keep the pattern pictImgLine plus a number,
    ''' because fnSetoffAllPictLines finds them by name; each Tag holds the line that
    ''' fnCheckPickLineHold matches against.
    ''' </summary>
    Friend WithEvents pictImgLine1 As System.Windows.Forms.PictureBox
    Friend WithEvents pictImgLine4 As System.Windows.Forms.PictureBox
    Friend WithEvents pictImgLine3 As System.Windows.Forms.PictureBox
    Friend WithEvents pictImgLine2 As System.Windows.Forms.PictureBox
    Friend WithEvents pictImgLine5 As System.Windows.Forms.PictureBox
    Friend WithEvents pictImgLine6 As System.Windows.Forms.PictureBox
    Friend WithEvents pictImgLine8 As System.Windows.Forms.PictureBox
    Friend WithEvents pictImgLine7 As System.Windows.Forms.PictureBox

    ''' <summary>
    ''' Fills the six parallel callback arrays with today's callbacks and lists their phones in the
    ''' number to dial, to be called back from there. Type 1 uses the ODBC stored procedure; any
    ''' other type queries the Access table directly.
    ''' </summary>
    Public Function ShowTodayCallBackPending() As Boolean
        ' Erased before either branch runs, so a failed query leaves the arrays Nothing while the
        ' combo keeps its older entries.
        Dim varStrSqlCallBacksSql As String = ""
        Dim varStrAndSqlCallBacksSql As String = ""
        Dim varStrQrySql As String = ""
        Dim varBoolShowTodayCall As Boolean = False
        Dim varReader As OleDbDataReader
        Dim varReaderAcc As Odbc.OdbcDataReader
        Dim varStrDate As String = Now.ToString("yyyyMMdd")
        Dim varstrPh As String = ""
        Dim varstrNm As String = ""
        Dim varstrSlsm As String = ""
        Dim varstrSlsmid As String = ""
        Dim varstrStts As String = ""
        Dim varstrTmcall As String = ""
        Dim Intcount As Integer = 0

        Erase vstrArrayPhoneCallBack, vstrArrayNameCallBack, vstrArrayAgentNameCallBack, vstrArrayAgentIdCallBack, vstrArrayStatusCallBack, vstrArrayTimeToCallCallBack

        Try

            ' A value of 1 selects the ODBC stored-procedure path; every other value takes the
            ' OleDb text query.
            If EvviTixVariables.m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
                varStrQrySql = "{call spGetCllbcksdtCrAtty60100TdyLst (?)}"

                Dim cmdLocCallWeb As New Odbc.OdbcCommand(varStrQrySql, sqlConncnConEvviTix)
                cmdLocCallWeb.CommandType = CommandType.StoredProcedure
                Try
                    ' The day is passed as an 8-character yyyyMMdd string, the width declared on
                    ' the parameter.
                    cmdLocCallWeb.Parameters.Add("@dtcall", Odbc.OdbcType.NVarChar, 8).Value = Now.ToString("yyyyMMdd")
                Catch ex As Exception

                End Try
                Try

                    ' The shared connection is opened and closed within this block. The Catch
                    ' closes it again so a failed read does not leave it open for the next caller.
                    sqlConncnConEvviTix.Open()

                    varReaderAcc = cmdLocCallWeb.ExecuteReader

                    If varReaderAcc.HasRows Then

                        While varReaderAcc.Read
                            'ph, nm, slsmn, slsmid, sttus, tmcall
                            If Not String.IsNullOrEmpty(varReaderAcc("ph").ToString) Then
                                varstrPh = varReaderAcc("ph")
                            Else
                                varstrPh = ""
                            End If
                            If Not String.IsNullOrEmpty(varReaderAcc("nm").ToString) Then
                                varstrNm = varReaderAcc("nm")
                            Else
                                varstrNm = ""
                            End If
                            If Not String.IsNullOrEmpty(varReaderAcc("slsmid").ToString) Then
                                varstrSlsmid = varReaderAcc("slsmid")
                            Else
                                varstrSlsmid = ""
                            End If
                            If Not String.IsNullOrEmpty(varReaderAcc("slsmn").ToString) Then
                                varstrSlsm = varReaderAcc("slsmn")
                            Else
                                varstrSlsm = ""
                            End If


                            If Not String.IsNullOrEmpty(varReaderAcc("sttus").ToString) Then
                                varstrStts = varReaderAcc("sttus")
                            Else
                                varstrStts = ""
                            End If

                            If Not String.IsNullOrEmpty(varReaderAcc("tmcall").ToString) Then
                                varstrTmcall = varReaderAcc("tmcall")
                            Else
                                varstrTmcall = ""
                            End If

                            ' Every array grows by one slot per row under the same index, which
                            ' keeps the six arrays the same length. The first row gives length 1
                            ' and the third gives length 3.
                            ReDim Preserve vstrArrayPhoneCallBack(Intcount)
                            ReDim Preserve vstrArrayNameCallBack(Intcount)
                            ReDim Preserve vstrArrayAgentNameCallBack(Intcount)
                            ReDim Preserve vstrArrayAgentIdCallBack(Intcount)
                            ReDim Preserve vstrArrayStatusCallBack(Intcount)
                            ReDim Preserve vstrArrayTimeToCallCallBack(Intcount)
                            vstrArrayPhoneCallBack(Intcount) = varstrPh.Trim
                            vstrArrayNameCallBack(Intcount) = varstrNm.Trim
                            vstrArrayAgentNameCallBack(Intcount) = varstrSlsm.Trim
                            vstrArrayAgentIdCallBack(Intcount) = varstrSlsmid.Trim
                            vstrArrayStatusCallBack(Intcount) = varstrStts.Trim
                            vstrArrayTimeToCallCallBack(Intcount) = varstrTmcall.Trim
                            ' The phone is appended to the items the combo already holds, in the
                            ' same order as the arrays.
                            cmbNumberToDial.Items.Add(varstrPh.Trim)
                            Intcount = Intcount + 1
                        End While

                    End If

                    sqlConncnConEvviTix.Close()

                Catch ex As Exception

                    UpdateLog("Error 94010 " & ex.Message, CurDir.Trim() & "\Logfile.txt")
                    sqlConncnConEvviTix.Close()

                End Try
            Else

                FormatDateInUse(Now)
                FormatDateInUse(Now)


                varStrSqlCallBacksSql = "select * FROM dtCrAtty60100"
                ' The day is written as an Access #yyyy/MM/dd# literal in the invariant culture,
                ' so the slashes do not follow the machine's regional date separator. Only rows
                ' whose tpActvty is CALLBACKS are read.
                varStrAndSqlCallBacksSql = " Where dtcall = #" & Now.ToString("yyyy/MM/dd", System.Globalization.CultureInfo.InvariantCulture) & "# and tpActvty = 'CALLBACKS'"

                varStrQrySql = varStrSqlCallBacksSql & varStrAndSqlCallBacksSql
                Try
                    ' A new OleDb connection is built from gStrConnectionStringDB1 on every call
                    ' and assigned to the shared field.
                    OledbConnEvviTix1 = New OleDb.OleDbConnection(gStrConnectionStringDB1)
                Catch ex As Exception
                End Try
                Dim cmdLocCallWeb As New OleDbCommand(varStrQrySql, OledbConnEvviTix1)
                cmdLocCallWeb.CommandType = CommandType.Text
                Try

                    OledbConnEvviTix1.Open()

                    varReader = cmdLocCallWeb.ExecuteReader



                    While varReader.Read
                        If Not String.IsNullOrEmpty(varReader("ph").ToString) Then
                            varstrPh = varReader("ph")
                        Else
                            varstrPh = ""
                        End If
                        If Not String.IsNullOrEmpty(varReader("nm").ToString) Then
                            varstrNm = varReader("nm")
                        Else
                            varstrNm = ""
                        End If
                        If Not String.IsNullOrEmpty(varReader("slsmid").ToString) Then
                            varstrSlsmid = varReader("slsmid")
                        Else
                            varstrSlsmid = ""
                        End If
                        If Not String.IsNullOrEmpty(varReader("slsmn").ToString) Then
                            varstrSlsm = varReader("slsmn")
                        Else
                            varstrSlsm = ""
                        End If

                        If Not String.IsNullOrEmpty(varReader("sttus").ToString) Then
                            varstrStts = varReader("sttus")
                        Else
                            varstrStts = ""
                        End If

                        If Not String.IsNullOrEmpty(varReader("tmcall").ToString) Then
                            varstrTmcall = varReader("tmcall")
                        Else
                            varstrTmcall = ""
                        End If

                        ReDim Preserve vstrArrayPhoneCallBack(Intcount)
                        ReDim Preserve vstrArrayNameCallBack(Intcount)
                        ReDim Preserve vstrArrayAgentNameCallBack(Intcount)
                        ReDim Preserve vstrArrayAgentIdCallBack(Intcount)
                        ReDim Preserve vstrArrayStatusCallBack(Intcount)
                        ReDim Preserve vstrArrayTimeToCallCallBack(Intcount)
                        vstrArrayPhoneCallBack(Intcount) = varstrPh.Trim
                        vstrArrayNameCallBack(Intcount) = varstrNm.Trim
                        vstrArrayAgentNameCallBack(Intcount) = varstrSlsm.Trim
                        vstrArrayAgentIdCallBack(Intcount) = varstrSlsmid.Trim
                        vstrArrayStatusCallBack(Intcount) = varstrStts.Trim
                        vstrArrayTimeToCallCallBack(Intcount) = varstrTmcall.Trim
                        cmbNumberToDial.Items.Add(varstrPh.Trim)
                        Intcount = Intcount + 1
                    End While
                    OledbConnEvviTix1.Close()


                Catch ex As Exception

                    ' Failures are only written to Logfile.txt in the current directory; the
                    ' caller gets no sign of them apart from the arrays.
                    UpdateLog("Error 91010 " & ex.Message, CurDir.Trim() & "\Logfile.txt")
                    OledbConnEvviTix1.Close()

                End Try


            End If

        Catch ex As Exception

            UpdateLog("Error 92114 " & ex.Message, CurDir.Trim() & "\Logfile.txt")

        End Try

        Return varBoolShowTodayCall
    End Function
    ''' <summary>
    ''' Stops TimerTick and uninitializes vsuao between two station status updates. Any exception is
    ''' swallowed, so the steps after the failing one are skipped without notice.
    ''' </summary>
    Public Sub fnUnInitilizeBreak()
        Try

            UpdateStatusCallStationMon2("Uninitilized Break")
            TimerTick.Enabled = False
            vsuao.UnInitialize()
            UpdateStatusCallStationMon2("Break")

        Catch ex As Exception

        End Try
    End Sub


    ''' <summary>
    ''' pStatus is the chosen break name. It is stored as both the custom break status and the login
    ''' concept, then sent to the station monitors, which show it in place of the "Break" status set
    ''' by fnUnInitilizeBreak.
    ''' </summary>
    Private Sub GoBreakTime_Click(pStatus As String)

        Dim varlngLine1 As Long
        m_vstrAgentOnCustomBreakTimeStatus = pStatus.Trim
        m_gvstrLoginConceptSelected = pStatus.Trim
        Try
            For varlngLine1 = 0 To Int(vintVoIpSipTotalLine) - 1

                If vsuao.IsLineBusy(varlngLine1) Then
                    Dim varintlina As Long = varlngLine1
                    MsgBox(" Break is not allowed with active call. Active line: " & varintlina)
                    Return
                End If
            Next varlngLine1


            Dim varstrAllotedBreakTime As String = ""
            Dim varlngAllotedBreakTime As Long = 0
            ' Only a normal break draws on the agent's allowance. A custom break skips the lookup
            ' and gets 0 seconds, so its end equals its start.
            If m_vboolAgentOnCustomBreakTime = False Then
                varlngAllotedBreakTime = FindAgentBreakTimeValue(varSalesmanId.Trim())
                ' An allowance of zero or less refuses the break, so the fallback to 15 that
                ' follows is reached only when the allowance is exactly 0.
                If varlngAllotedBreakTime <= 0 Then
                    MsgBox(" Break Time is over, Please contact your system manager. Time Left: " & varlngAllotedBreakTime)
                    Return
                End If

                If varlngAllotedBreakTime = 0 Then
                    varlngAllotedBreakTime = 15
                End If
            Else
                varlngAllotedBreakTime = 0
            End If

            varstrAllotedBreakTime = varlngAllotedBreakTime


            ' Closes the current login period before the break starts and begins a new one from
            ' now.
            varLoginDialerEndTime = Now
            CalculateLoginTimeDuration()
            varLoginDialerStartTime = Now
            m_vboolDialerUserBrakTimeAlreadyStarted = True
            m_vdteDialerUserRunBrakTimeIni = Now.ToString("HH:mm:ss")
            ' The allowance is added as seconds: 900 at 10:00:00 gives an end of 10:15:00.
            m_vdteDialerUserRunBrakTimeFin = Format(DateAdd("s", Val(varstrAllotedBreakTime), Now), "HH:mm:ss")

            Try


                m_vstrDurationForBreakStart = ElapsedTimeMS(Now.ToString("HH:mm:ss"), Format(m_vdteDialerUserRunBrakTimeFin, "HH:mm:ss"))
                ' Converts the duration string to seconds: a duration of 00:15:00 gives 0*3600 +
                ' 15*60 + 0 = 900. A parse error is swallowed and leaves the previous value.
                m_vlongTimeForBreakTimeStart = ((Hour(CDate(m_vstrDurationForBreakStart)) * 3600) + (Minute(CDate(m_vstrDurationForBreakStart)) * 60) + (Second(CDate(m_vstrDurationForBreakStart))))

            Catch ex As Exception

            End Try

            m_vdteDialerUserRunBrakTimeEnabled = True
            m_vboolUnInitilizingForBreakTime = True
            m_vboolDialerUserBrakTimeAlreadyRunning = True

            varBoolEnabledLoggoffDialer = True
            varLogoffDialerOnBrakTime = True
            m_vboolAgentBreakTimeQueueTimeOn = True
            ' The phone object is uninitialized only after all break flags are set, and
            ' TimerBreakTime starts after that.
            fnUnInitilizeBreak()
            UpdateStatusCallStationMon2(pStatus.Trim)
            TimerBreakTime.Enabled = True
            SetOffOnLineCallStationMon(True, pStatus.Trim, varSalesmanName, EvviTixVariables.varStationOnSales)
            SetOffOnLineCallStationMonStatistic(True, pStatus.Trim, varSalesmanName, EvviTixVariables.varStationOnSales)

        Catch ex As Exception

            UpdateLog("Error GoBreakTime " & ex.Message, CurDir.Trim() & "\Logfile.txt")

        End Try


    End Sub

    ''' <summary>
    ''' Stops the break timer before the phone object is reinitialized, so no break tick runs during
    ''' the restart.
    ''' </summary>
    Private Sub btnRestarBreakTime_Click(sender As Object, e As EventArgs) Handles btnRestarBreakTime.Click
        TimerBreakTime.Enabled = False
        m_vboolInitilizingForBreakTime = True
        varLoginDialerStartTime = Now

        m_vboolDialerUserBrakTimeAlreadyRunning = False
        m_vboolDialerUserBrakTimeAlreadyStarted = False
        tlpBreakTime.Visible = False
        m_vboolAgentOnCustomBreakTime = False
        m_vboolBreakTimeStartDuration = False
        fnInitialize()
        m_vboolAgentBreakTimeQueueTimeOn = False
        SetOffOnLineCallStationMon(True, "Off line", varSalesmanName, EvviTixVariables.varStationOnSales)
        SetOffOnLineCallStationMonStatistic(True, "Off line", varSalesmanName, EvviTixVariables.varStationOnSales)
        ' The duration is sent as an empty string, which clears the break duration stored for this
        ' host.
        UpdateBreakTimeDuration(varStrStationHostNameMonitoring.Trim, "", sqlConncnConEvviTixBkDur)

    End Sub
    ''' <summary>
    ''' Runs only on the ODBC path: any other database type leaves the stored duration unchanged.
    ''' The host name is limited to 80 characters and the duration to 8, enough for HH:mm:ss.
    ''' </summary>
    Private Sub UpdateBreakTimeDuration(scpHostname As String, scpDuration As String, sqlConnParam2 As Odbc.OdbcConnection)
        Dim varstrQrySql As String = ""

        Dim intCountloop As Integer = 0
        Try

            If EvviTixVariables.m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
                varstrQrySql = "{call spUpdateSQLSttnHstnmdtLmSttn70101BK (?,?)}"


                Dim sqlCmdLogon As New Odbc.OdbcCommand(varstrQrySql, sqlConnParam2)
                sqlCmdLogon.CommandType = CommandType.StoredProcedure

                Try
                    sqlCmdLogon.Parameters.Add("@hstnm", Odbc.OdbcType.NVarChar, 80).Value = scpHostname.Trim
                    sqlCmdLogon.Parameters.Add("@tmLgDur", Odbc.OdbcType.NVarChar, 8).Value = scpDuration.Trim
                Catch ex As Exception

                    sqlCmdLogon.Dispose()
                    ' Each failure shows its own error number; intCountloop is never changed, so
                    ' it always shows 0.
                    MsgBox("Error #184206, " & Err.Description & ". Please conntact your system manager. " & intCountloop)
                    Exit Sub

                End Try

                Try
                    sqlConnParam2.Open()
                    sqlCmdLogon.ExecuteNonQuery()
                    sqlConnParam2.Close()

                Catch ex As Exception
                    sqlConnParam2.Close()
                    MsgBox("Error #184207, " & Err.Description & ". Please conntact your system manager. " & intCountloop)
                    Exit Sub

                End Try

            End If
        Catch ex As Exception

            MsgBox("Error #184210, " & Err.Description & ". Please conntact your system manager. " & intCountloop)

        End Try
    End Sub

    Private Sub cmbNumberToDial_TextChanged(sender As Object, e As EventArgs) Handles cmbNumberToDial.TextChanged
        ' Typing a number counts as a finished transfer only while transfer/conference mode is 1
        ' or 2; any other mode clears the flag.
        If vboolTransferConferenceCallActivate = 1 Then
            vboolTransferCallDone = True
        ElseIf vboolTransferConferenceCallActivate = 2 Then
            vboolTransferCallDone = True

        Else
            vboolTransferCallDone = False
        End If

    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs)
        Dim varintSelectedLine1 As Integer

        varintSelectedLine1 = cboLineSel.SelectedIndex

        Dim varintln1 As Integer = 0

        Result = vsuao.JoinTwoLine(varintln1, varintSelectedLine1)
        ' read the last error
        If Result = False Then
            ErrorMessages()
        End If

        Thread.Sleep(225)

        varintSelectedLine1 = cboLineSel.SelectedIndex
        ' Dropping a call
        Result = vsuao.Disconnect(varintSelectedLine1)

        ' read the last error
        If Result = False Then
            ErrorMessages()
        End If
        ' Lowers the open-line count by one, never below 0, and passes the new count to
        ' fnSetOffPictLastLine.
        m_gvlngTotalLinesOpenNow = m_gvlngTotalLinesOpenNow - 1
        If m_gvlngTotalLinesOpenNow < 1 Then
            m_gvlngTotalLinesOpenNow = 0
        End If
        fnSetOffPictLastLine(m_gvlngTotalLinesOpenNow)

    End Sub

    Private Sub lblimgmuteon_Click(sender As Object, e As EventArgs) Handles lblimgmuteon.Click

    End Sub

    Private Sub lblimgmuteon_DoubleClick(sender As Object, e As EventArgs) Handles lblimgmuteon.DoubleClick

        ' Double-click toggles the speaker panel, while hovering only ever shows it.
        PanelSpk.Visible = Not PanelSpk.Visible

    End Sub

    Private Sub lblimgmuteon_MouseHover(sender As Object, e As EventArgs) Handles lblimgmuteon.MouseHover

        PanelSpk.Visible = True

    End Sub

    Private Sub lblimgspk_DoubleClick(sender As Object, e As EventArgs)
        PanelSpk.Visible = Not PanelSpk.Visible
        ' Toggles the mic mute; the label shows "x" while muted and is blank otherwise. The new
        ' state is sent to vsuao after the label changes.
        m_vboolMuteLineMIC = Not m_vboolMuteLineMIC
        Try
            If m_vboolMuteLineMIC Then
                If lblimgspk.Text = "" Then
                    lblimgspk.Text = "x"
                End If
            Else
                If lblimgspk.Text = "x" Then
                    lblimgspk.Text = ""
                End If

            End If

            vsuao.MuteMic(m_vboolMuteLineMIC)

        Catch ex As Exception

        End Try

    End Sub

    Private Sub lblimgspk_MouseHover(sender As Object, e As EventArgs)
        PanelSpk.Visible = True
    End Sub

    Private Sub BnTransferDial_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BnTransferDial.MouseHover

        PanelSpk.Visible = False

    End Sub

    Public Sub fnSetoffAllPictLines()

        Dim varstrPrefixPict As String = "pictImgLine"
        Dim varintCount As Integer = 0
        Try

            ' Each picture is looked up by name through all child controls. A missing name makes
            ' the (0) index throw, and the swallowed exception ends the loop, so higher-numbered
            ' pictures keep their visibility.
            For varintCount = 1 To m_nTotalLine

                Dim panelName As PictureBox

                panelName = CType(Me.Controls.Find(varstrPrefixPict & varintCount, True)(0), PictureBox)
                panelName.Visible = False
            Next
        Catch ex As Exception

        End Try

    End Sub
    Public Sub fnSetOnPictLines(intLine As Integer, boolAction As Boolean)

        Select Case intLine
            Case 1
                pictImgLine1.Visible = True

            Case 2
                pictImgLine2.Visible = True
            Case 3
                pictImgLine3.Visible = True
            Case 4
                pictImgLine4.Visible = True
            Case 5
                pictImgLine5.Visible = True
            Case 6
                pictImgLine6.Visible = True
            Case 7
                pictImgLine7.Visible = True
            Case 8
                pictImgLine8.Visible = True

            Case Else

        End Select


    End Sub
    Public Sub fnCheckPickLineHold(lngLine As Long)
        ' Waits one second on the calling thread before matching. The pictures are tested in order
        ' 1 to 8, and only the first whose Tag equals lngLine is marked as on hold.
        Thread.Sleep(1000)
        Try
            If pictImgLine1.Tag = lngLine Then
                fnSetPictLineHold(1, lngLine)
            ElseIf pictImgLine2.Tag = lngLine Then
                fnSetPictLineHold(2, lngLine)
            ElseIf pictImgLine3.Tag = lngLine Then
                fnSetPictLineHold(3, lngLine)
            ElseIf pictImgLine4.Tag = lngLine Then
                fnSetPictLineHold(4, lngLine)
            ElseIf pictImgLine5.Tag = lngLine Then
                fnSetPictLineHold(5, lngLine)
            ElseIf pictImgLine6.Tag = lngLine Then
                fnSetPictLineHold(6, lngLine)
            ElseIf pictImgLine7.Tag = lngLine Then
                fnSetPictLineHold(7, lngLine)
            ElseIf pictImgLine8.Tag = lngLine Then
                fnSetPictLineHold(8, lngLine)

            End If

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Starts the break chosen in the break options list (the first one when none is chosen) and
    ''' closes the list.
    ''' </summary>
    Private Sub btnStartBreak_Click(sender As Object, e As EventArgs) Handles btnStartBreak.Click
        tlpBreakOptionList.Visible = False
        ' Falls back to the first entry only when the list has items. With an empty list the text
        ' stays blank and no break starts.
        If lstBreakOptions.SelectedIndex = -1 And lstBreakOptions.Items.Count > 0 Then
            lstBreakOptions.SelectedIndex = 0
        End If
        If lstBreakOptions.Text.Trim <> "" Then
            GoBreakTime_Click(lstBreakOptions.Text.Trim)
        End If
    End Sub

    Private Sub btnCloseBkOpt_Click(sender As Object, e As EventArgs) Handles btnCloseBkOpt.Click
        ' Hides the break options list without starting a break.
        tlpBreakOptionList.Visible = False
    End Sub

End Class
