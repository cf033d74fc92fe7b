Imports System
Imports System.Data
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.String
Imports Microsoft.VisualBasic.FileIO
Imports NAudio.Wave
Imports System.Drawing
Imports System.Drawing.Image
Imports System.Drawing.Color
Imports System.Drawing.Rectangle
Imports System.Drawing.Graphics
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.Windows.Forms.Form
Imports System.Data.SqlTypes
Imports System.Object
Imports Microsoft.Office.Interop
Imports System.Windows.Forms
Imports System.Data.SqlClient
Imports NAudio

Partial Public Class frmCMS
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Main agent screen. Its state is held in fields, most of them Public, so other forms can read
    ''' and change them directly. Every field initializer in this file runs before
    ''' InitializeComponent in this constructor, so none of them may touch a control, because all
    ''' controls are still Nothing at that point.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

#Region "Common Varibles"


#End Region


    ''' <summary>
    ''' Created once with the form. Every use of this field sees the same dialog instance until the
    ''' field is replaced.
    ''' </summary>
    Dim frmRunShowCallMsg As New dlgShowCallMsg

    ''' <summary>
    ''' Created during construction. If the Core Audio enumerator cannot be created, the exception
    ''' leaves New before InitializeComponent runs and the form is never built.
    ''' </summary>
    Dim MMDE As New NAudio.CoreAudioApi.MMDeviceEnumerator
    ''' <summary>
    ''' Built from MMDE on the line above, and that order matters: initializers run top to bottom,
    ''' so if the two lines were swapped MMDE would still be Nothing here. DataFlow.All with
    ''' DeviceState.All lists both playback and capture endpoints, including disabled, unplugged and
    ''' absent ones. Check each device's State before opening it. The list is taken once, when the
    ''' form is constructed.
    ''' </summary>
    Dim DevCol As NAudio.CoreAudioApi.MMDeviceCollection = MMDE.EnumerateAudioEndPoints(NAudio.CoreAudioApi.DataFlow.All, NAudio.CoreAudioApi.DeviceState.All)

#Region "FastAGICode"

#End Region


#Region "Alert Server"

#End Region

#Region "Variable Instances"

#End Region


#Region "Vars to Load Soft Phone"

    ''' <summary>
    ''' Double, so an assigned position keeps its fractional part. It starts at 0 and is Public, so
    ''' any form holding this instance can move it.
    ''' </summary>
    Public g_audioPosition As Double = 0
    ''' <summary>
    ''' Integer counter starting at 0. With Visual Basic's default integer overflow checks on,
    ''' adding past 2,147,483,647 throws OverflowException instead of wrapping.
    ''' </summary>
    Public _vgintCheckSoundsCount As Integer = 0

#End Region


#Region "New Vars"

    ''' <summary>
    ''' Starts False. The phone and note strings below start as empty strings rather than Nothing,
    ''' so Length and comparison calls on them work before the first assignment.
    ''' </summary>
    Public vboolDeleteCallTrnasferMessage As Boolean = False

    ''' <summary>
    ''' Public, so another form can write the phone and note before or after the flag above is set.
    ''' The declarations do not tie the three together.
    ''' </summary>
    Public vstrPhoneDeleteCallTrnasferMessage As String = ""
    Public vstrNoteDeleteCallTrnasferMessage As String = ""

    ''' <summary>
    ''' The three flags on this and the next two lines all start False. Each is a separate field, so
    ''' setting one leaves the other two unchanged.
    ''' </summary>
    Public m_vboolEnabledSQLAzureDbLocal As Boolean = False
    Public m_vboolEnabledSQLAzureDbCloud As Boolean = False
    Public m_vboolEnabledSQLAzureDbCloudImport As Boolean = False

    ''' <summary>
    ''' Starts False and is Public, so another form can switch it between two reads made by this
    ''' form.
    ''' </summary>
    Public vboolShowCallDurationEnabled As Boolean = False

    ''' <summary>
    ''' Dim at class level makes these four flags Private. Only code inside frmCMS, across all its
    ''' partial files, can read or set them, and each starts False.
    ''' </summary>
    Dim vboolSendingOrdersnow As Boolean = False
    Dim vboolProccessingOrdernow As Boolean = False
    Dim vboolProccessingXmlOrderNow As Boolean = False
    Dim vboolUpdatingOrderStatus As Boolean = False

    ''' <summary>
    ''' One of the few strings here that starts non-empty. Any form holding this instance can
    ''' replace it, and every read sees whatever value was assigned last.
    ''' </summary>
    Public m_vgstrPOSExternalOrderTableName As String = "dtSoRtPO20225"

    ''' <summary>
    ''' Starts as an empty string, not Nothing.
    ''' </summary>
    Public vstrUpdatedOrd As String = ""

    'Monitoring User Logged In
    Dim _vboolProcessingUserLoguedInfo As Boolean = False


#End Region


    ''' <summary>
    ''' All three flags start False. The second and third share most of their name but are
    ''' independent fields, so turning one on does not turn the other on.
    ''' </summary>
    Public m_vboolAgentOffLineQueueCoachingOn As Boolean = False
    Public m_vboolSupervisingAgentOffLineQueueCoachingOn As Boolean = False
    Public m_vboolSupervisingAgentOffLineQueueLiveMonitoringOn As Boolean = False

    ''' <summary>
    ''' The flag is Public but the ID below is declared with Dim, so it is Private. Outside code can
    ''' switch the feature but cannot read or set the selected ID directly.
    ''' </summary>
    Public m_vboolEnabledCompanyID As Boolean = False
    ''' <summary>
    ''' Integer starting at 0, reachable only from code inside frmCMS.
    ''' </summary>
    Dim vintSelectedDefaultCpnyID As Integer = 0

    ''' <summary>
    ''' Both flags start False, and each is set independently of the other.
    ''' </summary>
    Public m_vboolEnabledImportFromDB As Boolean = False
    Public m_vboolEnabledImportDtlFromDB As Boolean = False

    ''' <summary>
    ''' New String(3) gives four slots, 0 to 3. Each starts as Nothing rather than an empty string.
    ''' </summary>
    Dim vArrayStatusCall() As String = New String(3) {}

    ''' <summary>
    ''' Long counter starting at 0. The four status totals below are separate fields, and nothing in
    ''' these declarations keeps this total equal to their sum.
    ''' </summary>
    Public vlngTotalLoginQueuedUsers As Long = 0

    ''' <summary>
    ''' Each of these four Long counters starts at 0. Long holds up to 9,223,372,036,854,775,807, so
    ''' normal counting cannot overflow it.
    ''' </summary>
    Public vlngTotalFreeQueueUsers As Long = 0
    Public vlngTotalBusyQueueUsers As Long = 0
    Public vlngTotalOffLineQueueUsers As Long = 0
    Public vlngTotalBreakQueueUsers As Long = 0

    ''' <summary>
    ''' Two slots, 0 and 1, both Nothing until controls are assigned.
    ''' </summary>
    Public vComboBranchLocationReadyTime(1) As ComboBox
    ''' <summary>
    ''' Double starting at 30, kept apart from the two combo box slots above. Those slots are
    ''' Nothing at construction, so no control can change this value until code assigns one.
    ''' </summary>
    Public vdblBranchLocationReadyTime As Double = 30


#Region "Reminder Call Back"


#End Region

    ''' <summary>
    ''' Private flag that starts False.
    ''' </summary>
    Dim vboolProccessingCombo As Boolean = False

#Region "Idle Activity"

    ''' <summary>
    ''' Both counters start at 0 and the processing flag below starts False. All three are Private,
    ''' so other forms cannot reset them.
    ''' </summary>
    Dim vintTimerCounter As Integer = 0
    Dim vintTimerCounterStatus As Integer = 0
    Dim vboolProccessing As Boolean = False
    ''' <summary>
    ''' Starts at 30 while its counter below starts at 0. Both are Integer, so a fractional value
    ''' assigned to either is rounded with banker's rounding: 2.5 becomes 2 and 3.5 becomes 4.
    ''' </summary>
    Dim vintTimerInactiveTime As Integer = 30
    Dim vintTimerInactiveCounter As Integer = 0

#End Region

#Region "Notification Order Complain"

    ''' <summary>
    ''' Public, while the four strings below are Private. All five start as empty strings rather
    ''' than Nothing.
    ''' </summary>
    Public vstrNotifyOrderComplainLocationid As String = ""
    Dim vstrStation As String = ""
    Dim vstrHostName As String = ""
    Dim vstrHostIpAddress As String = ""
    Dim vstrUserExtension As String = ""


#End Region

#Region "Monitoring County Serach Notify"

    ''' <summary>
    ''' The flags in this group start False and its counter starts at 0. All of them are Public, so
    ''' any form holding this instance can change them between this form's own reads.
    ''' </summary>
    Public vboolMonitoringProccessAllreadyDone As Boolean = False

    Public vboolReverseMonitoringProccessSatarted As Boolean = False

    Public vboolStationAllreadyMonitoring As Boolean = False

    Public vboolMonitoringProccessStarted As Boolean = False
    Public vboolMonitoringProccessAllreadyListening As Boolean = False
    ''' <summary>
    ''' Declared Integer despite its Boolean-style prefix, so it holds a count, starting at 0,
    ''' rather than True or False.
    ''' </summary>
    Public vboolMonitoringProccessStartedCounter As Integer = 0

#End Region

#Region "Multiline InBound TransferCall Diagnostic File Text"

    ' To Report ToolStrip Status

    Public gvstrTextIncomingMsgDiagnostic As String = ""
    ''' <summary>
    ''' Starts empty, like the other diagnostic strings around it, so concatenating onto it works
    ''' before any assignment.
    ''' </summary>
    Public gvstrTextMsgDiagnosticFileName As String = ""
    Public gvstrTextOutgoingMsgDiagnostic As String = ""
    Public gvstrTextOutgoingMsgDiagnosticMSG As String = ""
#End Region

#Region "Validate ACD User Information"

