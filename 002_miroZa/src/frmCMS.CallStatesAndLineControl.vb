Partial Public Class frmCMS
    Inherits System.Windows.Forms.Form
    Private m_toolTipLines As New ToolTip()


#Region "Call states and constants"

    ''' <summary>
    ''' Call state kept in State: 0 idle, 1 dialing, 2 hung up (State = 2 in the hang-up paths), 3
    ''' connected (State = 3 in OnSuccessToConnect).
    ''' </summary>
    Public Enum eStates
        Dialing = 1
    End Enum

    ''' <summary>
    ''' How the dialled party answered, kept in AnswerType; None until the call is answered.
    ''' </summary>
    Public Enum eDialAnswer
        None = 0
    End Enum

    ''' <summary>
    ''' How a number is dialled: Call_Party places a call to the number typed.
    ''' </summary>
    Public Enum eHowToDial
        Call_Party = 0
    End Enum

    ''' <summary>
    ''' Codes of the web dialog shown for the agent's state (EvviTixVariables
    ''' vintPDStatuscallActivatedWebBrowserLoadDialogBox): 1 the agent went idle, 2 a call ended the
    ''' idle time.
    ''' </summary>
    Public Enum e_callActivatedWebBrowserLoadDialogBox
        IdleLoadDialogBox = 1
        EndLoadDialogBox = 2
    End Enum

    ''' <summary>
    ''' Telephony constants used with the softphone control.
    ''' </summary>
    Public Class tapi
        ''' <summary>
        ''' What StartRecording records: Voice (2) is both sides of the call, the value the other
        ''' recording calls pass.
        ''' </summary>
        Public Enum RECORD
            Voice = 2
        End Enum
    End Class

#End Region

#Region "Data lookups"

#End Region

#Region "Station monitoring (dtLmSttn70101, dtLmSttc70103)"

    ''' <summary>
    ''' Periodic state of the station (busy, Idle, Dialing...) with the phone and name of the
    ''' customer on screen while it is not idle; clears vboolUpdateStatusCallStationRunning, which
    ''' the timer raised before calling.
    ''' </summary>
    Public Sub UpdateStatusCallStationMon(ByVal pStatus As String)
        Dim vstrPhone As String = ""
        Dim vstrName As String = ""
        Try
            If pStatus.Trim.ToLower <> "idle" Then
                vstrPhone = txtPhoneClient.Text.Trim
                vstrName = txtClientName.Text.Trim
            End If
            If varStrStationHostNameMonitoring.Trim <> "" Then
                If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
                    ExecuteSpOledb("{call spUpdateSQLSttnSttusCllrdtLmSttn70101 (?,?,?,?,?)}", "", varStrStationHostNameMonitoring.Trim, pStatus.Trim, vstrPhone, vstrName, Now.ToString("HH:mm:ss"))
                Else
                    ExecuteSpOledb("", "Update dtLmSttn70101 set sttus = ?, ph = ?, nm = ?, tM = ? where hstnm = ?", pStatus.Trim, vstrPhone, vstrName, Now.ToString("HH:mm:ss"), varStrStationHostNameMonitoring.Trim)
                End If
            End If
        Catch ex As Exception
            UpdateLog("Error 3602001 " & ex.Message, CurDir.Trim & "\Logfile.txt")
        End Try
        vboolUpdateStatusCallStationRunning = False
    End Sub

    ''' <summary>
    ''' Writes the counters of an offered call to today's statistics row of this station: the
    ''' counter column pFieldName1 (TtCllOffrd) gets pFieldValue1 and pFieldName2 (TtCllHln,
    ''' TtCllRjtd, ttClladbdn) gets pFieldValue2, with the ringing period of the call (start, end,
    ''' length) and how it ended (pAnswerType 0 accepted, 1 rejected, 2 abandoned). Nothing is
    ''' written when the row does not exist.
    ''' </summary>
    Public Sub UpdateAnswerDurationCallStationMon(ByVal pDuration As String, ByVal pTimeStart As Date, ByVal pTimeEnd As Date, _
                                                  ByVal pFieldName1 As String, ByVal pFieldValue1 As Long, _
                                                  ByVal pFieldName2 As String, ByVal pFieldValue2 As Long, ByVal pAnswerType As Integer)
        Try
            If varStrStationHostNameMonitoring.Trim = "" Then Exit Sub
            If FindCallStationMonStatisticRow() Is Nothing Then Exit Sub
            ' The two counter columns are chosen by the callers from fixed names; their values go
            ' as parameters.
            If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
                ExecuteSpOledb("{call spUpdateSQLSttcAnsDurdtLmSttc70103 (?,?,?,?,?,?,?,?,?,?)}", "", _
                               varStrStationHostNameMonitoring.Trim, Now.ToString("yyyyMMdd"), pFieldName1.Trim, pFieldValue1, pFieldName2.Trim, pFieldValue2, _
                               Format(pTimeStart, "HH:mm:ss"), Format(pTimeEnd, "HH:mm:ss"), pDuration.Trim, pAnswerType)
            Else
                ExecuteSpOledb("", "Update dtLmSttc70103 set " & pFieldName1.Trim & " = ?, " & pFieldName2.Trim & " = ?, tmAnsSt = ?, tmAnsEn = ?, tmAnsDur = ?, tpAns = ? where hstnm = ? and dt = ?", _
                               pFieldValue1, pFieldValue2, Format(pTimeStart, "HH:mm:ss"), Format(pTimeEnd, "HH:mm:ss"), pDuration.Trim, pAnswerType, _
                               varStrStationHostNameMonitoring.Trim, Now.ToString("yyyyMMdd"))
            End If
        Catch ex As Exception
            UpdateLog("Error 3602002 " & ex.Message, CurDir.Trim & "\Logfile.txt")
        End Try
    End Sub

#End Region

