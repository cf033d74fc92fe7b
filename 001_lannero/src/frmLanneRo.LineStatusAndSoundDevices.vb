' Keeps a per-line status list in sync with the telephony object vsuao and reduces it to one agent
' state ("busy", "Idle" or "Wrap time"). On each timer tick that state drives idle timing, flags
' in EvviTixVariables and periodic live-monitoring updates. Closing the form asks for
' confirmation, can save a pending payment order as a draft, reports the station off line and logs
' the exit. FormClosed then works out the login time for the whole session. The sound-device part
' sets up the speaker and microphone trackbars and sets a starting volume on the matched
' endpoints. It also subscribes handlers that turn Core Audio volume changes into trackbar levels,
' passed on through shared fields and flags.
Imports System
Imports System.Environment
Imports Microsoft.Win32
Imports System.Net.Mail
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.Drawing
Imports System.Windows.Forms
Imports System.Net.Mime.MediaTypeNames
Imports System.Security.Cryptography
Imports System.Security.Cryptography.X509Certificates
Imports System.Web.Extensions
Imports System.ComponentModel
Imports NAudio.CoreAudioApi
Imports System.Windows.Forms.Design.AxImporter
Imports System.Windows.Forms.VisualStyles

Partial Public Class frmLanneRo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Microphone volume trackbar; fnCountSoundDevices gives it a 0–65535 range and a starting
    ''' value read from the endpoint named "microphone".
    ''' </summary>
    Friend WithEvents tbMicphone As System.Windows.Forms.TrackBar
    ''' <summary>
    ''' Checked by the closing handler just before SaveOrderPizza when the user leaves while a
    ''' payment process is pending.
    ''' </summary>
    Friend WithEvents rdbOrderModeDraft As System.Windows.Forms.RadioButton

    ''' <summary>
    ''' Loop variable of both For Each loops over DevCol, so after either loop runs it refers to the
    ''' last device enumerated rather than to a chosen endpoint.
    ''' </summary>
    Private dev As MMDevice

#Region "propiedades del formulario de pricipal"


    '******************************************************
    'VOIP PARAMETERS
    '******************************************************

#End Region



#Region "category: wondefull phone of Live monitoring"
    ''' <summary>
    ''' Stamped with Now only on the tick where the overall state first becomes "Idle".
    ''' </summary>
    Private m_varLoginDialerStartIdleTime As Date
    ''' <summary>
    ''' Stamped with Now on a busy tick when idle-status live monitoring is enabled and no status
    ''' update is already running.
    ''' </summary>
    Private m_varLoginDialerEndIdleTime As Date

#End Region

#Region "category: Login/Logoff"
    ''' <summary>
    ''' Overwritten in FormClosed with the first login time and Now, just before
    ''' CalculateLoginTimeDuration is called.
    ''' </summary>
    Private varLoginDialerStartTime As Date
    Private varLoginDialerEndTime As Date
#End Region

#Region "category: Monitoring Alive"

    ''' <summary>
    ''' Indexed by line number; the tick reads the entry at the index where its status scan stopped.
    ''' </summary>
    Private varCallTypeRecordingCallNow() As String