#End Region

    ''' <summary>
    ''' Private Integer starting at 0. Other forms cannot read or reset it.
    ''' </summary>
    Dim vintAcdNumberofUservalidtologinCounter As Integer = 0

#Region "Volume Bar Setting "

    ''' <summary>
    ''' One ToolTip for the whole form, created at construction.
    ''' </summary>
    Public vToolTipVolume As New ToolTip()

    'bars values
    Public vTbSoundTotal As Long = 65535
    ''' <summary>
    ''' Level and percent both start at 0 against a Long total of 65535, so a level-to-total ratio
    ''' also starts at 0.
    ''' </summary>
    Public vTbSoundLevel As Long = 0
    Public vTbSoundPercent As Long = 0

    ''' <summary>
    ''' These tooltip values are separate from the level and percent above. Writing one pair does
    ''' not update the other.
    ''' </summary>
    Public vTbSoundLevelToolTip As Long = 0
    Public vTbSoundPercentToolTip As Long = 0

    'bars values
    Public vTbMicSoundTotal As Long = 65535
    ''' <summary>
    ''' Starts at 0 with the percent below. The microphone total above starts at the same value as
    ''' the speaker total, but the two are independent fields.
    ''' </summary>
    Public vTbMicSoundLevel As Long = 0
    Public vTbMicSoundPercent As Long = 0

    ''Hang Volume
    Public vSnSoundTotal As Long = -74
    ''' <summary>
    ''' The total above this group is negative, -74, and the hold and music totals further down
    ''' start at the same value. All three groups keep Long level and percent fields that start at
    ''' 0.
    ''' </summary>
    Public vSnSoundLevel As Long = 0
    Public vSnSoundPercent As Long = 0

    ''Hold Volume
    Public vHPSoundTotal As Long = -74
    ''' <summary>
    ''' Same layout as the group above: a Long total of -74 and a level and percent that start at 0.
    ''' </summary>
    Public vHPSoundLevel As Long = 0
    Public vHPSoundPercent As Long = 0

    ''MusicOnHold Volume
    Public vMCSoundTotal As Long = -74
    ''' <summary>
    ''' Third group with the same layout and starting values. Each group has its own fields, so
    ''' changing one group's total leaves the others as they are.
    ''' </summary>
    Public vMCSoundLevel As Long = 0
    Public vMCSoundPercent As Long = 0


    ''' <summary>
    ''' All four flags start False. Each suffix letter has its own field, so setting one does not
    ''' affect the rest.
    ''' </summary>
    Public vboolSettingInitSoundA As Boolean = False
    Public vboolSettingInitSoundT As Boolean = False
    Public vboolSettingInitSoundH As Boolean = False
    Public vboolSettingInitSoundM As Boolean = False

    ''' <summary>
    ''' Kept separately from the four flags above and starts False.
    ''' </summary>
    Public vboolSettingInitSoundMicT As Boolean = False

    ''' <summary>
    ''' The flag starts False and the value below starts at 0. The value is declared Double, despite
    ''' its prefix, so a fractional level is kept as assigned.
    ''' </summary>
    Public vboolSetTBLevelValue As Boolean = False
    ''' <summary>
    ''' Double, not Long, so assigning it to a Long field rounds it with banker's rounding: 2.5
    ''' becomes 2.
    ''' </summary>
    Public vlngTbLevelValueToSet As Double = 0

    Public vboolMicSetTBLevelValue As Boolean = False
    ''' <summary>
    ''' Same pair as the one above, kept separately for the microphone. It is also Double, starting
    ''' at 0.
    ''' </summary>
    Public vlngMicTbLevelValueToSet As Double = 0

    ''' <summary>
    ''' Integer starting at 0. A port number read into it must fit the Integer range.
    ''' </summary>
    Public vintAppSIPRptPortVoipSelected As Integer = 0

#End Region

    ''' <summary>
    ''' The count starts at 15 while the counter and index below start at 0. All three are Public
    ''' and Integer.
    ''' </summary>
    Public vintReminderCallBackTimeCount As Integer = 15
    Public vintReminderCallBackTimeCounter As Integer = 0
    Public vintReminderCallBackTimeIndex As Integer = 0
#Region "AutoRegister"

    ''' <summary>
    ''' Integer counter starting at 0. The two flags below start False and are set independently of
    ''' it.
    ''' </summary>
    Public m_gintTimerCountAutoRegister As Integer = 0
    Public m_gboolAutoRegisterIsTrying As Boolean = False

    ''' <summary>
    ''' Separate from the trying flag above. Both can be True at the same time, since nothing in
    ''' these declarations prevents it.
    ''' </summary>
    Public m_gboolAutoRegisterIsActive As Boolean = False

#End Region

#Region "TDE Adding New Vars"

    ''' <summary>
    ''' Long starting at 0, so an ID larger than the Integer range still fits.
    ''' </summary>
    Public vlngCustomerNoTDE As Long = 0

    ''' <summary>
    ''' Public flag starting False.
    ''' </summary>
    Public mvboolRejectingCallDonotRecord As Boolean = False

#End Region
    ''' <summary>
    ''' Private Integer counter starting at 0.
    ''' </summary>
    Dim vintCounterRegisterFailOver As Integer = 0

#Region "TDE Vars & Methods"

    ''' <summary>
    ''' Public flag starting False, so the related features start off until some code sets it.
    ''' </summary>
    Public mvboolTDEEnabled As Boolean = False

#End Region

#Region "Record Inbound"