#Region "Lines and calls"

    ''' <summary>
    ''' Clears the state of the call just hung up; pWho tells which step asked for it (1 server
    ''' failure, 2 the redial timer, 5 request failure, 7 busy tone, 16-18 responses, 0 the agent)
    ''' and goes to the call-center log.
    ''' </summary>
    Public Sub DropCallDirect(ByVal pWho As Integer)
        Try
            WriteLogFilesCallCenter("Drop call " & CStr(pWho) & " " & varStrStatusUserAccionFromDialerAuto.Trim)
            varCallConnectedTalking = False
            vboolDialerDialingOutboundCallConecting = False
            CallingPhoneDialedDirect = False
            gmboolvarDialerOnOutBoundCall = False
            vintTempVarWhoHangupClick = 0
            If DialDirect.Enabled = False And vboolExtensionHostOnLine Then
                DialDirect.Enabled = True
            End If
            StopTone()
            StopDialTone()
            lblDisplayLine.Text = ""
        Catch ex As Exception
            UpdateLog("Error 3603001 " & ex.Message, CurDir().Trim & "\Logfile.txt")
        End Try
    End Sub

    ''' <summary>
    ''' The eight line icons, slot 1 to 8.
    ''' </summary>
    Private Function PictLines() As PictureBox()
        Return New PictureBox() {pictImgLine1, pictImgLine2, pictImgLine3, pictImgLine4, pictImgLine5, pictImgLine6, pictImgLine7, pictImgLine8}
    End Function

    ''' <summary>
    ''' Keeps, in ModuloVariables, whether slot pSlot is open and which SIP line it shows.
    ''' </summary>
    Private Sub SetPictLineSlot(ByVal pSlot As Integer, ByVal pOpen As Integer, ByVal pLine As Long)
        Select Case pSlot
            Case 1 : m_gvintPictLineOpen1 = pOpen : m_gvintLineOpenValue1 = pLine
            Case 2 : m_gvintPictLineOpen2 = pOpen : m_gvintLineOpenValue2 = pLine
            Case 3 : m_gvintPictLineOpen3 = pOpen : m_gvintLineOpenValue3 = pLine
            Case 4 : m_gvintPictLineOpen4 = pOpen : m_gvintLineOpenValue4 = pLine
            Case 5 : m_gvintPictLineOpen5 = pOpen : m_gvintLineOpenValue5 = pLine
            Case 6 : m_gvintPictLineOpen6 = pOpen : m_gvintLineOpenValue6 = pLine
            Case 7 : m_gvintPictLineOpen7 = pOpen : m_gvintLineOpenValue7 = pLine
            Case 8 : m_gvintPictLineOpen8 = pOpen : m_gvintLineOpenValue8 = pLine
        End Select
    End Sub

    Private Sub SetPictLineImageName(ByVal pSlot As Integer, ByVal pImageName As String)
        Select Case pSlot
            Case 1 : m_gvintPictLineOpenImageName1 = pImageName
            Case 2 : m_gvintPictLineOpenImageName2 = pImageName
            Case 3 : m_gvintPictLineOpenImageName3 = pImageName
            Case 4 : m_gvintPictLineOpenImageName4 = pImageName
            Case 5 : m_gvintPictLineOpenImageName5 = pImageName
            Case 6 : m_gvintPictLineOpenImageName6 = pImageName
            Case 7 : m_gvintPictLineOpenImageName7 = pImageName
            Case 8 : m_gvintPictLineOpenImageName8 = pImageName
        End Select
    End Sub

    ''' <summary>
    ''' Hides the line icons of the first m_nTotalLine slots (the lines of the phone, at least one).
    ''' </summary>
    Public Sub fnSetoffAllPictLines()
        Dim vPictLines() As PictureBox = PictLines()
        Try
            For vintSlot As Integer = 1 To Math.Min(Math.Max(m_nTotalLine, 1), vPictLines.Length)
                vPictLines(vintSlot - 1).Visible = False
            Next
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Hides the line icons above lngTotLines (the count of lines still open) and marks their slots
    ''' closed, the reverse of fnSetOnPictLastLine.
    ''' </summary>
    Public Sub fnSetOffPictLastLine(ByVal lngTotLines As Long)
        Dim vPictLines() As PictureBox = PictLines()
        Try
            For vintSlot As Integer = 1 To vPictLines.Length
                If lngTotLines < vintSlot Then
                    vPictLines(vintSlot - 1).Visible = False
                    vPictLines(vintSlot - 1).Tag = -1
                    SetPictLineSlot(vintSlot, 0, 0)
                End If
            Next
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Shows the icon of slot lngTotLines (1 to 8) for SIP line lngLine: its tool tip names the
    ''' line, its Tag keeps the line and the slot is marked open; a busy line shows the held
    ''' (ImgLine26) or active (ImgLine24) image. Another slot number changes nothing.
    ''' </summary>
    Public Sub fnSetOnPictLastLine(ByVal lngTotLines As Long, ByVal lngLine As Long)
        Dim vPictLines() As PictureBox = PictLines()
        If lngTotLines < 1 Or lngTotLines > vPictLines.Length Then Exit Sub
        Dim vPictLine As PictureBox = vPictLines(CInt(lngTotLines) - 1)
        Try
            vPictLine.Visible = True
            m_toolTipLines.SetToolTip(vPictLine, "Line " & (lngLine + 1).ToString.Trim)
            vPictLine.Tag = lngLine
            SetPictLineSlot(CInt(lngTotLines), 1, lngLine)
            fnSetPictLineHold(CInt(lngTotLines), lngLine)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Shows on the icon of slot pSlot whether SIP line lngLine is held (ImgLine26) or active
    ''' (ImgLine24); an idle line keeps its image.
    ''' </summary>
    Private Sub fnSetPictLineHold(ByVal pSlot As Integer, ByVal lngLine As Long)
        Dim vstrImage As String
        Try
            If vsuao.IsLineBusy(lngLine) = False Then Exit Sub
            If vsuao.IsLineHold(lngLine) Then
                vstrImage = "ImgLine26"
            Else
                vstrImage = "ImgLine24"
            End If
            PictLines()(pSlot - 1).Image = My.Resources.ResourceManager.GetObject(vstrImage)
            SetPictLineImageName(pSlot, vstrImage)
            PictLines()(pSlot - 1).Refresh()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' After a hold or unhold, waits a second for the line to change and then updates the icon
    ''' whose Tag is that line.
    ''' </summary>
    Public Sub fnCheckPickLineHold(ByVal lngLine As Long)
        Dim vPictLines() As PictureBox = PictLines()
        System.Threading.Thread.Sleep(1000)
        Try
            For vintSlot As Integer = 1 To vPictLines.Length
                If Not vPictLines(vintSlot - 1).Tag Is Nothing AndAlso CStr(vPictLines(vintSlot - 1).Tag) = CStr(lngLine) Then
                    fnSetPictLineHold(vintSlot, lngLine)
                    Exit For
                End If
            Next
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Takes the call shown by a line icon: the line is selected and, when held, taken off hold
    ''' while the other calls are held. A slot that is not open does nothing.
    ''' </summary>
    Private Sub fnPickPictLine(ByVal pOpen As Integer, ByVal pLine As Long)
        Try
            If pOpen <> 1 Then Exit Sub
            If cboLineSel.Items.Count > pLine Then
                cboLineSel.SelectedIndex = CInt(pLine)
            End If
            lblDisplayLine.Text = "Line " & CStr(pLine + 1)
            If vsuao.IsLineBusy(pLine) And vsuao.IsLineHold(pLine) Then
                UpdateListLine(pLine)
                cmdHold.Text = "Hold"
                vboolTransferCallDone = False
            End If
            fnCheckPickLineHold(pLine)
        Catch ex As Exception
            UpdateLog("Error 3603002 " & ex.Message, CurDir.Trim & "\Logfile.txt")
        End Try
    End Sub

    ''' <summary>
    ''' Selects the line the station uses by default.
    ''' </summary>
    Public Sub SetLineModemDefault()
        If vIntVoIpSipStationLineDefault >= 0 And vIntVoIpSipStationLineDefault < cboLineSel.Items.Count Then
            cboLineSel.SelectedIndex = vIntVoIpSipStationLineDefault
        End If
    End Sub

    ''' <summary>
    ''' The number to send to the proxy: the trunk and prefix of the dial plan row that matches the
    ''' number (SetDialPlanParameters), then the number.
    ''' </summary>
    Public Function vfullDialString(ByVal vfdNumber As String) As String
        Try
            SetDialPlanParameters(vfdNumber.Trim)
        Catch ex As Exception
            vstrDialPlanTrunkToDial = ""
            strDialPlanPrefixToDial = ""
        End Try
        Return vstrDialPlanTrunkToDial.Trim & strDialPlanPrefixToDial.Trim & vfdNumber.Trim
    End Function

    ''' <summary>
    ''' Removes a call id from the incoming-call lists kept in EvviTixVariables (id, caller id,
    ''' name, rings, ringing start), keeping the lists, their spare last slot and their counters in
    ''' step.
    ''' </summary>
    Private Sub RemoveCallIdFromListFailed(ByVal CallId As String)
        Dim vintFound As Integer = -1
        Try
            If gArrayCallIdIncomingCallList Is Nothing Then Exit Sub
            For vintIdx As Integer = 0 To UBound(gArrayCallIdIncomingCallList) - 1
                If Not gArrayCallIdIncomingCallList(vintIdx) Is Nothing AndAlso gArrayCallIdIncomingCallList(vintIdx).Trim.ToUpper = CallId.Trim.ToUpper Then
                    vintFound = vintIdx
                    Exit For
                End If
            Next
            If vintFound = -1 Then Exit Sub
            For vintIdx As Integer = vintFound To UBound(gArrayCallIdIncomingCallList) - 1
                gArrayCallIdIncomingCallList(vintIdx) = gArrayCallIdIncomingCallList(vintIdx + 1)
                gArrayCallerIdIncomingCallList(vintIdx) = gArrayCallerIdIncomingCallList(vintIdx + 1)
                gArrayCallerNameIncomingCallList(vintIdx) = gArrayCallerNameIncomingCallList(vintIdx + 1)
                gArrayRingingIncomingCallList(vintIdx) = gArrayRingingIncomingCallList(vintIdx + 1)
                gArrayRingingStartIncomingCallList(vintIdx) = gArrayRingingStartIncomingCallList(vintIdx + 1)
            Next
            gIdxCallIdICall = Math.Max(UBound(gArrayCallIdIncomingCallList) - 1, 0)
            gIdxCallerIdICall = gIdxCallIdICall
            gIdxCallerNameICall = gIdxCallIdICall
            gIdxRingCountICall = gIdxCallIdICall
            ReDim Preserve gArrayCallIdIncomingCallList(gIdxCallIdICall)
            ReDim Preserve gArrayCallerIdIncomingCallList(gIdxCallIdICall)
            ReDim Preserve gArrayCallerNameIncomingCallList(gIdxCallIdICall)
            ReDim Preserve gArrayRingingIncomingCallList(gIdxCallIdICall)
            ReDim Preserve gArrayRingingStartIncomingCallList(gIdxCallIdICall)
        Catch ex As Exception
            UpdateLog("Error 3603003 " & ex.Message, CurDir().Trim & "\Logfile.txt")
        End Try
    End Sub

    ''' <summary>
    ''' Answers the waiting call selected in the incoming-call grid (its call id is in column 2).
    ''' </summary>
    Public Sub RemoteAnswerOnIncomingCall()
        Try
            If dgrdGrdIncomingCall.SelectedRows.Count > 0 Then
                dgrdGrdIncomingCall.CurrentCell = dgrdGrdIncomingCall.SelectedRows(0).Cells(0)
            End If
            If dgrdGrdIncomingCall.CurrentRow Is Nothing Then Exit Sub
            RemoteAnswerOnIncomingCallv2(dgrdGrdIncomingCall.CurrentRow.Cells(2).Value.ToString.Trim)
        Catch ex As Exception
            UpdateLog("Error 3603004 " & ex.Message, CurDir().Trim & "\Logfile.txt")
        End Try
    End Sub

    ''' <summary>
    ''' Builds the folder and base file name, without extension, for recording the outbound call
    ''' on line srpooLine: root\station\agent\OutBoundCall\ddMMyyyy\phone+name+HHmmss, as
    ''' SetRecordingParamsOnInBound does for inbound calls.
    ''' </summary>
    Public Sub SetRecordingParamsOnOutBound(ByVal srpooLine As Long)
        Dim vstrRoot As String
        Dim vstrPhone As String = ""
        Dim vstrName As String = ""
        Try
            varStation(srpooLine) = IIf(lblStationInf.Text.Trim <> "", lblStationInf.Text.Trim, "NOSTATION")
            varAgentName(srpooLine) = IIf(lblUserInf.Text.Trim <> "", lblUserInf.Text.Trim, "NOAGENT")
            vstrRoot = vStrPathToRecordCall.Trim
            Try
                If vstrRoot <> "" AndAlso Not System.IO.Directory.Exists(vstrRoot) Then
                    System.IO.Directory.CreateDirectory(vstrRoot)
                End If
            Catch exdir As Exception
            End Try
            If vstrRoot = "" OrElse Not System.IO.Directory.Exists(vstrRoot) Then
                vstrRoot = System.IO.Directory.GetCurrentDirectory()
            End If
            varPathDir(srpooLine) = vstrRoot & "\" & varStation(srpooLine).Trim & "\" & varAgentName(srpooLine).Trim & "\OutBoundCall\" & Now.ToString("ddMMyyyy")
            If Not System.IO.Directory.Exists(varPathDir(srpooLine)) Then
                System.IO.Directory.CreateDirectory(varPathDir(srpooLine))
            End If
            If Not varPDPhoneClientCallingNow(srpooLine) Is Nothing Then vstrPhone = varPDPhoneClientCallingNow(srpooLine).Trim
            If vstrPhone = "" Then vstrPhone = ClearCallerPhoneNumber(cmbNumberToDial.Text.Trim)
            If vstrPhone = "" Then vstrPhone = "NOPHONE"
            If Not varPDNameClientCallingNow(srpooLine) Is Nothing Then vstrName = ClearInvalidCharFromName(varPDNameClientCallingNow(srpooLine))
            If vstrName.Trim = "" Then vstrName = ClearInvalidCharFromName(txtClientName.Text.Trim)
            If vstrName.Trim = "" Then vstrName = "NONAME"
            varClientToRecord(srpooLine) = vstrPhone & vstrName.Trim
            vStrEdFileNameRecordwaveOnOutBoundCall(srpooLine) = varPathDir(srpooLine) & "\" & varClientToRecord(srpooLine).Trim & Now.ToString("HHmmss")
        Catch ex As Exception
            UpdateLog("Error 3603005 " & ex.Message, CurDir.Trim & "\Logfile.txt")
        End Try
    End Sub

    ''' <summary>
    ''' Answering machine: plays the greeting of the SIP account (FileWavPB, or AnswerMachine.wav in
    ''' the working folder) on the line; OnPlayWaveDone then records the caller's message.
    ''' </summary>
    Private Sub fnSetStartPlayFile(ByVal pLineNo As Long)
        Dim vstrWave As String = vStrEdPlayBackWaveFileName.Trim
        Try
            If vstrWave = "" Then
                vstrWave = System.IO.Path.Combine(System.IO.Directory.GetCurrentDirectory(), WAVE_ANSWER_MACHINE)
            End If
            fBtnSetPlayFile(CInt(pLineNo), vstrWave)
            fBtnStartPlay(CInt(pLineNo), False)
        Catch ex As Exception
            UpdateLog("Error 3603006 " & ex.Message, CurDir.Trim & "\Logfile.txt")
        End Try
    End Sub

    ''' <summary>
    ''' Dials the next customer of the campaign in use not yet called today (lstdtcll), and marks
    ''' the customer as called today.
    ''' </summary>
    Public Sub cmdStartDialer()
        Dim vstrToday As String = Now.ToString("yyyyMMdd")
        Dim vstrPhone As String
        Try
            vboolStopDialerButtonPressed = False
            Dim dtNextClient As DataTable = FindDataRowsSpOledb(Nothing, "{call spGetSQLNextClientToDialCmpgn (?,?)}", _
                "SELECT * FROM " & vgstrClientTableNameCampaign.Trim & " WHERE cmpng = ? AND (lstdtcll IS NULL OR lstdtcll <> ?) ORDER BY ph", gvarDialerCampaignSelected.Trim, vstrToday)
            If dtNextClient.Rows.Count = 0 Then
                vBoolchkStatusDialer = False
                lblDisplayInfo.Text = "No more numbers to dial"
                Exit Sub
            End If
            vstrPhone = RowText(dtNextClient.Rows(0), "ph")
            SetClientDataField("ph", vstrPhone, "lstdtcll", vstrToday)
            vBoolchkStatusDialer = True
            cmbNumberToDial.Text = vstrPhone
            DialPhone(vstrPhone)
        Catch ex As Exception
            UpdateLog("Error 3603007 " & ex.Message, CurDir.Trim & "\Logfile.txt")
        End Try
    End Sub

    Private m_vstrLastStatusDialerOutBound As String = ""

    ''' <summary>
    ''' Status check of an outbound call: the campaign script of the last call is closed and, while
    ''' a line is busy, the station monitor shows the number being called (written only when it
    ''' changes); then the restart timer may run again.
    ''' </summary>
    Public Sub StatusDialerOutBoundVoIP()
        Dim vstrStatus As String = ""
        Try
            vboolCampignScriptIsRunning = False
            vboolCallRunningCampignScriptStop = False
            vboolCallRunningCampignScriptPaused = False
            If FindAnyLineBusy() Then
                vstrStatus = "OutBound " & cmbNumberToDial.Text.Trim
            End If
            If vstrStatus <> "" And vstrStatus <> m_vstrLastStatusDialerOutBound Then
                UpdateStatusCallStationMon2(vstrStatus)
            End If
            m_vstrLastStatusDialerOutBound = vstrStatus
        Catch ex As Exception
        End Try
        varRestartTimerStopped = True
    End Sub

#End Region

#Region "Monitoring and coaching (supervisor)"

    ''' <summary>
    ''' Mutes (pMute True) or unmutes this supervisor's phone while monitoring an agent: pType 1
    ''' is the microphone, any other value the speaker.
    ''' </summary>
    Public Sub RemoteMuteSelectedPhone(ByVal pMute As Boolean, ByVal pType As Integer)
        Try
            If pType = 1 Then
                CheckMuteMic.Checked = pMute
                vsuao.MuteMic(pMute)
            Else
                CheckSpkMute.Checked = pMute
                vsuao.MuteSpk(pMute)
            End If
        Catch ex As Exception
            UpdateLog("Error 3604001 " & ex.Message, CurDir.Trim & "\Logfile.txt")
        End Try
    End Sub

    ''' <summary>
    ''' The string dialled to the switch to reach the monitored extension with key pKey; the marker
    ''' files MitelS2/Mitel1/Mitel2/Mitel0.Dat choose the separator as in cmdConnectWhisper. With
    ''' MitelS2 the key and extension are sent apart here and "" is returned.
    ''' </summary>
    Private Function MonitoringDialString(ByVal pKey As String) As String
        Dim vstrDir As String = IO.Directory.GetCurrentDirectory & "\"
        If System.IO.File.Exists(vstrDir & "MitelS2.Dat") Then
            DialDirectSend(pKey.Trim)
            System.Threading.Thread.Sleep(1500)
            DialDirectSend(m_vstrAsteriskUserExtensionMon.Trim)
            Return ""
        End If
        If System.IO.File.Exists(vstrDir & "Mitel1.Dat") Then Return pKey.Trim & "," & m_vstrAsteriskUserExtensionMon.Trim
        If System.IO.File.Exists(vstrDir & "Mitel2.Dat") Then Return pKey.Trim & ",," & m_vstrAsteriskUserExtensionMon.Trim
        If System.IO.File.Exists(vstrDir & "Mitel0.Dat") Then Return pKey.Trim & m_vstrAsteriskUserExtensionMon.Trim
        If m_vintTypeSystemMonitoringPropietaryAsterisk = 2 Then Return pKey.Trim & ",," & m_vstrAsteriskUserExtensionMon.Trim
        Return pKey.Trim & m_vstrAsteriskUserExtensionMon.Trim
    End Function

    ''' <summary>
    ''' Starts listening to the selected agent with the supervisor's microphone muted: type 1
    ''' raises MonOn for the agent's host and starts the monitoring timer; other types dial the
    ''' listen key and the agent's extension to the switch.
    ''' </summary>
    Private Sub cmdConnect()
        Dim vstrDialString As String
        If txtExtensionSelected.Text.Trim = "" Then
            MsgBox("You must select the agent to be monitored", MsgBoxStyle.Critical)
            m_vboolSupervisingAgentOffLineQueueLiveMonitoringOn = False
            Exit Sub
        End If
        lblDisplayInfo.Text = "Connecting"
        vstrStation = txtStationSelected.Text.Trim
        vstrHostName = txtHostnameSelected.Text.Trim
        vstrPathMonitoring = varRutaDatos.Trim & vstrStation.Trim & "\" & vstrHostName.Trim
        m_vstrAsteriskUserExtensionMon = txtExtensionSelected.Text.Trim
        Try
            If Not System.IO.Directory.Exists(vstrPathMonitoring) Then
                System.IO.Directory.CreateDirectory(vstrPathMonitoring)
            End If
            vboolMonitoringProccessAllreadyDone = False
            vboolReverseMonitoringProccessSatarted = False
            RemoteMuteSelectedPhone(True, 1)
            If m_vintTypeSystemMonitoringPropietaryAsterisk = 1 Then
                vboolStationAllreadyMonitoring = False
                ChangeIdFieldValueVariantAnyTable("hstnm", vstrHostName.Trim, "MnProt", "", "dtLmInfo70102")
                ChangeIdFieldValueVariantAnyTable("hstnm", vstrHostName.Trim, "MonOn", True, "dtLmInfo70102")
                TimerSupMonitoring.Enabled = True
            Else
                vstrDialString = MonitoringDialString(m_vstrKeySystemMonitoringPropietaryAsterisk)
                If vstrDialString <> "" Then DialDirectSend(vstrDialString)
            End If
            vboolMonitoringProccessStarted = True
            lblDisplayInfo.Text = "Connected"
        Catch ex As Exception
            UpdateLog("Error 3604002 " & ex.Message, CurDir.Trim & "\Logfile.txt")
        End Try
    End Sub

    ''' <summary>
    ''' Ends the monitoring session: type 1 clears MonOn for the agent's host and stops the
    ''' monitoring timer, other types hang up the monitoring line; the microphone is unmuted and
    ''' Start is offered again.
    ''' </summary>
    Private Sub cmdDisconnect()
        Try
            TimerSupMonitoring.Enabled = False
            If m_vintTypeSystemMonitoringPropietaryAsterisk = 1 Then
                If vstrHostName.Trim <> "" Then
                    ChangeIdFieldValueVariantAnyTable("hstnm", vstrHostName.Trim, "MonOn", False, "dtLmInfo70102")
                End If
            Else
                fmTAPIExHangupMonitoring()
            End If
            RemoteMuteSelectedPhone(False, 1)
            vboolMonitoringProccessStarted = False
            vboolMonitoringProccessAllreadyListening = False
            vboolStationAllreadyMonitoring = False
            m_vboolSupervisingAgentOffLineQueueLiveMonitoringOn = False
            tstbtnStartSession.Text = "Start"
            tstbtnStartSession.Enabled = True
            lblDisplayInfo.Text = "Disconnected"
        Catch ex As Exception
            UpdateLog("Error 3604003 " & ex.Message, CurDir.Trim & "\Logfile.txt")
        End Try
    End Sub

    ''' <summary>
    ''' Hangs up the line this supervisor used to reach the monitored agent (the selected line, or
    ''' the first busy one), without touching the call records of the agent.
    ''' </summary>
    Public Sub fmTAPIExHangupMonitoring()
        Dim vintLine As Integer = cboLineSel.SelectedIndex
        Try
            If vintLine < 0 OrElse vsuao.IsLineBusy(vintLine) = False Then
                vintLine = -1
                For vintIdx As Integer = 0 To vintVoIpSipTotalLine - 1
                    If vsuao.IsLineBusy(vintIdx) Then
                        vintLine = vintIdx
                        Exit For
                    End If
                Next
            End If
            If vintLine = -1 Then Exit Sub
            If vsuao.Disconnect(vintLine) = False Then
                ErrorMessages()
                Exit Sub
            End If
            m_gvlngTotalLinesOpenNow = m_gvlngTotalLinesOpenNow - 1
            If m_gvlngTotalLinesOpenNow < 1 Then m_gvlngTotalLinesOpenNow = 0
            fnSetOffPictLastLine(m_gvlngTotalLinesOpenNow)
            vboolMonitoringProccessStarted = False
        Catch ex As Exception
            UpdateLog("Error 3604004 " & ex.Message, CurDir.Trim & "\Logfile.txt")
        End Try
    End Sub

    ''' <summary>
    ''' Puts the agent of host pHostname into coaching: its coaching row (dtAgchng20101) gets
    ''' ExtNo pExtNo, cut pCut (1 hands the agent's call to pExtNo) and enbld pEnabled (1 coaching,
    ''' 2 priority, 3 break). The agent's station reads it (CheckIfAgenthasCoaching) and sets enbld
    ''' back to 0.
    ''' </summary>
    Public Sub StartAgentCoaching(ByVal pHostname As String, ByVal pExtNo As String, ByVal pCut As Integer, ByVal pEnabled As Integer)
        If pHostname.Trim = "" Then Exit Sub
        If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
            ExecuteSpOledb("{call spInsertSQLAgentdtAgchng20101Chng (?,?,?,?)}", "", pHostname.Trim, pExtNo.Trim, pCut, pEnabled)
        Else
            ExecuteSpOledb("", "delete from dtAgchng20101 where hstnm = ?", pHostname.Trim)
            ExecuteSpOledb("", "insert into dtAgchng20101 (hstnm, ExtNo, cut, enbld) values (?,?,?,?)", pHostname.Trim, pExtNo.Trim, pCut, pEnabled)
        End If
    End Sub

    ''' <summary>
    ''' Ends the coaching of the agent of host pHostname: its coaching row is removed, so the
    ''' agent's station restarts from coaching at its next check.
    ''' </summary>
    Public Sub RestartAgentFromCoaching(ByVal pHostname As String)
        If pHostname.Trim = "" Then Exit Sub
        If ExecuteSpOledb("{call spDeleteSQLAgentdtAgchng20101Chng (?)}", "delete from dtAgchng20101 where hstnm = ?", pHostname.Trim) Then
            lblDisplayInfo.Text = "Coaching ended"
        End If
    End Sub

#End Region


#Region "Customer on screen"

    ''' <summary>
    ''' Column pField of a customer row, whether it comes from the stored procedure (f prefix, as
    ''' fNm) or from the campaign table (plain name, as nm).
    ''' </summary>
    Private Function CustomerField(ByVal pRow As DataRow, ByVal pField As String) As String
        If pRow.Table.Columns.Contains("f" & pField) Then Return RowText(pRow, "f" & pField)
        Return RowText(pRow, pField)
    End Function

    ''' <summary>
    ''' Empties the customer fields on screen: phone, name, note, the other phones and the six user
    ''' defined fields.
    ''' </summary>
    Public Sub Clearcustomerfields()
        Try
            txtPhoneClient.Text = ""
            txtNote.Text = ""
            txtClientName.Text = ""
            txtResidentialPhone.Text = ""
            txtWorkPhone.Text = ""
            txtOfficePhone.Text = ""
            txtMobilePhone.Text = ""
            txtUserdefined1.Text = ""
            txtUserdefined2.Text = ""
            txtUserdefined3.Text = ""
            txtUserdefined4.Text = ""
            txtUserdefined5.Text = ""
            txtUserdefined6.Text = ""
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Shows the customer of phone fcsPhoneClient (any of its phones): name, phones, note and user
    ''' fields on screen, and the name, address, dates, last order, group and status in the slots
    ''' of the selected line. An unknown number leaves the fields empty with the number as phone.
    ''' </summary>
    Public Sub FindClientDataFields(ByVal fcsPhoneClient As String)
        Dim dtCustomer As DataTable
        Dim vintLine As Integer = cboLineSel.SelectedIndex
        If fcsPhoneClient.Trim = "" Or Val(fcsPhoneClient) <= 0 Then Exit Sub
        Try
            Clearcustomerfields()
            txtPhoneClient.Text = fcsPhoneClient.Trim
            If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
                dtCustomer = FindDataRowsSpOledb(Nothing, "{call spGetSQLTablesOrderCustomerDetailsN2VW (?)}", "", fcsPhoneClient.Trim)
            Else
                dtCustomer = FindDataRowsSpOledb(Nothing, "", "select * from " & vgstrClientTableNameCampaign.Trim & " where ph = ? or Rsdtlph = ? or OffcePh = ? or Celph = ? or bperPh = ?", _
                                                 fcsPhoneClient.Trim, fcsPhoneClient.Trim, fcsPhoneClient.Trim, fcsPhoneClient.Trim, fcsPhoneClient.Trim)
            End If
            If dtCustomer.Rows.Count = 0 Then Exit Sub
            Dim rowCustomer As DataRow = dtCustomer.Rows(dtCustomer.Rows.Count - 1)
            If CustomerField(rowCustomer, "ph") <> "" Then txtPhoneClient.Text = CustomerField(rowCustomer, "ph")
            txtClientName.Text = CustomerField(rowCustomer, "Nm")
            txtResidentialPhone.Text = CustomerField(rowCustomer, "Rsdtlph")
            txtOfficePhone.Text = CustomerField(rowCustomer, "OffcePh")
            txtWorkPhone.Text = CustomerField(rowCustomer, "bperPh")
            txtMobilePhone.Text = CustomerField(rowCustomer, "Celph")
            txtNote.Text = CustomerField(rowCustomer, "nte")
            txtUserdefined1.Text = CustomerField(rowCustomer, "usrdfndfld1")
            txtUserdefined2.Text = CustomerField(rowCustomer, "usrdfndfld2")
            txtUserdefined3.Text = CustomerField(rowCustomer, "usrdfndfld3")
            txtUserdefined4.Text = CustomerField(rowCustomer, "usrdfndfld4")
            txtUserdefined5.Text = CustomerField(rowCustomer, "usrdfndfld5")
            txtUserdefined6.Text = CustomerField(rowCustomer, "usrdfndfld6")
            If vintLine >= 0 And Not varPDNameClientCallingNow Is Nothing AndAlso vintLine <= UBound(varPDNameClientCallingNow) Then
                varPDNameClientCallingNow(vintLine) = ClearInvalidCharFromName(txtClientName.Text.Trim)
                varPDNameClientCallingInboundNow(vintLine) = txtClientName.Text.Trim
                varPDStateClientCallingNow(vintLine) = CustomerField(rowCustomer, "St")
                varPDZipCodeClientCallingNow(vintLine) = CustomerField(rowCustomer, "zpcd")
                varPDAddressClientCallingNow(vintLine) = CustomerField(rowCustomer, "Addr")
                varPDCityClientCallingNow(vintLine) = CustomerField(rowCustomer, "Cty")
                varPDNextDateToCallClientCallingNow(vintLine) = CustomerField(rowCustomer, "nxtdtCll")
                varPDLastDateToCallClientCallingNow(vintLine) = CustomerField(rowCustomer, "lstdtCll")
                varPDLastDateOrderClientCallingNow(vintLine) = CustomerField(rowCustomer, "lstdtOrd")
                varPDLastItemOrderClientCallingNow(vintLine) = CustomerField(rowCustomer, "lstItmDs")
                varPDLastRxOrderClientCallingNow(vintLine) = CustomerField(rowCustomer, "lstrxnm")
                varPDGroupClientCallingNow(vintLine) = CustomerField(rowCustomer, "grp")
                varPDStatusClientCallingNow(vintLine) = CustomerField(rowCustomer, "sttus")
            End If
        Catch ex As Exception
            UpdateLog("Error 3605001 " & ex.Message, CurDir.Trim & "\Logfile.txt")
        End Try
    End Sub

    ''' <summary>
    ''' Writes pFieldValue into column pField of the campaign customer (dtCtMstr10101 when no
    ''' campaign table is set) whose column pKeyField is pKeyValue, e.g. ("ph", number, "lstdtcll",
    ''' today). The column names come from the callers; the values go as parameters.
    ''' </summary>
    Public Sub SetClientDataField(ByVal pKeyField As String, ByVal pKeyValue As String, ByVal pField As String, ByVal pFieldValue As String)
        Dim vstrTable As String = vgstrClientTableNameCampaign.Trim
        If vstrTable = "" Then vstrTable = "dtCtMstr10101"
        If pKeyValue.Trim = "" Then Exit Sub
        Dim vstrSql As String = "update " & vstrTable & " set " & pField.Trim & " = ? where " & pKeyField.Trim & " = ?"
        ExecuteSpOledb(vstrSql, vstrSql, pFieldValue.Trim, pKeyValue.Trim)
    End Sub

    ''' <summary>
    ''' Code of the caller's name record (phone and name on screen, dtCtMstr10119); -1 when there is
    ''' none. pOdbcConnection is the connection to read on (a connection of its own when Nothing).
    ''' </summary>
    Public Function FindIDCallOrderName(Optional ByVal pOdbcConnection As Odbc.OdbcConnection = Nothing) As Long
        Dim dtNames As DataTable = FindDataRowsSpOledb(pOdbcConnection, "{call spGetSQLTablesQuerydtCtMstr10119Src2(?,?)}", "select * from dtCtMstr10119 where ph = ? and nm = ?", _
                                                       txtPhoneClient.Text.Trim, txtClientName.Text.Trim)
        For Each rowName As DataRow In dtNames.Rows
            If IsNumeric(RowText(rowName, "codeID")) Then Return CLng(RowText(rowName, "codeID"))
        Next
        Return -1
    End Function

    ''' <summary>
    ''' Code of a status text of the status list (dtCfstts35108): CodeId, or id when it has none;
    ''' -1 when the status is not listed. The list loaded at start is searched before the database.
    ''' </summary>
    Public Function FindIDStatusUserAccion(ByVal pStatus As String) As Long
        Dim rowsStatus() As DataRow = New DataRow() {}
        Try
            If pStatus.Trim = "" Then Return -1
            If Not dtCfstts35108StatusList_DT Is Nothing AndAlso dtCfstts35108StatusList_DT.Columns.Contains("sttus") Then
                rowsStatus = dtCfstts35108StatusList_DT.Select("sttus = '" & pStatus.Trim.Replace("'", "''") & "'")
            End If
            If rowsStatus.Length = 0 Then
                rowsStatus = FindDataRowsSpOledb(Nothing, "{call spGetSQLSpdtCfstts35108src2 (?)}", "select id, prfle, sttus, sttusClor from dtCfstts35108 where sttus = ?", pStatus.Trim).Select()
            End If
            For Each rowStatus As DataRow In rowsStatus
                If IsNumeric(RowText(rowStatus, "CodeId")) Then Return CLng(RowText(rowStatus, "CodeId"))
                If IsNumeric(RowText(rowStatus, "id")) Then Return CLng(RowText(rowStatus, "id"))
            Next
        Catch ex As Exception
            UpdateLog("Error 3605002 " & ex.Message, CurDir.Trim & "\Logfile.txt")
        End Try
        Return -1
    End Function

    ''' <summary>
    ''' The call id of the queue call the queue gave to this station, extension and agent (inbcllid
    ''' of the station row, written by UpdateCallIdCallQueueonCallStationAgent); "" when none.
    ''' </summary>
    Public Function FindAgentCallIdFromQueue(ByVal pHostname As String, ByVal pExtension As String, ByVal pAgentId As String) As String
        Dim dtStation As DataTable = FindDataRowsSpOledb(Nothing, "{call spGet70101CllIDFromCllQueue (?,?,?)}", "select inbcllid from dtLmSttn70101 where hstnm = ? and usrExt = ? and slsmId = ?", _
                                                         pHostname.Trim, pExtension.Trim, pAgentId.Trim)
        If dtStation.Rows.Count = 0 Then Return ""
        Return RowText(dtStation.Rows(0), "inbcllid")
    End Function

#End Region

#Region "Queue calls"

    ''' <summary>
    ''' Writes what this agent did with the queue call pCallId into its queue row (dtLmCRQu70112):
    ''' caller phone, extension, agent, status and action, the agent's group, line and queue flag,
    ''' and the ringing period at the agent (start, end and length).
    ''' </summary>
    Public Sub UpdateCallQueueDuration(ByVal pLineNo As Integer, ByVal pPhone As String, ByVal pExtension As String, ByVal pAgentId As String, _
                                       ByVal pStatus As String, ByVal pUserAccion As String, ByVal pCallId As String, ByVal pAgentGroup As String, _
                                       ByVal pTimeStart As Date, ByVal pTimeEnd As Date, ByVal pCallQueue As Integer)
        Dim vstrDuration As String = "00:00:00"
        Try
            If pCallId Is Nothing OrElse pCallId.Trim = "" Then Exit Sub
            Try
                vstrDuration = ElapsedTimeMS(pTimeStart, pTimeEnd)
            Catch exDur As Exception
            End Try
            ExecuteSpOledb("{call spUpdateSQLTable70112CllQueueDur (?,?,?,?,?,?,?,?,?,?,?,?)}", _
                           "update dtLmCRQu70112 set ph = ?, usrExt = ?, SlsmId = ?, sttus = ?, usrAcc = ?, AgntGrp = ?, lne = ?, cllQ = ?, QuTmIni = ?, QuTmFin = ?, QuDur = ? where cllid = ?", _
                           pPhone.Trim, pExtension.Trim, pAgentId.Trim, pStatus.Trim, pUserAccion.Trim, pAgentGroup.Trim, CStr(pLineNo + 1), pCallQueue, _
                           pTimeStart, pTimeEnd, vstrDuration.Trim, pCallId.Trim)
        Catch ex As Exception
            UpdateLog("Error 3605003 " & ex.Message, CurDir.Trim & "\Logfile.txt")
        End Try
    End Sub

    ''' <summary>
    ''' Hands a waiting queue call to an agent: the caller pPhone is forwarded to extension
    ''' pExtension of queue pQueue (pForwarded 1), by this supervisor, now (dtLmCFwd70116).
    ''' </summary>
    Public Sub InsertCustomerCallForwarded(ByVal pPhone As String, ByVal pExtension As String, ByVal pQueue As String, ByVal pForwarded As Integer)
        If ExecuteSpOledb("{call spInsertSQLCllFrwrddtLmCFwd70116 (?,?,?,?,?,?)}", _
                          "insert into dtLmCFwd70116 (ph, ExtNo, Grp, frwd, slsmId, dt) values (?,?,?,?,?,?)", _
                          pPhone.Trim, pExtension.Trim, pQueue.Trim, pForwarded, varSalesmanId.Trim, Now) Then
            lblDisplayInfo.Text = "Forwarded " & pPhone.Trim & " to " & pExtension.Trim
        End If
    End Sub

    ''' <summary>
    ''' Refreshes the list of calls waiting in the monitored queue (dgrdListQueueTime: phone,
    ''' name, seconds waiting; the row's Tag is the call id) from one read of the queue: rows of
    ''' calls still waiting get their waiting time, new calls are added and calls no longer
    ''' waiting are removed.
    ''' </summary>
    Public Sub FillListQueueTimeStatus_DS()
        Dim dtQueue As DataTable
        Dim lstCallIds As New List(Of String)
        Dim vstrWait As String
        vboolRefreshingCallToQueue = True
        Try
            varDialerAcdGroupSelectedQueueID = FindSkillMenuQueueID(gvstrGralUserLoggedInEnployeeGroupMonitoring.Trim)
            If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
                dtQueue = FindDataRowsSpOledb(Nothing, "{call spGetTable70112CllinQueueListr2VWR2_dt (?,?)}", "", varDialerAcdGroupSelectedQueueID, Now)
            Else
                dtQueue = FindDataRowsSpOledb(Nothing, "", "select ph, nm, inctmini, QueueEnbld, lne, cllid, Intcll from dtLmCRQu70112 where QueueEnbld <> 1 and QueueEnbld <> 0 and GrpNm = ? and lne <> ''", _
                                              varDialerAcdGroupSelected.Trim)
            End If
            lblQueueWaiting.Text = ""
            For Each rowCall As DataRow In dtQueue.Rows
                Dim vstrCallId As String = CustomerField(rowCall, "cllid")
                vstrWait = ""
                If IsDate(CustomerField(rowCall, "inctmini")) Then
                    vstrWait = CStr(getElapsedTimeInSeconds(CDate(CustomerField(rowCall, "inctmini")), Now))
                End If
                lstCallIds.Add(vstrCallId.ToUpper)
                lblQueueWaiting.Text = "Waiting: " & CustomerField(rowCall, "ph") & " " & CustomerField(rowCall, "nm")
                Dim vboolFound As Boolean = False
                For Each rowGrid As DataGridViewRow In dgrdListQueueTime.Rows
                    If Not rowGrid.Tag Is Nothing AndAlso rowGrid.Tag.ToString.Trim.ToUpper = vstrCallId.ToUpper Then
                        rowGrid.Cells(2).Value = vstrWait
                        vboolFound = True
                        Exit For
                    End If
                Next
                If Not vboolFound Then
                    dgrdListQueueTime.Rows(dgrdListQueueTime.Rows.Add(CustomerField(rowCall, "ph"), CustomerField(rowCall, "nm"), vstrWait)).Tag = vstrCallId
                End If
            Next
            For vintRow As Integer = dgrdListQueueTime.Rows.Count - 1 To 0 Step -1
                Dim rowGrid As DataGridViewRow = dgrdListQueueTime.Rows(vintRow)
                If Not rowGrid.IsNewRow AndAlso (rowGrid.Tag Is Nothing OrElse Not lstCallIds.Contains(rowGrid.Tag.ToString.Trim.ToUpper)) Then
                    dgrdListQueueTime.Rows.RemoveAt(vintRow)
                End If
            Next
            dgrdListQueueTime.Refresh()
        Catch ex As Exception
            UpdateLog("Error 3605004 " & ex.Message, CurDir.Trim & "\Logfile.txt")
        End Try
        vboolRefreshingCallToQueue = False
    End Sub

#End Region

#Region "Transfer notes"

    ''' <summary>
    ''' Saves the urgent note sent with a transferred call (dtLmTrNt70117), keyed by pNoteKey: the
    ''' caller's phone, the extension, agent and host it goes to, the extension it comes from and
    ''' the note. A note with the same key is replaced. pOdbcConnection is not used: the note is
    ''' written on a connection of its own.
    ''' </summary>
    Public Sub UpdateInsertCallTransferNote(ByVal pNoteKey As String, ByVal pCallerPhone As String, ByVal pExtensionTo As String, ByVal pAgentIdTo As String, _
                                            ByVal pHostnameTo As String, ByVal pExtensionFrom As String, ByVal pNote As String, ByVal pOdbcConnection As Odbc.OdbcConnection)
        If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
            ExecuteSpOledb("{call spUpdateInsertSQLdtLmTrNt70117 (?,?,?,?,?,?,?,?)}", "", pNoteKey.Trim, pCallerPhone.Trim, pExtensionTo.Trim, pAgentIdTo.Trim, _
                           pHostnameTo.Trim, pExtensionFrom.Trim, pNote.Trim, Now)
        Else
            ExecuteSpOledb("", "delete from dtLmTrNt70117 where ntky = ?", pNoteKey.Trim)
            ExecuteSpOledb("", "insert into dtLmTrNt70117 (ntky, ph, ExtTo, slsmIdTo, hstnmTo, ExtFrm, nte, dt) values (?,?,?,?,?,?,?,?)", pNoteKey.Trim, pCallerPhone.Trim, _
                           pExtensionTo.Trim, pAgentIdTo.Trim, pHostnameTo.Trim, pExtensionFrom.Trim, pNote.Trim, Now)
        End If
    End Sub

    ''' <summary>
    ''' The latest urgent note left for this station (host, agent or extension) with a call from
    ''' pCallerPhone; "" when there is none. A note found is kept so that closing the note panel
    ''' removes it.
    ''' </summary>
    Public Function FindIfExistCallTransferedNoteInfo(ByVal pCallerPhone As String, ByVal pHostname As String, ByVal pAgentId As String, ByVal pExtension As String) As String
        If pCallerPhone.Trim = "" Then Return ""
        Dim dtNotes As DataTable = FindDataRowsSpOledb(Nothing, "{call spGetSQLdtLmTrNt70117 (?,?,?,?)}", _
            "select * from dtLmTrNt70117 where ph = ? and (hstnmTo = ? or slsmIdTo = ? or ExtTo = ?) order by dt", pCallerPhone.Trim, pHostname.Trim, pAgentId.Trim, pExtension.Trim)
        If dtNotes.Rows.Count = 0 Then Return ""
        Dim rowNote As DataRow = dtNotes.Rows(dtNotes.Rows.Count - 1)
        vboolDeleteCallTrnasferMessage = True
        vstrPhoneDeleteCallTrnasferMessage = pCallerPhone.Trim
        vstrNoteDeleteCallTrnasferMessage = RowText(rowNote, "ntky")
        Return RowText(rowNote, "nte")
    End Function

    ''' <summary>
    ''' Shows the urgent note of a transferred call, with the caller's phone, in the note panel.
    ''' </summary>
    Public Sub ShowCallTransferNote(ByVal pCallerPhone As String, ByVal pNote As String)
        txtTransferNotePhone.Text = pCallerPhone.Trim
        txtCallUrgentNote.Text = pNote.Trim
        tlpUrgentCallNote.BringToFront()
        tlpUrgentCallNote.Top = 186
        tlpUrgentCallNote.Left = 396
        tlpUrgentCallNote.Visible = True
    End Sub

#End Region

#Region "Callbacks, windows and sound devices"

    ''' <summary>
    ''' Fills the six callback arrays (phone, name, agent, agent id, status, time to call) with
    ''' today's callbacks, keeping one spare last slot as TimerRemember expects. Returns True when
    ''' there is at least one.
    ''' </summary>
    Public Function ShowTodayCallBackPending() As Boolean
        Dim dtCallBacks As DataTable = FindDataRowsSpOledb(Nothing, "{call spGetCllbcksdtCrAtty60100TdyLst (?)}", _
            "select * from dtCrAtty60100 where dtcall = ? and tpActvty = 'CALLBACKS'", Now.ToString("yyyyMMdd"))
        Dim vintCount As Integer = dtCallBacks.Rows.Count
        ReDim vstrArrayPhoneCallBack(vintCount)
        ReDim vstrArrayNameCallBack(vintCount)
        ReDim vstrArrayAgentNameCallBack(vintCount)
        ReDim vstrArrayAgentIdCallBack(vintCount)
        ReDim vstrArrayStatusCallBack(vintCount)
        ReDim vstrArrayTimeToCallCallBack(vintCount)
        For vintIdx As Integer = 0 To vintCount - 1
            Dim rowCallBack As DataRow = dtCallBacks.Rows(vintIdx)
            vstrArrayPhoneCallBack(vintIdx) = RowText(rowCallBack, "ph")
            vstrArrayNameCallBack(vintIdx) = RowText(rowCallBack, "nm")
            vstrArrayAgentNameCallBack(vintIdx) = RowText(rowCallBack, "slsmn")
            vstrArrayAgentIdCallBack(vintIdx) = RowText(rowCallBack, "slsmid")
            vstrArrayStatusCallBack(vintIdx) = RowText(rowCallBack, "sttus")
            vstrArrayTimeToCallCallBack(vintIdx) = RowText(rowCallBack, "tmcall")
        Next
        Return vintCount > 0
    End Function

    ''' <summary>
    ''' Title of the window in front; "" when it cannot be read.
    ''' </summary>
    Private Function ForegroundWindowTitle() As String
        Try
            Dim vptrWindow As IntPtr = GetForegroundWindow()
            If vptrWindow = IntPtr.Zero Then Return ""
            Dim vintLength As Integer = GetWindowTextLength(vptrWindow.ToInt32)
            Dim vstrTitle As New String(Chr(0), vintLength + 1)
            GetWindowText(vptrWindow.ToInt32, vstrTitle, vintLength + 1)
            Return vstrTitle.Split(Chr(0))(0)
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' True when the window in front has the title pTitle.
    ''' </summary>
    Public Function Isforegroundw(ByVal pTitle As String) As Boolean
        Return ForegroundWindowTitle().Trim.ToUpper = pTitle.Trim.ToUpper
    End Function

    ''' <summary>
    ''' True when the window in front belongs to the program (process) named pAppName.
    ''' </summary>
    Public Function IsforegroundwAppName(ByVal pAppName As String) As Boolean
        Dim vintProcessId As Integer = 0
        Try
            Dim vptrWindow As IntPtr = GetForegroundWindow()
            If vptrWindow = IntPtr.Zero Then Return False
            If GetWindowThreadProcessId(vptrWindow, vintProcessId) = 0 Then Return False
            Return Process.GetProcessById(vintProcessId).ProcessName.Trim.ToUpper = pAppName.Trim.ToUpper
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Sets the range of the speaker and microphone bars and takes their positions from the
    ''' speakers (or headphones) and microphone of this host. Returns the count of sound devices.
    ''' </summary>
    Public Function fnCountSoundDevices() As Integer
        Dim vintDevices As Integer = 0
        Try
            tbSpeaker.Maximum = 65535
            tbSpeaker.Minimum = 0
            tbSpeaker.LargeChange = 10000
            tbSpeaker.SmallChange = 6553
            tbSpeaker.TickFrequency = 6553
            tbSpeaker.TickStyle = TickStyle.None
            tbMicphone.Maximum = 65535
            tbMicphone.Minimum = 0
            tbMicphone.LargeChange = 10000
            tbMicphone.SmallChange = 6553
            tbMicphone.TickFrequency = 6553
            tbMicphone.TickStyle = TickStyle.None
            For Each dev In DevCol
                vintDevices = vintDevices + 1
                Try
                    Select Case dev.FriendlyName.ToString.ToLower.Trim
                        Case "speakers", "headphones"
                            vSnSoundPercent = Math.Round(dev.AudioEndpointVolume.MasterVolumeLevelScalar * 100)
                            vTbSoundPercent = vSnSoundPercent
                            vTbSoundLevel = Math.Round((vTbSoundPercent * vTbSoundTotal) / 100)
                            vboolSettingInitSoundT = True
                            tbSpeaker.Value = vTbSoundLevel
                        Case "microphone"
                            vMCSoundPercent = Math.Round(dev.AudioEndpointVolume.MasterVolumeLevelScalar * 100)
                            vTbMicSoundPercent = vMCSoundPercent
                            vTbMicSoundLevel = Math.Round((vTbMicSoundPercent * vTbMicSoundTotal) / 100)
                            vboolSettingInitSoundMicT = True
                            tbMicphone.Value = vTbMicSoundLevel
                    End Select
                Catch exdev As Exception
                End Try
            Next
        Catch ex As Exception
        End Try
        Return vintDevices
    End Function

    ''' <summary>
    ''' Lists the sound devices of this host again, so a device plugged in or removed since the
    ''' start is taken into account.
    ''' </summary>
    Public Sub fnCheckSoundDevices()
        Try
            DevCol = MMDE.EnumerateAudioEndPoints(NAudio.CoreAudioApi.DataFlow.All, NAudio.CoreAudioApi.DeviceState.All)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Counts the agents of the status board by state (column 2, "state [time]"): idle, busy,
    ''' on break, off the queue, and those in the queue (every one not off the queue or on break).
    ''' </summary>
    Public Sub ShowUserStatusCount(ByVal pGrid As DataGridView)
        Dim vintIdle As Integer = 0
        Dim vintBusy As Integer = 0
        Dim vintBreak As Integer = 0
        Dim vintOffLine As Integer = 0
        Dim vintQueued As Integer = 0
        Try
            For Each rowAgent As DataGridViewRow In pGrid.Rows
                If rowAgent.IsNewRow OrElse rowAgent.Cells(2).Value Is Nothing Then Continue For
                Dim vstrStatus As String = rowAgent.Cells(2).Value.ToString.ToLower.Trim
                If vstrStatus.StartsWith("offline queue") Then
                    vintOffLine = vintOffLine + 1
                ElseIf vstrStatus.StartsWith("break") Then
                    vintBreak = vintBreak + 1
                Else
                    vintQueued = vintQueued + 1
                    If vstrStatus.StartsWith("idle") Then vintIdle = vintIdle + 1
                    If vstrStatus.StartsWith("busy") Then vintBusy = vintBusy + 1
                End If
            Next
            txtTotalUserIdle.Text = vintIdle.ToString
            txtTotalUserBusy.Text = vintBusy.ToString
            txtTotalUsersBreak.Text = vintBreak.ToString
            txtTotalUserOffline.Text = vintOffLine.ToString
            txtTotalUserQueued.Text = vintQueued.ToString
        Catch ex As Exception
        End Try
    End Sub

#End Region

#Region "Orders"

    ''' <summary>
    ''' Looks the answering customer up in the TDE customer database by customer number and, when
    ''' the number is not there, adds the customer (number, phone and name on screen).
    ''' </summary>
    Public Sub CheckIfCustomerExistTDE(ByVal pCustomerNo As Long, ByVal pOdbcConnection As Odbc.OdbcConnection)
        Try
            If pCustomerNo <= 0 Or pOdbcConnection Is Nothing Then Exit Sub
            Dim dtCustomer As DataTable = FindDataRowsSpOledb(pOdbcConnection, "{call spGetSQLCustomerTDE (?)}", "", pCustomerNo)
            If dtCustomer.Rows.Count > 0 Then Exit Sub
            Dim cmdInsert As New Odbc.OdbcCommand("{call spInsertSQLCustomerTDE (?,?,?)}", pOdbcConnection)
            cmdInsert.CommandType = CommandType.StoredProcedure
            cmdInsert.Parameters.AddWithValue("@CustNo", pCustomerNo)
            cmdInsert.Parameters.AddWithValue("@ph", txtPhoneClient.Text.Trim)
            cmdInsert.Parameters.AddWithValue("@nm", txtClientName.Text.Trim)
            Try
                pOdbcConnection.Open()
                cmdInsert.ExecuteNonQuery()
                pOdbcConnection.Close()
            Catch ex As Exception
                pOdbcConnection.Close()
                UpdateLog("Error 3606001 " & ex.Message, CurDir.Trim & "\Logfile.txt")
            End Try
        Catch ex As Exception
            UpdateLog("Error 3606002 " & ex.Message, CurDir.Trim & "\Logfile.txt")
        End Try
    End Sub

    ''' <summary>
    ''' Name (dzne) of the delivery zone whose code is pZoneID.
    ''' </summary>
    Public Function FindDeliveryZoneByID(ByVal pZoneID As Long) As String
        Return FindFieldSpOledb("dzne", "{call spGetSQLSpdtIvDlzn15112srcCodeID (?)}", "SELECT * FROM dtIvDlzn15112 WHERE CodeID = ?", CInt(pZoneID))
    End Function

    ''' <summary>
    ''' For a sold modifier of a Micros order line, turns the modifier group number stored with it
    ''' into the modifier group code the grid keeps; the number itself when the group is unknown.
    ''' </summary>
    Public Function FindModifierUseMinMaxSold(ByVal pModGroupNo As Integer, ByVal pItemCode As String, ByVal pOrderId As String) As String
        Try
            If Not dtRtModL75106ModifierList_DT Is Nothing AndAlso dtRtModL75106ModifierList_DT.Columns.Contains("id") Then
                Dim rowsFound() As DataRow = dtRtModL75106ModifierList_DT.Select("id = " & pModGroupNo)
                If rowsFound.Length > 0 Then Return RowText(rowsFound(0), "MdId")
            End If
        Catch ex As Exception
        End Try
        Dim dtGroup As DataTable = FindDataRowsSpOledb(Nothing, "{call spGetSQLSpdtRtModL75106srcID (?)}", "SELECT * FROM dtRtModL75106 WHERE id = ?", pModGroupNo)
        If dtGroup.Rows.Count > 0 AndAlso RowText(dtGroup.Rows(0), "MdId") <> "" Then Return RowText(dtGroup.Rows(0), "MdId")
        Return pModGroupNo.ToString
    End Function

    ''' <summary>
    ''' Totals the lines of the last-order grid: column 4 is the line total and column 5 its tax.
    ''' </summary>
    Public Sub RecalculateGranTotalLastOrder()
        Dim vdblSubTotal As Double = 0
        Dim vdblTax As Double = 0
        For Each rowLine As DataGridViewRow In grdItemsMod2.Rows
            vdblSubTotal = vdblSubTotal + Val(rowLine.Cells(4).FormattedValue.ToString.Replace(",", ""))
            vdblTax = vdblTax + Val(rowLine.Cells(5).FormattedValue.ToString.Replace(",", ""))
        Next
        txtLastSubTotal.Text = vdblSubTotal.ToString("#,##0.00")
        txtLastTax.Text = vdblTax.ToString("#,##0.00")
        txtLastTotal.Text = (vdblSubTotal + vdblTax).ToString("#,##0.00")
    End Sub

#End Region


End Class