#End Region

    ''' <summary>
    ''' Runs on every TimerTick tick. The first pass builds the status rows, then each line's status
    ''' text is refreshed from vsuao. The texts are reduced to one state that drives idle tracking
    ''' and the periodic status upload. Any exception from these steps is swallowed, so the tick
    ''' ends silently.
    ''' </summary>
    Private Sub TimerTick_Tick(sender As Object, e As EventArgs) Handles TimerTick.Tick
        Dim vAChStr As String = ""

        Dim i As Integer
        Dim vStrState As String = ""
        ' Static, so it survives between ticks: the idle start time and idle counter change once
        ' per entry into "Idle". It is reset only when some line is not free.
        Static vAcumValue As Boolean = False
        ' Local, so it is False again on every tick. The busy branch below is limited only by
        ' vboolUpdateStatusCallStationRunning, not by this value.
        Dim vAcumValueBusy As Boolean = False

        Dim vSubItem As ListViewItem.ListViewSubItem


        '****************************************************************
        If (ListViewLineStatus.Items.Count = 0) Then
            ' Rows are built only while the list is empty, one per line from 0 to m_nTotalLine -
            ' 1. A zero line count leaves it empty.
            For varCounterNumberOfRecords = 0 To (m_nTotalLine - 1)
                ListViewLineStatus.Items.Add(Str(varCounterNumberOfRecords + 1))

                ' Three sub-items are added, so SubItems(1), the status column read and written
                ' below, always exists; all start as "free".
                For varCounterNumberOfColumns = 0 To 2
                    vSubItem = New ListViewItem.ListViewSubItem
                    vSubItem.Text = "free"
                    ListViewLineStatus.Items(varCounterNumberOfRecords).SubItems.Add(vSubItem)
                Next
            Next
        End If

        '****************************************************************
        For i = 0 To (m_nTotalLine - 1)
            ' Precedence is: closed, then playing, then hold, then busy, then free. A line that is
            ' busy and on hold but also playing a wave file shows "playing".
            vAChStr = ListViewLineStatus.Items(i).SubItems(1).Text

            If Not vsuao.IsLineOpen(i) Then
                ' The text is written only when it does not already contain the word, so an
                ' unchanged line is not redrawn on every tick.
                If (vAChStr.IndexOf("close") = -1) Then
                    ListViewLineStatus.Items(i).SubItems(1).Text = "close"
                End If
            Else
                If (vsuao.IsLineBusy(i)) Then
                    If (vsuao.IsWaveFilePlaying(i)) Then ' AA
                        If (vAChStr.IndexOf("playing") = -1) Then
                            ListViewLineStatus.Items(i).SubItems(1).Text = "playing"
                        End If
                    Else
                        If (vsuao.IsLineHold(i)) Then
                            If (vAChStr.IndexOf("hold") = -1) Then
                                ListViewLineStatus.Items(i).SubItems(1).Text = "hold"
                            End If

                        Else
                            If (vAChStr.IndexOf("busy") = -1) Then
                                ListViewLineStatus.Items(i).SubItems(1).Text = "busy"
                            End If
                        End If
                    End If
                Else
                    If (vAChStr.IndexOf("free") = -1) Then
                        ListViewLineStatus.Items(i).SubItems(1).Text = "free"
                    End If
                End If
            End If
        Next

        '***************************************************
        '***************************************************

        Try
            ' Scans the refreshed status texts in line order and stops at the first line that is
            ' not free.
            For i = 0 To (m_nTotalLine - 1)
                vAChStr = ListViewLineStatus.Items(i).SubItems(1).Text

                ' InStr returns 0 when "free" is absent, so "close", "playing", "hold" and "busy"
                ' all count as busy. Three lines reading free, busy, free give "busy" at i = 1.
                If (InStr(vAChStr, "free") = 0) Then
                    vStrState = "busy"
                    vAcumValue = False
                    Exit For
                Else
                    ' "Wrap time" replaces "Idle" only when the preview campaign, campaign wrap-up
                    ' time and progressive wrap time are all active. With no lines at all,
                    ' vStrState stays empty and neither branch below runs.
                    If EvviTixVariables.vgBoolPreviewDialerCampaignStarted And
                    m_vboolAgentWrapupTimeEnabledCampaign And
                    EvviTixVariables.vgBoolProgressiveWrapTimeStarted Then
                        vStrState = "Wrap time"
                        vAcumValueBusy = False
                    Else
                        vStrState = "Idle"
                        vAcumValueBusy = False
                    End If

                End If
            Next

            ' Acts on the edge into Idle: records the idle start and counts one more idle period.
            ' On a registered VoIP station it sets the dialog flag to 1.
            If vStrState = "Idle" Then
                If vAcumValue = False Then
                    vAcumValue = True
                    m_varLoginDialerStartIdleTime = Now
                    m_vcntMonDialerTotalTimesIdle = m_vcntMonDialerTotalTimesIdle + 1
                    If (EvviTixVariables.m_vboolVoipStationRegisteredSuscessfull = True) Then
                        EvviTixVariables.vintPDStatuscallActivatedWebBrowserLoadDialogBox = 1
                    End If

                End If

            End If

            If vStrState = "busy" Then


                ' Once vboolUpdateStatusCallStationRunning is True, this branch does nothing. The
                ' periodic update below is also skipped until that flag is False again.
                If vAcumValueBusy = False Then

                    If EvviTixVariables.m_gvboolEnabledUpdatedAgentIdleStatusLiveMonitoring Then
                        If vboolUpdateStatusCallStationRunning = False Then
                            vAcumValueBusy = True
                            m_varLoginDialerEndIdleTime = Now
                            vboolUpdateStatusCallStationRunning = True
                            If (EvviTixVariables.m_vboolVoipStationRegisteredSuscessfull = True) Then
                                EvviTixVariables.vintPDStatuscallActivatedWebBrowserLoadDialogBox = 2
                            End If
                        End If
                    End If

                End If

            End If

            ' Counts ticks toward a status upload. The counter is kept only while no update is
            ' running and agent-status live monitoring is enabled.
            If (vboolUpdateStatusCallStationRunning = False) Then
                If (EvviTixVariables.m_gvboolEnabledUpdatedAgentStatusLiveMonitoring = True) Then
                    EvviTixVariables.m_vlongCounterForStatusUpdate = EvviTixVariables.m_vlongCounterForStatusUpdate + 1
                    ' The counter wraps after passing 900, so the largest value ever compared
                    ' below is 900. A threshold of 900 or more therefore never triggers an upload.
                    If (EvviTixVariables.m_vlongCounterForStatusUpdate > 900) Then
                        EvviTixVariables.m_vlongCounterForStatusUpdate = 0
                    End If

                    ' With a threshold of 30, the upload fires on the 31st counted tick after a
                    ' reset, because the test is strictly greater than.
                    If (EvviTixVariables.m_vlongCounterForStatusUpdate > EvviTixVariables.m_vlongTimeInSecondsForStatusUpdate) Then
                        EvviTixVariables.m_vlongCounterForStatusUpdate = 0
                        vboolUpdateStatusCallStationRunning = True

                        ' After the scan, i is the first non-free line, or m_nTotalLine when every
                        ' line was free.
                        vstrStatusCallTypeTalkingNow = varCallTypeRecordingCallNow(i)
                        UpdateStatusCallStationMon(vStrState)
                    End If
                End If
            End If

        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Stops the tone whenever vboolVoIpSipCheckPlayRingTone is False; when it is True nothing
    ''' happens.
    ''' </summary>
    Private Sub fSetCheckPlayRingTone()

        If Not vboolVoIpSipCheckPlayRingTone Then
            StopTone()
        End If

    End Sub

    ''' <summary>
    ''' Sets the login start to the first login time of the session and the end to now, with the
    ''' "In/out" concept. Then CalculateLoginTimeDuration runs and any tone is stopped.
    ''' </summary>
    Private Sub MainForm_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        varLoginDialerStartTime = varFirstTimeLoginDialerStartTime
        varLoginDialerEndTime = Now

        m_gvstrLoginConceptSelected = "In/out"
        CalculateLoginTimeDuration()
        StopTone()


    End Sub


    ''' <summary>
    ''' Asks for confirmation before closing; answering No cancels the close. When the POS web
    ''' integration (interface 4, web interface 9) is in use and a payment process is initialized, a
    ''' second question is asked. Saying Yes saves the order in draft mode. The station is then
    ''' reported off line and the exit is logged.
    ''' </summary>
    Private Sub frmLanneRo_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Dim vCallCpnyID As Integer
        Dim varCallCpnyID As Integer
        ' When company IDs are disabled, both values keep their Integer default of 0 and are
        ' passed to SaveOrderPizza as such.
        If m_vboolEnabledCompanyID Then
            varCallCpnyID = vintSelectedCallCpnyID
            vCallCpnyID = 1
        End If

        If MsgBox("Are you sure you want to exit? " & vbNewLine & vbNewLine,
                  MsgBoxStyle.YesNo + MsgBoxStyle.Question,
                  "Validating exit progran") = MsgBoxResult.No Then
            e.Cancel = True
        Else


            ' All three conditions must hold before the pending-payment question can appear.
            ' Otherwise the close goes straight to the off-line reporting.
            If (EvviTixVariables.m_gvintPOSOnlineInterfaceInUse = 4) And
            EvviTixVariables.m_vboolPolicyEnabledSubPosOptionWebIntegreation And
            (EvviTixVariables.m_gvintPolicyWebIPOSOnlineInterfaceInUse = 9) Then
                If m_vboolBluePayPaymentProccessInitialized Then
                    If MsgBox("Payment Proccess Initialized. Please save before exit, otherwise it will be saved in draft mode. " &
                     vbNewLine & "Are you sure you want to exit without saving ? " & vbNewLine & vbNewLine,
                     MsgBoxStyle.YesNo + MsgBoxStyle.Question,
                     "Validating exit without saving") = MsgBoxResult.No Then
                        ' Choosing No keeps the form open and leaves the flag set, so the next exit
                        ' attempt asks about the payment again.
                        e.Cancel = True
                        Exit Sub
                    Else
                        ' Draft mode is selected before SaveOrderPizza so the order is saved as a
                        ' draft.
                        rdbOrderModeDraft.Checked = True
                        SaveOrderPizza(vCallCpnyID, varCallCpnyID)
                    End If
                End If
            End If

            '-------------------------------------------------------

            UpdateStatusCallStationMon2("Off line")
            ' These calls run only on a confirmed exit, after any draft save. They mark the
            ' station off line in monitoring, in its statistics and in the keep-alive record for
            ' the station's host name.
            SetOffOnLineCallStationMon(False, "Off line", "", "")
            SetOffOnLineCallStationMonStatistic(True, "Off line", "", "")
            UpdateKeepAliveHostnameAgentOff(EvviTixVariables.varStrStationHostNameMonitoring.Trim)
            '-------------------------------------------------------

            WriteLogFilesEntry(gvstrTextMsgLogEntryFileName,
                               "Host: " & EvviTixVariables.varStrStationHostNameMonitoring.Trim &
                               " Agent: " & EvviTixVariables.varSalesmanId.Trim & " Date:" & Now.ToString.Trim &
                               vbNewLine & " Adding closing program : " & EvviTixVariables.gvstrGralUserLoggedInEnployeeName.Trim)

        End If


    End Sub

    Private Sub frmLanneRo_Leave(sender As Object, e As EventArgs) Handles Me.Leave
    End Sub


    ''' <summary>
    ''' Walks DevCol and counts into a local that is then discarded. The only lasting effect is that
    ''' the dev field is left at the last device; enumeration errors are swallowed.
    ''' </summary>
    Public Sub fnCheckSoundDevices()

        Dim intI As Integer = 0

        Try
            For Each dev In DevCol
                intI = intI + 1
            Next

        Catch ex As Exception

        End Try


    End Sub

    ''' <summary>
    ''' Configures both trackbars and then walks DevCol. Endpoints whose lower-cased friendly name
    ''' is exactly "speakers", "headphones" or "microphone" are matched. Each match gets a volume
    ''' handler, a possible volume reset and a trackbar value. The return value is the number of
    ''' devices enumerated, matched or not.
    ''' </summary>
    Public Function fnCountSoundDevices() As Integer
        Dim VarSndDevice As Integer = -1
        Dim intI As Integer = 0

        Try
            '*** audio enodpoint volume  control sound Speaker Component
            tbSpeaker.Maximum = 65535
            ' A range of 0 to 65535 with a step of 6553 gives about ten steps, since 65535 / 10 =
            ' 6553.5.
            tbSpeaker.Minimum = 0
            tbSpeaker.LargeChange = 10000
            tbSpeaker.SmallChange = 6553
            tbSpeaker.TickFrequency = 6553
            tbSpeaker.TickStyle = TickStyle.None
            tbSpeaker.Tag = "Speakers"

            tbMicphone.Maximum = 65535
            tbMicphone.Minimum = 0
            tbMicphone.LargeChange = 10000
            tbMicphone.SmallChange = 6553
            tbMicphone.TickFrequency = 6553
            tbMicphone.TickStyle = TickStyle.None
            tbMicphone.Tag = "Speakers"

        Catch ex As Exception

        End Try
        Try
            ' The count goes up before the inner Try, so a device whose handling throws is still
            ' counted. If enumeration itself throws, the count reached so far is returned.
            For Each dev In DevCol
                intI = intI + 1

                Try


                    ' Exact comparison: a name like "Speakers (USB Audio)" matches none of the
                    ' three branches and gets no handler.
                    If (dev.FriendlyName.ToString.ToLower() = "speakers") Then
                        ' Setting this flag makes AudioEndpointVolumeSpk_OnVolumeNotification
                        ' ignore the next notification. This happens whether or not the volume is
                        ' changed below.
                        vboolSettingInitSoundA = True
                        vboolSettingInitSoundT = True

                        AddHandler dev.AudioEndpointVolume.OnVolumeNotification, AddressOf AudioEndpointVolumeSpk_OnVolumeNotification

                        ' MasterVolumeLevel is in decibels. A level of exactly -74 or above -6 is
                        ' reset to 65% scalar; any other level is kept as it is.
                        If (dev.AudioEndpointVolume.MasterVolumeLevel = -74 Or dev.AudioEndpointVolume.MasterVolumeLevel > -6) Then
                            vboolSettingInitSoundA = True
                            vboolSettingInitSoundT = True
                            dev.AudioEndpointVolume.MasterVolumeLevelScalar = 0.65F
                            vSnSoundPercent = Math.Round((dev.AudioEndpointVolume.MasterVolumeLevelScalar * 100))
                            vTbSoundPercent = vSnSoundPercent
                            ' The scalar becomes a percent and then a trackbar level. At 0.65 the
                            ' percent is 65; if vTbSoundTotal is 65535, the level is Math.Round(65
                            ' * 65535 / 100) = Math.Round(42597.75) = 42598.
                            vTbSoundLevel = Math.Round(((vTbSoundPercent * vTbSoundTotal) / 100))
                            tbSpeaker.Value = vTbSoundLevel
                        Else
                            vboolSettingInitSoundA = True
                            vboolSettingInitSoundT = True
                            vSnSoundPercent = Math.Round((dev.AudioEndpointVolume.MasterVolumeLevelScalar * 100))
                            vTbSoundPercent = vSnSoundPercent
                            vTbSoundLevel = Math.Round(((vTbSoundPercent * vTbSoundTotal) / 100))
                            tbSpeaker.Value = vTbSoundLevel
                        End If

                    ElseIf (dev.FriendlyName.ToString.ToLower() = "headphones") Then

                        ' Headphones share the speaker fields vTbSoundPercent and vTbSoundLevel
                        ' and the tbSpeaker trackbar. Whichever of speakers or headphones comes
                        ' later in DevCol sets tbSpeaker last.
                        vboolSettingInitSoundH = True
                        vboolSettingInitSoundT = True
                        AddHandler dev.AudioEndpointVolume.OnVolumeNotification, AddressOf AudioEndpointVolumeHdp_OnVolumeNotification

                        If (dev.AudioEndpointVolume.MasterVolumeLevel = -74 Or dev.AudioEndpointVolume.MasterVolumeLevel > -6) Then
                            vboolSettingInitSoundH = True
                            vboolSettingInitSoundT = True
                            dev.AudioEndpointVolume.MasterVolumeLevelScalar = 0.65F
                            vHPSoundPercent = Math.Round((dev.AudioEndpointVolume.MasterVolumeLevelScalar * 100))
                            vTbSoundPercent = vHPSoundPercent
                            vTbSoundLevel = Math.Round(((vTbSoundPercent * vTbSoundTotal) / 100))
                            tbSpeaker.Value = vTbSoundLevel
                        Else
                            vboolSettingInitSoundH = True
                            vboolSettingInitSoundT = True
                            vHPSoundPercent = Math.Round((dev.AudioEndpointVolume.MasterVolumeLevelScalar * 100))
                            vTbSoundPercent = vHPSoundPercent
                            vTbSoundLevel = Math.Round(((vTbSoundPercent * vTbSoundTotal) / 100))
                            tbSpeaker.Value = vTbSoundLevel
                        End If

                    ElseIf (dev.FriendlyName.ToString.ToLower() = "microphone") Then

                        vboolSettingInitSoundM = True
                        vboolSettingInitSoundMicT = True

                        AddHandler dev.AudioEndpointVolume.OnVolumeNotification, AddressOf AudioEndpointVolumeMic_OnVolumeNotification

                        ' Same decibel test as for speakers, but the microphone is reset to 60%.
                        ' It fills the separate Mic fields and tbMicphone.
                        If (dev.AudioEndpointVolume.MasterVolumeLevel = -74 Or dev.AudioEndpointVolume.MasterVolumeLevel > -6) Then
                            vboolSettingInitSoundM = True
                            vboolSettingInitSoundMicT = True
                            dev.AudioEndpointVolume.MasterVolumeLevelScalar = 0.6F
                            vMCSoundPercent = Math.Round((dev.AudioEndpointVolume.MasterVolumeLevelScalar * 100))
                            vTbMicSoundPercent = vMCSoundPercent
                            vTbMicSoundLevel = Math.Round(((vTbMicSoundPercent * vTbMicSoundTotal) / 100))
                            tbMicphone.Value = vTbMicSoundLevel
                        Else
                            vboolSettingInitSoundM = True
                            vboolSettingInitSoundMicT = True
                            vMCSoundPercent = Math.Round((dev.AudioEndpointVolume.MasterVolumeLevelScalar * 100))
                            vTbMicSoundPercent = vMCSoundPercent
                            vTbMicSoundLevel = Math.Round(((vTbMicSoundPercent * vTbMicSoundTotal) / 100))
                            tbMicphone.Value = vTbMicSoundLevel
                        End If


                    End If

                Catch ex As Exception

                End Try

            Next

        Catch ex As Exception

        End Try

        ' VarSndDevice's starting -1 is always replaced here, so the result is never negative.
        VarSndDevice = intI
        Return VarSndDevice

    End Function