#End Region


    ''' <summary>
    ''' These five fields are Private. The Integer starts at 0 and the four strings start empty
    ''' rather than Nothing.
    ''' </summary>
    Dim vIntchkRunCaller As Integer = 0
    Dim vstrtxtLastNumberDialed As String = ""

    ''' <summary>
    ''' The three strings here start empty, so concatenation onto them and Length calls work from
    ''' the first use.
    ''' </summary>
    Dim vstrtxtNumbersToDial As String = ""
    Dim vstrtxtNumbersDialed As String = ""
    Dim vstrtxtPendingNumbers As String = ""

    ''' <summary>
    ''' Starts at 0. Because 0 is a valid zero-based index, this field alone cannot show whether a
    ''' line was ever chosen.
    ''' </summary>
    Dim vintLineNo1ToTransferTo As Integer = 0
    ''' <summary>
    ''' Starts at -1 while the line above starts at 0. -1 is not a valid zero-based index, so check
    ''' it before using it to index any per-line array.
    ''' </summary>
    Dim vintLineNo2ToTrnasferFrom As Integer = -1

    ''' <summary>
    ''' Private flag starting False.
    ''' </summary>
    Dim vbooltemmut As Boolean = False

    ''' <summary>
    ''' Integer step counter starting at 0.
    ''' </summary>
    Dim vintCallProgressStep As Integer = 0

    ''' <summary>
    ''' Private flag starting False.
    ''' </summary>
    Dim vboolErrResponse3Activated As Boolean = False


    ''' <summary>
    ''' Each (4) in this group gives five slots, 0 to 4. This is the same bound as ds, dv, dtb and
    ''' the three combo arrays below, so loops across them must stop at 4.
    ''' </summary>
    Public strTabla(4) As String
    ''' <summary>
    ''' Same bound of 4 as the array above, giving five slots, 0 to 4, each starting as Nothing
    ''' rather than an empty string.
    ''' </summary>
    Public strIndiceTabla(4) As String
    Public strCamposTabla(4) As String
    Public strCamposTablaSelect(4) As String
    Public strTitulosColumnasTabla(4) As String
    Public strSizeColumnasTabla(4) As String
    Public strFormatoColumnasTabla(4) As String
    Public strPositionColumnasTabla(4) As String


    ''' <summary>
    ''' Both Private flags start False.
    ''' </summary>
    Dim vboolNewDialPlan As Boolean = False
    Dim vboolCancelingAction As Boolean = False


    ''' <summary>
    ''' The flag starts False. The counter below starts at 0 against a count of 10, and all three
    ''' are Private and Long or Boolean.
    ''' </summary>
    Dim vboolNotifyCallCenterProductReady As Boolean = False
    Dim vlngNotifyProductReadyCounter As Long = 0
    ''' <summary>
    ''' Long, starting at 10. Code comparing the counter above against it sees a gap of 10 at
    ''' construction.
    ''' </summary>
    Dim vlngNotifyProductReadyCount As Long = 10
    ''' <summary>
    ''' Starts with a non-empty default. Code that needs another value must assign it, because
    ''' nothing in this declaration reads it from elsewhere.
    ''' </summary>
    Dim vstrOrderFinalStatus As String = "Delivered"

    ' OrderEntry

    Dim m_vintposTypeInuse As Integer = 0
    ''' <summary>
    ''' Both of these fields and the Integer above them are Private, starting at 0 and False.
    ''' </summary>
    Dim m_vintNoDefaultStoreInUse As Integer = 0
    Dim varBuscandoArticuloAutomatico As Boolean = False

    ''' <summary>
    ''' These eight objects exist from construction. A DataView made with no arguments has no Table
    ''' until one is assigned to it.
    ''' </summary>
    Dim dv1 As New DataView
    ''' <summary>
    ''' Each DataTable here starts with no columns and no rows. Each is a separate object from the
    ''' DataView next to it until code links them.
    ''' </summary>
    Dim dtb1 As New DataTable
    Dim dv2 As New DataView
    Dim dtb2 As New DataTable
    Dim dv3 As New DataView
    Dim dtb3 As New DataTable
    Dim dv4 As New DataView
    Dim dtb4 As New DataTable
    ''' <summary>
    ''' Unlike dv1 to dtb4 above, these arrays hold only references, five Nothing slots each, until
    ''' they are filled.
    ''' </summary>
    Dim ds(4) As DataSet
    ''' <summary>
    ''' Private arrays that share the bound 4 with ds above. Loops over ds, dv and dtb can use the
    ''' same index range, 0 to 4.
    ''' </summary>
    Dim dv(4) As DataView
    Dim dtb(4) As DataTable

    ''' <summary>
    ''' Five slots each, 0 to 4, all Nothing until controls are assigned.
    ''' </summary>
    Dim varComboIndicesReales(4) As ComboBox
    ''' <summary>
    ''' These two arrays and the one above are separate. Assigning a control to one slot does not
    ''' fill the matching slot in the others.
    ''' </summary>
    Dim varComboIndicesFieldType(4) As ComboBox
    Dim varComboIndicesFieldSize(4) As ComboBox


    ' Params&Options

    Dim m_vlngIDCustomerCallOrderName As Long = 0
    ''' <summary>
    ''' Long, like the field above, starting at 0. The two IDs are separate fields with no link
    ''' between them.
    ''' </summary>
    Dim m_gvlngIDCustomerCallOrderName As Long = 0

    ''' <summary>
    ''' Both Private Long IDs start at 0, so an ID larger than the Integer range still fits.
    ''' </summary>
    Dim m_vlngCampaignUniqueID As Long = 0
    Dim m_vlngStationUniqueID As Long = 0

    ''' <summary>
    ''' Public Integer starting at 0. It is independent of the line count further down, which starts
    ''' at 20.
    ''' </summary>
    Public m_nTotalLine As Integer = 0

    ''' <summary>
    ''' The login, host, password and authorization strings start empty. They are Public, so any
    ''' form holding this instance can set them before they are read.
    ''' </summary>
    Public vstrVoIpSipLoginUserId As String = ""
    Public vstrVoIpSipExtHostName As String = ""
    Public vstrVoIpSipPassword As String = ""
    Public vstrVoIpSipAuthorizedUserId As String = ""

    ''' <summary>
    ''' Proxy and domain start with the same server. The outbound proxy starts empty.
    ''' </summary>
    Public vstrVoIpSIPProxyServer As String = "sip01.us.overvoip.net"
    Public vstrVoIpSIPDomainServer As String = "sip01.us.overvoip.net"
    Public vstrVoIpSipOutBoundProxyServer As String = ""

    ''' <summary>
    ''' Starts True, unlike most flags in this file, while the capture flag below starts False.
    ''' </summary>
    Public vboolVoIpSipRegisterToSipProxy As Boolean = True
    Public vboolVoIpSipCaptureSoundDevice As Boolean = False

    Public vstrVoIpSipDisplayName As String = ""

    ''' <summary>
    ''' Default line count. It also fixes the size of the recording file name array further down,
    ''' which reads it only once, at construction.
    ''' </summary>
    Public vintVoIpSipTotalLine As Integer = 20

    ''' <summary>
    ''' The flag starts False and the display string below starts empty.
    ''' </summary>
    Public vboolVoIpSipBtnOnline As Boolean = False

    Public vstrVoIpSipDisplayNameAsExtension As String = ""

    ''' <summary>
    ''' Each of the three flags here starts False and is set on its own.
    ''' </summary>
    Public vboolVoIpSipCheckkStartRecording As Boolean = False
    Public vboolVoIpSipCheckMuteLineSPK As Boolean = False
    Public vboolVoIpSipCheckMuteLineMIC As Boolean = False

    ''' <summary>
    ''' Both flags start False.
    ''' </summary>
    Public vboolVoIpSipCheckAllowListenConf As Boolean = False
    Public vboolVoIpSipCheckAllowSpeakConf As Boolean = False

    ''' <summary>
    ''' Left and right flags are separate fields. Both start False, so they may be set in any
    ''' combination.
    ''' </summary>
    Public vboolVoIpSipCheckLeftSpkListen As Boolean = False
    Public vboolVoIpCheckRightSpkListen As Boolean = False

    ''' <summary>
    ''' Both tone flags start False. The Integer below starts at 0.
    ''' </summary>
    Public vboolVoIpSipCheckPlayRingTone As Boolean = False
    Public vboolVoIpSipCheckPlayDialTone As Boolean = False
    Public vintTempVarWhoHangupClick As Integer = 0


    'Dialer
    Public varDialerAcdGroupSelected As String = ""
    ''' <summary>
    ''' Long, starting at 0. It is kept apart from the group name above, so a change to one does not
    ''' update the other.
    ''' </summary>
    Public varDialerAcdGroupSelectedQueueID As Long = 0

    ''' <summary>
    ''' The transfer strings in this group all start empty rather than Nothing. Each one is Public.
    ''' </summary>
    Public m_vstrTransferPhoneNumberDialedURI As String = ""
    Public m_vstrTransferPhoneNumberExtToDialed As String = ""
    Public m_vstrTransferPhoneNumberHostName As String = ""
    Public m_vstrTransferPhoneNumberToAgentID As String = ""
    Public m_vstrTransferInboundPhoneNumberCallerID As String = ""

    Public m_vstrTransferExtNumberTransfering As String = ""

    ''' <summary>
    ''' Both strings start empty.
    ''' </summary>
    Public varDialerAcdGroupExtSelected As String = ""
    Public varDialerAcdSipProxyAccountSelected As String = ""


    ''' <summary>
    ''' Integer starting at 0.
    ''' </summary>
    Public vintDialerMenuTupeOfRouting As Integer = 0


    ''' <summary>
    ''' Both counters start at 0 and are Public Integers, so adding past 2,147,483,647 throws
    ''' OverflowException.
    ''' </summary>
    Public T1counterTimerPredictive As Integer = 0
    Public T2counterTimerPredictive As Integer = 0

    ' One Call Ongoing
    Public vboolStartClockTalkTime As Boolean = False

    ''' <summary>
    ''' Integer starting at 0.
    ''' </summary>
    Public vintTotalRingOutBoundCallToHangupInSeconds As Integer = 0

    Public varRutaDatos As String = ""

    ''' <summary>
    ''' Held as a String, not a TimeSpan or number. Code that adds or compares durations must
    ''' convert it first.
    ''' </summary>
    Public vdtDurationDialAttempt As String = ""

    Public strAutoDialerTransferPhoneNumber As String = ""


    ''' <summary>
    ''' Total and counter both start at 0, so a comparison of counter to total is equal at
    ''' construction.
    ''' </summary>
    Public vcntTotalTimerAutoRunCampaign As Integer = 0
    Public vcntTimerAutoRunCampaignCounter As Integer = 0

    ''' <summary>
    ''' Long fields starting at 0. A Double result assigned to any of them is rounded to a whole
    ''' number.
    ''' </summary>
    Public vN1calc As Long = 0
    Public vN2calc As Long = 0
    Public vTsetup As Long = 0
    Public vTmean As Long = 0
    Public vTsigma As Long = 0
    Public vOPnum As Long = 0
    ''' <summary>
    ''' Declared Long, as are most ratio and count fields in this group. A fractional value assigned
    ''' to one of them is rounded to a whole number with banker's rounding: 0.5 becomes 0, 1.5
    ''' becomes 2, 0.75 becomes 1.
    ''' </summary>
    Public vAratio As Long = 0
    ''' <summary>
    ''' Long, while the C1, C2 and C3 fields below are Double. A value moved from a Double field
    ''' into this one loses its fraction.
    ''' </summary>
    Public vNOPmax As Long = 0
    ''' <summary>
    ''' Doubles starting at 0, so fractional values are kept as assigned.
    ''' </summary>
    Public C1first As Double = 0
    Public C2second As Double = 0

    Public C3Third As Double = 0

    ''' <summary>
    ''' Each of these three Long fields starts at 0.
    ''' </summary>
    Public vBusys As Long = 0
    Public vNOPratio As Long = 0
    Public vINTtotal As Long = 0

    ''' <summary>
    ''' Each pair here holds a duration and a running sum, both Double and starting at 0. The sum
    ''' field is separate, so code must add each duration to it.
    ''' </summary>
    Public vAuxDurationTbusy As Double = 0
    Public vAuxTbusySum As Double = 0


    Public vAuxDurationBrecog As Double = 0
    Public vAuxBrecogSum As Double = 0

    Public vAuxDurationStslot As Double = 0
    Public vAuxStslotSum As Double = 0

    Public vAuxDurationDsetup As Double = 0
    Public vAuxDsetupSum As Double = 0
    'Predictive Dialer
    ' Set 3 Constant (c1,C2,C3)
    Public C1firstconstant As Double = 0
    ''' <summary>
    ''' Despite their names, these are ordinary Public fields, not Const. Any code can change them,
    ''' and all three start at 0.
    ''' </summary>
    Public C2secondconstant As Double = 0
    Public C3thirdconstant As Double = 0
    ''' <summary>
    ''' Long, starting at 0, so a Double result assigned here is rounded to a whole number.
    ''' </summary>
    Public vNdialCalculatedintimerProcess As Long = 0

    ''' <summary>
    ''' Double starting at 0. The two Long totals below keep whole numbers only.
    ''' </summary>
    Public vAuxPromedioTiempoperCallConnected As Double = 0
    Public vTotalNumberDialedAbandonedNoFreeAgentPred As Long = 0
    Public vTotalNumberDialedQueueNoFreeAgentPred As Long = 0

    ''' <summary>
    ''' Long counter starting at 0.
    ''' </summary>
    Public vTotalNumberAttemptToDialPred As Long = 0

    ''' <summary>
    ''' Public flag starting False.
    ''' </summary>
    Public vPlusSigneC1 As Boolean = False


    ''' <summary>
    ''' Long starting at 0.
    ''' </summary>
    Public vSAFETYlevel As Long = 0

    ''' <summary>
    ''' Each of these Long fields starts at 0. A fractional value assigned to any of them is
    ''' rounded.
    ''' </summary>
    Public vSession As Long = 0
    Public vTbusy As Long = 0
    Public vTtalk As Long = 0
    Public vBrecog As Long = 0
    Public vDsetup As Long = 0
    Public vOPexp As Long = 0
    Public vOPavail As Long = 0
    Public vN2 As Long = 0
    Public vNinsetup As Long = 0
    Public vNInt As Long = 0
    Public vStslot As Long = 0
    Public vDIALmax As Long = 0
    Public vINTmax As Long = 0


    ''' <summary>
    ''' Long starting at 0, so a ratio stored here is rounded to a whole number. The same holds for
    ''' the two Long fields below.
    ''' </summary>
    Public vINTratio As Long = 0

    Public vNinprogressTotalNumberBeingDialedPred As Long = 0
    Public vAratioTotalDialedConnectedPred As Long = 0


    ''' <summary>
    ''' Long, so it keeps whole numbers only. The three fields below are Double and keep fractions,
    ''' so moving a value between them changes its precision.
    ''' </summary>
    Public vNOPratioNuisanceTotalAbandonedNoFreeAgentPerCallsPred As Long = 0
    ''' <summary>
    ''' Double, so it keeps the fractions the Long field above would drop. The two fields below are
    ''' Double as well, starting at 0.
    ''' </summary>
    Public vNOPmaxTotalNumberAgentNoFreePerCallsPred As Double = 0
    Public vNOPucl As Double = 0
    Public vNOPlcl As Double = 0

    ''' <summary>
    ''' Long counter starting at 0.
    ''' </summary>
    Public vcntTotalPhoneNumberDialedAbandonedFailPredictive As Long = 0

    ''' <summary>
    ''' All three are Long, so a mean or deviation stored here loses its fraction. A mean of 12.5 is
    ''' stored as 12.
    ''' </summary>
    Public vCONNratioTotalDialedTransferedPred As Long = 0
    Public vTmeanCONtimePromedioDuracionPorCallSessionPred As Long = 0
    Public vTsigmaCONtimeStdDesviationPorCallSessionPred As Long = 0

    ''' <summary>
    ''' Each Long here starts at 0.
    ''' </summary>
    Public vAnswersTotalDialedPred As Long = 0

    Public vLOratioTotalLinesbyStations As Long = 0


    ''' <summary>
    ''' These three Long fields start at 0 and are independent of the similarly named fields near
    ''' the top of this group.
    ''' </summary>
    Public vNcalculatedintimerproccess As Long = 0
    Public vN1calculatedintimerproccess As Long = 0
    Public vN2calculatedintimerproccess As Long = 0

    Public vTmeanCalculatedtimerproccess As Long = 0
    Public vTsigmaCalculatedtimerproccess As Long = 0
    ''' <summary>
    ''' Double while its neighbours above are Long, so a fractional count of free lines is kept.
    ''' </summary>
    Public vNTotalLineFreeToDialEvetyTime As Double = 0

    ''' <summary>
    ''' The average and its sum are Double. The Long counter further down holds how many values were
    ''' added, and nothing here divides one by the other.
    ''' </summary>
    Public vTsetupPromedioTiempoperCallConnectedPred As Double = 0
    Public vAuxTsetupPromedioTiempoperCallConnectedSum As Double = 0
    Public vTtalkPromedioTiempoTalkedPerHourAgentPred As Double = 0
    Public vOPnumTotalAgentOnLinePred As Long = 0
    ''' <summary>
    ''' Long counters starting at 0.
    ''' </summary>
    Public vcntTotalFreeAgentPredictive As Long = 0

    ''' <summary>
    ''' Each of these three Long counters starts at 0 and is kept on its own.
    ''' </summary>
    Public vcntTotalPhoneNumberDialedDisconnectedPredictive As Long = 0
    Public vcntTotalPhoneNumberDialedFailedPredictive As Long = 0
    Public vcntTotalPhoneNumberDialedNodFoundPredictive As Long = 0

    ''' <summary>
    ''' Long counter starting at 0.
    ''' </summary>
    Public vAuxCONtimePromDurPorCallSessPredCounter As Long = 0

    ''' <summary>
    ''' Starts empty.
    ''' </summary>
    Public vExtensn As String = ""
    ''' <summary>
    ''' Typed String, not Boolean, as is the field below. An empty value is neither "True" nor
    ''' "False", so any test on these must decide what empty means.
    ''' </summary>
    Public vboolTransferOnMonitoring As String = ""
    ''' <summary>
    ''' Same String type as the field above. Empty, "True" and "False" are three different values,
    ''' so tests must choose how to treat empty.
    ''' </summary>
    Public vboolTransferOnMonitoringListen As String = ""

    ''' <summary>
    ''' Starts empty.
    ''' </summary>
    Public vproto As String = ""


    ''' <summary>
    ''' The seven flags in this group start False and are set independently.
    ''' </summary>
    Public vboolTransferingCallToOnQueue As Boolean = False
    Public vboolDeletingTransferCallToOnQueueFailed As Boolean = False
    Public vboolShowStatusCallStationRunning As Boolean = False
    Public vboolTransferingCallToStationRunning As Boolean = False
    Public vboolTransferingCallToStationOnStart As Boolean = False
    Public vboolTransferingCallToQueueOnStart As Boolean = False
    Public vboolRefreshingCallToQueue As Boolean = False


    ' - IVR / color

    Public gmboolvarPlayMessagesOnRoutingCall As Boolean = False
    ''' <summary>
    ''' Both flags start False.
    ''' </summary>
    Public gmboolvarEnabledPlayMessagesOnRoutingCall As Boolean = False


    ''' <summary>
    ''' The flag starts False and the extension string below starts empty, so setting only the flag
    ''' leaves no extension to use.
    ''' </summary>
    Public gmboolvarEnabledRedirectCallWhenCallerHasOrderToday As Boolean = False
    Public gmstrvarExtensionToRedirectCallWhenCallerHasOrderToday As String = ""

    ''' <summary>
    ''' Both flags start False.
    ''' </summary>
    Public gmboolvarEnabledRedirectCallToQueue As Boolean = False
    Public gmboolEnabledRedirectExtensionToQueue As Boolean = False

    Public gmboolvarEnabledPlayMessagesOnHold As Boolean = False
    ''' <summary>
    ''' Starts False.
    ''' </summary>
    Public vboolStartLoadSectionDone As Boolean = False

    ''' <summary>
    ''' The Long time starts at 0, the flag False, and the duration string empty. The string is not
    ''' converted from the Long, so code must keep them in step.
    ''' </summary>
    Public m_vlongAgentOffLineQueueTime As Long = 0
    Public m_vboolAgentOffLineQueueTimeOn As Boolean = False
    Public m_vstrDurationForAgentOffLineQueueTimeStart As String = ""

    ''' <summary>
    ''' Starts False.
    ''' </summary>
    Public m_vboolAgentBreakTimeQueueTimeOn As Boolean = False

    ''' <summary>
    ''' Starts False.
    ''' </summary>
    Public m_vboolAgentOffLineWrapupTimeOn As Boolean = False

    ''' <summary>
    ''' Long starting at 0. The two flags below start False and are separate from it.
    ''' </summary>
    Public m_vlongAgentWrapupTime As Long = 0
    Public m_vboolAgentWrapupTimeEnabledCampaign As Boolean = False
    Public m_vboolAgentWrapupTimeEnabledParams As Boolean = False

    ''' <summary>
    ''' Both are held as strings and start empty. Convert and check them before using either as a
    ''' time.
    ''' </summary>
    Public m_vlongAgentWrapupTimeParam As String = ""
    ''' <summary>
    ''' String, like the field above. Converting an empty or non-numeric value to a number throws
    ''' InvalidCastException, so code must check it first.
    ''' </summary>
    Public m_vlongAgentWrapupTimeParam2 As String = ""

    ''' <summary>
    ''' The string starts empty and the Long below starts at 0. Neither is derived from the other.
    ''' </summary>
    Public m_vstrDurationForWrapupTimeStart As String = ""
    Public m_vlongTimeForWrapupTimeStart As Long = 0

    ''' <summary>
    ''' Both flags start False.
    ''' </summary>
    Public m_vboolAgentWrapupTimeOn As Boolean = False
    Public m_vboolAgentWrapupTimeAllreadyStarted As Boolean = False


    ''' <summary>
    ''' Both Integers start at 0, while the two strings below start empty. They are separate fields
    ''' and are not converted between each other.
    ''' </summary>
    Public vintAgentEnabledQueueLoginAgenIDKey As Integer = 0
    Public vintAgentEnabledQueueLoginAgenPinNo As Integer = 0

    ''' <summary>
    ''' Both strings start empty. A PIN held as String keeps any leading zeros that an Integer would
    ''' lose.
    ''' </summary>
    Public vstrAgentQueueLoginAgenIDKey As String = ""
    Public vstrAgentQueueLoginAgenPinNo As String = ""


    'Break Time
    Public m_vdblDialerUserTotalWorkTime As Double = 0
    ''' <summary>
    ''' Both Doubles start at 0, so fractional times are kept. The Long count below starts at 0.
    ''' </summary>
    Public m_vdblDialerUserTotalBreakTimePayable As Double = 0
    Public m_vdblDialerUserTotalWorkTimePayable As Double = 0
    Public m_vlngDialerUserBrakTimeIniCount As Long = 0
    ''' <summary>
    ''' Both fields are Boolean despite the prefix of their names, and both start False.
    ''' </summary>
    Public m_vdteDialerUserRunBrakTimeEnabled As Boolean = False
    Public m_vdteDialerUserRunBrakTimePayable As Boolean = False
    ''' <summary>
    ''' Integer starting at 0.
    ''' </summary>
    Public m_vintTimeTotalForLogoffTimerToStart As Integer = 0

    ''' <summary>
    ''' Both flags start False.
    ''' </summary>
    Public m_vboolDialerUserBrakTimeAlreadyRunning As Boolean = False
    Public m_vboolDialerUserBrakTimeAlreadyStarted As Boolean = False

    ''' <summary>
    ''' Boolean despite its prefix, starting False.
    ''' </summary>
    Public m_vdteDialerUserBrakTimePayableSelected As Boolean = False
    Public m_vboolBreakTimeSelected As Boolean = False

    ''' <summary>
    ''' Integer despite its prefix, starting at 0. Because 0 is a valid index, this field alone
    ''' cannot show that no entry was chosen.
    ''' </summary>
    Public m_vdteDialerUserBrakTimeIdxSelected As Integer = 0
    ''' <summary>
    ''' Both flags start False.
    ''' </summary>
    Public m_vboolInitilizingForBreakTime As Boolean = False
    Public m_vboolUnInitilizingForBreakTime As Boolean = False

    ''' <summary>
    ''' Integer starting at 0.
    ''' </summary>
    Public vintIdx As Integer = 0


    ''' <summary>
    ''' The Long time starts at 0 and the duration string starts empty. They are separate fields.
    ''' </summary>
    Public m_vlongTimeForBreakTimeStart As Long = 0
    Public m_vstrDurationForBreakStart As String = ""

    ''' <summary>
    ''' Both are Long despite the dbl in their names, so a fractional maximum assigned to either is
    ''' rounded to a whole number.
    ''' </summary>
    Public vdblSlideSpkMaxValue As Long = 0
    Public vdblSlideMicMaxValue As Long = 0

    ' Change User Status by Event 

    Public vstrExtStatus As String = ""
    ''' <summary>
    ''' Starts False. The status string above starts empty, and neither is derived from the other.
    ''' </summary>
    Public vboolExtBusy As Boolean = False

    ''' <summary>
    ''' The string starts empty and the three flags start False.
    ''' </summary>
    Public vstrAgentStatus As String = ""
    Public vboolIdle As Boolean = False
    Public vboolTalking As Boolean = False
    ''' <summary>
    ''' Public flag starting False.
    ''' </summary>
    Public vbool As Boolean = False

    'DialerSendXMLOrders
    Dim sqlString As String = ""

    ''' <summary>
    ''' Starts empty.
    ''' </summary>
    Public vstrFontSizeSelected As String = ""

    ''' <summary>
    ''' Starts empty.
    ''' </summary>
    Public vstrdataDialPlanSQLString As String = ""

    ' Filter Activities
    Public vintLastFilterActivities As Integer = 0
    ''' <summary>
    ''' Starts empty. The Integer above starts at 0.
    ''' </summary>
    Public vstrActivityTypeApplyed As String = ""

    'ButtonHangupDisable
    Public vintCheckIfNeedHangup As Long = 0
    ''' <summary>
    ''' Private flag starting False. The Long above it is Public.
    ''' </summary>
    Dim vboolCheckIfNeedHangupEnabled As Boolean = False

    'ProgressDialerError
    Dim vboolCantOpenWaveFileError As Boolean = False

    ''' <summary>
    ''' Starts empty.
    ''' </summary>
    Public vstrVirtualIp As String = ""

    ''' <summary>
    ''' Integer counter starting at 0, separate from RingCount further down.
    ''' </summary>
    Public RingCount2 As Integer = 0
    ''' <summary>
    ''' These three strings start empty.
    ''' </summary>
    Public vstrKyDrctRtngPth As String = ""
    Public strText As String = ""
    Public vInboundPhone As String = ""

    ''' <summary>
    ''' Starts empty.
    ''' </summary>
    Public vInboundName As String = ""


    'From Dialer Predictive
    Public vstrPhoneNumberToBeDialNowReadyPredictive As String = ""
    ''' <summary>
    ''' Each of these strings starts empty rather than Nothing.
    ''' </summary>
    Public vstrPhoneNumberDialingNowPredictive As String = ""

    ''' <summary>
    ''' Starts empty.
    ''' </summary>
    Public vstrVoiceMailPathDialingNowPredictive As String = ""

    ''' <summary>
    ''' Each of these three strings starts empty.
    ''' </summary>
    Public vstrNameClientDialingNowPredictive As String = ""
    Public vstrGroupClientDialingNowPredictive As String = ""
    Public vstrStatusClientDialingNowPredictive As String = ""


    ''' <summary>
    ''' Both strings start empty.
    ''' </summary>
    Public vstrVoiceMailToBeDialNow As String = ""
    Public vstrVoiceMailPathToBeDialNow As String = ""

    ''' <summary>
    ''' Integer starting at 0, a valid index, so it cannot by itself mark that nothing was found.
    ''' </summary>
    Public M_vintIdxRtngFound As Integer = 0

    ''' <summary>
    ''' Starts empty.
    ''' </summary>
    Public m_vstrRoutingKeyPad As String = ""

    ''' <summary>
    ''' Starts empty.
    ''' </summary>
    Public m_vstrSkillSetFound As String = ""

    ''' <summary>
    ''' Integer starting at 0. The two strings below start empty.
    ''' </summary>
    Public vintEnabledDefaultAcdSkillSet As Integer = 0
    Public vstrDefaultAcdSkillSetCallRouting As String = ""
    Public vstrDefaultAcdSkillSetCallRoutingExt As String = ""

    ''' <summary>
    ''' Integer starting at 0 with an empty extension string below.
    ''' </summary>
    Public vintActionOnDisallowAgentsManageMultipleCalls As Integer = 0
    Public vstrExtensionOnDisallowAgentsManageMultipleCalls As String = ""

    ''' <summary>
    ''' Starts False.
    ''' </summary>
    Public vboolShowIncCallsPopupWhenAgentBusy As Boolean = False

    Public vstrKeyOpt As String = ""            'Contenido de la tecla oprimida'
    Public vMenuGrp As String = ""              'Grupo del Menu' 
    Public sqlWhere As String = ""              'Contiene el Where para el evento click del boton Send Order

    ''' <summary>
    ''' These four strings start empty.
    ''' </summary>
    Public vstrOrderId As String = ""
    Public vstrStatusOrder As String = ""
    Public vstrOrderIdClient As String = ""
    Public vstrActiveMenuOpt As String = ""

    ''' <summary>
    ''' Each (100, 100) array holds 101 by 101 = 10,201 strings, all Nothing until set. The five
    ''' arrays together take 51,005 slots for every instance of the form.
    ''' </summary>
    Public varArrayShipping(100, 100) As String
    ''' <summary>
    ''' Same size and starting state as the shipping array above: 101 by 101 slots, each Nothing
    ''' rather than an empty string.
    ''' </summary>
    Public varArrayDetails(100, 100) As String
    Public varArrayShippingState(100, 100) As String
    Public varArrayShippingEspecial(100, 100) As String
    Public varArrayChargeCod(100, 100) As String
    ''' <summary>
    ''' Integer starting at 0.
    ''' </summary>
    Public vPeymentType As Integer = 0

    ''' <summary>
    ''' Each of these four Integers starts at 0.
    ''' </summary>
    Public vintTypeAmountChargebyCod As Integer = 0
    Public vintTypeOperationChargebyCod As Integer = 0
    Public vintTypeAmountChargebyCrdt As Integer = 0
    Public vintTypeOperationChargebyCrdt As Integer = 0


    ''' <summary>
    ''' Each of these three Integers starts at 0.
    ''' </summary>
    Public vintAmountChargedTp As Integer = 0
    Public vintTypeAmountChargebyeChk As Integer = 0
    Public vintTypeOperationChargebyeChk As Integer = 0


    ''' <summary>
    ''' Private Integer starting at 0.
    ''' </summary>
    Dim varTipoActualizacion As Integer = 0

    ''' <summary>
    ''' Private Integer starting at 0.
    ''' </summary>
    Dim varCaracterDigitado As Integer = 0

    ''' <summary>
    ''' Both Private strings start empty.
    ''' </summary>
    Dim strDialPlanPrefixToDial As String = ""
    Dim vstrDialPlanTrunkToDial As String = ""

    ''' <summary>
    ''' Both Private strings start empty.
    ''' </summary>
    Dim sqlSelectII As String = ""
    Dim vsqlStringII As String = ""

    ''' <summary>
    ''' Integer starting at 0.
    ''' </summary>
    Public vExtensionLongth As Integer = 0

    ''' <summary>
    ''' Starts empty.
    ''' </summary>
    Public vstrDispositionDefaultNoAnswer As String = ""

    ' 14 Character File Name save wav Line No
    Public vStrEdFileNameRecordwaveOnOutBoundCallPredictive(vintVoIpSipTotalLine)
    ''' <summary>
    ''' Starts empty.
    ''' </summary>
    Public vStrVoiceMailDialAllAttempt As String = ""

    Public vStrVoiceMessagesRingStart As String = ""

    Public vStrVoiceMessagesOnHold As String = ""

    ''' <summary>
    ''' Integer starting at 0.
    ''' </summary>
    Public vintcampngDefaultDateFilterDetails As Integer = 0

    ''' <summary>
    ''' The three column types are Integer and start at 0. The field names and captions below are
    ''' Strings that start empty.
    ''' </summary>
    Public vintcampngTypeDetailTotalizedColumn1 As Integer = 0
    Public vintcampngTypeDetailTotalizedColumn2 As Integer = 0

    Public vintcampngTypeDetailTotalizedColumn3 As Integer = 0
    Public vstrcampngFieldNameDetailTotalizedColumn1 As String = ""
    Public vstrcampngFieldNameDetailTotalizedColumn2 As String = ""
    Public vstrcampngFieldNameDetailTotalizedColumn3 As String = ""
    Public vstrcampngCaptionDetailTotalizedColumn1 As String = ""
    Public vstrcampngCaptionDetailTotalizedColumn2 As String = ""
    Public vstrcampngCaptionDetailTotalizedColumn3 As String = ""

    ''' <summary>
    ''' Each of these three strings starts empty.
    ''' </summary>
    Public vstrcampngDateFilterDetailColumnTot1 As String = ""
    Public vstrcampngDateFilterDetailColumnTot2 As String = ""
    Public vstrcampngDateFilterDetailColumnTot3 As String = ""
    ''' <summary>
    ''' Integer starting at 0. The linking strings below start empty.
    ''' </summary>
    Public vintcampngDetailTableSelectedLinking As Integer = 0
    Public vstrcampngDetailsFieldSelectedLinkingWith As String = ""
    Public vstrcampngDetailsFieldSelectedLinkingWithDs As String = ""
    Public vstrcampngDetailsFieldSelectedLinkingWithReal As String = ""
    ''' <summary>
    ''' These strings start empty.
    ''' </summary>
    Public vstrcampngGroupCustomerListFilterCampaign1 As String = ""
    Public vstrcampngStatusCustomerListFilterCampaign1 As String = ""
    Public vstrcampngCustomerListFilterCampaign1 As String = ""

    ''' <summary>
    ''' Both strings start empty.
    ''' </summary>
    Public vstrcampngCustomerListFilterCampaign2 As String = ""
    Public vstrcampngCustomerListFilterCampaign3 As String = ""
    ''' <summary>
    ''' Starts empty.
    ''' </summary>
    Public varClienteProceso As String = ""

    ''' <summary>
    ''' The binding and compare strings in this group all start empty.
    ''' </summary>
    Public vFieldCompareClient As String = ""
    Public vLabelDisplayControl As String = ""
    Public vTableBindingControl As String = ""
    Public vFieldBindingControl As String = ""
    Public vTableBindingControlCompare1 As String = ""
    Public vTableBindingControlCompare2 As String = ""
    Public vTableBindingControlCompare3 As String = ""
    Public vFieldCompareClientCtrl1 As String = ""
    Public vFieldCompareClientCtrl2 As String = ""
    Public vFieldCompareClientCtrl3 As String = ""
    ''' <summary>
    ''' These four strings start empty.
    ''' </summary>
    Public vvarClientEmailCallingNow As String = ""
    Public vvarClientFaxCallingNow As String = ""
    Public vvarClientContactCallingNow As String = ""
    Public vvarClientVoiceMailCallingNow As String = ""
    ''' <summary>
    ''' Integer, so more than two values are possible here and in the three Ctrl fields below.
    ''' </summary>
    Public vboolBindingFieldsRelationsType As Integer = 0
    ''' <summary>
    ''' String, not Boolean, starting empty.
    ''' </summary>
    Public vboolProfileCampaign As String = ""
    Public vstrRealFieldEval As String = ""
    Public vboolBindingFieldsRelationsTypeCtrl1 As Integer = 0
    Public vboolBindingFieldsRelationsTypeCtrl2 As Integer = 0
    Public vboolBindingFieldsRelationsTypeCtrl3 As Integer = 0

    ''' <summary>
    ''' Each digit string starts empty rather than Nothing.
    ''' </summary>
    Public vstrDigitPlayMessages As String = ""
    Public vstrDigitNextMessages As String = ""
    Public vstrDigitRepeatMessages As String = ""
    Public vstrDigitDeleteMessages As String = ""

    ''' <summary>
    ''' Starts empty.
    ''' </summary>
    Public vstrMessagesPickupString As String = ""


    ''' <summary>
    ''' These five strings start empty.
    ''' </summary>
    Public vTableBindingControlCompareDetails1 As String = ""
    Public vTableBindingControlDetails As String = ""
    Public vFieldCompareDetails As String = ""
    Public vLabelDisplayControlDetails As String = ""
    Public vFieldBindingControlDetails As String = ""

    ''' <summary>
    ''' Integer starting at 0.
    ''' </summary>
    Public gridfilaFacturaTiming As Integer = 0

    Public vstrLastFilterListToSQL As String = ""
    Public intLoop As Integer = 0
    ''' <summary>
    ''' Both Integers start at 0.
    ''' </summary>
    Public vLastnoDialed As Integer = 0
    Public vlistcntToDial As Integer = 0

    ''' <summary>
    ''' Seven slots, 0 to 6.
    ''' </summary>
    Public vintNextQuestionFromAnswers(6) As Integer
    ''' <summary>
    ''' Both Integers start at 0. The seven-slot array above starts with each slot at 0 as well.
    ''' </summary>
    Public vintListPreviousQuestionCount As Integer = 0
    Public vIntNextForNoAnswerRequired As Integer = 0

    ' After joined in General Questions
    Public vintSurveyCampaignTypeRunning As Integer = 0

    ''' <summary>
    ''' Each of these three Integers starts at 0. They are separate from the two fields above with
    ''' similar names.
    ''' </summary>
    Public vintListPreviousQuestionCountSurvey As Integer = 0
    Public vIntNextForNoAnswerRequiredSurvey As Integer = 0
    Public vIntQuestionAnswerTypeSingleOrManySurvey As Integer = 0


    ''' <summary>
    ''' Both flags start False.
    ''' </summary>
    Public vxLiveWhile As Boolean = False
    Public vboolEnabledDialTo As Boolean = False

    ''' <summary>
    ''' Both are Long, starting at 0, as are the two reload fields below.
    ''' </summary>
    Public vintPaginListQty As Long = 0
    Public vintPaginListPos As Long = 0

    Public vintPaginListQtyReload As Long = 0
    Public vlngPaginListPosAuto As Long = 0

    ''' <summary>
    ''' Starts empty.
    ''' </summary>
    Public vstrtxtCallingZipCode As String = ""

    ''' <summary>
    ''' Both flags start False.
    ''' </summary>
    Public vboolDialerRunningStatusOffLine As Boolean = False
    Public vboolUpdateStatusCallStationRunning As Boolean = False

    'Predictive
    Public vcntPredictiveDialerCampaignNotifyerCounter As Integer = 0
    ''' <summary>
    ''' Starts False. The Integer counter above starts at 0.
    ''' </summary>
    Public vboolPredictiveDialerCampaignNotifyerCounterStart As Boolean = False

    ''' <summary>
    ''' Both Long counters start at 0.
    ''' </summary>
    Public vcntPredictiveDialerTotalCallConnected As Long = 0
    Public vcntPredictiveDialerTotalDurationCallConnected As Long = 0

    ''' <summary>
    ''' Each of these four flags starts False and is set independently.
    ''' </summary>
    Public vboolPDDialerDialingManual As Boolean = False
    Public vboolPDDialerRunningAnswerMachineLocal As Boolean = False
    Public vboolDialerDialingOutboundCallConecting As Boolean = False
    Public vboolDialerDialingOutboundCallConectingQueue As Boolean = False

    ''' <summary>
    ''' Long counters starting at 0.
    ''' </summary>
    Public m_vcntMonDialerTotalCallConnectedInbound As Long = 0
    Public m_vcntMonDialerTotalTimesIdle As Long = 0

    ''' <summary>
    ''' Both Long counters start at 0.
    ''' </summary>
    Public vcntMonDialerTotalDurationCallConnected As Long = 0
    Public m_cntMonTotalAnswerDurationTakeCallConnected As Long = 0

    ''' <summary>
    ''' Both Long counters start at 0.
    ''' </summary>
    Public m_vcntMonTotalTimesDurationIdle As Long = 0
    Public m_vcntMonTotalTimesDurationLogin As Long = 0

    ''' <summary>
    ''' Long counter starting at 0.
    ''' </summary>
    Public m_vcntMonDialerTotalLogin As Long = 0

    ''' <summary>
    ''' Starts False.
    ''' </summary>
    Public vboolDialerSetBackGround As Boolean = False


    Public vStatus As String = ""
    ''' <summary>
    ''' Long starting at 0. The status string above starts empty.
    ''' </summary>
    Public vColor As Long = 0

    ''' <summary>
    ''' Starts False.
    ''' </summary>
    Public vboolRunningDialPad As Boolean = False

    ''' <summary>
    ''' Each of these three Integers starts at 0.
    ''' </summary>
    Public vintRingCountOutBoundCall As Integer = 0
    Public vintRingCountOutBoundCallStart As Integer = 0
    Public vintRingCountOutBoundCallRinging As Integer = 0

    ''' <summary>
    ''' Same three counters as above, kept separately and each starting at 0.
    ''' </summary>
    Public vintRingCountOutBoundCallQueue As Integer = 0
    Public vintRingCountOutBoundCallStartQueue As Integer = 0
    Public vintRingCountOutBoundCallRingingQueue As Integer = 0


    ''' <summary>
    ''' Starts empty.
    ''' </summary>
    Public strStringName As String = ""

    ''' <summary>
    ''' Long starting at 0. The class and title strings below start empty.
    ''' </summary>
    Public intPosName As Long = 0
    Public strClass As String = ""
    Public strClassII As String = ""
    Public strClassSelected As String = ""
    Public strNombreArchivo As String = ""
    Public strTitulo As String = ""
    Public strTituloPath As String = ""


    ''' <summary>
    ''' Each of these three strings starts empty.
    ''' </summary>
    Public strTituloViewer As String = ""
    Public strTituloViewerII As String = ""
    Public strTituloViewerSelected As String = ""

    ''' <summary>
    ''' Starts empty.
    ''' </summary>
    Public strComando As String = ""

    ''' <summary>
    ''' Integer fields, not Boolean, each starting at 0. Any Integer value can be stored, not just 0
    ''' and 1.
    ''' </summary>
    Public vIntchkCheckGSM610 As Integer = 0
    Public vIntchkCheckiLBC As Integer = 0
    Public vIntchkCheckG711A As Integer = 0
    Public vIntchkCheckG711U As Integer = 0

    ''' <summary>
    ''' Same form as the four above: Integer, starting at 0.
    ''' </summary>
    Public vIntchkCheckEchoCancel As Integer = 0
    Public vIntchkCheckAGC As Integer = 0
    Public vIntchkCheckMicBoost As Integer = 0
    Public vIntchkCheckDisturb As Integer = 0

    ''' <summary>
    ''' Both flags start False.
    ''' </summary>
    Public vboolCheckStartConference As Boolean = False
    Public vboolCheckStartRecording As Boolean = False

    ''' <summary>
    ''' Integer, not Boolean, so it can hold values other than 0 and 1.
    ''' </summary>
    Public vboolTransferConferenceCallActivate As Integer = 0
    ''' <summary>
    ''' The flags in this group start False.
    ''' </summary>
    Public vboolTransferCallDone As Boolean = False
    Public vboolCallConferenceDone As Boolean = False
    Public vboolStopDialerButtonPressed As Boolean = False
    Public vboolStopDialerLoading As Boolean = False
    Public vboolActivateCallForwardDone As Boolean = False
    ''' <summary>
    ''' Each position field in this group is an Integer starting at 0. Because 0 is also a valid
    ''' position, none of them can show by itself that a column was not found.
    ''' </summary>
    Public vIntPosFieldDialer As Integer = 0
    Public vIntPositionPhoneClientList As Integer = 0
    Public vIntPositionTimeIniClientList As Integer = 0
    Public vIntPositionTimeFinClientList As Integer = 0
    Public vIntPositionStatusClientList As Integer = 0
    Public vIntPositionNameClientList As Integer = 0
    Public vIntPositionStateClientList As Integer = 0
    Public vIntPositionZipCodeClientList As Integer = 0
    Public vIntPositionAddressClientList As Integer = 0
    Public vIntPositionCityClientList As Integer = 0
    Public vIntPositionNextDateToCallClientList As Integer = 0
    Public vIntPositionLastDateToCallClientList As Integer = 0
    Public vIntPositionLastDateOrderClientList As Integer = 0
    Public vIntPositionLastItemOrderClientList As Integer = 0
    Public vIntPositionLastRxOrderClientList As Integer = 0
    Public vIntPositionLastStoreOrderClientList As Integer = 0
    Public vIntPositionLastTrackIdOrderClientList As Integer = 0
    Public vIntPositionGroupClientList As Integer = 0
    Public vIntPositionAmount030ClientList As Integer = 0
    Public vIntPositionAmount3160ClientList As Integer = 0
    Public vIntPositionAmount6190ClientList As Integer = 0
    Public vIntPositionAmount91120ClientList As Integer = 0
    Public vIntPositionAmountm120ClientList As Integer = 0
    Public vIntPositionAmountTotalClientList As Integer = 0
    Public vIntPositionEmailClientList As Integer = 0
    Public vIntPositionFaxClientList As Integer = 0
    Public vIntPositionContactClientList As Integer = 0
    Public vIntPositionVoiceMailClientList As Integer = 0
    Public vIntPositionPrefferedContactTimeClientList As Integer = 0
    Public vIntPositionContactTimeInitClientList As Integer = 0
    Public vIntPositionContactTimeEndClientList As Integer = 0

    ''' <summary>
    ''' The three enabled fields and the three phone positions below are Integers starting at 0.
    ''' </summary>
    Public vIntPositionEnabledContactMeAtClientList1 As Integer = 0
    Public vIntPositionEnabledContactMeAtClientList2 As Integer = 0
    Public vIntPositionEnabledContactMeAtClientList3 As Integer = 0
    Public vIntPositionPhoneContactMeAtClientList1 As Integer = 0
    Public vIntPositionPhoneContactMeAtClientList2 As Integer = 0
    Public vIntPositionPhoneContactMeAtClientList3 As Integer = 0

    ''' <summary>
    ''' Integer positions starting at 0.
    ''' </summary>
    Public vIntPositionPreferedPhoneRsdtlphClientList As Integer = 0
    Public vIntPositionPreferedPhoneOffcePhClientList As Integer = 0
    Public vIntPositionPreferedPhoneCelphClientList As Integer = 0
    Public vIntPositionPreferedPhoneBperPhClientList As Integer = 0

    ''' <summary>
    ''' These four strings start empty.
    ''' </summary>
    Public vstrPreferedPhoneRsdtlphClientList As String = ""
    Public vstrPreferedPhoneOffcePhClientList As String = ""
    Public vstrPreferedPhoneCelphClientList As String = ""
    Public vstrPreferedPhoneBperPhClientList As String = ""

    ''' <summary>
    ''' The four selected-phone strings start empty.
    ''' </summary>
    Public vstrPreferedPhoneSelected1ClientList As String = ""
    Public vstrPreferedPhoneSelected2ClientList As String = ""
    Public vstrPreferedPhoneSelected3ClientList As String = ""
    Public vstrPreferedPhoneSelectedClientList As String = ""

    ''' <summary>
    ''' Starts False.
    ''' </summary>
    Public vboolPhoneNumberAllreadyDialedToday As Boolean = False

    ''' <summary>
    ''' Each of the three enabled flags starts False.
    ''' </summary>
    Public vboolEnabledPreferedPhoneSelected1ClientList As Boolean = False
    Public vboolEnabledPreferedPhoneSelected2ClientList As Boolean = False
    Public vboolEnabledPreferedPhoneSelected3ClientList As Boolean = False

    ''' <summary>
    ''' Each of the three failed flags starts False, separate from the enabled flags above.
    ''' </summary>
    Public vboolFailedPreferedPhoneSelected1ClientList As Boolean = False
    Public vboolFailedPreferedPhoneSelected2ClientList As Boolean = False
    Public vboolFailedPreferedPhoneSelected3ClientList As Boolean = False

    ''' <summary>
    ''' These four strings start empty.
    ''' </summary>
    Public vstrDisplayFieldsClient As String = ""
    Public vstrRealFieldsClient As String = ""
    Public vstrLenghtFieldsClient As String = ""
    Public vstrPositionFieldsClient As String = ""

    ''' <summary>
    ''' Each of these six strings starts empty.
    ''' </summary>
    Public vstrPhoneNumberToBeDialNow As String = ""
    Public vstrStatusClientPhoneToBeDialNow As String = ""
    Public vstrStartTimeClientPhoneToBeDialNow As String = ""
    Public vstrEndTimeClientPhoneToBeDialNow As String = ""
    Public vstrStartTimeZoneClientPhoneToBeDialNow As String = ""
    Public vstrEndTimeZoneClientPhoneToBeDialNow As String = ""

    ''' <summary>
    ''' These three strings start empty.
    ''' </summary>
    Public vstrEnabledPhoneNumberPrefferedToBeDialNow As String = ""
    Public vstrPhoneTypePrefferedToBeDialNow As String = ""
    Public vstrPhoneNumberPrefferedToBeDialNow As String = ""

    ''' <summary>
    ''' All three flags start False.
    ''' </summary>
    Public vBoolUseStationClientFieldsFromCampaingSettings As Boolean = False
    Public vBoolUseAgentResultFieldsFromCampaingSettings As Boolean = False
    Public vBoolcmbCampaingInitializingNoValidate As Boolean = False

    '*******************************************************************
    ' Variables
    '*******************************************************************
    Public LineNo As Long = 0
    ''' <summary>
    ''' Long, like the fields above and below, starting at 0.
    ''' </summary>
    Public LineNoQ As Long = 0
    Public vLineNo As Long = 0
    ''' <summary>
    ''' Integer, while LineNo and vLineNo are Long. Copying a line number above 2,147,483,647 into
    ''' an Integer field throws OverflowException.
    ''' </summary>
    Public DeviceID As Integer = 0 'Current Device ID
    ''' <summary>
    ''' Integer starting at 0, separate from RingCount2 above.
    ''' </summary>
    Public RingCount As Integer = 0 ' Ring count counter
    Public vCallerName As String = ""
    ''' <summary>
    ''' Long, while Ret further down is Integer. A value copied from here into Ret must fit the
    ''' Integer range.
    ''' </summary>
    Public Retval As Long = 0 ' Function return value

    ''' <summary>
    ''' Integer starting at 0, a valid index.
    ''' </summary>
    Public SelectedItemIndex As Integer = 0

    ''' <summary>
    ''' Integer starting at 0.
    ''' </summary>
    Public vintLineInUseOutBound As Integer = 0
