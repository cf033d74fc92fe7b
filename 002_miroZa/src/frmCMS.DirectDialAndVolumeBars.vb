' Handles manual outbound dialing, the speaker volume and mute controls, and drag-to-forward of
' calls on the frmCMS form. A number can come from the dial box, from a web-browser request or
' from program code. It is cleaned, given the dial-plan trunk and prefix, placed on a free line
' from FindLine and handed to the vsuao control. Shared EvviTixVariables flags mark the call as
' dialing and outbound, and a running predictive campaign blocks both dial paths. Enter in the
' dial box chooses transfer, conference or direct dial from vboolTransferConferenceCallActivate,
' which RemoteTransferFromWeb sets. The speaker trackbar and mute box push their values to the
' active "speakers" and "headphones" endpoints in DevCol.
Imports AxVAXSIPUSERAGENTOCXLib.DVAXUSERAGENTOCXEvents_Event
Imports System.Data.SqlClient
Imports System.Runtime.InteropServices
Imports System.Text.RegularExpressions

Imports System.Object
Imports System.Threading
Imports System.Math
Imports System.Net.Sockets
Imports System.Data
Imports System.Security.Cryptography
Imports NAudio.CoreAudioApi
Imports System.Resources
Imports AxVAXSIPUSERAGENTOCXLib.DVAXUSERAGENTOCXEvents_OnIncomingCallEventHandler
Imports System.Runtime.InteropServices.Marshal
Imports System.Web


Partial Public Class frmCMS
    Inherits System.Windows.Forms.Form

#Region "Voice card methods & variables"