#Region "Scroll Trackbar Speaker /Headphone control"

    ''' <summary>
    ''' The scalar in Data.MasterVolume is turned into a percent and then a trackbar level. The
    ''' trackbar is not written here: the level goes into vlngTbLevelValueToSet and
    ''' vboolSetTBLevelValue is raised.
    ''' </summary>
    Private Sub AudioEndpointVolumeSpk_OnVolumeNotification(ByVal Data As AudioVolumeNotificationData)

        '*** procedure used to detect the change master volume level in the 
        '*** Win 10/7 pc screen
        '*** Used to change the level of the volume in the trackbar control


        Try
            ' When the init flag is set, this notification is treated as an echo of the setup.
            ' Only the flag is cleared, so the next notification is processed.
            If Not vboolSettingInitSoundA Then
                vboolSettingInitSoundT = True

                ' Negative values are mirrored, so -0.4 and 0.4 both give 40 percent.
                If (Data.MasterVolume < 0) Then
                    vSnSoundPercent = Math.Round((Data.MasterVolume * -1 * 100))
                Else
                    vSnSoundPercent = Math.Round((Data.MasterVolume * 100))
                End If

                vTbSoundPercent = vSnSoundPercent
                vTbSoundLevel = Math.Round(((vTbSoundPercent * vTbSoundTotal) / 100))

                vlngTbLevelValueToSet = vTbSoundLevel
                vboolSetTBLevelValue = True

            Else
                vboolSettingInitSoundA = False
            End If

        Catch ex As Exception

        End Try
    End Sub

    'Headphone - Don´t Change with Speakers if Volume change  - It is used to Change the volume of Speakers
    Private Sub AudioEndpointVolumeHdp_OnVolumeNotification(ByVal Data As AudioVolumeNotificationData)
        '*** If You change on trackbar control this procedure doesnt change volume level


        Try
            ' Mirrors the speaker handler for the headphones endpoint. It is gated by
            ' vboolSettingInitSoundH and writes vHPSoundPercent, but uses the same speaker level
            ' fields and hand-off flag.
            If Not vboolSettingInitSoundH Then
                vboolSettingInitSoundT = True

                If (Data.MasterVolume < 0) Then
                    vHPSoundPercent = Math.Round((Data.MasterVolume * -1 * 100))
                Else
                    vHPSoundPercent = Math.Round((Data.MasterVolume * 100))
                End If

                vTbSoundPercent = vHPSoundPercent
                vTbSoundLevel = Math.Round(((vTbSoundPercent * vTbSoundTotal) / 100))

                vlngTbLevelValueToSet = vTbSoundLevel
                vboolSetTBLevelValue = True

            Else
                vboolSettingInitSoundH = False
            End If

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Microphone counterpart, gated by vboolSettingInitSoundM. A MasterVolume of 0.42 gives 42
    ''' percent and a level of Math.Round(42 * vTbMicSoundTotal / 100).
    ''' </summary>
    Private Sub AudioEndpointVolumeMic_OnVolumeNotification(ByVal Data As AudioVolumeNotificationData)
        '*** If You change on trackbar control this procedure doesnt change volume level


        Try
            If Not vboolSettingInitSoundM Then
                vboolSettingInitSoundMicT = True

                If (Data.MasterVolume < 0) Then
                    vMCSoundPercent = Math.Round((Data.MasterVolume * -1 * 100))
                Else
                    vMCSoundPercent = Math.Round((Data.MasterVolume * 100))
                End If

                vTbMicSoundPercent = vMCSoundPercent
                vTbMicSoundLevel = Math.Round(((vTbMicSoundPercent * vTbMicSoundTotal) / 100))

                ' The microphone level is handed over through its own field and flag, separate
                ' from the speaker ones, so the two trackbars never share a pending value.
                vlngMicTbLevelValueToSet = vTbMicSoundLevel
                vboolMicSetTBLevelValue = True

            Else
                vboolSettingInitSoundM = False
            End If

        Catch ex As Exception

        End Try
    End Sub

#End Region

    '****************************************************************
    ' VoIP SIP Variables Control
    '****************************************************************

End Class