#Region "Voip Sip Add"


    ''' <summary>
    ''' Both flags start False.
    ''' </summary>
    Public vboolUseGeneralVoIpSipLoginParameters As Boolean = False
    Public vboolUseGeneralVoIpSipDisplayName As Boolean = False

    ''' <summary>
    ''' Integer starting at 0. The forward flag below starts False and the two extension strings
    ''' start empty.
    ''' </summary>
    Public vIntVoIpSipSelectedLine As Integer = 0
    Public vboolActiveForwardOnExtension As Boolean = False
    Public vstrForwardToExtension As String = ""
    Public vstrForwardOnBusyExtension As String = ""

    ''' <summary>
    ''' Starts False. The station line Integer below starts at 0.
    ''' </summary>
    Public vboolUseGeneralSipProxyServer As Boolean = False
    Public vIntVoIpSipStationLineDefault As Integer = 0
    Public vboolActivateVoIpSipStationLineDefault As Boolean = False
    ''' <summary>
    ''' The queue login strings start empty, unlike nothing in the main account above, where the
    ''' proxy and domain start non-empty.
    ''' </summary>
    Public vstrVoIpSipLoginUserIdQueue As String = ""
    Public vstrVoIpSipAuthorizedUserIdQueue As String = ""


    ''' <summary>
    ''' Both strings start empty.
    ''' </summary>
    Public vstrVoIpSipExtHostNameQueue As String = ""
    Public vstrVoIpSipPasswordQueue As String = ""

    ''' <summary>
    ''' Both start empty, while the main proxy and domain above start with a server name.
    ''' </summary>
    Public vstrVoIpSIPProxyServerQueue As String = ""
    Public vstrVoIpSipOutBoundProxyServerQueue As String = ""

    ''' <summary>
    ''' Starts False, while the matching main-account flag starts True.
    ''' </summary>
    Public vboolVoIpSipRegisterToSipProxyQueue As Boolean = False

    ''' <summary>
    ''' Starts empty.
    ''' </summary>
    Public vstrVoIpSipDisplayNameQueue As String = ""

    ''' <summary>
    ''' Starts at 0 lines, and the registration flag above starts False. The main account starts
    ''' with 20 lines and True, so the two sets do not share defaults.
    ''' </summary>
    Public vintVoIpSipTotalLineQueue As Integer = 0


    ''' <summary>
    ''' Starts False.
    ''' </summary>
    Public vBoolEnabledLiveMonitoring As Boolean = False

    ''' <summary>
    ''' Starts False.
    ''' </summary>
    Public vBoolCallAllreadyLiveMonitored As Boolean = False


    ''' <summary>
    ''' Starts False.
    ''' </summary>
    Public vboolMixerOpened As Boolean = False

    ''' <summary>
    ''' Both flags start False.
    ''' </summary>
    Public vboolWay2CallCloseOpenLine As Boolean = False
    Public vboolWay2CallMuteLine As Boolean = False

    Dim ptFound As Boolean = False         '//MANEJO DE DATOS LINEA
    Dim idxElement As Integer = 0           '//MANEJO DE DATOS LINEA

