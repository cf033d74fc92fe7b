Partial Public Class frmLanneRo
    Inherits System.Windows.Forms.Form

#Region "Telephony: line state"

    Private m_bPlayDialTone As Boolean
    Private m_arrayMuteLineSPK() As Boolean
    Private m_arrayMuteLineMIC() As Boolean
    Private m_arrayListenLeftSpk() As Boolean
    Private m_arrayListenRightSpk() As Boolean
    Private m_arrayAllowListenConf() As Boolean
    Private m_arrayAllowSpeakConf() As Boolean

    ''' <summary>
    ''' Plays the ring tone (ring.wav in the working folder) while a call rings. StopTone ends it.
    ''' </summary>
    Private m_sndRingTone As System.Media.SoundPlayer

    Private Sub StopTone()
        Try
            If Not m_sndRingTone Is Nothing Then
                m_sndRingTone.Stop()
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub AddToStatusLog(ByVal StatusLog As String)
        lblDisplayInfo.Text = StatusLog
    End Sub

    ''' <summary>
    ''' Returns the lowest line that is open and idle, and selects it in cboLineSel; -1 when no line
    ''' is free.
    ''' </summary>
    Private Function FindLine() As Integer
        Dim vintLine As Integer = 0
        FindLine = -1
        Try
            For vintLine = 0 To vintVoIpSipTotalLine - 1
                If vsuao.IsLineBusy(vintLine) = False And vsuao.IsLineOpen(vintLine) = True Then
                    FindLine = vintLine
                    If cboLineSel.Items.Count > vintLine Then
                        cboLineSel.SelectedIndex = vintLine
                    End If
                    Exit Function
                End If
            Next
        Catch ex As Exception
            UpdateLog("Error 91023 " & ex.Message, CurDir.Trim & "\Logfile.txt")
        End Try
    End Function

    ''' <summary>
    ''' Returns the number to send to the proxy: trunk and prefix of the first dial plan row of the
    ''' selected SIP account that matches the number, then the number. Rows with RtngDscn 0 or -1
    ''' match on length (sblng), rows with 1 on the first lngrtng digits (rtng). A trunk of 0 or
    ''' "e" means none.
    ''' </summary>
    Public Function vfullDialString(ByVal vfdNumber As String) As String
        Dim vdtDialPlan As New DataTable
        Dim vdrRow As DataRow
        Dim vstrPre As String = ""
        Dim vstrTrk As String = ""
        strDialPlanPrefixToDial = ""
        vstrDialPlanTrunkToDial = ""
        Try
            If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
                Dim cmdDialPlan As New Odbc.OdbcCommand("{call spGetSQLdtSpDpln92001 (?)}", sqlConncnConEvviTix)
                cmdDialPlan.CommandType = CommandType.StoredProcedure
                cmdDialPlan.Parameters.Add("@AccNm", Odbc.OdbcType.NVarChar, 60).Value = vstrdataDialPlanSQLString.Trim
                Dim daDialPlan As New Odbc.OdbcDataAdapter(cmdDialPlan)
                daDialPlan.Fill(vdtDialPlan)
            Else
                OledbConnEvviTix1 = New OleDb.OleDbConnection(gStrConnectionStringDB1)
                Dim cmdDialPlanOle As New OleDb.OleDbCommand("Select * from dtSpDpln92001 where AccNm = ?", OledbConnEvviTix1)
                cmdDialPlanOle.Parameters.AddWithValue("@AccNm", vstrdataDialPlanSQLString.Trim)
                Dim daDialPlanOle As New OleDb.OleDbDataAdapter(cmdDialPlanOle)
                daDialPlanOle.Fill(vdtDialPlan)
            End If
            For Each vdrRow In vdtDialPlan.Rows
                If vdrRow("RtngDscn").ToString.Trim <> "" Then
                    Dim vboolMatch As Boolean = False
                    Select Case CInt(vdrRow("RtngDscn"))
                        Case 0, -1
                            vboolMatch = (Val(vdrRow("sblng").ToString) = vfdNumber.Trim.Length)
                        Case 1
                            vboolMatch = (vdrRow("rtng").ToString.Trim = Microsoft.VisualBasic.Left(vfdNumber.Trim, CInt(Val(vdrRow("lngrtng").ToString))).Trim)
                    End Select
                    If vboolMatch Then
                        vstrPre = vdrRow("pre").ToString.Trim
                        vstrTrk = vdrRow("trk").ToString.Trim
                        Exit For
                    End If
                End If
            Next
        Catch ex As Exception
            UpdateLog("Error 86009 " & ex.Message, CurDir.Trim & "\Logfile.txt")
        End Try
        strDialPlanPrefixToDial = vstrPre
        If vstrTrk <> "0" And vstrTrk.ToLower <> "e" Then
            vstrDialPlanTrunkToDial = vstrTrk
        End If
        Return vstrDialPlanTrunkToDial & strDialPlanPrefixToDial & vfdNumber.Trim
    End Function

    ''' <summary>
    ''' Length of an internal extension: sblng of the first dial plan row with RtngDscn -1 of the
    ''' selected SIP account; 0 when there is none.
    ''' </summary>
    Public Function FindDialPlanInboundExtensionLen() As Integer
        Dim vdtDialPlan As New DataTable
        Dim vdrRow As DataRow
        FindDialPlanInboundExtensionLen = 0
        Try
            If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
                Dim cmdDialPlan As New Odbc.OdbcCommand("{call spGetSQLdtSpDpln92001 (?)}", sqlConncnConEvviTix)
                cmdDialPlan.CommandType = CommandType.StoredProcedure
                cmdDialPlan.Parameters.Add("@AccNm", Odbc.OdbcType.NVarChar, 60).Value = vstrdataDialPlanSQLString.Trim
                Dim daDialPlan As New Odbc.OdbcDataAdapter(cmdDialPlan)
                daDialPlan.Fill(vdtDialPlan)
            Else
                OledbConnEvviTix1 = New OleDb.OleDbConnection(gStrConnectionStringDB1)
                Dim cmdDialPlanOle As New OleDb.OleDbCommand("Select * from dtSpDpln92001 where AccNm = ?", OledbConnEvviTix1)
                cmdDialPlanOle.Parameters.AddWithValue("@AccNm", vstrdataDialPlanSQLString.Trim)
                Dim daDialPlanOle As New OleDb.OleDbDataAdapter(cmdDialPlanOle)
                daDialPlanOle.Fill(vdtDialPlan)
            End If
            For Each vdrRow In vdtDialPlan.Rows
                If vdrRow("RtngDscn").ToString.Trim = "-1" Then
                    FindDialPlanInboundExtensionLen = CInt(Val(vdrRow("sblng").ToString))
                    Exit For
                End If
            Next
        Catch ex As Exception
            UpdateLog("Error 85009 " & ex.Message, CurDir.Trim & "\Logfile.txt")
        End Try
    End Function

    ''' <summary>
    ''' Hides the line icons above lngTotLines (the count of lines still open) and marks their slots
    ''' closed, the reverse of fnSetOnPictLastLine.
    ''' </summary>
    Public Sub fnSetOffPictLastLine(ByVal lngTotLines As Long)
        Try
            If lngTotLines < 1 Then pictImgLine1.Visible = False : m_gvintPictLineOpen1 = 0 : pictImgLine1.Tag = -1
            If lngTotLines < 2 Then pictImgLine2.Visible = False : m_gvintPictLineOpen2 = 0 : pictImgLine2.Tag = -1
            If lngTotLines < 3 Then pictImgLine3.Visible = False : m_gvintPictLineOpen3 = 0 : pictImgLine3.Tag = -1
            If lngTotLines < 4 Then pictImgLine4.Visible = False : m_gvintPictLineOpen4 = 0 : pictImgLine4.Tag = -1
            If lngTotLines < 5 Then pictImgLine5.Visible = False : m_gvintPictLineOpen5 = 0 : pictImgLine5.Tag = -1
            If lngTotLines < 6 Then pictImgLine6.Visible = False : m_gvintPictLineOpen6 = 0 : pictImgLine6.Tag = -1
            If lngTotLines < 7 Then pictImgLine7.Visible = False : m_gvintPictLineOpen7 = 0 : pictImgLine7.Tag = -1
            If lngTotLines < 8 Then pictImgLine8.Visible = False : m_gvintPictLineOpen8 = 0 : pictImgLine8.Tag = -1
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Takes the call shown by a line icon: the line is selected, and if it is held it is taken off
    ''' hold. A slot that is not open does nothing.
    ''' </summary>
    Private Sub fnPickPictLine(ByVal pplOpen As Integer, ByVal pplLine As Long)
        Try
            If pplOpen <> 1 Then Exit Sub
            If cboLineSel.Items.Count > pplLine Then
                cboLineSel.SelectedIndex = CInt(pplLine)
            End If
            lblDisplayLine.Text = "Line " & CStr(pplLine + 1)
            If vsuao.IsLineBusy(pplLine) And vsuao.IsLineHold(pplLine) Then
                If vsuao.UnHoldLine(pplLine) = False Then
                    ErrorMessages()
                    Exit Sub
                End If
                cmdHold.Text = "Hold"
                vboolTransferCallDone = False
            End If
            fnCheckPickLineHold(pplLine)
        Catch ex As Exception
            UpdateLog("Error 91024 " & ex.Message, CurDir.Trim & "\Logfile.txt")
        End Try
    End Sub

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

#End Region

#Region "Telephony: buttons"

    Private Sub cmdOnOffLine_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOnOffLine.Click
        Try
            vintLineNo2ToTrnasferFrom = -1
            If cmdOnOffLine.Text.Trim = "Go Off" Then
                If FindAnyLineBusy() Then
                    If MsgBox("You have an open line, Are you sure you want to go off line? ", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Going off line") = vbNo Then
                        Exit Sub
                    End If
                End If
                UpdateStatusCallStationMon2("Unregistered")
                fnUnInitilize()
                SetOffOnLineCallStationMon(False, "Off line", "", "")
                SetOffOnLineCallStationMonStatistic(True, "Off line", "", "")
                Exit Sub
            End If
            If cmdOnOffLine.Text.Trim = "Go On" Then
                mnuResetLine()
                SetOffOnLineCallStationMon(True, "Off line", varSalesmanName, varStationOnSales)
                SetOffOnLineCallStationMonStatistic(True, "Off line", varSalesmanName, varStationOnSales)
            End If
        Catch ex As Exception
            UpdateLog("Error 310107 " & ex.Message, CurDir.Trim & "\Logfile.txt")
        End Try
    End Sub

    ''' <summary>
    ''' Opens the lines again: nothing happens while a line is busy; otherwise the phone is
    ''' uninitialized and initialized, and the default line is set when the station uses one.
    ''' </summary>
    Public Sub mnuResetLine()
        Try
            If FindAnyLineBusy() Then Exit Sub
            lblDisplayInfo.Text = ""
            fnUnInitilize()
            cboLineSel.Items.Clear()
            fnInitialize()
            If vboolActivateVoIpSipStationLineDefault Then
                SetLineModemDefault()
            End If
        Catch ex As Exception
            MsgBox("Message 109092," & Err.Description & ". Please notify your system manager.")
        End Try
    End Sub

    ''' <summary>
    ''' Sends a key of the dial pad as a tone on the selected line; digits are also added to the
    ''' number to dial.
    ''' </summary>
    Private Sub SetBtnDialPad(ByVal pvalue As String)
        Try
            If IsNumeric(pvalue) Then
                cmbNumberToDial.Text = cmbNumberToDial.Text & pvalue
            End If
            vsuao.DigitDTMF(cboLineSel.SelectedIndex, pvalue.Trim)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub BtnDialPad1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDialPad1.Click
        SetBtnDialPad("1")
    End Sub
    Private Sub BtnDialPad2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDialPad2.Click
        SetBtnDialPad("2")
    End Sub
    Private Sub BtnDialPad3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDialPad3.Click
        SetBtnDialPad("3")
    End Sub
    Private Sub BtnDialPad4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDialPad4.Click
        SetBtnDialPad("4")
    End Sub
    Private Sub BtnDialPad5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDialPad5.Click
        SetBtnDialPad("5")
    End Sub
    Private Sub BtnDialPad6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDialPad6.Click
        SetBtnDialPad("6")
    End Sub
    Private Sub BtnDialPad7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDialPad7.Click
        SetBtnDialPad("7")
    End Sub
    Private Sub BtnDialPad8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDialPad8.Click
        SetBtnDialPad("8")
    End Sub
    Private Sub BtnDialPad9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDialPad9.Click
        SetBtnDialPad("9")
    End Sub
    Private Sub BtnDialPad0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDialPad0.Click
        SetBtnDialPad("0")
    End Sub
    Private Sub BtnDialPadStar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDialPadStar.Click
        SetBtnDialPad("*")
    End Sub
    Private Sub BtnDialPadNo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDialPadNo.Click
        SetBtnDialPad("#")
    End Sub

    ''' <summary>
    ''' Calls the customer on screen.
    ''' </summary>
    Private Sub btnClickDial_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClickDial.Click
        If txtPhoneClient.Text.Trim <> "" Then
            cmbNumberToDial.Text = txtPhoneClient.Text.Trim
            DialDirect_Click(sender, e)
        End If
    End Sub

    ''' <summary>
    ''' Calls the store selected for the order (its phone in the store list).
    ''' </summary>
    Private Sub btnDialLocation_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDialLocation.Click
        Try
            cmbctCustomerProfileInf4StorePH.SelectedIndex = cmbStores.SelectedIndex
            If cmbctCustomerProfileInf4StorePH.Text.Trim <> "" Then
                cmbNumberToDial.Text = cmbctCustomerProfileInf4StorePH.Text.Trim
                DialDirect_Click(sender, e)
            End If
        Catch ex As Exception
            UpdateLog("Error 310109 " & ex.Message, CurDir.Trim & "\Logfile.txt")
        End Try
    End Sub

    Private Sub tstmnuRegister_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tstmnuRegister.Click
        cmdOnOffLine_Click(sender, e)
    End Sub

    Private Sub Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel.Click
        If cmbNumberToDial.Enabled Then
            cmbNumberToDial.Text = ""
            cmbNumberToDial.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Dials the number the web dialog asked for, through the Dial button.
    ''' </summary>
    Public Sub DialFromWebBrowser()
        cmbNumberToDial.Text = vstrPDDialcallNumberToDialFromWebBrowserLoadDialogBox.Trim
        vstrPDDialcallNumberToDialFromWebBrowserLoadDialogBox = ""
        DialDirect_Click(Me, Nothing)
    End Sub

    ''' <summary>
    ''' Answers the first waiting call when one is listed and no number is typed, or only the
    ''' number of the call that came in (put there on the incoming call). Otherwise dials
    ''' the number on a free line, with the dial plan applied ("*" codes and the messages pick-up
    ''' string go as typed), and shows the customer of that number when no other call is up.
    ''' </summary>
    Private Sub DialDirect_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles DialDirect.Click
        Dim vstrNumber As String
        Dim vstrRemote As String
        Try
            If DialDirect.Enabled = False Then Exit Sub
            varTimeCountForLogoffTimer = 0
            If (cmbNumberToDial.Text.Trim = "" Or cmbNumberToDial.Text.Trim = phonenumberOnCallerId.Trim) And ListIncomingCall.Items.Count > 0 Then
                If ListIncomingCall.SelectedIndex = -1 Then ListIncomingCall.SelectedIndex = 0
                LineNo = FindLine()
                If LineNo = -1 Then
                    lblDisplayInfo.Text = "No line is free"
                    Exit Sub
                End If
                UpdateStatusCallStationMon2("Accepting")
                fSetBtnAccept(LineNo)
                Exit Sub
            End If
            If cmbNumberToDial.Text.Trim = "" Then
                lblDisplayInfo.Text = "Enter a phone number"
                Exit Sub
            End If
            UpdateStatusCallStationMon("Dialing")
            If Microsoft.VisualBasic.Left(cmbNumberToDial.Text.Trim, 1) <> "*" And cmbNumberToDial.Text.Trim <> vstrMessagesPickupString.Trim Then
                vstrNumber = vfullDialString(cmbNumberToDial.Text.Trim)
            Else
                vstrNumber = cmbNumberToDial.Text.Trim
            End If
            vboolPDDialerDialingManual = True
            gmboolvarDialerDialingCall = True
            CallingPhoneDialedDirect = True
            gmboolvarDialerOnOutBoundCall = True
            vstrRemote = "sip:" & vstrNumber & "@" & vstrVoIpSIPProxyServer
            LineNo = FindLine()
            If LineNo = -1 Then
                lblDisplayInfo.Text = "No line is free"
                Exit Sub
            End If
            varPDPhoneClientCallingNow(LineNo) = cmbNumberToDial.Text.Trim
            varPDNameClientCallingNow(LineNo) = ""
            If FindAnyLineBusy() = False And Microsoft.VisualBasic.Left(cmbNumberToDial.Text.Trim, 1) <> "*" Then
                FindClientDataFields(cmbNumberToDial.Text.Trim)
            End If
            lblDisplayLine.Text = "Line " & CStr(LineNo + 1)
            m_gvintLineOpenDefaulValueSel = LineNo + 1
            vintLineInUseOutBound = LineNo
            lblDisplayInfo.Text = "Preparing to dial: " & cmbNumberToDial.Text
            If vsuao.Connect(LineNo, vstrRemote, ListAudioIn.SelectedIndex - 1, ListAudioOut.SelectedIndex - 1) = False Then
                ErrorMessages()
            Else
                AddToStatusLog("Line-" & Str(LineNo + 1) & ": Dialing.")
            End If
        Catch ex As Exception
            UpdateLog("Error 310108 " & ex.Message, CurDir.Trim & "\Logfile.txt")
        End Try
    End Sub

    ''' <summary>
    ''' Rejects the first waiting call when no line is busy; otherwise hangs up the selected line,
    ''' noting whether the agent or the customer ended it.
    ''' </summary>
    Private Sub cmdHangupCall_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdHangupCall.Click
        Try
            If Not vboolExtensionHostOnLine Then Exit Sub
            If FindAnyLineBusy() = False And ListIncomingCall.Items.Count > 0 Then
                If ListIncomingCall.SelectedIndex = -1 Then ListIncomingCall.SelectedIndex = 0
                UpdateStatusCallStationMon2("Rejecting call")
                fSetBtnReject(cboLineSel.SelectedIndex)
                Exit Sub
            End If
            vBoolchkStatusDialer = False
            vboolStartClockTalkTime = False
            vintLineNo2ToTrnasferFrom = -1
            If cboLineSel.SelectedIndex < 0 Then Exit Sub
            If gmboolvarDialerOnOutBoundCall = False Then
                If Not vArrayboolCustomerDisconnectedCall(cboLineSel.SelectedIndex) Then
                    varStrStatusUserAccionFromDialerAuto = "HANG UP"
                Else
                    varStrStatusUserAccionFromDialerAuto = "CUSTOMER HANGUP"
                End If
            End If
            vboolPDDialerDialingManual = False
            fmTAPIExHangup()
            DropCallDirect(vintTempVarWhoHangupClick)
            If cmdHold.Text = "UnHold" Then
                cmdHold.Text = "Hold"
            End If
            vboolEnabledDialTo = False
        Catch ex As Exception
            UpdateLog("Error 90018 " & ex.Message, CurDir.Trim & "\Logfile.txt")
        End Try
    End Sub

    ''' <summary>
    ''' Hang up started by the program (busy tone, failures): hangs up the selected line while the
    ''' extension is on line.
    ''' </summary>
    Private Sub cmdHangupCallClick()
        If Not vboolExtensionHostOnLine Then Exit Sub
        vBoolchkStatusDialer = False
        Try
            fmTAPIExHangup()
            If DialDirect.Enabled = False Then
                DialDirect.Enabled = True
            End If
        Catch ex As Exception
            UpdateLog("Error 90017 " & ex.Message, CurDir().Trim & "\Logfile.txt")
        End Try
    End Sub

    ''' <summary>
    ''' Ends the call on the selected line: stops its recording, disconnects it, updates the open
    ''' line count and icons, and starts the wrap-up time when the campaign uses it and no other
    ''' line is busy.
    ''' </summary>
    Public Sub fmTAPIExHangup()
        varTimeCountForLogoffTimer = 0
        gmboolvarDialerDialingCall = False
        vboolDialerDialingOutboundCallConecting = False
        Try
            LineNo = cboLineSel.SelectedIndex
            If vBoolOnRecordingCall(LineNo) Then
                fmTAPIExStopRecord(vstrVoIpSipFileNameBeingRecorded(LineNo), LineNo)
            End If
            If vboolRemoteHangUpPhoneByAgent = False Then
                m_vdteOutboundCallAgentEndTime(LineNo) = Now
                UpdateStatusCallStationMon2("Hangup")
                If vsuao.Disconnect(LineNo) = False Then
                    ErrorMessages()
                End If
                m_gvlngTotalLinesOpenNow = m_gvlngTotalLinesOpenNow - 1
                If m_gvlngTotalLinesOpenNow < 1 Then m_gvlngTotalLinesOpenNow = 0
                fnSetOffPictLastLine(m_gvlngTotalLinesOpenNow)
                vboolShowCallDurationEnabled = False
                m_vboolShowCallDurationEnabledArray(LineNo) = False
            Else
                vboolRemoteHangUpPhoneByAgent = False
            End If
            State = 2
            If m_vboolAgentWrapupTimeEnabledCampaign And m_vboolAgentWrapupTimeAllreadyStarted = False Then
                If FindAnyLineBusy() Then Exit Sub
                m_vboolAgentWrapupTimeAllreadyStarted = True
                If m_gvboolAsteriskQueueEnabled Then fLogginQueueOff()
                UpdateStatusCallStationMon2("Wrap-up")
                m_vboolAgentOffLineWrapupTimeOn = True
                lblWrapTime.Text = "Wrap-up Time : " & m_vlongAgentWrapupTime
                m_vboolAgentWrapupTimeOn = True
            End If
        Catch ex As Exception
            UpdateLog("Error 90017 " & ex.Message, CurDir().Trim & "\Logfile.txt")
        End Try
    End Sub

    ''' <summary>
    ''' Clears the state of the call just hung up; pWho tells which step asked for it (5 failure, 7
    ''' busy tone, 16-18 responses, 0 the agent) and goes to the call-center log.
    ''' </summary>
    Public Sub DropCallDirect(ByVal pWho As Integer)
        Try
            WriteLogFilesCallCenter("Drop call " & CStr(pWho) & " " & varStrStatusUserAccionFromDialerAuto.Trim)
            varCallConnectedTalking = False
            vboolDialerDialingOutboundCallConecting = False
            CallingPhoneDialedDirect = False
            gmboolvarDialerOnOutBoundCall = False
            vintTempVarWhoHangupClick = 0
            If DialDirect.Enabled = False Then
                DialDirect.Enabled = True
            End If
            StopTone()
            lblDisplayLine.Text = ""
        Catch ex As Exception
            UpdateLog("Error 90020 " & ex.Message, CurDir().Trim & "\Logfile.txt")
        End Try
    End Sub

    Private Sub cmdHold_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdHold.Click
        Dim vintLine As Integer
        Dim vintIdx As Integer
        Dim vboolAnyHeld As Boolean = False
        Try
            For vintLine = 0 To vintVoIpSipTotalLine - 1
                If vsuao.IsLineHold(vintLine) Then vboolAnyHeld = True
            Next
            If vboolAnyHeld = False And cmdHold.Text = "UnHold" Then
                cmdHold.Text = "Hold"
            End If
            vintLine = cboLineSel.SelectedIndex
            If cmdHold.Text = "Hold" Then
                If vsuao.IsLineBusy(vintLine) = False Then
                    vintLine = -1
                    For vintIdx = 0 To vintVoIpSipTotalLine - 1
                        If vsuao.IsLineBusy(vintIdx) And Not vsuao.IsLineHold(vintIdx) Then
                            vintLine = vintIdx
                            cboLineSel.SelectedIndex = vintLine
                            Exit For
                        End If
                    Next
                    If vintLine = -1 Then Exit Sub
                End If
                If vsuao.HoldLine(vintLine) = False Then
                    ErrorMessages()
                    Exit Sub
                End If
                cmdHold.Text = "UnHold"
                vboolTransferCallDone = True
            Else
                If vsuao.IsLineHold(vintLine) = False Then
                    vintLine = -1
                    For vintIdx = 0 To vintVoIpSipTotalLine - 1
                        If vsuao.IsLineHold(vintIdx) Then
                            vintLine = vintIdx
                            cboLineSel.SelectedIndex = vintLine
                            Exit For
                        End If
                    Next
                    If vintLine = -1 Then Exit Sub
                End If
                If vsuao.UnHoldLine(vintLine) = False Then
                    ErrorMessages()
                    Exit Sub
                End If
                cmdHold.Text = "Hold"
                vboolTransferCallDone = False
            End If
            fnCheckPickLineHold(vintLine)
        Catch ex As Exception
            UpdateLog("Error 90021 " & ex.Message, CurDir().Trim & "\Logfile.txt")
        End Try
    End Sub

    ''' <summary>
    ''' Removes a call id from the incoming-call lists kept in EvviTixVariables (id, caller id,
    ''' name, rings), keeping the four lists and their counters in step.
    ''' </summary>
    Private Sub RemoveCallIdFromListFailed(ByVal CallId As String)
        Dim vintIdx As Integer
        Dim vintFound As Integer = -1
        Try
            For vintIdx = 0 To gIdxCallIdICall - 1
                If Not gArrayCallIdIncomingCallList(vintIdx) Is Nothing Then
                    If gArrayCallIdIncomingCallList(vintIdx).Trim.ToUpper = CallId.Trim.ToUpper Then
                        vintFound = vintIdx
                        Exit For
                    End If
                End If
            Next
            If vintFound = -1 Then Exit Sub
            For vintIdx = vintFound To gIdxCallIdICall - 2
                gArrayCallIdIncomingCallList(vintIdx) = gArrayCallIdIncomingCallList(vintIdx + 1)
                gArrayCallerIdIncomingCallList(vintIdx) = gArrayCallerIdIncomingCallList(vintIdx + 1)
                gArrayCallerNameIncomingCallList(vintIdx) = gArrayCallerNameIncomingCallList(vintIdx + 1)
                gArrayRingingIncomingCallList(vintIdx) = gArrayRingingIncomingCallList(vintIdx + 1)
            Next
            gIdxCallIdICall = gIdxCallIdICall - 1
            gIdxCallerIdICall = gIdxCallIdICall
            gIdxCallerNameICall = gIdxCallIdICall
            gIdxRingCountICall = gIdxCallIdICall
            ReDim Preserve gArrayCallIdIncomingCallList(gIdxCallIdICall)
            ReDim Preserve gArrayCallerIdIncomingCallList(gIdxCallIdICall)
            ReDim Preserve gArrayCallerNameIncomingCallList(gIdxCallIdICall)
            ReDim Preserve gArrayRingingIncomingCallList(gIdxCallIdICall)
        Catch ex As Exception
            UpdateLog("Error 90022 " & ex.Message, CurDir().Trim & "\Logfile.txt")
        End Try
    End Sub

#End Region

#Region "Telephony: softphone events"

    ''' <summary>
    ''' A call is offered: the caller is listed (grid, incoming list and the shared lists) and, when
    ''' no other call is up, shown on screen with the customer's data. The caller info shows the
    ''' routing entry of the number dialed. The Dial button answers it
    ''' and the Hang up button rejects it.
    ''' </summary>
    Private Sub vsuao_OnIncomingCall(ByVal sender As Object, ByVal e As AxVAXSIPUSERAGENTOCXLib._DVaxSIPUserAgentOCXEvents_OnIncomingCallEvent) Handles vsuao.OnIncomingCall
        Try
            UpdateStatusCallStationMon2("Incoming Call")
            lblDisplayInfo.Text = "Incoming call"
            PhoneNumberOnCllerIdMissed = ""
            varClientNameIncomingCall = ""
            RingCount2 = RingCount2 + 1
            If vlngOnInboundCallerIdType = 0 And e.displayName.Trim <> "" Then
                vCallerName = e.displayName.Trim
            ElseIf e.userName.Trim <> "" Then
                vCallerName = e.userName.Trim
            Else
                vCallerName = e.displayName.Trim
            End If
            If IsNumeric(vCallerName) Then
                phonenumberOnCallerId = vCallerName
            ElseIf IsNumeric(e.userName.Trim) Then
                phonenumberOnCallerId = e.userName.Trim
            Else
                phonenumberOnCallerId = "NOPHONE"
            End If
            vstrLastphonenumberOnIncomingCall = phonenumberOnCallerId
            PhoneNumberOnCllerIdMissed = phonenumberOnCallerId
            lblCallerInfo.Text = "Name " & vCallerName & " Phone " & phonenumberOnCallerId
            ' The number dialed (DNIS, the user of the to address) is looked up in the DNIS list,
            ' loaded with the first call, and its routing entry is shown with the caller.
            m_vstrToURIDNISCallStation = Microsoft.VisualBasic.Split(e.toURI.Trim.Replace("sip:", ""), "@")(0)
            If vstrArraySkillSetDNISPhones Is Nothing Then fnFillDNIS()
            If vstrArraySkillSetDNISPhones IsNot Nothing AndAlso Array.IndexOf(vstrArraySkillSetDNISPhones, m_vstrToURIDNISCallStation) >= 0 Then
                DisplayDNIS(vstrArraySkillSetDNISMenus(Array.IndexOf(vstrArraySkillSetDNISPhones, m_vstrToURIDNISCallStation)))
            End If
            If phonenumberOnCallerId <> "NOPHONE" And FindAnyLineBusy() = False Then
                txtPhoneClient.Text = phonenumberOnCallerId
                cmbNumberToDial.Text = phonenumberOnCallerId
                FindClientDataFields(phonenumberOnCallerId)
                varClientNameIncomingCall = txtClientName.Text.Trim
            End If
            If varClientNameIncomingCall = "" Then
                varClientNameIncomingCall = vCallerName
            End If
            varClientPhoneIncomingCall = phonenumberOnCallerId
            If ListIncomingCallIds.FindStringExact(e.callId) = -1 Then
                Dim varRow As New DataGridViewRow
                varRow.CreateCells(dgrdGrdIncomingCall, phonenumberOnCallerId, varClientNameIncomingCall, e.callId)
                dgrdGrdIncomingCall.Rows.Add(varRow)
                ListIncomingCall.Items.Add(phonenumberOnCallerId & " " & varClientNameIncomingCall)
                ListIncomingCallIds.Items.Add(e.callId)
                If ListIncomingCall.SelectedIndex = -1 Then ListIncomingCall.SelectedIndex = 0
                m_vcntCountForTotalOfferedCallsInbound = m_vcntCountForTotalOfferedCallsInbound + 1
                gIdxCallIdICall = gIdxCallIdICall + 1
                gIdxCallerIdICall = gIdxCallIdICall
                gIdxCallerNameICall = gIdxCallIdICall
                gIdxRingCountICall = gIdxCallIdICall
                ReDim Preserve gArrayCallIdIncomingCallList(gIdxCallIdICall)
                ReDim Preserve gArrayCallerIdIncomingCallList(gIdxCallIdICall)
                ReDim Preserve gArrayCallerNameIncomingCallList(gIdxCallIdICall)
                ReDim Preserve gArrayRingingIncomingCallList(gIdxCallIdICall)
                gArrayCallIdIncomingCallList(gIdxCallIdICall - 1) = e.callId
                gArrayCallerIdIncomingCallList(gIdxCallIdICall - 1) = phonenumberOnCallerId
                gArrayCallerNameIncomingCallList(gIdxCallIdICall - 1) = varClientNameIncomingCall
                gArrayRingingIncomingCallList(gIdxCallIdICall - 1) = varRingingIncomingCall
            End If
            WriteLogFilesCallCenter("Incoming call " & phonenumberOnCallerId & " " & e.callId)
        Catch ex As Exception
            UpdateLog("Error 40005 " & ex.Message, CurDir.Trim & "\Logfile.txt")
        End Try
    End Sub

    ''' <summary>
    ''' Counts the rings of a call offered while no line is busy and plays the ring tone when the
    ''' SIP account asks for it.
    ''' </summary>
    Private Sub vsuao_OnIncomingCallRingingStart(ByVal sender As Object, ByVal e As AxVAXSIPUSERAGENTOCXLib._DVaxSIPUserAgentOCXEvents_OnIncomingCallRingingStartEvent) Handles vsuao.OnIncomingCallRingingStart
        Try
            UpdateStatusCallStationMon2("Ringing")
            If FindAnyLineBusy() = False Then
                RingCount = RingCount + 1
                varRingingIncomingCall = RingCount
                lblDisplayInfo.Text = "Ringing"
                If vboolVoIpSipCheckPlayRingTone Then
                    If m_sndRingTone Is Nothing Then
                        m_sndRingTone = New System.Media.SoundPlayer(System.IO.Path.Combine(System.IO.Directory.GetCurrentDirectory(), "ring.wav"))
                    End If
                    m_sndRingTone.PlayLooping()
                End If
            End If
        Catch ex As Exception
            WriteLogFilesACD("logacderr.log", "Message: " & Err.Description & ". Please notify your system manager. [OnIncRingStart]")
        End Try
    End Sub

    ''' <summary>
    ''' The call stopped ringing (answered elsewhere or abandoned): it leaves the lists, the tone
    ''' stops and the ring counts restart.
    ''' </summary>
    Private Sub vsuao_OnIncomingCallRingingStop(ByVal sender As Object, ByVal e As AxVAXSIPUSERAGENTOCXLib._DVaxSIPUserAgentOCXEvents_OnIncomingCallRingingStopEvent) Handles vsuao.OnIncomingCallRingingStop
        Try
            StopTone()
            RemoveCallIdFromList(e.callId)
            vboolExitIncomingcallPopupRingingStop = True
            RingCount = 0
            RingCount2 = 0
        Catch ex As Exception
            WriteLogFilesACD("logacderr.log", "Message: " & Err.Description & ". Please notify your system manager. [OnIncRingStop]")
        End Try
    End Sub

    ''' <summary>
    ''' A call is up on lineNo: call buttons on, talk time starts, the line icon shows and the call
    ''' is recorded (inbound unless it was marked not to be). The campaign's script of the call's
    ''' direction starts, and its dispositions are listed when the campaign binds one to the call.
    ''' </summary>
    Private Sub vsuao_OnSuccessToConnect(ByVal sender As System.Object, ByVal e As AxVAXSIPUSERAGENTOCXLib._DVaxSIPUserAgentOCXEvents_OnSuccessToConnectEvent) Handles vsuao.OnSuccessToConnect
        Try
            StopTone()
            UpdateStatusCallStationMon2("Call connected")
            cmdHangupCall.Enabled = True
            cmdHold.Enabled = True
            BnTransferDial.Enabled = True
            BnThreeWay.Enabled = True
            vboolShowCallDurationEnabled = True
            m_vboolShowCallDurationEnabledArray(e.lineNo) = True
            m_vdteOutboundCallAgentStartTime(e.lineNo) = Now
            lblDisplayInfo.Text = "Connected " & e.toRTPIP
            varCallConnectedTalking = True
            vboolStartClockTalkTime = True
            AddToStatusLog("Line-" & Str(e.lineNo + 1) & ": Success to connect.")
            varPDGroupClientCallingNow(e.lineNo) = varGroupClientCallingNow.Trim
            varPDStatusClientCallingNow(e.lineNo) = varStatusClientCallingNow.Trim
            vArrayboolCustomerDisconnectedCall(e.lineNo) = False
            m_gvlngTotalLinesOpenNow = m_gvlngTotalLinesOpenNow + 1
            varStation(e.lineNo) = lblStationInf.Text.Trim
            varAgentName(e.lineNo) = lblUserInf.Text.Trim
            ' The campaign's script of the call's direction starts with the call.
            If gmboolvarDialerOnOutBoundCall And vboolActivateCampaignScriptOutBound Then
                vstrCampaignScriptId = vstrCampaignScriptIdOutBound
                vstrCampaignScriptDescription = vstrCampaignScriptDescriptionOutBound
                RunCampaignScript()
            ElseIf Not gmboolvarDialerOnOutBoundCall And vboolActivateCampaignScriptInBound Then
                vstrCampaignScriptId = vstrCampaignScriptIdInBound
                vstrCampaignScriptDescription = vstrCampaignScriptDescriptionInBound
                RunCampaignScript()
            End If
            ' A campaign that binds a disposition to its calls asks for one while the call is up,
            ' from the statuses of its profile; Ok keeps it for the call, saved when the call ends.
            If vboolcampngEnabledBindingDisposition Then
                lstCallDisposition.Items.Clear()
                For Each rowStatus As DataRow In FindDataRowsSpOledb(Nothing, "{call spGetSQLlstdtCfstts35108 (?)}", "select prfle, sttus from dtCfstts35108 where prfle = ? order by sttus", vboolProfileCampaign.Trim).Rows
                    lstCallDisposition.Items.Add(RowText(rowStatus, "sttus"))
                Next
                tlpCallDispositions.BringToFront()
                tlpCallDispositions.Visible = True
            End If
            If gmboolvarDialerOnOutBoundCall Then
                State = 3
                m_vStrIncomingCallAgentResult(e.lineNo) = "CONNECTED"
                m_vintAgentWrapupTimeCallTypeInbound(e.lineNo) = 0
                If vBoolOnRecordingCall(e.lineNo) = False Then
                    varCallTypeRecordingCallNow(e.lineNo) = "OutBound"
                    fmTAPIExRecord(If(vStrEdFileNameRecordwaveOnOutBoundCall(e.lineNo), ""), e.lineNo)
                End If
            Else
                m_vintAgentWrapupTimeCallTypeInbound(e.lineNo) = 1
                varCallTypeRecordingCallNow(e.lineNo) = "InBound"
                varPDPhoneClientCallingInboundNow(e.lineNo) = txtPhoneClient.Text.Trim
                varPDNameClientCallingInboundNow(e.lineNo) = txtClientName.Text.Trim
                m_vcntCountForTotalHandlinCallsInbound = m_vcntCountForTotalHandlinCallsInbound + 1
                If mvboolRejectingCallDonotRecord = False Then
                    fmTAPIExRecord(If(vStrEdFileNameRecordwaveOnInBoundCall(e.lineNo), ""), e.lineNo)
                Else
                    mvboolRejectingCallDonotRecord = False
                End If
            End If
            fnSetOnPictLastLine(m_gvlngTotalLinesOpenNow, e.lineNo)
        Catch ex As Exception
            WriteLogFilesACD("logacderr.log", "Message: " & Err.Description & ". Please notify your system manager. [OnSuccToCnnt]")
        End Try
    End Sub

    ''' <summary>
    ''' The other side hung up on lineNo: its recording is saved, the line icon goes and the call is
    ''' marked as ended by the customer.
    ''' </summary>
    Private Sub vsuao_OnDisconnectCall(ByVal sender As System.Object, ByVal e As AxVAXSIPUSERAGENTOCXLib._DVaxSIPUserAgentOCXEvents_OnDisconnectCallEvent) Handles vsuao.OnDisconnectCall
        Try
            UpdateStatusCallStationMon2("Disconnected")
            AddToStatusLog("Line-" & Str(e.lineNo + 1) & ": Call disconnected.")
            vArrayboolCustomerDisconnectedCall(e.lineNo) = True
            varStrStatusUserAccionFromDialerAuto = "CUSTOMER HANGUP"
            If vBoolOnRecordingCall(e.lineNo) Then
                fmTAPIExStopRecord(vstrVoIpSipFileNameBeingRecorded(e.lineNo), e.lineNo)
            End If
            m_vdteOutboundCallAgentEndTime(e.lineNo) = Now
            m_vboolShowCallDurationEnabledArray(e.lineNo) = False
            m_gvlngTotalLinesOpenNow = m_gvlngTotalLinesOpenNow - 1
            If m_gvlngTotalLinesOpenNow < 1 Then m_gvlngTotalLinesOpenNow = 0
            fnSetOffPictLastLine(m_gvlngTotalLinesOpenNow)
            If FindAnyLineBusy() = False Then
                varCallConnectedTalking = False
                vboolShowCallDurationEnabled = False
                If cmdHold.Text = "UnHold" Then cmdHold.Text = "Hold"
                DropCallDirect(0)
            End If
        Catch ex As Exception
            WriteLogFilesACD("logacderr.log", "Message: " & Err.Description & ". Please notify your system manager. [OnDisconnect]")
        End Try
    End Sub

    Private Sub vsuao_OnSuccessToRegister(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles vsuao.OnSuccessToRegister
        m_vboolVoipStationRegisteredSuscessfull = True
        m_gvboolHostAgentRegisteredOnline = True
        m_gboolAutoRegisterIsTrying = False
        m_gboolAutoRegisterIsActive = False
        UpdateStatusCallStationMon2("Registered")
        If m_vboolInitilizingForBreakTime = False Then
            AddToStatusLog("Registered successfully.")
        Else
            m_vboolInitilizingForBreakTime = False
        End If
        lblDisplayInfo.Text = "On line"
        pictOffLine.Visible = False
        If cmdHold.Text = "UnHold" Then
            cmdHold.Text = "Hold"
        End If
        DialDirect.Enabled = True
        cmbNumberToDial.Enabled = True
        cmdHangupCall.Enabled = True
        cmdHold.Enabled = True
        BnTransferDial.Enabled = True
        BnThreeWay.Enabled = True
        vgboolDialerRegisterOnline = True
        vboolExtensionHostOnLine = True
        If m_gvboolAsteriskQueueEnabled = True Then
            fLogginQueueOn()
        End If
        cmdOnOffLine.Text = "Go Off"
    End Sub

    ''' <summary>
    ''' Registration failed: the call buttons go off and the automatic registration (timer in
    ''' frmLanneRo.NotifyAndBreakTimers.vb) tries again.
    ''' </summary>
    Private Sub vsuao_OnFailToRegisterEx(ByVal sender As System.Object, ByVal e As AxVAXSIPUSERAGENTOCXLib._DVaxSIPUserAgentOCXEvents_OnFailToRegisterExEvent) Handles vsuao.OnFailToRegisterEx
        m_vboolVoipStationRegisteredSuscessfull = False
        m_gvboolHostAgentRegisteredOnline = False
        UpdateStatusCallStationMon2("Fail to Register")
        AddToStatusLog("Failed: " & e.reasonPhrase)
        lblDisplayInfo.Text = "Fail to register"
        pictOffLine.Visible = True
        DialDirect.Enabled = False
        cmdHangupCall.Enabled = False
        cmdHold.Enabled = False
        BnTransferDial.Enabled = False
        BnThreeWay.Enabled = False
        cmbNumberToDial.Enabled = False
        vboolExtensionHostOnLine = False
        vgboolDialerRegisterOnline = False
        m_gboolAutoRegisterIsTrying = False
        m_gboolAutoRegisterIsActive = True
        cmdOnOffLine.Text = "Go On"
    End Sub

    Private Sub vsuao_OnSuccessToReRegister(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles vsuao.OnSuccessToReRegister
        AddToStatusLog("Success to Re-Register.")
        m_vboolVoipStationRegisteredSuscessfull = True
        m_gboolAutoRegisterIsTrying = False
        m_gboolAutoRegisterIsActive = False
    End Sub

    Private Sub vsuao_OnFailToReRegisterEx(ByVal sender As System.Object, ByVal e As AxVAXSIPUSERAGENTOCXLib._DVaxSIPUserAgentOCXEvents_OnFailToReRegisterExEvent) Handles vsuao.OnFailToReRegisterEx
        AddToStatusLog("Fail to Re-Register: " & e.reasonPhrase)
        m_gvboolHostAgentRegisteredOnline = False
        UpdateStatusCallStationMon2("Off line")
        SetOffOnLineCallStationMon(False, "Off line", "", "")
        SetOffOnLineCallStationMonStatistic(True, "Off line", "", "")
        m_gboolAutoRegisterIsTrying = False
        m_gboolAutoRegisterIsActive = True
    End Sub

    Private Sub vsuao_OnSuccessToUnRegister(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles vsuao.OnSuccessToUnRegister
        m_gvboolHostAgentRegisteredOnline = False
        m_vboolVoipStationRegisteredSuscessfull = False
        UpdateStatusCallStationMon2("UnRegistered")
        If m_vboolUnInitilizingForBreakTime = False Then
            AddToStatusLog("Unregistered successfully.")
        Else
            m_vboolUnInitilizingForBreakTime = False
        End If
        lblDisplayInfo.Text = "Off line"
        pictOffLine.Visible = True
        If cmdHold.Text = "UnHold" Then
            cmdHold.Text = "Hold"
        End If
        DialDirect.Enabled = False
        cmbNumberToDial.Enabled = False
        cmdHangupCall.Enabled = False
        cmdHold.Enabled = False
        BnTransferDial.Enabled = False
        BnThreeWay.Enabled = False
        vgboolDialerRegisterOnline = False
        vboolExtensionHostOnLine = False
        cmdOnOffLine.Text = "Go On"
    End Sub

    Private Sub vsuao_OnDTMFDigit(ByVal sender As System.Object, ByVal e As AxVAXSIPUSERAGENTOCXLib._DVaxSIPUserAgentOCXEvents_OnDTMFDigitEvent) Handles vsuao.OnDTMFDigit
        AddToStatusLog("Line-" & Str(e.lineNo + 1) & ": Key-pressed: " & e.digit)
    End Sub

    Private Sub vsuao_OnPlayWaveDone(ByVal sender As System.Object, ByVal e As AxVAXSIPUSERAGENTOCXLib._DVaxSIPUserAgentOCXEvents_OnPlayWaveDoneEvent) Handles vsuao.OnPlayWaveDone
        AddToStatusLog("Line-" & Str(e.lineNo + 1) & ": Play wave done.")
    End Sub

    Private Sub vsuao_OnFailToTransfer(ByVal sender As System.Object, ByVal e As AxVAXSIPUSERAGENTOCXLib._DVaxSIPUserAgentOCXEvents_OnFailToTransferEvent) Handles vsuao.OnFailToTransfer
        AddToStatusLog("Fail to Transfer: " & e.reasonPhrase)
    End Sub

#End Region

#Region "Station monitoring (dtLmSttn70101, dtLmSttc70103)"

    ''' <summary>
    ''' Periodic state of the station (busy, Idle, Wrap time, Dialing) with the phone and name of
    ''' the customer on screen while busy; clears vboolUpdateStatusCallStationRunning when done.
    ''' </summary>
    Public Sub UpdateStatusCallStationMon(ByVal pStatus As String)
        Dim vstrPhone As String = ""
        Dim vstrName As String = ""
        Try
            If pStatus.Trim.ToLower <> "idle" And pStatus.Trim.ToLower <> "wrap time" Then
                vstrPhone = txtPhoneClient.Text.Trim
                vstrName = txtClientName.Text.Trim
            End If
            If varStrStationHostNameMonitoring.Trim <> "" Then
                If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
                    ExecuteSpOledb("{call spUpdateSQLSttnSttusCllrdtLmSttn70101 (?,?,?,?,?)}", "",
                        New Object() {varStrStationHostNameMonitoring.Trim, pStatus.Trim, vstrPhone, vstrName, Now.ToString("HH:mm:ss")})
                Else
                    ExecuteSpOledb("", "Update dtLmSttn70101 set sttus = ?, ph = ?, nm = ?, tM = ? where hstnm = ?",
                        New Object() {pStatus.Trim, vstrPhone, vstrName, Now.ToString("HH:mm:ss"), varStrStationHostNameMonitoring.Trim})
                End If
            End If
        Catch ex As Exception
            UpdateLog("Error 640004 " & ex.Message, CurDir.Trim & "\Logfile.txt")
        End Try
        vboolUpdateStatusCallStationRunning = False
    End Sub

    ''' <summary>
    ''' Returns the seconds of an HH:mm:ss text, 0 when it does not read as a time.
    ''' </summary>
    Private Function CallStationMonSeconds(ByVal pTime As String) As Long
        Try
            Dim vdteTime As Date = CDate(pTime.Trim)
            Return (Hour(vdteTime) * 3600) + (Minute(vdteTime) * 60) + Second(vdteTime)
        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Continues today's login counters of this station after a restart: the count of logins and
    ''' their total time are read back from its statistics row.
    ''' </summary>
    Public Sub RefreshCountersCallStationMon()
        Dim vdrStatistic As DataRow
        Try
            vdrStatistic = FindCallStationMonStatisticRow()
            If vdrStatistic Is Nothing Then Exit Sub
            m_vcntMonDialerTotalLogin = CLng(Val(vdrStatistic("ttlg").ToString))
            m_vcntMonTotalTimesDurationLogin = CallStationMonSeconds(vdrStatistic("ttlgDur").ToString)
        Catch ex As Exception
            UpdateLog("Error 640006 " & ex.Message, CurDir.Trim & "\Logfile.txt")
        End Try
    End Sub

    ''' <summary>
    ''' Adds a login period (udcDuration, HH:mm:ss) to today's statistics row of this station:
    ''' start, end and length of the period, count of logins, total and average time. Nothing is
    ''' written when the row does not exist.
    ''' </summary>
    Public Sub UpdateLoginDurationCallStationMon(ByVal udcDuration As String, ByVal udcTimeStart As Date, ByVal udcTimeEnd As Date)
        Dim vlngAverage As Long
        Dim vstrTotal As String
        Dim vstrAverage As String
        Try
            vboolUpdateStatusCallStationRunning = True
            m_vcntMonTotalTimesDurationLogin = m_vcntMonTotalTimesDurationLogin + CallStationMonSeconds(udcDuration)
            If m_vcntMonDialerTotalLogin > 0 Then
                vlngAverage = m_vcntMonTotalTimesDurationLogin / m_vcntMonDialerTotalLogin
            Else
                vlngAverage = m_vcntMonTotalTimesDurationLogin
            End If
            vstrTotal = Format(Int(m_vcntMonTotalTimesDurationLogin / 3600) Mod 24, "00") & ":" & Format(Int(m_vcntMonTotalTimesDurationLogin / 60) Mod 60, "00") & ":" & Format(m_vcntMonTotalTimesDurationLogin Mod 60, "00")
            vstrAverage = Format(Int(vlngAverage / 3600) Mod 24, "00") & ":" & Format(Int(vlngAverage / 60) Mod 60, "00") & ":" & Format(vlngAverage Mod 60, "00")
            If Not FindCallStationMonStatisticRow() Is Nothing Then
                If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
                    ExecuteSpOledb("{call SpUpdatedLgnDurCStLm (?, ?, ?, ?, ?, ?, ?, ?)}", "",
                        New Object() {varStrStationHostNameMonitoring.Trim, Now.ToString("yyyyMMdd"), Format(udcTimeStart, "HH:mm:ss"), Format(udcTimeEnd, "HH:mm:ss"), udcDuration.Trim, m_vcntMonDialerTotalLogin, vstrTotal, vstrAverage})
                Else
                    ExecuteSpOledb("", "Update dtLmSttc70103 set tmLgSt = ?, tmLgEn = ?, tmLgDur = ?, ttlg = ?, ttlgDur = ?, prmlgDur = ? where hstnm = ? and dt = ?",
                        New Object() {Format(udcTimeStart, "HH:mm:ss"), Format(udcTimeEnd, "HH:mm:ss"), udcDuration.Trim, m_vcntMonDialerTotalLogin, vstrTotal, vstrAverage, varStrStationHostNameMonitoring.Trim, Now.ToString("yyyyMMdd")})
                End If
            End If
        Catch ex As Exception
            UpdateLog("Error 92118 " & ex.Message, CurDir.Trim & "\Logfile.txt")
        End Try
        vboolUpdateStatusCallStationRunning = False
    End Sub

#End Region

#Region "Station, SIP account and agent of this host"

    ''' <summary>
    ''' Reads the rows of a list table: on ODBC from its cached DataTable (filtered), or from the
    ''' file database with one parameter.
    ''' </summary>
    Private Function FindRowsListTable(ByVal pCachedTable As DataTable, ByVal pCachedFilter As String, ByVal pOledbText As String, ByVal pOledbValue As Object) As DataRow()
        Try
            If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
                If Not pCachedTable Is Nothing Then
                    Return pCachedTable.Select(pCachedFilter)
                End If
            Else
                Dim vdtRows As New DataTable
                OledbConnEvviTix1 = New OleDb.OleDbConnection(gStrConnectionStringDB1)
                Dim cmdRowsOle As New OleDb.OleDbCommand(pOledbText, OledbConnEvviTix1)
                If Not pOledbValue Is Nothing Then
                    cmdRowsOle.Parameters.AddWithValue("@p0", pOledbValue)
                End If
                Dim daRowsOle As New OleDb.OleDbDataAdapter(cmdRowsOle)
                daRowsOle.Fill(vdtRows)
                Return vdtRows.Select()
            End If
        Catch ex As Exception
            UpdateLog("Error 640010 " & ex.Message, CurDir.Trim & "\Logfile.txt")
        End Try
        Return New DataRow() {}
    End Function

    ''' <summary>
    ''' The station (cab) this host works as: dsc of its row in the station list.
    ''' </summary>
    Public Sub FindStationHostName()
        Dim vdrRows() As DataRow
        vdrRows = FindRowsListTable(dtCfcabn35115StationList_DT, "hstnm = '" & varStrStationHostNameMonitoring.Trim.Replace("'", "''") & "'",
                                    "select * from dtCfcabn35115 where hstnm = ?", varStrStationHostNameMonitoring.Trim)
        If vdrRows.Length > 0 Then
            If vdrRows(0)("dsc").ToString.Trim <> "" Then
                varStationOnSales = vdrRows(0)("dsc").ToString.Trim
            End If
        End If
    End Sub

    ''' <summary>
    ''' The SIP user of this host (dtLgnVopHstNm): login, authorization id, password and display
    ''' name, and its domain and proxies when it sets them (the general proxy wins when it is on).
    ''' </summary>
    Public Sub FindSipUserAccountHostname()
        Dim vdrRows() As DataRow
        vdrRows = FindRowsListTable(dtLgnVopHstNmHostNameSipExtension_DT, "hstnm = '" & varStrStationHostNameMonitoring.Trim.Replace("'", "''") & "'",
                                    "select * from dtLgnVopHstNm where hstnm = ?", varStrStationHostNameMonitoring.Trim)
        If vdrRows.Length = 0 Then
            WriteLogFilesCallCenter("No SIP user for host " & varStrStationHostNameMonitoring.Trim)
            Exit Sub
        End If
        vstrVoIpSipLoginUserId = vdrRows(0)("lgusr").ToString.Trim
        vstrVoIpSipAuthorizedUserId = vdrRows(0)("lgauth").ToString.Trim
        vstrVoIpSipPassword = vdrRows(0)("pwd").ToString.Trim
        vstrVoIpSipDisplayNameAsExtension = vdrRows(0)("dplynm").ToString.Trim
        If Not vboolUseGeneralVoIpSipDisplayName Then
            vstrVoIpSipDisplayName = vdrRows(0)("dplynm").ToString.Trim
        End If
        If vdrRows(0)("vopdom").ToString.Trim <> "" Then
            vstrVoIpSIPDomainServer = vdrRows(0)("vopdom").ToString.Trim
        End If
        If Not vboolUseGeneralSipProxyServer Then
            If vdrRows(0)("vopsppxy").ToString.Trim <> "" Then
                vstrVoIpSIPProxyServer = vdrRows(0)("vopsppxy").ToString.Trim
            End If
            If vdrRows(0)("vopspopxy").ToString.Trim <> "" Then
                vstrVoIpSipOutBoundProxyServer = vdrRows(0)("vopspopxy").ToString.Trim
            End If
        End If
    End Sub


    ''' <summary>
    ''' Queue login of the agent, from the agent's row: the codes dialled to enter and leave the
    ''' queues (";" separated, each list ends with ";"), and whether the agent id and PIN follow.
    ''' </summary>
    Public Sub FindUserAgentQueueLoginParameter(ByVal pAgentId As String)
        Try
            m_lvstrAsteriskQueueOnString = Split(FindAgentDataInfo(pAgentId.Trim, "QuOnStr"), ";")
            m_lvstrAsteriskQueueOffString = Split(FindAgentDataInfo(pAgentId.Trim, "QuOffStr"), ";")
            vintAgentEnabledQueueLoginAgenIDKey = CInt(Val(FindAgentDataInfo(pAgentId.Trim, "EnbldQuAgId")))
            vstrAgentQueueLoginAgenIDKey = FindAgentDataInfo(pAgentId.Trim, "QuAgId")
            vintAgentEnabledQueueLoginAgenPinNo = CInt(Val(FindAgentDataInfo(pAgentId.Trim, "EnbldQuPin")))
            vstrAgentQueueLoginAgenPinNo = FindAgentDataInfo(pAgentId.Trim, "QuPin")
        Catch ex As Exception
            UpdateLog("Error 640011 " & ex.Message, CurDir.Trim & "\Logfile.txt")
        End Try
    End Sub

    ''' <summary>
    ''' Writes the agent and station now using this host's SIP user into its row (dtLgnVopHstNm),
    ''' so the supervisors see who is on each extension.
    ''' </summary>
    Public Sub UpdateMonitoringSipExtInfo()
        If varStrStationHostNameMonitoring.Trim = "" Then Exit Sub
        If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
            ExecuteSpOledb("{call spUpdateSQLLgnVopHstNmAgnt (?,?,?,?)}", "",
                New Object() {varStrStationHostNameMonitoring.Trim, varSalesmanId.Trim, varSalesmanName.Trim, varStationOnSales.Trim})
        Else
            ExecuteSpOledb("", "Update dtLgnVopHstNm set slsmid = ?, slsmn = ?, cab = ? where hstnm = ?",
                New Object() {varSalesmanId.Trim, varSalesmanName.Trim, varStationOnSales.Trim, varStrStationHostNameMonitoring.Trim})
        End If
    End Sub

    ''' <summary>
    ''' Empties the order-detail report rows this host left from its last run.
    ''' </summary>
    Public Sub fnDeleteReportDataOrderDtlByHostNameGrl(ByVal pHostName As String)
        If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
            ExecuteSpOledb("{call spDeleteSQLRprtOrdrDtlByHstnm (?)}", "", New Object() {pHostName.Trim})
        End If
    End Sub

    ''' <summary>
    ''' Empties the call-record report rows this host left from its last run.
    ''' </summary>
    Public Sub fnDeleteReportDataCallRcrdByHstnmGrl(ByVal pHostName As String)
        If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
            ExecuteSpOledb("{call spDeleteSQLRprtCllRcrdByHstnm (?)}", "", New Object() {pHostName.Trim})
        End If
    End Sub

#End Region

#Region "Menus on the order screen"

    ''' <summary>
    ''' Menu options (dtRtOpGr75103) of menu group pMenuGrp, in IdMnu order, only those of company
    ''' pCpnyID when pTypeMultiCpny is 1.
    ''' </summary>
    Private Function FindMenuOptionRows(ByVal pMenuGrp As String, ByVal pTypeMultiCpny As Integer, ByVal pCpnyID As Integer) As DataRow()
        Dim vstrFilter As String = "grp = '" & pMenuGrp.Trim.Replace("'", "''") & "'"
        If pTypeMultiCpny = 1 Then
            vstrFilter = vstrFilter & " and CpnyID = " & CStr(pCpnyID)
        End If
        Try
            If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
                If Not dtRtOpGr75103MenuOptions_DT Is Nothing Then
                    Return dtRtOpGr75103MenuOptions_DT.Select(vstrFilter, "IdMnu")
                End If
            Else
                Dim vdtOptions As New DataTable
                OledbConnEvviTix6 = New OleDb.OleDbConnection(gStrConnectionStringDB1)
                Dim cmdOptionsOle As New OleDb.OleDbCommand("select * from dtRtOpGr75103 where grp = ? order by IdMnu", OledbConnEvviTix6)
                cmdOptionsOle.Parameters.AddWithValue("@grp", pMenuGrp.Trim)
                Dim daOptionsOle As New OleDb.OleDbDataAdapter(cmdOptionsOle)
                daOptionsOle.Fill(vdtOptions)
                If pTypeMultiCpny = 1 Then
                    Return vdtOptions.Select("CpnyID = " & CStr(pCpnyID), "IdMnu")
                End If
                Return vdtOptions.Select("", "IdMnu")
            End If
        Catch ex As Exception
            UpdateLog("Error 2209430 " & ex.Message, CurDir.Trim & "\Logfile.txt")
        End Try
        Return New DataRow() {}
    End Function

    ''' <summary>
    ''' A tool bar button for one menu option row: its key as text, its colours, pTag as tag and
    ''' pClick on click.
    ''' </summary>
    Private Function NewMenuOptionButton(ByVal pRow As DataRow, ByVal pTag As Object, ByVal pClick As EventHandler) As ToolStripButton
        Dim vButton As New ToolStripButton
        vButton.Text = pRow("keyopt").ToString.Trim
        vButton.Tag = pTag
        vButton.DisplayStyle = ToolStripItemDisplayStyle.Text
        Try
            If pRow("bclor").ToString.Trim <> "" Then
                vButton.BackColor = System.Drawing.ColorTranslator.FromWin32(CInt(pRow("bclor").ToString.Trim))
            End If
            If pRow("fclor").ToString.Trim <> "" Then
                vButton.ForeColor = System.Drawing.ColorTranslator.FromWin32(CInt(pRow("fclor").ToString.Trim))
            End If
        Catch ex As Exception
        End Try
        AddHandler vButton.Click, pClick
        Return vButton
    End Function

    ''' <summary>
    ''' Loads the menus and their options, and shows up to four menus as the menu type choices
    ''' (OptMenuTypes1-4: name as text, group as tag); with pMnuIDFilter only the menus it lists
    ''' ("," separated) are shown, with pTypeMultiCpny 1 only those of company pCpnyID.
    ''' </summary>
    Public Sub DisplayMenus(ByVal pTypeMultiCpny As Integer, ByVal pCpnyID As Integer, ByVal pMnuIDFilter As String)
        Dim vdtMenus As New DataTable
        Dim vdrMenu As DataRow
        Dim vOptMenus() As RadioButton = {OptMenuTypes1, OptMenuTypes2, OptMenuTypes3, OptMenuTypes4}
        Dim vintOpt As Integer = 0
        Dim vstrFilterList As String = "," & pMnuIDFilter.Replace(" ", "").Replace("'", "").ToUpper & ","
        Try
            If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
                Dim vDataControles As New ClassDataControles
                If dtRtRmnu75102MenuList_DT Is Nothing Then dtRtRmnu75102MenuList_DT = New DataTable
                dtRtRmnu75102MenuList_DT.Clear()
                vDataControles.ReFillGeneralDataTables(dtRtRmnu75102MenuList_DT, "spGetSQLSpdtRtRmnu75102lst", sqlConncnConEvviTixStart2)
                If dtRtOpGr75103MenuOptions_DT Is Nothing Then dtRtOpGr75103MenuOptions_DT = New DataTable
                RefillDataTableSettingsKeyOpt()
                vdtMenus = dtRtRmnu75102MenuList_DT
            Else
                OledbConnEvviTix6 = New OleDb.OleDbConnection(gStrConnectionStringDB1)
                Dim daMenusOle As New OleDb.OleDbDataAdapter("select * from dtRtRmnu75102 order by grp", OledbConnEvviTix6)
                daMenusOle.Fill(vdtMenus)
            End If
            For Each vOpt As RadioButton In vOptMenus
                vOpt.Visible = False
                vOpt.Tag = ""
            Next
            For Each vdrMenu In vdtMenus.Select("", "grp")
                If vintOpt > 3 Then Exit For
                If pTypeMultiCpny = 1 AndAlso vdrMenu("CpnyID").ToString.Trim <> CStr(pCpnyID) Then Continue For
                If pMnuIDFilter.Trim <> "" AndAlso Not vstrFilterList.Contains("," & vdrMenu("grp").ToString.Trim.ToUpper & ",") Then Continue For
                vOptMenus(vintOpt).Text = vdrMenu("dsc").ToString.Trim
                vOptMenus(vintOpt).Tag = vdrMenu("grp").ToString.Trim
                vOptMenus(vintOpt).Visible = True
                vintOpt = vintOpt + 1
            Next
        Catch ex As Exception
            UpdateLog("Error 2209431 " & ex.Message, CurDir.Trim & "\Logfile.txt")
        End Try
    End Sub

    ''' <summary>
    ''' Checks the default menu choice: the company's default menu when it is shown, otherwise the
    ''' first menu.
    ''' </summary>
    Public Sub SetMenuDefault(ByVal pTypeMultiCpny As Integer, ByVal pCpnyID As Integer)
        Dim vOptMenus() As RadioButton = {OptMenuTypes1, OptMenuTypes2, OptMenuTypes3, OptMenuTypes4}
        Try
            If pTypeMultiCpny = 1 And m_gvstrCompanyDefaultMenuID.Trim <> "" Then
                For Each vOpt As RadioButton In vOptMenus
                    If vOpt.Visible And CStr(vOpt.Tag).Trim.ToUpper = m_gvstrCompanyDefaultMenuID.Trim.ToUpper Then
                        vOpt.Checked = True
                        Exit Sub
                    End If
                Next
            End If
            OptMenuTypes1.Checked = True
        Catch ex As Exception
            UpdateLog("Error 2209432 " & ex.Message, CurDir.Trim & "\Logfile.txt")
        End Try
    End Sub

    ''' <summary>
    ''' Menus of a company: its default menu group (mnuGrp) from the company table already loaded.
    ''' </summary>
    Public Function FindMenuIDByCpnyID_DT(ByVal pCpnyID As Integer) As String
        Try
            Dim vdrCompany() As DataRow = dtcfgQu70215CompanyDT.Select("CpnyID = " & CStr(pCpnyID))
            If vdrCompany.Length > 0 Then
                Return vdrCompany(0)("mnuGrp").ToString.Trim
            End If
        Catch ex As Exception
            UpdateLog("Error 2209433 " & ex.Message, CurDir.Trim & "\Logfile.txt")
        End Try
        Return ""
    End Function

    ''' <summary>
    ''' Menus of a company read from the file database (dtLCfgQu70215).
    ''' </summary>
    Public Function FindMenuIDByCpnyID(ByVal pCpnyID As Integer) As String
        Dim vdrCompany() As DataRow
        vdrCompany = FindRowsListTable(Nothing, "", "select mnuGrp from dtLCfgQu70215 where CpnyID = ?", pCpnyID)
        If vdrCompany.Length > 0 Then
            Return vdrCompany(0)("mnuGrp").ToString.Trim
        End If
        Return ""
    End Function

    ''' <summary>
    ''' Shows the categories of menu pMenuGrp as buttons of the telephony tool bar; a click shows
    ''' that category's products.
    ''' </summary>
    Public Sub DisplayMenuOptionsGral(ByVal pMenuGrp As String, ByVal pTypeMultiCpny As Integer, ByVal pCpnyID As Integer)
        Try
            ctToolBarTelephony.Items.Clear()
            For Each vdrOption As DataRow In FindMenuOptionRows(pMenuGrp, pTypeMultiCpny, pCpnyID)
                ctToolBarTelephony.Items.Add(NewMenuOptionButton(vdrOption, vdrOption("keyopt").ToString.Trim, AddressOf ToolStripButtonGnral_Click))
            Next
        Catch ex As Exception
            UpdateLog("Error 2209434 " & ex.Message, CurDir.Trim & "\Logfile.txt")
        End Try
    End Sub

    ''' <summary>
    ''' Picks the size the products of category pCategory are shown in: the first size listed for
    ''' the menu and category (dtRtMSze75104), or none (all sizes).
    ''' </summary>
    Public Sub DisplayMenuSizeGrl(ByVal pCategory As String, ByVal pMenuGrp As String, ByVal pTypeMultiCpny As Integer, ByVal pCpnyID As Integer)
        Dim vdtSizes As New DataTable
        Dim vstrFilter As String = "grp = '" & pMenuGrp.Trim.Replace("'", "''") & "' and keyopt = '" & pCategory.Trim.Replace("'", "''") & "'"
        vstroptLastSizeSelected = ""
        Try
            If pTypeMultiCpny = 1 Then
                vstrFilter = vstrFilter & " and CpnyID = " & CStr(pCpnyID)
            End If
            If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
                If dtRtMSze75104SizeMenuList_DT Is Nothing Then
                    dtRtMSze75104SizeMenuList_DT = New DataTable
                    Dim vDataControles As New ClassDataControles
                    vDataControles.ReFillGeneralDataTables(dtRtMSze75104SizeMenuList_DT, "spGetSQLSpdtRtMSze75104lst", sqlConncnConEvviTixStart2)
                End If
                vdtSizes = dtRtMSze75104SizeMenuList_DT
            Else
                OledbConnEvviTix6 = New OleDb.OleDbConnection(gStrConnectionStringDB1)
                Dim daSizesOle As New OleDb.OleDbDataAdapter("select * from dtRtMSze75104", OledbConnEvviTix6)
                daSizesOle.Fill(vdtSizes)
            End If
            Dim vdrSizes() As DataRow = vdtSizes.Select(vstrFilter, "id")
            If vdrSizes.Length > 0 Then
                vstroptLastSizeSelected = vdrSizes(0)("sze").ToString.Trim
            End If
        Catch ex As Exception
            UpdateLog("Error 2209435 " & ex.Message, CurDir.Trim & "\Logfile.txt")
        End Try
    End Sub

    ''' <summary>
    ''' Key of the offers category (ofrs set) of the menu in use; "" when it has none.
    ''' </summary>
    Public Function FindMenuOptionOffersDefault(ByVal pTypeMultiCpny As Integer, ByVal pCpnyID As Integer) As String
        Try
            For Each vdrOption As DataRow In FindMenuOptionRows(vMenuGrp, pTypeMultiCpny, pCpnyID)
                If vdrOption("ofrs").ToString.Trim = "1" Or vdrOption("ofrs").ToString.Trim.ToUpper = "TRUE" Then
                    Return vdrOption("keyopt").ToString.Trim
                End If
            Next
        Catch ex As Exception
            UpdateLog("Error 2209436 " & ex.Message, CurDir.Trim & "\Logfile.txt")
        End Try
        Return ""
    End Function

    ''' <summary>
    ''' Shows offer number pIndex of the offers list (its picture, path plus ".jpg") in
    ''' imgPictOffers; its item code goes to the Tag and its description to the tool tip.
    ''' </summary>
    Public Sub ShowProductOffersImage(ByVal pIndex As Integer)
        Try
            If vstrNextOffersProductPathToShow Is Nothing Then Exit Sub
            If pIndex < 0 Or pIndex > UBound(vstrNextOffersProductPathToShow) Then Exit Sub
            Dim vstrPicture As String = vstrNextOffersProductPathToShow(pIndex) & ".jpg"
            If vstrNextOffersProductPathToShow(pIndex) Is Nothing OrElse Not System.IO.File.Exists(vstrPicture) Then Exit Sub
            Dim vOriginal As Image = Image.FromFile(vstrPicture)
            imgPictOffers.Image = New Bitmap(vOriginal)
            vOriginal.Dispose()
            imgPictOffers.Tag = vstrNextOffersProductIDToShow(pIndex)
            ctrlToolTipPrd.SetToolTip(imgPictOffers, vstrNextOffersProductDescToShow(pIndex))
        Catch ex As Exception
            UpdateLog("Error 2209437 " & ex.Message, CurDir.Trim & "\Logfile.txt")
        End Try
    End Sub

    ''' <summary>
    ''' Shows the condiment choices of the allowed-conditions menu (mgvstrMenuCondsAllowed) as
    ''' buttons of tool bar 5, each tagged with its menu option id.
    ''' </summary>
    Public Sub DisplaySubMenuCondimentsMicsFix(ByVal pTypeMultiCpny As Integer, ByVal pCpnyID As Integer)
        Try
            ctToolBarGral5.Items.Clear()
            If mgvstrMenuCondsAllowed.Trim = "" Then Exit Sub
            For Each vdrOption As DataRow In FindMenuOptionRows(mgvstrMenuCondsAllowed, pTypeMultiCpny, pCpnyID)
                ctToolBarGral5.Items.Add(NewMenuOptionButton(vdrOption, CInt(vdrOption("IdMnu")), AddressOf ToolStripButtonToolBarGral5_Click))
            Next
        Catch ex As Exception
            UpdateLog("Error 2209438 " & ex.Message, CurDir.Trim & "\Logfile.txt")
        End Try
    End Sub

#End Region

#Region "Lists of the order screen"

    ''' <summary>
    ''' Rows of a list table for the lists below: the cached DataTable on ODBC, the table itself on
    ''' the file database (order column pOrder), only those of company pCpnyID when pTypeMultiCpny
    ''' is not 0.
    ''' </summary>
    Private Function FindListRows(ByVal pCachedTable As DataTable, ByVal pTable As String, ByVal pOrder As String, ByVal pTypeMultiCpny As Integer, ByVal pCpnyID As Integer) As DataRow()
        Dim vdtList As DataTable = pCachedTable
        Try
            If m_gvintWorkingDatabaseType_SQLServer_Access <> 1 Or vdtList Is Nothing Then
                vdtList = New DataTable
                If m_gvintWorkingDatabaseType_SQLServer_Access <> 1 Then
                    OledbConnEvviTix6 = New OleDb.OleDbConnection(gStrConnectionStringDB1)
                    Dim daListOle As New OleDb.OleDbDataAdapter("select * from " & pTable & " order by " & pOrder, OledbConnEvviTix6)
                    daListOle.Fill(vdtList)
                End If
            End If
            If pTypeMultiCpny <> 0 And vdtList.Columns.Contains("CpnyID") Then
                Return vdtList.Select("CpnyID = " & CStr(pCpnyID))
            End If
            Return vdtList.Select()
        Catch ex As Exception
            UpdateLog("Error 2209440 " & ex.Message, CurDir.Trim & "\Logfile.txt")
        End Try
        Return New DataRow() {}
    End Function

    ''' <summary>
    ''' Fills the store list (name in cmbStores) and the store lists kept in step with it (code,
    ''' merchant, ready time, phone, location number, licence and password codes, menus, company,
    ''' unique id, geocode, future orders, API, tax plan, user fields); each store row keeps its
    ''' position in idxIndex.
    ''' </summary>
    Public Sub FillStores(ByVal pTypeMultiCpny As Integer, ByVal pCpnyID As Integer)
        Dim vCombos() As ComboBox = {cmbStoresId, cmbStoreMerchantID, cmbStoreMerchantNo, cmbStoreReadyTime, cmbctCustomerProfileInf4StorePH, cmbctCustomerProfileInf5StoreLocNo,
                                     cmbctCustomerProfileInf7StoreLicCde, cmbctCustomerProfileInf8StorePwdCe,
                                     vComboBranchLocationMerchantID(0), vComboBranchLocationMerchantnO(0), vComboBranchLocationMenuDef(0), vComboBranchLocationMenuPrdID(0),
                                     vComboBranchLocationMenuCompanyID(0), vComboStoreLocationUniqueID(0), vComboStoreLocationGeoCode(0), vComboStoreFutureOrder(0),
                                     vComboStoreCustomSettingStoreAsApi(0), vComboStoreCustomTaxPlan(0), vComboStoreCustomUserDef(0), vComboStoreCustomUserDef(1), vComboStoreCustomUserDef(2)}
        Dim vColumns() As String = {"rxcd", "mrchntid", "mrchntNo", "rdyTm", "ph", "locno", "liccde", "pwdcde",
                                    "mrchntid", "mrchntNo", "grpMnuDf", "PrdID", "CpnyID", "codeID", "geocode", "ftrOrd", "StrAsApi", "txPln", "usrdf1", "usrdf2", "usrdf3"}
        Dim vintIdx As Integer
        Try
            cmbStores.Items.Clear()
            For Each vCombo As ComboBox In vCombos
                vCombo.Items.Clear()
            Next
            If dtIvWhse15111StoreList_DT Is Nothing = False AndAlso dtIvWhse15111StoreList_DT.Columns.Contains("idxIndex") Then
                For Each vdrStore As DataRow In dtIvWhse15111StoreList_DT.Rows
                    vdrStore("idxIndex") = -1
                Next
            End If
            For Each vdrStore As DataRow In FindListRows(dtIvWhse15111StoreList_DT, "dtIvWhse15111", "rxcd", pTypeMultiCpny, pCpnyID)
                If RowText(vdrStore, "rxnm") = "" Then Continue For
                If vdrStore.Table.Columns.Contains("idxIndex") Then vdrStore("idxIndex") = cmbStores.Items.Count
                cmbStores.Items.Add(RowText(vdrStore, "rxnm"))
                For vintIdx = 0 To vCombos.Length - 1
                    vCombos(vintIdx).Items.Add(RowText(vdrStore, vColumns(vintIdx)))
                Next
            Next
        Catch ex As Exception
            UpdateLog("Error 2209441 " & ex.Message, CurDir.Trim & "\Logfile.txt")
        End Try
    End Sub

    ''' <summary>
    ''' Fills the delivery zones of store pStoreID (all zones when it is blank) in ctCmbDeliveryZone,
    ''' with their ids, ready times, unique ids and delivery hours in the lists kept in step; each zone row keeps
    ''' its position in idxIndex.
    ''' </summary>
    Public Sub FillDeliveryZone(ByVal pStoreID As String, ByVal pTypeMultiCpny As Integer, ByVal pCpnyID As Integer)
        Try
            ctCmbDeliveryZone.Items.Clear()
            ctCmbDeliveryZoneID.Items.Clear()
            cmbDeliveryZoneReadyTime.Items.Clear()
            vComboDeliveryZoneUniqueID(0).Items.Clear()
            vComboDeliveryZoneTimeStart(0).Items.Clear()
            vComboDeliveryZoneTimeEnd(0).Items.Clear()
            vComboDeliveryZoneEnabledTime(0).Items.Clear()
            If dtIvDlzn15112DeliveryZoneList_DT Is Nothing = False AndAlso dtIvDlzn15112DeliveryZoneList_DT.Columns.Contains("idxIndex") Then
                For Each vdrZone As DataRow In dtIvDlzn15112DeliveryZoneList_DT.Rows
                    vdrZone("idxIndex") = -1
                Next
            End If
            For Each vdrZone As DataRow In FindListRows(dtIvDlzn15112DeliveryZoneList_DT, "dtIvDlzn15112", "dzne", pTypeMultiCpny, pCpnyID)
                If RowText(vdrZone, "dzne") = "" Then Continue For
                If pStoreID.Trim <> "" And RowText(vdrZone, "rxcd") <> pStoreID.Trim Then Continue For
                If vdrZone.Table.Columns.Contains("idxIndex") Then vdrZone("idxIndex") = ctCmbDeliveryZone.Items.Count
                ctCmbDeliveryZone.Items.Add(RowText(vdrZone, "dzne"))
                ctCmbDeliveryZoneID.Items.Add(RowText(vdrZone, "dzneID"))
                cmbDeliveryZoneReadyTime.Items.Add(RowText(vdrZone, "rdyTm"))
                vComboDeliveryZoneUniqueID(0).Items.Add(RowText(vdrZone, "CodeID"))
                vComboDeliveryZoneTimeStart(0).Items.Add(RowText(vdrZone, "tmStrt"))
                vComboDeliveryZoneTimeEnd(0).Items.Add(RowText(vdrZone, "tmEnd"))
                vComboDeliveryZoneEnabledTime(0).Items.Add(RowText(vdrZone, "EnbldTm"))
            Next
        Catch ex As Exception
            UpdateLog("Error 2209442 " & ex.Message, CurDir.Trim & "\Logfile.txt")
        End Try
    End Sub

    ''' <summary>
    ''' Credit card types: names in cmbCreditCardType and in the payment frame's cmbPymCreditCardType,
    ''' codes in cmbCodCreditCardType and cmbPymCodCreditCardType.
    ''' </summary>
    Public Sub FillCreditCardCombo()
        Try
            cmbCreditCardType.Items.Clear()
            cmbCodCreditCardType.Items.Clear()
            cmbPymCreditCardType.Items.Clear()
            cmbPymCodCreditCardType.Items.Clear()
            For Each vdrCard As DataRow In FindListRows(dtCfCrTp35060CreditCardTypeList_DT, "dtCfCrTp35060", "id", 0, 0)
                If RowText(vdrCard, "ds") = "" Then Continue For
                cmbCreditCardType.Items.Add(RowText(vdrCard, "ds"))
                cmbCodCreditCardType.Items.Add(RowText(vdrCard, "CodeId"))
                cmbPymCreditCardType.Items.Add(RowText(vdrCard, "ds"))
                cmbPymCodCreditCardType.Items.Add(RowText(vdrCard, "CodeId"))
            Next
        Catch ex As Exception
            UpdateLog("Error 2209443 " & ex.Message, CurDir.Trim & "\Logfile.txt")
        End Try
    End Sub

    ''' <summary>
    ''' Payment methods of the payment panel: names in lstPaymentMethodPixel0, with code, type and
    ''' point-of-sale link in lists 1 to 3.
    ''' </summary>
    Public Sub FillPaymentMethodList()
        Try
            lstPaymentMethodPixel0.Items.Clear()
            lstPaymentMethodPixel1.Items.Clear()
            lstPaymentMethodPixel2.Items.Clear()
            lstPaymentMethodPixel3.Items.Clear()
            For Each vdrPayment As DataRow In FindListRows(dtCfMpPx35061PaymentMethodList_DT, "dtCfMpPx35061", "id", 0, 0)
                If RowText(vdrPayment, "ds") = "" Then Continue For
                lstPaymentMethodPixel0.Items.Add(RowText(vdrPayment, "ds"))
                lstPaymentMethodPixel1.Items.Add(RowText(vdrPayment, "CodeId"))
                lstPaymentMethodPixel2.Items.Add(RowText(vdrPayment, "tp"))
                lstPaymentMethodPixel3.Items.Add(RowText(vdrPayment, "lnkPOS"))
            Next
        Catch ex As Exception
            UpdateLog("Error 2209444 " & ex.Message, CurDir.Trim & "\Logfile.txt")
        End Try
    End Sub

    ''' <summary>
    ''' The payment panel used for general discounts (Micros): the coupons and discounts (their name
    ''' and code) take the place of the payment methods.
    ''' </summary>
    Public Sub FillPaymentMethodListMicrosGeneralDiscount()
        Try
            lstPaymentMethodPixel0.Items.Clear()
            lstPaymentMethodPixel1.Items.Clear()
            lstPaymentMethodPixel2.Items.Clear()
            lstPaymentMethodPixel3.Items.Clear()
            For Each vdrDiscount As DataRow In FindListRows(dtCfpxGr35006CouponDiscountList_DT, "dtCfpxGr35006", "itmcd", 0, 0)
                If RowText(vdrDiscount, "ItmDs") = "" Then Continue For
                lstPaymentMethodPixel0.Items.Add(RowText(vdrDiscount, "ItmDs"))
                lstPaymentMethodPixel1.Items.Add(RowText(vdrDiscount, "itmcd"))
                lstPaymentMethodPixel2.Items.Add(RowText(vdrDiscount, "tp"))
                lstPaymentMethodPixel3.Items.Add(RowText(vdrDiscount, "amnt"))
            Next
        Catch ex As Exception
            UpdateLog("Error 2209445 " & ex.Message, CurDir.Trim & "\Logfile.txt")
        End Try
    End Sub

    ''' <summary>
    ''' Coupons and discounts of the discount panel: names in lstPaymentMethodPixel5, with code,
    ''' amount, type and tax flag in the lists kept in step.
    ''' </summary>
    Public Sub FillCouponDiscountList()
        Try
            lstPaymentMethodPixel5.Items.Clear()
            lstPaymentMethodPixel6.Items.Clear()
            lstPaymentMethodPixel7.Items.Clear()
            lstDiscountTypeID.Items.Clear()
            lstDiscountTaxDisable.Items.Clear()
            For Each vdrDiscount As DataRow In FindListRows(dtCfpxGr35006CouponDiscountList_DT, "dtCfpxGr35006", "itmcd", 0, 0)
                If RowText(vdrDiscount, "ItmDs") = "" Then Continue For
                lstPaymentMethodPixel5.Items.Add(RowText(vdrDiscount, "ItmDs"))
                lstPaymentMethodPixel6.Items.Add(RowText(vdrDiscount, "itmcd"))
                lstPaymentMethodPixel7.Items.Add(RowText(vdrDiscount, "amnt"))
                lstDiscountTypeID.Items.Add(RowText(vdrDiscount, "tp"))
                lstDiscountTaxDisable.Items.Add(RowText(vdrDiscount, "txDsbl"))
            Next
        Catch ex As Exception
            UpdateLog("Error 2209446 " & ex.Message, CurDir.Trim & "\Logfile.txt")
        End Try
    End Sub

    Private vstrLocalAreaCodeList() As String

    ''' <summary>
    ''' Local area codes of the SIP account (LocACde, "," separated).
    ''' </summary>
    Public Sub FillLocalAreaCodeList()
        vstrLocalAreaCodeList = Split(varDialingRulesLocalAreaCode.Replace(" ", ""), ",")
    End Sub

    ''' <summary>
    ''' The agent filter lists (name and id) of the three query tabs, from the query given.
    ''' </summary>
    Public Sub FillComboSqlOledbUsersInfLocal(ByVal pSqlQuery As String, ByVal psqlType As Integer, ByVal rgStrConexion As OleDb.OleDbConnection, ByVal pImgType As Integer)
        Dim vDataControles As New ClassDataControles
        rgStrConexion = New OleDb.OleDbConnection(gStrConnectionStringDB1)
        vDataControles.Fill2ComboSqlOledb(cmbUserFilter, cmbUserIDFilter, "SlsmN", "SlsmId", "", "", pSqlQuery, psqlType, rgStrConexion, pImgType)
        vDataControles.Fill2ComboSqlOledb(cmbUserFilterQ, cmbUserIDFilterQ, "SlsmN", "SlsmId", "", "", pSqlQuery, psqlType, rgStrConexion, pImgType)
        vDataControles.Fill2ComboSqlOledb(cmbUserFilterQV, cmbUserIDFilterQV, "SlsmN", "SlsmId", "", "", pSqlQuery, psqlType, rgStrConexion, pImgType)
    End Sub

    ''' <summary>
    ''' On ODBC, fills the lists the file database fills one by one at load: agents of the three
    ''' query tabs, branches (with ALL), companies, cities, complaint reasons and the navigator's
    ''' addresses shown to the agents.
    ''' </summary>
    Public Sub FillMultiplesCombosSqlSpLocal(ByVal rgStrConexion As Odbc.OdbcConnection, ByVal pImgType As Integer)
        Dim vDataControles As New ClassDataControles
        vDataControles.Fill2ComboSqlSp(cmbUserFilter, cmbUserIDFilter, "SlsmN", "SlsmId", "", "", "", 2, "dtAgScty25100", rgStrConexion, pImgType)
        vDataControles.Fill2ComboSqlSp(cmbUserFilterQ, cmbUserIDFilterQ, "SlsmN", "SlsmId", "", "", "", 2, "dtAgScty25100", rgStrConexion, pImgType)
        vDataControles.Fill2ComboSqlSp(cmbUserFilterQV, cmbUserIDFilterQV, "SlsmN", "SlsmId", "", "", "", 2, "dtAgScty25100", rgStrConexion, pImgType)
        vDataControles.Fill2ComboSqlSp(cmbOrderBranch, cmbcmbOrderBranchID, "rxnm", "rxcd", "ALL", "ALL", "", 2, "dtIvWhse15111", rgStrConexion, pImgType)
        vDataControles.Fill2ComboSqlSp(cmbCompanySelected, cmbCompanySelectedID, "CpnyNm", "CpnyID", "", "", "", 2, "dtLCfgQu70215", rgStrConexion, pImgType)
        vDataControles.FillComboSqlSp(cmbCityClient0, "nm", "", 2, "dtCrCty060203", rgStrConexion, pImgType)
        vDataControles.FillComboSqlSp(cmbCPInf11CustomerComplian, "dsc", "", 2, "dtSoCmpl20510", rgStrConexion, pImgType)
        vDataControles.FillComboSqlSp(cboAddress.ComboBox, "Url", "spGetSQLSpdtAgUrls25108Lst", 2, "", rgStrConexion, pImgType)
    End Sub

    ''' <summary>
    ''' Company connection: the cloud DSN of company pCpnyID from the company table already loaded,
    ''' and the connection to it.
    ''' </summary>
    Public Sub FindCompanyConnectionsByCpnyID_DT(ByVal pCpnyID As Integer)
        Try
            Dim vdrCompany() As DataRow = dtcfgQu70215CompanyDT.Select("CpnyID = " & CStr(pCpnyID))
            If vdrCompany.Length > 0 Then
                m_gvSTRCompanyDBCloudDatabase_SQLServer_DSNname = RowText(vdrCompany(0), "DsnNm")
                m_gvSTRCompanyDBCloudDatabase_SQLServer_DSNuid = RowText(vdrCompany(0), "DsnUsr")
                m_gvSTRCompanyDBCloudDatabase_SQLServer_DSNpwd = RowText(vdrCompany(0), "DsnPwd")
            End If
        Catch ex As Exception
            UpdateLog("Error 2209447 " & ex.Message, CurDir.Trim & "\Logfile.txt")
        End Try
        ModuloConexion.StartConEvviTixOnlineMSA(m_gvSTRCompanyDBCloudDatabase_SQLServer_DSNname.Trim, m_gvSTRCompanyDBCloudDatabase_SQLServer_DSNuid.Trim, m_gvSTRCompanyDBCloudDatabase_SQLServer_DSNpwd.Trim)
    End Sub

    ''' <summary>
    ''' The same, reading the company from the file database (dtLCfgQu70215).
    ''' </summary>
    Public Sub FindCompanyConnectionsByCpnyID(ByVal pCpnyID As Integer)
        Dim vdrCompany() As DataRow = FindRowsListTable(Nothing, "", "select * from dtLCfgQu70215 where CpnyID = ?", pCpnyID)
        If vdrCompany.Length > 0 Then
            m_gvSTRCompanyDBCloudDatabase_SQLServer_DSNname = RowText(vdrCompany(0), "DsnNm")
            m_gvSTRCompanyDBCloudDatabase_SQLServer_DSNuid = RowText(vdrCompany(0), "DsnUsr")
            m_gvSTRCompanyDBCloudDatabase_SQLServer_DSNpwd = RowText(vdrCompany(0), "DsnPwd")
        End If
        ModuloConexion.StartConEvviTixOnlineMSA(m_gvSTRCompanyDBCloudDatabase_SQLServer_DSNname.Trim, m_gvSTRCompanyDBCloudDatabase_SQLServer_DSNuid.Trim, m_gvSTRCompanyDBCloudDatabase_SQLServer_DSNpwd.Trim)
    End Sub

    ''' <summary>
    ''' Name of sales type pSalesType (dtSotpPx20015, loaded with the settings), of company
    ''' pCpnyID when pTypeMultiCpny is 1; also kept in strVarFindSalesType.
    ''' </summary>
    Public Function FindPixelSalesType(ByVal pSalesType As Integer, ByVal pTypeMultiCpny As Integer, ByVal pCpnyID As Integer) As String
        Dim vdtSalesTypes As DataTable = Nothing
        Try
            If m_gvintWorkingDatabaseType_SQLServer_Access = 1 And Not dSConfigurationParams_DS Is Nothing Then
                vdtSalesTypes = dSConfigurationParams_DS.Tables("dtSotpPx20015")
            End If
            For Each vdrType As DataRow In FindListRows(vdtSalesTypes, "dtSotpPx20015", "CodeId", pTypeMultiCpny, pCpnyID)
                If RowText(vdrType, "CodeId") = CStr(pSalesType) Then
                    strVarFindSalesType = RowText(vdrType, "ds")
                    Return strVarFindSalesType
                End If
            Next
        Catch ex As Exception
            UpdateLog("Error 2209448 " & ex.Message, CurDir.Trim & "\Logfile.txt")
        End Try
        Return ""
    End Function

    ''' <summary>
    ''' Clears the amounts charged by payment type (cash on delivery, credit, e-check, general)
    ''' before an order starts.
    ''' </summary>
    Public Sub InitChargesVariables()
        vdblAmountChargebyCod = 0
        vboolEnabledAmountChargebyCod = False
        vintTypeAmountChargebyCod = 0
        vintTypeOperationChargebyCod = 0
        vboolAmounChargedBycodOn = False
        vdblAmountChargebyCrdt = 0
        vboolEnabledAmountChargebyCrdt = False
        vintTypeAmountChargebyCrdt = 0
        vintTypeOperationChargebyCrdt = 0
        vintAmountChargedTp = 0
        vdblAmountChargedBy = 0
        vboolAmounChargedByCrdtOn = False
        vdblAmountChargebyeChk = 0
        vboolEnabledAmountChargebyeChk = False
        vintTypeAmountChargebyeChk = 0
        vintTypeOperationChargebyeChk = 0
        vboolAmounChargedByeChkOn = False
        vdblAmountChargeGral = 0
        vboolEnabledAmountChargeGral = False
        vintTypeAmountChargeGral = 0
        vstrTypeOperationChargeGral = ""
    End Sub

#End Region

#Region "Customer on screen"

    ''' <summary>
    ''' Address ids of the customer with this phone, in cmbIdAddress.
    ''' </summary>
    Public Sub FillCustomerIdAdress(ByVal pPhone As String)
        Dim vdtAddresses As DataTable
        vdtAddresses = FindDataRowsSpOledb(sqlConncnConEvviTixSrcClt, "{call spGetSQLSContactpdtCtAddr10105SrcPh (?)}", "select * from dtCtAddr10105 where ph = ? order by IdAddr", New Object() {pPhone.Trim})
        cmbIdAddress.Items.Clear()
        For Each vdrAddress As DataRow In vdtAddresses.Rows
            If RowText(vdrAddress, "IdAddr") <> "" Then
                cmbIdAddress.Items.Add(RowText(vdrAddress, "IdAddr"))
            End If
        Next
    End Sub

    ''' <summary>
    ''' Puts an address row on screen (street lines, number, zip, city, state, delivery zone) and,
    ''' with pSelectStore, selects its store.
    ''' </summary>
    Private Sub ShowCustomerAddressRow(ByVal pAddress As DataRow, ByVal pSelectStore As Boolean)
        cmbAddressClient.Text = RowText(pAddress, "Addr")
        txtAddressClient2.Text = RowText(pAddress, "Addr2")
        txtCustomerProfileInf64Addr3.Text = RowText(pAddress, "Addr3")
        txtAddressNo.Text = RowText(pAddress, "AddrNo")
        txtCustomerProfileInf58ZpCd.Text = RowText(pAddress, "zpcd")
        cmbCityClient0.Text = RowText(pAddress, "cty")
        txtCustomerProfileInf59State.Text = RowText(pAddress, "st")
        If pSelectStore And RowText(pAddress, "rxcd") <> "" Then
            Dim vintStore As Integer = cmbStoresId.Items.IndexOf(RowText(pAddress, "rxcd"))
            If vintStore >= 0 And vintStore < cmbStores.Items.Count Then
                cmbStores.SelectedIndex = vintStore
                cmbStoresId.SelectedIndex = vintStore
            End If
        End If
        If RowText(pAddress, "zne") <> "" Then
            Dim vintZone As Integer = ctCmbDeliveryZone.Items.IndexOf(RowText(pAddress, "zne"))
            If vintZone >= 0 Then
                ctCmbDeliveryZone.SelectedIndex = vintZone
            Else
                ctCmbDeliveryZone.Text = RowText(pAddress, "zne")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Shows the address whose pField is pValue (pField2 = pValue2 too when given, company
    ''' pCpnyID when not 0); pSelectStore also selects its store.
    ''' </summary>
    Public Sub SelectCustomerAdress(ByVal pField As String, ByVal pValue As String, ByVal pField2 As String, ByVal pValue2 As String, ByVal pCpnyID As Integer, ByVal pSelectStore As Boolean)
        Dim vdtAddresses As DataTable
        Try
            If pField.Trim.ToUpper = "IDADDR" Then
                vdtAddresses = FindDataRowsSpOledb(sqlConncnConEvviTixSrcClt, "{call spGetSQLSContactpdtCtAddr10105Src3 (?)}", "select * from dtCtAddr10105 where IdAddr = ?", New Object() {pValue.Trim})
            Else
                vdtAddresses = FindDataRowsSpOledb(sqlConncnConEvviTixSrcClt, "{call spGetSQLSContactpdtCtAddr10105SrcPh (?)}", "select * from dtCtAddr10105 where ph = ? order by IdAddr", New Object() {pValue.Trim})
            End If
            For Each vdrAddress As DataRow In vdtAddresses.Rows
                If pField2.Trim <> "" AndAlso RowText(vdrAddress, pField2.Trim) <> pValue2.Trim Then Continue For
                If pCpnyID <> 0 AndAlso RowText(vdrAddress, "CpnyID") <> CStr(pCpnyID) Then Continue For
                ShowCustomerAddressRow(vdrAddress, pSelectStore)
                Exit For
            Next
        Catch ex As Exception
            UpdateLog("Error 220011 " & ex.Message, CurDir.Trim & "\Logfile.txt")
        End Try
    End Sub

    ''' <summary>
    ''' Shows the first address saved for this phone and selects its store.
    ''' </summary>
    Public Sub SelectCustomerAdressByPhone(ByVal pPhone As String)
        SelectCustomerAdress("ph", pPhone, "", "", 0, True)
        If cmbIdAddress.Items.Count = 0 Then
            FillCustomerIdAdress(pPhone)
        End If
    End Sub

    ''' <summary>
    ''' The other phones of the customer (residence, office, beeper, mobile), listed in
    ''' ctListPhones.
    ''' </summary>
    Public Sub FillGridCustomerPhones(ByVal pPhone As String)
        Dim vdtPhones As DataTable
        ctListPhones.Items.Clear()
        If pPhone.Trim = "" Then Exit Sub
        vdtPhones = FindDataRowsSpOledb(sqlConncnConEvviTix2, "{call spGetSQLCstmerCodintCntacInfv2 (?)}", "select ph,cdintct,Rsdtlph,OffcePh,BperPh,Celph from " & vgstrClientTableNameCampaign.Trim & " where ph = ?", New Object() {pPhone.Trim})
        For Each vdrPhones As DataRow In vdtPhones.Rows
            For Each vstrColumn As String In New String() {"Rsdtlph", "OffcePh", "BperPh", "Celph"}
                If RowText(vdrPhones, vstrColumn) <> "" AndAlso Not ctListPhones.Items.Contains(RowText(vdrPhones, vstrColumn)) Then
                    ctListPhones.Items.Add(RowText(vdrPhones, vstrColumn))
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' Code of the caller's name record (phone and name on screen), -1 when there is none.
    ''' </summary>
    Public Function FindIDCallOrderName(ByVal pOdbcConnection As Odbc.OdbcConnection) As Integer
        Dim vdtNames As DataTable
        vdtNames = FindDataRowsSpOledb(pOdbcConnection, "{call spGetSQLTablesQuerydtCtMstr10119Src2(?,?)}", "select * from dtCtMstr10119 where ph = ? and nm = ?", New Object() {txtPhoneClient.Text.Trim, txtClientName.Text.Trim})
        For Each vdrName As DataRow In vdtNames.Rows
            If IsNumeric(RowText(vdrName, "codeID")) Then
                Return CInt(RowText(vdrName, "codeID"))
            End If
        Next
        Return -1
    End Function

    ''' <summary>
    ''' Tells the agent when today is the birthday saved for this customer.
    ''' </summary>
    Public Sub FindCustomerHappyBird(ByVal pPhone As String)
        Dim vdtBirthdays As DataTable
        vdtBirthdays = FindDataRowsSpOledb(sqlConncnConEvviTix, "{call spGetSQLTablesQueryHappyBirddtCtDobG10111R2 (?,?,?,?)}", "select * from dtCtDobG10111 where ph = ? and nm = ? and mm = ? and dd = ?", New Object() {pPhone.Trim, txtClientName.Text.Trim, Now.Month, Now.Day})
        If vdtBirthdays.Rows.Count > 0 Then
            m_gvintTimesLabelAddNewCustomer = 10
            m_gvintCounterLabelAddNewCustomer = 0
            m_gvboolShowLabelAddNewCustomer = True
            m_gvStrShowLabelMessageCustomer = "Today is the patron's birthday."
        End If
    End Sub

    ''' <summary>
    ''' True when this phone has an order dated today.
    ''' </summary>
    Function FindCustomerOrderToday(ByVal hbPhoneClient As String) As Boolean
        If hbPhoneClient.Trim = "" Then Return False
        Dim vdtOrders As DataTable
        vdtOrders = FindDataRowsSpOledb(sqlConncnConEvviTix, "{call spGetSQLTablesDetailFields2ParamDte (?,?,?,?,?,?,?)}", "select IdOrd,ph,nm,dt from dtSoRtOd20108 where dt = ? and ph = ?", If(m_gvintWorkingDatabaseType_SQLServer_Access = 1,
                                          New Object() {"dtSoRtOd20108", "IdOrd,ph,nm,dt", "dt", Now.ToString("yyyyMMdd"), "ph", hbPhoneClient.Trim, "IdOrd desc"},
                                          New Object() {Now.ToString("yyyyMMdd"), hbPhoneClient.Trim}))
        Return vdtOrders.Rows.Count > 0
    End Function

    ''' <summary>
    ''' True when the date is a holiday: every year on that day and month, or on that one year.
    ''' </summary>
    Function FindHollyDaysDate(ByVal fhdYear As String, ByVal fhdMonth As String, ByVal fhdDay As String, ByVal fhdDate As String) As Boolean
        Dim vdtHolidays As DataTable
        vdtHolidays = FindDataRowsSpOledb(sqlConncnConEvviTix, "{call spGetSQLHllydaysdtCrHlDt60234 (?, ?, ?)}", "select yy,mm,dd,Prptl,dt from dtCrHlDt60234 where dd = ? and mm = ? and Prptl = ?", New Object() {fhdDay.Trim, fhdMonth.Trim, 1})
        If vdtHolidays.Rows.Count > 0 Then Return True
        vdtHolidays = FindDataRowsSpOledb(sqlConncnConEvviTix, "{call spGetSQLHllydays2yydtCrHlDt60234 (?, ?, ?)}", "select yy,mm,dd,Prptl,dt from dtCrHlDt60234 where dd = ? and mm = ? and yy = ?", New Object() {fhdDay.Trim, fhdMonth.Trim, fhdYear.Trim})
        Return vdtHolidays.Rows.Count > 0
    End Function

    ''' <summary>
    ''' Map of the customer's address (street, zone and city) in the map browser.
    ''' </summary>
    Public Sub showmapaddress()
        Dim sbAddress As New System.Text.StringBuilder
        Try
            If m_gvstrGoogleApiKey.Trim = "" Then Exit Sub
            If cmbAddressClient.Text.Trim <> "" Then sbAddress.Append(cmbAddressClient.Text.Trim & ",+")
            If ctCmbDeliveryZone.Text.Trim <> "" Then sbAddress.Append(ctCmbDeliveryZone.Text.Trim & ",+")
            If cmbCityClient0.Text.Trim <> "" Then sbAddress.Append(cmbCityClient0.Text.Trim)
            If sbAddress.ToString.Trim <> "" Then
                showmapaddress4(sbAddress.ToString.Trim)
            End If
        Catch ex As Exception
            UpdateLog("Error 220012 " & ex.Message, CurDir.Trim & "\Logfile.txt")
        End Try
    End Sub

    ''' <summary>
    ''' Latitude and longitude of the address, from the geocoding service, into txtAddressGeoCode.
    ''' </summary>
    Public Sub getGeocode(ByVal pAddress As String, ByVal pGApiKey As String)
        txtAddressGeoString.Text = pAddress.Trim
        txtAddressGeoCode.Text = getGeocodeParams(pAddress, pGApiKey)
    End Sub

    ''' <summary>
    ''' Code of the comment item that carries the company tax id (RNC) on a sale: the item named
    ''' "RNC".
    ''' </summary>
    Public Function FindItemCommentInfo() As String
        Dim vdtItems As DataTable
        vdtItems = FindDataRowsSpOledb(sqlConncnConEvviTix3, "{call spGetSQLdtRtlitm75101srcItmDs (?)}", "select itmcd,itmds from dtRtLitm75101 where itmds = ?", New Object() {"RNC"})
        For Each vdrItem As DataRow In vdtItems.Rows
            Return RowText(vdrItem, "itmcd")
        Next
        Return ""
    End Function

    ''' <summary>
    ''' Name of an item, from the item table loaded at start when there is one, otherwise from the
    ''' database.
    ''' </summary>
    Public Function FindItemNameInfo2(ByVal apiItemId As String) As String
        Try
            If m_gvintWorkingDatabaseType_SQLServer_Access = 1 AndAlso Not dtRtLitm75101Products_DT Is Nothing AndAlso dtRtLitm75101Products_DT.Columns.Contains("itmcd") Then
                Dim vdrItems() As DataRow = dtRtLitm75101Products_DT.Select("itmcd = '" & apiItemId.Trim.Replace("'", "''") & "'")
                If vdrItems.Length > 0 Then
                    Return RowText(vdrItems(0), "itmds")
                End If
            End If
        Catch ex As Exception
            UpdateLog("Error 220013 " & ex.Message, CurDir.Trim & "\Logfile.txt")
        End Try
        Return Modgrl.FindItemNameInfo(apiItemId.Trim)
    End Function

    ''' <summary>
    ''' Loads the item table with every item field (dtRtLitm75101Products_DT) the screen reads
    ''' items from on ODBC.
    ''' </summary>
    Public Sub FillGeneralDataTablesLocalCustomProdField(ByVal pOdbcConnection As Odbc.OdbcConnection)
        If m_gvintWorkingDatabaseType_SQLServer_Access <> 1 Then Exit Sub
        Dim vDataControles As New ClassDataControles
        dtRtLitm75101Products_DT = New DataTable
        vDataControles.ReFillGeneralDataTables(dtRtLitm75101Products_DT, "spGetSQLdtRtLitm75101Lst", pOdbcConnection)
    End Sub

    ''' <summary>
    ''' Refreshes the offers shown by the hour (offers of the menu in use), from the first one.
    ''' </summary>
    Public Sub AddDisplayHourPromoScreenItems(ByVal pEnabledCompany As Boolean, ByVal pCpnyID As Integer)
        Dim vintTypeMultiCpny As Integer = 0
        If pEnabledCompany Then vintTypeMultiCpny = 1
        ShowProductMenuOptionsOffers(vMenuGrp.Trim, FindMenuOptionOffersDefault(vintTypeMultiCpny, pCpnyID), vstroptLastSizeSelected, vintTypeMultiCpny, pCpnyID)
        vintNextOffersProductToShowIndex = 0
        ShowProductOffersImage(vintNextOffersProductToShowIndex)
    End Sub

    ''' <summary>
    ''' True when store pLocationID is already in the online order database (of company pCpnyID
    ''' when pTypeMultiCpny is 1).
    ''' </summary>
    Public Function FindStoreInOrderDBAzureOline(ByVal pLocationID As String, ByVal pTypeMultiCpny As Integer, ByVal pCpnyID As Integer) As Boolean
        Dim vdtStores As DataTable
        vdtStores = FindDataRowsSpOledb(sqlConncnConEvviTixOnlineMSA13, "{call spGetSQLSpdtIvWhse15111src4(?)}", "select * from dtIvWhse15111 where rxcd = ? order by rxcd", New Object() {pLocationID.Trim})
        For Each vdrStore As DataRow In vdtStores.Rows
            If pTypeMultiCpny <> 1 OrElse RowText(vdrStore, "CpnyID") = CStr(pCpnyID) Then Return True
        Next
        Return False
    End Function

#End Region

#Region "Start-up settings"

    ''' <summary>
    ''' Monitoring settings of the configuration group (dtCfCfGr35002): the kind of server
    ''' monitoring and the seconds between status updates.
    ''' </summary>
    Public Sub fSetVarFromTablesConfigGr()
        Try
            m_vintTypeSystemMonitoringPropietaryAsterisk = FindIdFieldValueVariantAnyTableCfg("tpMon", "dtCfCfGr35002", 0)
        Catch ex As Exception
            m_vintTypeSystemMonitoringPropietaryAsterisk = 0
        End Try
        Try
            m_vlongTimeInSecondsForStatusUpdate = FindIdFieldValueVariantAnyTableCfg("tmUpdSttusUsr", "dtCfCfGr35002", 0)
        Catch ex As Exception
            m_vlongTimeInSecondsForStatusUpdate = 0
        End Try
    End Sub

    ''' <summary>
    ''' Service charges that can be added to an order (dtCfSrvChg35120): number, name, type and
    ''' amount in the lists kept in step.
    ''' </summary>
    Public Sub FindInsertServiceChargeList()
        Dim vdtCharges As DataTable
        lstServicesChargeNo.Items.Clear()
        lstServicesChargeDs.Items.Clear()
        lstServicesChargeTp.Items.Clear()
        lstServicesChargeAmount.Items.Clear()
        vdtCharges = FindDataRowsSpOledb(sqlConncnConEvviTix6a, "{call spGetSQLTablesDetails (?,?)}", "select * from dtCfSrvChg35120 order by id", If(m_gvintWorkingDatabaseType_SQLServer_Access = 1, New Object() {"dtCfSrvChg35120", "id"}, New Object() {}))
        For Each vdrCharge As DataRow In vdtCharges.Rows
            If RowText(vdrCharge, "SrvDs") = "" Then Continue For
            lstServicesChargeNo.Items.Add(RowText(vdrCharge, "SrvNo"))
            lstServicesChargeDs.Items.Add(RowText(vdrCharge, "SrvDs"))
            lstServicesChargeTp.Items.Add(RowText(vdrCharge, "SrvTp"))
            lstServicesChargeAmount.Items.Add(RowText(vdrCharge, "SrvAmnt"))
        Next
    End Sub

    ''' <summary>
    ''' The call and order queries start without their filters (all calls and orders).
    ''' </summary>
    Public Sub ClickPictObjFilter()
        chkUseFilter.Checked = False
        chkUseFilterQ.Checked = False
        chkUseFilterQV.Checked = False
    End Sub

#End Region

#Region "Login"

    ''' <summary>
    ''' First tick after Load: once Load got through its checks the user logs in (frmLoginModule),
    ''' the login period starts and the screen's tables, account and status are loaded, once.
    ''' </summary>
    Private Sub TimerLogin_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerLogin.Tick
        TimerLogin.Enabled = False
        vstrActiveFormOnDialer = Me.Name
        Try
            If m_vintCallCenterDExProgramInitialized = True Then
                If boolLoginUser = False Then
                    boolVarLoginNivel = 1
                    boolVarLoginGarantizado = False
                    Dim frmlogin As New frmLoginModule
                    frmlogin.ShowDialog()
                End If
                If vboolStartLoadSectionDone = False Then
                    varLoginDialerStartTime = Now
                    StartLoadSection()
                    vboolStartLoadSectionDone = True
                End If
                boolLoginUser = True
                WriteLogFilesCallCenter("Login successfull ")
            End If
        Catch ex As Exception
            UpdateLog("Error 320120 " & ex.Message, CurDir.Trim & "\Logfile.txt")
        End Try
    End Sub

#End Region

#Region "Telephony: SIP account"

    ''' <summary>
    ''' Opens the SIP settings: this host's SIP user (frmSipUserDetails) when the account does not
    ''' use its general login, otherwise the account in use (frmSipSettingslte). A change saved
    ''' there is taken up by TimerQuery once the form exits.
    ''' </summary>
    Private Sub tstbtnServerPROXY_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tstbtnServerPROXY.Click
        vboolExecutingChangeInSIPAccount = False
        TimerQuery.Enabled = True
        If vboolUseGeneralVoIpSipLoginParameters = False Then
            Dim frmSipUserDetailsX As New frmSipUserDetails
            frmSipUserDetailsX.Tag = varStrStationHostNameMonitoring.Trim
            frmSipUserDetailsX.Show()
        Else
            Dim frmSipSettingsltelX As New frmSipSettingslte
            frmSipSettingsltelX.Tag = vstrSipServerAccountSelected.Trim
            frmSipSettingsltelX.Show()
        End If
    End Sub

    Private Sub tstmnuSipAccount_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tstmnuSipAccount.Click
        tstbtnServerPROXY_Click(sender, e)
    End Sub

#End Region

End Class