#End Region

    'Return values

    Private Function DialPhone(ByVal Number As String)
        ' Dials a number supplied by code rather than typed. It returns without dialing, and
        ' without any message, when the number is empty, a predictive campaign is running or any
        ' line is already busy.
        Dim strPhoneNumberToDial As String
        Dim strPhoneToDialToPrint As String
        Dim UserURL As String
        Dim success As Object
        Try
            If Number = "" Then Exit Function
            If EvviTixVariables.vgBoolPredictiveDialerCampaignStarted = True Then Exit Function
            If FindAnyLineBusy() Then Exit Function


            Thread.Sleep(20)

            ' Resetting this counter restarts the idle count used by the logoff timer, so dialing
            ' counts as activity.
            EvviTixVariables.varTimeCountForLogoffTimer = 0

            ' Clears the outbound ring counters and the connecting flag so ring tracking for this
            ' call starts from zero.
            vintRingCountOutBoundCall = 0 'VB6 3.0.0.0
            vintRingCountOutBoundCallStart = 0 'VB6 3.0.0.0
            vintRingCountOutBoundCallRinging = 0 'VB6 3.0.0.0
            vboolDialerDialingOutboundCallConecting = False 'VB6 3.0.0.0

            UpdateStatusCallStationMon("Dialing")

            'Remove '(' or ')' or spaces or '-' from number, we want just the numbers
            If Strings.Left(Number.Trim, 1) <> "*" And Number.Trim <> vstrMessagesPickupString.Trim Then
                ' Numbers starting with "*" and the messages pickup string are feature codes, so
                ' they keep their characters and skip cleaning.
                Number = ClearCallerPhoneNumber(Number.Trim)
            End If


            'VB6 3.0.0.0 Start of Code
            Try
                If Strings.Left(Number.Trim, 1) <> "*" And Number.Trim <> vstrMessagesPickupString.Trim Then
                    ' SetDialPlanParameters fills vstrDialPlanTrunkToDial and
                    ' strDialPlanPrefixToDial for this number. The dialed string is trunk, then
                    ' prefix, then number: trunk "9", prefix "1" and number "5551234567" give
                    ' "915551234567".
                    Me.SetDialPlanParameters(Number.Trim)
                    strPhoneToDialToPrint = Number.Trim
                    strPhoneNumberToDial = Me.vstrDialPlanTrunkToDial.Trim & Me.strDialPlanPrefixToDial.Trim & strPhoneToDialToPrint.Trim
                    strPhoneNumberToDial = strPhoneNumberToDial
                Else
                    strPhoneNumberToDial = Number.Trim
                End If
            Catch ex As Exception
                ' If the dial-plan lookup throws, the bare number is dialed without trunk or
                ' prefix.
                strPhoneNumberToDial = Number.Trim
            End Try
            'VB6 3.0.0.0 End of Code

            Thread.Sleep(20)


            ' The search mode decides which argument of SaveLastNumberDialed gets the
            ' cmbSearchParams text: "group" the second, "disposition" the third, "state" the
            ' fifth. Any other mode leaves all three blank.
            Dim strComboSearchBy As String = Me.cmbSearchBy.Text.Trim.ToLower
            If strComboSearchBy = "group" Then
                SaveLastNumberDialed(Me.lblStationInf.Text.Trim, Me.cmbSearchParams.Text.Trim, "", EvviTixVariables.varSalesmanId.Trim, "", EvviTixVariables.gvarDialerCampaignSelected.Trim, EvviTixVariables.varDialedNumbers, Me.vstrtxtNumbersToDial.Trim, Me.vstrtxtNumbersDialed.Trim, Me.vstrtxtPendingNumbers.Trim, EvviTixVariables.varSalesmanName.Trim, Me.vdblTotalPaginationNumbersUploaded)
            ElseIf strComboSearchBy = "disposition" Then
                SaveLastNumberDialed(Me.lblStationInf.Text.Trim, "", Me.cmbSearchParams.Text.Trim, EvviTixVariables.varSalesmanId.Trim, "", EvviTixVariables.gvarDialerCampaignSelected.Trim, EvviTixVariables.varDialedNumbers, Me.vstrtxtNumbersToDial.Trim, Me.vstrtxtNumbersDialed.Trim, Me.vstrtxtPendingNumbers.Trim, EvviTixVariables.varSalesmanName.Trim, Me.vdblTotalPaginationNumbersUploaded)
            ElseIf strComboSearchBy = "state" Then
                SaveLastNumberDialed(Me.lblStationInf.Text.Trim, "", "", EvviTixVariables.varSalesmanId.Trim, Me.cmbSearchParams.Text.Trim, EvviTixVariables.gvarDialerCampaignSelected.Trim, EvviTixVariables.varDialedNumbers, Me.vstrtxtNumbersToDial.Trim, Me.vstrtxtNumbersDialed.Trim, Me.vstrtxtPendingNumbers.Trim, EvviTixVariables.varSalesmanName.Trim, Me.vdblTotalPaginationNumbersUploaded)
            Else
                SaveLastNumberDialed(Me.lblStationInf.Text.Trim, "", "", EvviTixVariables.varSalesmanId.Trim, "", EvviTixVariables.gvarDialerCampaignSelected.Trim, EvviTixVariables.varDialedNumbers, Me.vstrtxtNumbersToDial.Trim, Me.vstrtxtNumbersDialed.Trim, Me.vstrtxtPendingNumbers.Trim, EvviTixVariables.varSalesmanName.Trim, Me.vdblTotalPaginationNumbersUploaded)
            End If

            ' Puts the call state machine into Dialing with no answer type yet, before the line is
            ' opened.
            State = eStates.Dialing
            AnswerType = eDialAnswer.None


            ' Only a preview campaign marks this as a manual dial. The dialing and outbound flags
            ' are set either way.
            If EvviTixVariables.vgBoolPreviewDialerCampaignStarted = True Then
                vboolPDDialerDialingManual = True
                EvviTixVariables.gmboolvarDialerDialingCall = True
                EvviTixVariables.gmboolvarDialerOnOutBoundCall = True
            Else
                vboolPDDialerDialingManual = False
                EvviTixVariables.gmboolvarDialerDialingCall = True
                EvviTixVariables.gmboolvarDialerOnOutBoundCall = True
            End If

            ' Clears error flags left over from an earlier call so they do not affect this one.
            vboolErrResponse3Activated = False
            vboolCantOpenWaveFileError = False

            ' The SIP URI is the dialed string at the proxy server, e.g. "sip:915551234567@"
            ' followed by vstrVoIpSIPProxyServer.
            UserURL = "sip:" & strPhoneNumberToDial & "@" & Me.vstrVoIpSIPProxyServer
            ' FindLine returns -1 when no line is free. In that case a message box is shown and
            ' nothing is dialed.
            LineNo = FindLine()
            If LineNo = -1 Then 'No lines are free
                MsgBox("No line is free")
                Exit Function
            Else
                ' Recording parameters are set for the chosen line before it connects.
                SetRecordingParamsOnOutBound(LineNo)
            End If

            ' The start time is stored at the slot of the line currently selected in cboLineSel,
            ' not at LineNo.
            m_vdteIncomingCallAgentStartTime(cboLineSel.SelectedIndex) = Now
            vboolCheckStartConference = False
            lblDisplayLine.Text = "Line " + CStr(LineNo + 1)
            ModuloVariables.m_gvintLineOpenDefaulValueSel = LineNo + 1
            lblDisplayInfo.Text = "Opening line: #" + CStr(LineNo)

            lblDisplayInfo.Text = "Preparing to dial: " & Number
            System.Threading.Thread.Sleep(100)

            ' The audio device lists are offset by one, so the first entry of each list is passed
            ' as -1 and the second as 0.
            success = vsuao.Connect(LineNo, UserURL, ListAudioIn.SelectedIndex - 1, ListAudioOut.SelectedIndex - 1)

            If success = False Then
            Else
                ' On success, client details are looked up from the number in txtPhoneClient, not
                ' from the Number argument, and the call start time is stamped.
                FindClientDataFields(txtPhoneClient.Text.Trim) 'Pantalla monitoreo y monitoreo de detalle
                lblCallerInfo.Text = "Caller " + txtPhoneClient.Text.Trim + " " + txtClientName.Text.Trim
                varCallStartTime = Now
            End If
        Catch ex As Exception
            ' Any exception ends the dial attempt and is only written to logCall.log.
            Modgrl.WriteLogFilesACD("logCall.log", "Error 1002, Setting activation key. Please Contact your system manager." & ex.Message.ToString)
        End Try

    End Function
    ''' <summary>
    ''' Dials a number handed over through a shared variable. The variable is cleared before dialing
    ''' so the same request cannot be dialed twice, then the normal button path runs.
    ''' </summary>
    Public Sub DialFromWebBrowser()
        Me.cmbNumberToDial.Text = EvviTixVariables.vstrPDDialcallNumberToDialFromWebBrowserLoadDialogBox.Trim
        EvviTixVariables.vstrPDDialcallNumberToDialFromWebBrowserLoadDialogBox = ""
        DialDirect_Click(Me, Nothing)
    End Sub
    ''' <summary>
    ''' Dials whatever is in cmbNumberToDial. The Enter key, DialFromWebBrowser and the button all
    ''' come here, so the Enabled check blocks every one of these routes while the button is
    ''' disabled.
    ''' </summary>
    Private Sub DialDirect_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles DialDirect.Click

        Try
            If Me.DialDirect.Enabled = False Then Exit Sub

            EvviTixVariables.varTimeCountForLogoffTimer = 0

            If Me.cmbNumberToDial.Text.Trim = "" Then
                lblDisplayInfo.Text = "Enter a phone number"
                Exit Sub
            End If

            ' Direct dialing is refused while a predictive campaign runs, and the reason is shown
            ' instead.
            If EvviTixVariables.vgBoolPredictiveDialerCampaignStarted = True Then
                lblDisplayInfo.Text = "Predictive campaign running"
                Exit Sub
            End If


            vintRingCountOutBoundCall = 0 'VB6 3.0.0.0
            vintRingCountOutBoundCallStart = 0 'VB6 3.0.0.0
            vintRingCountOutBoundCallRinging = 0 'VB6 3.0.0.0
            vboolDialerDialingOutboundCallConecting = False 'VB6 3.0.0.0

            UpdateStatusCallStationMon("Dialing")

            'Remove '(' or ')' or spaces or '-' from number, we want just the numbers
            If Strings.Left(Me.cmbNumberToDial.Text.Trim, 1) <> "*" And Me.cmbNumberToDial.Text.Trim <> vstrMessagesPickupString.Trim Then
                ' The cleaned number is written back into the combo box, so later steps and the
                ' per-line record use the cleaned form.
                Me.cmbNumberToDial.Text = ClearCallerPhoneNumber(Me.cmbNumberToDial.Text.Trim)
            End If


            Dim success As Object
            Dim HowToDial As Integer
            Dim strPhoneNumberToDial As String
            Dim strPhoneToDialToPrint As String
            Dim strPhoneNumberToPrint As String
            Dim UserURL As String

            strPhoneNumberToPrint = ""
            UserURL = ""
            strPhoneNumberToDial = ""
            ' Marks the call as a manual, direct, outbound dial. The Catch at the end of this
            ' method sets all four flags back to False.
            vboolPDDialerDialingManual = True
            EvviTixVariables.gmboolvarDialerDialingCall = True
            EvviTixVariables.CallingPhoneDialedDirect = True
            EvviTixVariables.gmboolvarDialerOnOutBoundCall = True

            'VB6 3.0.0.0 Start of Code
            Try
                If Strings.Left(Me.cmbNumberToDial.Text.Trim, 1) <> "*" And Me.cmbNumberToDial.Text.Trim <> vstrMessagesPickupString.Trim Then
                    ' Builds the dialed string as trunk + prefix + number, as in DialPhone. If the
                    ' lookup throws, strPhoneNumberToDial stays "" and the empty-number check
                    ' below ends the attempt.
                    Me.SetDialPlanParameters(Me.cmbNumberToDial.Text.Trim)
                    strPhoneNumberToPrint = Me.cmbNumberToDial.Text.Trim
                    strPhoneNumberToDial = Me.vstrDialPlanTrunkToDial.Trim & Me.strDialPlanPrefixToDial.Trim & strPhoneNumberToPrint.Trim
                    strPhoneNumberToDial = strPhoneNumberToDial
                Else
                    strPhoneNumberToDial = Me.cmbNumberToDial.Text.Trim
                End If
            Catch ex As Exception
            End Try
            'VB6 3.0.0.0 End of Code

            If Len(Me.cmbNumberToDial.Text.Trim) = 3 And Me.cmbNumberToDial.Text.Trim = vstrMessagesPickupString.Trim Then
                ' A three-character entry equal to the messages pickup string marks the user
                ' action as "MESSAGES".
                EvviTixVariables.varStrStatusUserAccionFromDialerAuto = "MESSAGES"
            End If

            State = eStates.Dialing
            AnswerType = eDialAnswer.None
            HowToDial = eHowToDial.Call_Party

            If strPhoneNumberToDial = "" Then
                lblDisplayInfo.Text = "Enter a phone number"
                Exit Sub
            End If


            UserURL = "sip:" & strPhoneNumberToDial & "@" & Me.vstrVoIpSIPProxyServer
            LineNo = FindLine()
            If LineNo = -1 Then 'No lines are free
                lblDisplayInfo.Text = "No line is free"
                Exit Sub
            Else
                ' Records which number is active on this line. The name is cleared because none is
                ' known for a typed number.
                varPDPhoneClientCallingNow(LineNo) = cmbNumberToDial.Text
                varPDNameClientCallingNow(LineNo) = ""

                If Strings.Left(Me.cmbNumberToDial.Text.Trim, 1) <> "*" And Me.cmbNumberToDial.Text.Trim <> vstrMessagesPickupString.Trim Then
                    ' Client data is looked up only for ordinary numbers and only when no other
                    ' line is busy, so a second call does not replace the details shown for the
                    ' first.
                    If FindAnyLineBusy() = False Then
                        'No mostrar la informacion del cliente al colgar
                        FindClientDataFields(Me.cmbNumberToDial.Text.Trim)
                    End If
                End If
                lblDisplayLine.Text = "Line " + CStr(LineNo + 1)
                ModuloVariables.m_gvintLineOpenDefaulValueSel = LineNo + 1
                vboolCheckStartConference = False
                vintLineInUseOutBound = LineNo
            End If

            lblDisplayInfo.Text = "Opening line: #" + CStr(LineNo)
            lblDisplayInfo.Text = "Preparing to dial: " & Me.cmbNumberToDial.Text

            SetRecordingParamsOnOutBound(LineNo)
            ' When another line is already busy, the new number and its SIP URI are kept in the
            ' transfer fields. With no busy line those fields are cleared.
            If FindAnyLineBusy() = False Then
                m_vstrTransferPhoneNumberDialedURI = ""
                m_vstrTransferPhoneNumberExtToDialed = ""
            Else
                m_vstrTransferPhoneNumberDialedURI = "sip:" & strPhoneNumberToDial & "@" & vstrVoIpSIPProxyServer
                m_vstrTransferPhoneNumberExtToDialed = strPhoneNumberToDial
            End If

            ' The number goes to DialCall without the sip: wrapper. The audio indices are shifted
            ' by one as in DialPhone, and the start time is stamped only when the call reports
            ' success.
            success = vsuao.DialCall(LineNo, strPhoneNumberToDial, ListAudioIn.SelectedIndex - 1, ListAudioOut.SelectedIndex - 1)
            If success = False Then
                lblDisplayInfo.Text = "ERROR "
            Else

                varCallStartTime = Now
            End If
        Catch ex As Exception
            ' Any failure clears the dialing flags set above, shows "ERROR " and logs the message.
            vboolPDDialerDialingManual = False
            EvviTixVariables.gmboolvarDialerDialingCall = False
            EvviTixVariables.CallingPhoneDialedDirect = False
            EvviTixVariables.gmboolvarDialerOnOutBoundCall = False
            lblDisplayInfo.Text = "ERROR "
            Modgrl.WriteLogFilesACD("logCall.log", "Error dialing direct. " & ex.Message.ToString)
        End Try

    End Sub


    ''' <summary>
    ''' Clears the dial box and puts focus back in it, but only while the box is enabled.
    ''' </summary>
    Private Sub Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel.Click
        If cmbNumberToDial.Enabled Then
            cmbNumberToDial.Text = ""
            cmbNumberToDial.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Disables the dialer status timer before hanging up, so it cannot act while the call tears
    ''' down. It then clears the calling-now state. Any exception is ignored.
    ''' </summary>
    Public Sub PhoneHangUpAndDialNext()
        Try
            vboolTimerStatusDialerEnabled = False
            fmTAPIExHangup()
            ClearVariableCallingNow()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub tbBalanceRec_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub cboInputDevices_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub
    Private Sub cboOutputDevices_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub TrackBar1_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.PanelSpk.Visible = False
    End Sub

    Private Sub PanelScreen_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles PanelScreen.DragDrop
        Try
            Dim clientPoint As Point
            ' Drop coordinates come in screen space. They are turned into grid client coordinates
            ' so HitTest can find the row under the cursor; off any row, the index is -1.
            clientPoint = Me.dgrdListCallStatus.PointToClient(New Point(e.X, e.Y))
            dragIndex = Me.dgrdListCallStatus.HitTest(clientPoint.X, clientPoint.Y).RowIndex
            ' PanelScreen_DragEnter always sets Copy, so this branch runs for each drop that
            ' reaches the panel.
            If e.Effect = DragDropEffects.Copy Then
                Dim PDSelectedRow As Integer = dragIndex

                ' The payload must be a DataGridViewRow. Any other payload, or an empty first
                ' cell, throws and the empty Catch drops the request.
                Dim rowToMove As DataGridViewRow = _
                   CType(e.Data.GetData( _
                   GetType(DataGridViewRow)), _
                   DataGridViewRow)

                Dim strCustomerPhone, strSalmanExt, strCustomerGroup As String

                strCustomerPhone = ""
                strSalmanExt = ""
                strCustomerGroup = ""

                If rowToMove.Cells(0).Value.ToString.Trim <> "" Then
                    strCustomerPhone = rowToMove.Cells(0).Value.ToString.Trim
                End If


                strSalmanExt = Me.lblExtension.Text.Trim
                strCustomerGroup = EvviTixVariables.gvstrGralUserLoggedInEnployeeGroupMonitoring.Trim

                ' A forwarded call is recorded only when the customer phone, the extension from
                ' lblExtension and the monitoring group are all non-empty.
                If strCustomerPhone.Trim <> "" And strSalmanExt.Trim <> "" And strCustomerGroup.Trim <> "" Then
                    InsertCustomerCallForwarded(strCustomerPhone.Trim, strSalmanExt.Trim, strCustomerGroup.Trim, 1)
                End If


            End If


        Catch ex As Exception

        End Try

    End Sub



    Private Sub PanelScreen_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles PanelScreen.DragEnter
        ' Accepts any dragged data as a copy, which is what PanelScreen_DragDrop checks before
        ' handling a drop.
        e.Effect = DragDropEffects.Copy
    End Sub

    Private Sub PanelScreen_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PanelScreen.MouseDown
        Me.PanelSpk.Visible = False
    End Sub
    Private Sub PanelScreen_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles PanelScreen.MouseHover
        Me.PanelSpk.Visible = False
    End Sub

    Private Sub PanelScreen_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PanelScreen.Paint

    End Sub

    Private Sub PanelSpk_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PanelSpk.MouseLeave

    End Sub

    Private Sub PanelSpk_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PanelSpk.Paint

    End Sub

    ''' <summary>
    ''' Shows the speaker level as a percentage in a tooltip. A value of 25 with a total of 50 shows
    ''' "50%". A zero total makes the conversion throw, and the tooltip then stays as it was.
    ''' </summary>
    Private Sub tbSpeaker_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tbSpeaker.MouseMove
        Try
            vTbSoundLevelToolTip = Me.tbSpeaker.Value
            vTbSoundPercentToolTip = CType(vTbSoundLevelToolTip * 100 / vTbSoundTotal, Int64)

            vToolTipVolume.SetToolTip(Me.tbSpeaker, vTbSoundPercentToolTip.ToString.Trim & "%")
        Catch ex As Exception

        End Try
    End Sub

    Private Sub tbSpeaker_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbSpeaker.ValueChanged
        ' vboolSettingInitSoundT lets code set the trackbar once without touching the devices. The
        ' flag is consumed by the Else branch, so only that one change is skipped.
        If vboolSettingInitSoundT = False Then
            vboolSettingInitSoundA = True
            vboolSettingInitSoundH = True

            For Each dev In DevCol
                Try
                    ' Device names are matched exactly after lowercasing and trimming. Only
                    ' "speakers" and "headphones" are adjusted, and only while their state is
                    ' active.
                    If dev.FriendlyName.ToString.ToLower.Trim = "speakers" Then
                        ' A leftover "x" on the speaker label is cleared whenever a matching
                        ' device is found.
                        If lblimgspk.Text = "x" Then
                            lblimgspk.Text = ""
                        End If
                        If dev.State.ToString.Trim.ToLower = "active" Then
                            vTbSoundLevel = tbSpeaker.Value
                            ' The trackbar value becomes a percent and then the 0–1 scalar the
                            ' endpoint expects. A value of 30 with a total of 100 gives 30%, which
                            ' is passed as 0.30; vSnSoundLevel is the same percent applied to
                            ' vSnSoundTotal.
                            vTbSoundPercent = vTbSoundLevel * 100 / vTbSoundTotal

                            vSnSoundPercent = vTbSoundPercent
                            vSnSoundLevel = vSnSoundPercent * vSnSoundTotal / 100
                            'This volume level AudioEndpointVolume
                            dev.AudioEndpointVolume.MasterVolumeLevelScalar = CSng(vSnSoundPercent / 100)
                        End If
                    ElseIf dev.FriendlyName.ToString.ToLower.Trim = "headphones" Then
                        If lblimgspk.Text = "x" Then
                            lblimgspk.Text = ""
                        End If
                        If dev.State.ToString.Trim.ToLower = "active" Then
                            vTbSoundLevel = tbSpeaker.Value
                            vTbSoundPercent = vTbSoundLevel * 100 / vTbSoundTotal

                            vHPSoundPercent = vTbSoundPercent
                            ' Same conversion for headphones, kept in the separate HP variables so
                            ' each device has its own stored level.
                            vHPSoundLevel = vHPSoundPercent * vHPSoundTotal / 100
                            'This volume level AudioEndpointVolume
                            dev.AudioEndpointVolume.MasterVolumeLevelScalar = CSng(vHPSoundPercent / 100)
                        End If
                    End If
                Catch ex As Exception

                End Try
            Next
        Else
            vboolSettingInitSoundT = False
        End If
    End Sub

    Private Sub chkMuteSpk_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkMuteSpk.CheckedChanged
        ' The playback mute box follows the speaker mute box. Its own handler is empty, so setting
        ' it has no further effect here.
        chkMutePlayBack.Checked = chkMuteSpk.Checked


        ' Applies the mute state to each active "speakers" or "headphones" endpoint. An error on
        ' one device skips only that device.
        For Each dev In DevCol
            Try
                If dev.FriendlyName.ToString.ToLower.Trim = "speakers" Then
                    If lblimgspk.Text = "x" Then
                        lblimgspk.Text = ""
                    End If
                    If dev.State.ToString.Trim.ToLower = "active" Then
                        'The digital volume AudioEndpointVolume
                        dev.AudioEndpointVolume.Mute = chkMuteSpk.Checked
                    End If
                ElseIf dev.FriendlyName.ToString.ToLower.Trim = "headphones" Then
                    If lblimgspk.Text = "x" Then
                        lblimgspk.Text = ""
                    End If
                    If dev.State.ToString.Trim.ToLower = "active" Then
                        'The digital volume AudioEndpointVolume
                        dev.AudioEndpointVolume.Mute = chkMuteSpk.Checked
                    End If
                End If
            Catch ex As Exception

            End Try
        Next
    End Sub
    Private Sub cmbNumberToDial_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbNumberToDial.KeyDown
        ' Enter acts according to vboolTransferConferenceCallActivate: 1 marks the transfer done
        ' and runs the transfer dial, 2 only marks the conference done, and any other value dials
        ' directly.
        If e.KeyCode = Keys.Enter Then
            If vboolTransferConferenceCallActivate = 1 Then
                vboolTransferCallDone = True
                BnTransferDial_Click(sender, e)
            ElseIf vboolTransferConferenceCallActivate = 2 Then
                vboolCallConferenceDone = True
            Else
                Me.DialDirect_Click(sender, e)
            End If
        End If

    End Sub
    Private Sub cmbNumberToDial_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cmbNumberToDial.KeyPress
        ' Only digits, '.', '*', '#' and control keys such as Backspace are accepted; any other
        ' key press is dropped.
        If Not Char.IsDigit(e.KeyChar) And Not e.KeyChar = "." And Not e.KeyChar = "*" And Not e.KeyChar = "#" And Not Char.IsControl(e.KeyChar) Then  'Then bloquear el caracter
            e.Handled = True
        End If
    End Sub


    Private Sub cmbNumberToDial_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmbNumberToDial.MouseMove
        Me.PanelSpk.Visible = False
    End Sub


    Private Sub cmbNumberToDial_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbNumberToDial.SelectedIndexChanged

    End Sub

    Private Sub tbBalancePlayB_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbBalancePlayB.ValueChanged
    End Sub

    Private Sub TrackBarPlayback_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles TrackBarPlayback.Scroll

    End Sub

    Private Sub TrackBarPlayback_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TrackBarPlayback.ValueChanged

    End Sub

    Private Sub chkMutePlayBack_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkMutePlayBack.CheckedChanged

    End Sub
    Private Sub tbBalanceRec_Scroll_1(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbBalanceRec.Scroll

    End Sub
    Private Sub tbBalanceRec_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbBalanceRec.ValueChanged
    End Sub

    Private Sub TrackBarRecording_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles TrackBarRecording.Scroll

    End Sub

    Private Sub TrackBarRecording_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TrackBarRecording.ValueChanged

    End Sub

    Private Sub chkMuteRecording_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkMuteRecording.CheckedChanged
        Try
        Catch ex As Exception
            Modgrl.UpdateLog("Error 310107 " & ex.Message(), CurDir.Trim() + "\Logfile.txt")
        End Try
    End Sub

    ''' <summary>
    ''' Starts a transfer or dial-to requested from the web. Setting the mode to 1 means a later
    ''' Enter in the dial box also goes to the transfer path.
    ''' </summary>
    Public Sub RemoteTransferFromWeb(ByVal prtNumber As String, ByVal prtType As Integer)
        Try

            vboolTransferConferenceCallActivate = 1
            vboolTransferCallDone = True

            Me.cmbNumberToDial.Text = prtNumber.Trim

            vboolEnabledDialTo = True
            EvviTixVariables.m_gboolDialerDialToActivated = True

            cmbNumberToDial.Focus()

            ' prtType 1 labels the screen "Transfer to" and any other value "Dial to". Both then
            ' run the same BnTransferDial_Click with the number already in the dial box.
            If prtType = 1 Then
                lblScrDisplay.Text = "Transfer to"
            Else
                lblScrDisplay.Text = "Dial to"
            End If

            Me.BnTransferDial_Click(Me, Nothing)
        Catch ex As Exception

        End Try

    End Sub

End Class