#End Region


    ''' <summary>
    ''' Private Long starting at 0.
    ''' </summary>
    Dim CleanUp As Long = 0

    ''' <summary>
    ''' Starts False.
    ''' </summary>
    Public m_TapiInit As Boolean = False
    ''' <summary>
    ''' A Visual Basic Collection, whose index starts at 1, not 0.
    ''' </summary>
    Public g_cMsgs As New Collection
    ''' <summary>
    ''' Long starting at 0, separate from the collection above.
    ''' </summary>
    Public g_lMsgPlaying As Long = 0

    ''' <summary>
    ''' Long, which is 64 bits in .NET, starting at 0.
    ''' </summary>
    Public hWndApp As Long = 0

    ''' <summary>
    ''' Each of these three Integers starts at 0. The two path strings below start empty.
    ''' </summary>
    Public AnswerType As Integer = 0
    Public State As Integer = 0
    Public giCalls As Integer = 0
    Public gsPath As String = ""
    Public gsWavPath As String = ""

    ''' <summary>
    ''' Integer starting at 0. The flag below starts False.
    ''' </summary>
    Public vIntCallMonitorSilenceDuration As Integer = 0
    Public vBoolCallMonitorSilenceActive As Boolean = False

    ''' <summary>
    ''' Starts empty.
    ''' </summary>
    Public vstrTextStatus As String = ""

    ''' <summary>
    ''' Starts False.
    ''' </summary>
    Public vBoolDeleteAllMessage As Boolean = False

    ''' <summary>
    ''' Both flags start False. The two Integer counts below start at 0.
    ''' </summary>
    Public vThrewayTransferCallTypeTechSettedOnHookFlash As Boolean = False
    Public vboolRemoteAnswerOnIncomingCall As Boolean = False
    Public vintCntGridColumnsForPharmacyCampaing As Integer = 0
    Public vintCntGridColumnsForOtherCampaing As Integer = 0


    'IVR
    Public vStrEdPlayBackWaveFileName As String = ""



#Region "VoIP SoftPhone Vars"


    ''' <summary>
    ''' Both paths start empty rather than Nothing.
    ''' </summary>
    Public vStrEdPathFileRecordwaveOnAnswerMessages As String = ""
    Public vStrEdPathFileDeleteRecordwaveOnAnswerMessages As String = ""

    ''' <summary>
    ''' Both strings start empty.
    ''' </summary>
    Public vStrNowPlayingRecordedMessages As String = ""
    Public vStrNowPlayingRecordedMessagesFileName As String = ""

    ''' <summary>
    ''' Starts False.
    ''' </summary>
    Public vboolCurrCallonHoldFromRemote As Boolean = False

    ''' <summary>
    ''' Both flags start False.
    ''' </summary>
    Public vboolOptionPhoneDeviceEnabled As Boolean = False
    Public vboolOptionPhoneDeviceMuteOnOff As Boolean = False

    ''' <summary>
    ''' Starts False.
    ''' </summary>
    Public vboolCurrallonTransfertoFromRemote As Boolean = False

    ''' <summary>
    ''' The three flags start False and the path and caller strings below start empty.
    ''' </summary>
    Public vBoolCbAnswerOnOffering As Boolean = False
    Public vBoolCBAcceptOnOffering As Boolean = False
    Public vBoolOnTransferingCall As Boolean = False
    Public vStrPathToRecordCall As String = ""
    Public phonenumberOnCallerId As String = ""
    Public phonenumberOnCallerIdQueue As String = ""
    Public PhoneNumberOnCllerIdMissed As String = ""
    Public PhoneNameOnCllerIdMissed As String = ""
#End Region

#Region "VoIP SoftPhone Vars Copy of"


    'IVR
    Public vStrEdPlayBackWaveFileNameQueue As String = ""

    'Call Recording
    Public vStrEdPathFileRecordwaveOnAnswerMessagesQueue As String = ""
    ''' <summary>
    ''' Starts empty, as does the queue path above. Each queue field here is separate from the
    ''' non-queue field with the same base name.
    ''' </summary>
    Public vStrEdPathFileDeleteRecordwaveOnAnswerMessagesQueue As String = ""


    ''' <summary>
    ''' Both strings start empty.
    ''' </summary>
    Public vStrNowPlayingRecordedMessagesQueue As String = ""
    Public vStrNowPlayingRecordedMessagesFileNameQueue As String = ""

    ''' <summary>
    ''' Starts False, separate from the non-queue field.
    ''' </summary>
    Public vboolCurrCallonHoldFromRemoteQueue As Boolean = False

    ''' <summary>
    ''' Both flags start False.
    ''' </summary>
    Public vboolOptionPhoneDeviceEnabledQueue As Boolean = False
    Public vboolOptionPhoneDeviceMuteOnOffQueue As Boolean = False

    ''' <summary>
    ''' Starts False.
    ''' </summary>
    Public vboolCurrallonTransfertoFromRemoteQueue As Boolean = False

    ''' <summary>
    ''' Each of these three flags starts False.
    ''' </summary>
    Public vBoolCbAnswerOnOfferingQueue As Boolean = False
    Public vBoolCBAcceptOnOfferingQueue As Boolean = False
    Public vBoolOnTransferingCallQueue As Boolean = False

    ''' <summary>
    ''' Starts empty.
    ''' </summary>
    Public vStrPathToRecordCallQueue As String = ""
#End Region

    ''' <summary>
    ''' Both flags start False. The accuracy value below is a String starting empty.
    ''' </summary>
    Public vboolOnSignalsDetect As Boolean = False
    Public vboolCbAutoStartOnConn As Boolean = False
    Public vstrTxtAccuracy As String = ""

    ''' <summary>
    ''' Integer starting at 0.
    ''' </summary>
    Public vIntOptSignalsDetectSoftwareHardware As Integer = 0

    ''' <summary>
    ''' The flags here start False, the strings empty and the two volume fields at 0 as Long.
    ''' </summary>
    Public vstrPathOnDialPhone As String = ""
    Public vboolPhoneBeingDialedNow As Boolean = False
    Public vBoolcmdSetLasNumber As Boolean = False
    Public vstrLineNameSetAsDefault As String = ""
    Public vlongVolumenSpeakerDefaul As Long = 0
    Public vlongVolumenMicrophoneDefault As Long = 0
    Public vstrMsgFileName As String = ""

    ''' <summary>
    ''' Integer starting at 0. The cancel flag below starts False.
    ''' </summary>
    Public ifila As Integer = 0
    Public CancelFlag As Boolean = False

    ''' <summary>
    ''' Starts empty.
    ''' </summary>
    Public varStatusPhoneLine As String = ""

    ''' <summary>
    ''' Starts False.
    ''' </summary>
    Public varCallCallBackDirect As Boolean = False


    ''' <summary>
    ''' Starts False.
    ''' </summary>
    Public vboolErrorOnOfferingbyloadformAnswering As Boolean = False

    ' Tabs
    Public vDialerRunninbgExternalAplication As Boolean = False

    ''' <summary>
    ''' Both flags start False and are set independently.
    ''' </summary>
    Public varCallConnectedTalking As Boolean = False
    Public varCallConnectedTalkingQueue As Boolean = False


    ''' <summary>
    ''' The flag starts False and the two strings below start empty.
    ''' </summary>
    Public varDisplayAgentScreen As Boolean = False
    Public varDisplayAgentScreenTitle As String = ""
    Public varDisplayAgentScreenOption As String = ""


    ' Call Recording Info Dial On; Start Time End Time
    Public varRunDialerStartTime As DateTime = Now
    ''' <summary>
    ''' Now is read when each initializer runs during construction, in local time, so these values
    ''' follow the machine's clock and time zone.
    ''' </summary>
    Public varRunDialerEndTime As DateTime = Now

    'Login Dialer Start Time End Time
    Public varLoginDialerStartTime As DateTime = Now
    ''' <summary>
    ''' Read from Now at construction, in local time. The flag below starts False.
    ''' </summary>
    Public varLoginDialerEndTime As DateTime = Now
    Public varBoolInitializingDialer As Boolean = False

    ''' <summary>
    ''' Same rule as the dialer times above: both start at construction time, so their difference is
    ''' zero until one is reassigned.
    ''' </summary>
    Public m_varLoginDialerStartIdleTime As DateTime = Now
    ''' <summary>
    ''' Also read from Now at construction, in local time.
    ''' </summary>
    Public m_varLoginDialerEndIdleTime As DateTime = Now


    ' Call Recording
    Public varClientNameRecordingCallNow As String = ""
    ''' <summary>
    ''' Each of these strings starts empty.
    ''' </summary>
    Public varClientPhoneRecordingCallNow As String = ""

    ''' <summary>
    ''' Both strings start empty.
    ''' </summary>
    Public varStatusClientRecordingCallNow As String = ""
    Public varGroupClientRecordingCallNow As String = ""

    ''' <summary>
    ''' Starts empty.
    ''' </summary>
    Public vstrStatusCallTypeTalkingNow As String = ""


    '(print doc)
    Public vStrtxtCallDuration As String = ""
    ''' <summary>
    ''' Dates held as Strings, starting empty. They must be parsed before being compared as dates.
    ''' </summary>
    Public vStrtxtToDate As String = ""
    Public vStrtxtFromDate As String = ""

    ''' <summary>
    ''' Each of these four flags starts False.
    ''' </summary>
    Public vBoolchkEnableCallBackOrders As Boolean = False
    Public vBoolchkEnableCallBackInProgress As Boolean = False
    Public vBoolchkSetStatusPhone As Boolean = False
    Public vBoolchkStatusDialer As Boolean = False

    ''' <summary>
    ''' Both queue flags start False, separate from the non-queue flags above.
    ''' </summary>
    Public vBoolchkSetStatusPhoneQueue As Boolean = False
    Public vBoolchkStatusDialerQueue As Boolean = False


    ''' <summary>
    ''' Both Integer counters start at 0.
    ''' </summary>
    Public cntCount As Integer = 0
    Public cntCountErrorExit As Integer = 0

    ''' <summary>
    ''' The flag starts False and the time strings start empty. A time held as a String must be
    ''' parsed before it is compared.
    ''' </summary>
    Public boolVarDialUsingOne As Boolean = False
    Public varHourTimeDialer As String = ""
    Public varClientPreferedTimeDialer As String = ""
    Public varHourTimeToRestartDialer As String = ""
    Public varRestartDialerByTimer As Boolean = False

    ''' <summary>
    ''' Starts False.
    ''' </summary>
    Public vBoolActivateClientPreferedTime As Boolean = False


    ''' <summary>
    ''' Both start empty and are Strings, so they are not times until parsed.
    ''' </summary>
    Public vClientPreferedTimeIni As String = ""
    Public vClientPreferedTimeFin As String = ""


    ''' <summary>
    ''' Starts False.
    ''' </summary>
    Public vBoolClientOnPreferedTimeToBeCalled As Boolean = False

    ''' <summary>
    ''' Starts empty.
    ''' </summary>
    Public varRutaDatosKey As String = ""

    ''' <summary>
    ''' Each of these four flags starts False.
    ''' </summary>
    Public varBoolEnabledCallBack As Boolean = False
    Public varBoolEnabledCallBackProgress As Boolean = False
    Public varBoolEnabledCallBackOrders As Boolean = False
    Public varBoolEnabledLoggoffDialer As Boolean = False

    ''' <summary>
    ''' Starts empty.
    ''' </summary>
    Public vstrPathDeletedMessage As String = ""

    ''' <summary>
    ''' Starts False.
    ''' </summary>
    Public vBoolDownloadListFromServerDefault As Boolean = False

    ''' <summary>
    ''' Both strings start empty.
    ''' </summary>
    Public vstrFormatGridAgentForPharmacyCampaing As String = ""
    Public vstrFormatGridAgentForOtherCampaing As String = ""


    ''' <summary>
    ''' Both Long fields start at 0, so the counter equals the total at construction.
    ''' </summary>
    Public vintTimerCounterSalesmanBilling As Long = 0
    Public vintTimerTotalCountSalesmanBilling As Long = 0


    'ClientEntryAdress "Live Person Search"
    Public xvcallingNumber As String = ""
    ''' <summary>
    ''' These four strings and the number above start empty. The Integer below starts at 0.
    ''' </summary>
    Public xvcallingname As String = ""
    Public xvcallingstate As String = ""
    Public xvcallingStatusClient As String = ""
    Public xvcallingGroupClient As String = ""
    Public vintCustomerAdressSelected As Integer = 0

    ''' <summary>
    ''' Starts False.
    ''' </summary>
    Public vboolSelectedChangeListTab As Boolean = False

    ''' <summary>
    ''' The flag starts False and the two Integers below start at 0.
    ''' </summary>
    Public vboolTimerStatusDialerEnabled As Boolean = False
    Public vintImportance As Integer = 0
    Public vidxArray As Integer = 0


    ' Variables for Live Monitoring and Broadcast
    Public vstrPathMonitoring As String = ""

    ' Live Monitoring
    Public vstrAppPathFileLiveMonitoring As String = ""


    ' Application SIP Port Vars
    Public vintAppSIPPortVoIP As Integer = 0


    ''' <summary>
    ''' Both flags start False.
    ''' </summary>
    Public vBoolLiveMonitoringStarted As Boolean = False
    Public vBoolLiveMonitoringStopRecord As Boolean = False

    ''' <summary>
    ''' Both flags start False. Nothing in these declarations stops start and stop from being True
    ''' together.
    ''' </summary>
    Public vboolLiveMonitoringStartBroadCasting As Boolean = False
    Public vboolLiveMonitoringStopBroadCasting As Boolean = False
    ''' <summary>
    ''' Integer starting at 0.
    ''' </summary>
    Public varConteoMascarilla As Integer = 0

    ''' <summary>
    ''' Integer, unlike Retval above, which is Long.
    ''' </summary>
    Public Ret As Integer = 0

    ''' <summary>
    ''' Starts empty.
    ''' </summary>
    Public temp As String = ""

    ''' <summary>
    ''' Integer starting at 0.
    ''' </summary>
    Public hLogFile As Integer = 0

    ''' <summary>
    ''' Holds the construction time until reassigned.
    ''' </summary>
    Public startTime As DateTime = Now


    ''' <summary>
    ''' The string starts empty and the Integer below starts at 0.
    ''' </summary>
    Public varDrivePathServer As String = ""
    Public varIntStationDefault As Integer = 0


    ''' <summary>
    ''' Each of these four strings starts empty.
    ''' </summary>
    Public varFileSecurityServer1 As String = ""
    Public varFileSecurityServer2 As String = ""
    Public varFileSecurityServer3 As String = ""
    Public vstrval As String = ""

End Class
