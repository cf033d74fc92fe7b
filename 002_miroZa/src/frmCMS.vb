Imports System.Drawing.Drawing2D
Imports System.Math
Imports VB = Microsoft.VisualBasic
Imports Microsoft.Office.Interop 'para exportar a excel
Imports System.Data
Imports System.Data.SqlClient
Imports System.IO
Imports NAudio
Imports NAudio.CoreAudioApi
Imports System.Threading.Thread
Imports System.Xml
Imports System.Data.OleDb
Imports System.Data.Odbc
Imports System.Runtime.InteropServices
Imports System.Security.Cryptography
Imports System.Security.Permissions
Imports System.Security.Cryptography.X509Certificates
Imports System.Threading
Imports Microsoft.DirectX.AudioVideoPlayback

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCMS
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents btnCloseCallUrgentNote As System.Windows.Forms.Button
    Friend WithEvents lblTrackID As System.Windows.Forms.Label
    Friend WithEvents lblOriginalCheckNo As System.Windows.Forms.Label
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tstQRemove As System.Windows.Forms.ToolStripButton

#Region "form properties"
    Private fromIndex As Integer
    Private dragIndex As Integer
    Private dragRect As Rectangle

    ''' <summary>
    ''' An MMDevice refers to one endpoint. Once that endpoint is removed, calls on its volume or
    ''' meter interfaces fail with COM exceptions.
    ''' </summary>
    Private dev As MMDevice

    'intCallProgressStep'
    Dim g_audioFile As Audio
    'intCallProgressStep'
    ''' <summary>
    ''' OdbcCommand binds parameters by position to each ? in the SQL text, and the names given to
    ''' OdbcParameter objects are ignored for binding. Parameters must therefore be added in the
    ''' same order as the ? marks appear in the statement.
    ''' </summary>
    Dim cmdFindOrderUpd As OdbcCommand
    Public clasedcontrol2 As ClassDataControles


    ''' <summary>
    ''' keybd_event needs a press (flags 0) followed by a release (KEYEVENTF_KEYUP, 2) for each key.
    ''' A press sent without its matching release leaves Windows treating the key as held down, and
    ''' every application sees that until the release is sent. Synthesized keystrokes go to
    ''' whichever window has keyboard focus at that moment, which is not necessarily this form.
    ''' </summary>
    Private Const KEYEVENTF_KEYUP = 2
    Private Const KEYEVENTF_KEYDOWN = &H0
    <DllImport("user32.dll", EntryPoint:="keybd_event")>
    Private Shared Sub keybd_event(ByVal bVk As Byte, ByVal bScan As Byte, ByVal dwFlags As UInteger, ByVal dwExtraInfo As UInteger)
    End Sub
    ''' <summary>
    ''' GetForegroundWindow can return IntPtr.Zero, for example while focus is moving between
    ''' windows. A zero handle has to be caught before it is passed to GetWindowText or
    ''' GetWindowThreadProcessId.
    ''' </summary>
    <DllImport("user32.dll", EntryPoint:="GetForegroundWindow", SetLastError:=True)>
    Private Shared Function GetForegroundWindow() As IntPtr
    End Function
    ''' <summary>
    ''' Declare statements are Shared by the language rules, so these two can be called without an
    ''' instance, like the DllImport functions above. The A aliases return the title in the system
    ''' ANSI code page, and any character it cannot represent comes back as "?". GetWindowText
    ''' copies at most cch - 1 characters plus a terminating null, so the buffer must be one longer
    ''' than GetWindowTextLength reports. For example, a title of "Calls" has length 5 and needs cch
    ''' = 6, otherwise its last character is cut off.
    ''' </summary>
    Public Declare Function GetWindowText Lib "user32.dll" Alias "GetWindowTextA" (ByVal hwnd As Integer, ByVal lpString As String, ByVal cch As Integer) As Integer
    ''' <summary>
    ''' This returns 0 both for a window with no title and on failure. When ANSI and Unicode text
    ''' are mixed, the length it reports can be larger than the real text, so the copied title
    ''' should be cut at its first null rather than at this length.
    ''' </summary>
    Public Declare Function GetWindowTextLength Lib "user32.dll" Alias "GetWindowTextLengthA" (ByVal hwnd As Integer) As Integer


    ''' <summary>
    ''' The return value is the id of the thread that created the window, and the process id comes
    ''' back through lpdwProcessId. A return of 0 means the handle is not a valid window, and
    ''' lpdwProcessId then carries no meaning.
    ''' </summary>
    <DllImport("user32.dll", EntryPoint:="GetWindowThreadProcessId")>
    Private Shared Function GetWindowThreadProcessId(<[In]()> ByVal hWnd As IntPtr, ByRef lpdwProcessId As Integer) As Integer
    End Function
    ''' <summary>
    ''' SendMessageW does not return until the target window's thread has processed the message. If
    ''' that thread is not pumping messages, the calling thread blocks for as long as it takes.
    ''' </summary>
    <DllImport("user32.dll", EntryPoint:="SendMessageW")>
    Private Shared Function SendMessageW(<[In]()> ByVal hWnd As IntPtr, ByVal Msg As Integer, ByVal wParam As IntPtr, ByVal lParam As IntPtr) As IntPtr
    End Function
    ''' <summary>
    ''' WM_APPCOMMAND carries the command in the high word of lParam, so each value here is the
    ''' command number shifted left by 16 bits: mute is 8 and becomes &amp;H80000, volume down is 9
    ''' and becomes &amp;H90000, volume up is 10 and becomes &amp;HA0000. Passing the bare number
    ''' would leave the high word at zero, which is no command at all. Mute toggles the current
    ''' state rather than setting it, so sending it twice restores the sound.
    ''' </summary>
    Private Const APPCOMMAND_VOLUME_MUTE As Integer = &H80000
    Private Const APPCOMMAND_VOLUME_UP As Integer = &HA0000
    Private Const APPCOMMAND_VOLUME_DOWN As Integer = &H90000
    ''' <summary>
    ''' A window that does not handle WM_APPCOMMAND passes it to DefWindowProc, which forwards it to
    ''' the parent and, from a top-level window, to the shell, which is where the system volume
    ''' actually changes. wParam is the handle of the window the command comes from.
    ''' </summary>
    Private Const WM_APPCOMMAND As Integer = &H319

    ''''Volume slider '''''''''
    '''''''''''''''''''''''''''

    ''' <summary>
    ''' Like every () array in this form, this is unallocated until ReDim. ReDim without Preserve
    ''' clears any existing entries, so growing an array while its entries are in use needs ReDim
    ''' Preserve.
    ''' </summary>
    Public vstrArrayPhoneCallBack() As String
    Public vstrArrayNameCallBack() As String
    Public vstrArrayAgentNameCallBack() As String
    Public vstrArrayAgentIdCallBack() As String
    Public vstrArrayStatusCallBack() As String
    Public vstrArrayTimeToCallCallBack() As String

    'puntero \ clase VoIp'
    Dim arrayNames() As String   'treenode label display
    Public mAvoidEvents As Boolean

    '*********************************************************************************************************
    Dim drag As Boolean
    Dim mousex As Integer
    Dim mousey As Integer

    Private selectQuery As String
    Public varComboIndicesReales1 As ComboBox 'se crea un objeto combobox din
    Public varComboIndicesReales2 As ComboBox 'se crea un objeto combobox din
    Public varComboIndicesReales3 As ComboBox 'se crea un objeto combobox din
    Public varComboIndicesReales4 As ComboBox 'se crea un objeto combobox din
    Public varComboIndicesRealesMovimientos As ComboBox 'se crea un objeto combobox din
    Public varComboIndicesRealesMovGral As ComboBox 'se crea un objeto combobox din
    Private ds1 As DataSet
    Private ds2 As DataSet
    Private ds3 As DataSet
    Private ds4 As DataSet
    Private clctrl As ClassDataControles

    ''' <summary>
    ''' PlaySound treats the name as a path only when this flag is set. Without it, the name is
    ''' looked up first as a sound alias and only then as a file.
    ''' </summary>
    Private Const SND_FILENAME = &H20000     '  name is a file name '&H00020000
    ''' <summary>
    ''' Looping only takes effect together with SND_ASYNC. For example, SND_FILENAME Or SND_ASYNC Or
    ''' SND_LOOP is &amp;H20009. A PlaySound call with Nothing as the name and no flags also ends
    ''' the loop.
    ''' </summary>
    Private Const SND_LOOP As Short = &H8          '  loop the sound until next sndPlaySound
    ''' <summary>
    ''' With SND_ASYNC PlaySound returns as soon as the sound starts. Without it, the call blocks
    ''' the calling thread until the whole file has played, which freezes a form for the length of
    ''' the sound if the call is made from a UI event.
    ''' </summary>
    Private Const SND_ASYNC As Short = &H1
    ''' <summary>
    ''' With this flag a file that cannot be found plays nothing and PlaySound returns False,
    ''' instead of the default sound described above the PlaySound declaration.
    ''' </summary>
    Private Const SND_NODEFAULT As Short = &H2

    ' The following 6 arrays contain line settings (distinguished by line #)
    Private m_bPlayDialTone As Boolean
    'line mute status
    Private m_arrayMuteLineSPK() As Boolean
    Private m_arrayMuteLineMIC() As Boolean
    ''side-by-side local SPK listen status 
    Private m_arrayAllowListenConf() As Boolean
    'side-by-side online SPK listen status 
    Private m_arrayAllowSpeakConf() As Boolean
    'side-by-side online SPK listen status
    Private m_arrayListenLeftSpk() As Boolean
    Private m_arrayListenRightSpk() As Boolean

    Private vArrayboolCustomerDisconnectedCall() As Boolean
    Private vintcntCountForNoAgent As Long




    Private vOPnumTotalAgentOnLineTransfered As Long
    Private vboolShowLogTransferCall As Boolean
    Private vcntTotalVoiceMailDelivered As Long
    Private vcntTotgalVoiceMailFailed As Long

    Public vboolActivatePaginUplooadList As Boolean
    Public vintAcdQueueServicesLevelCfg As Long
    Public vintAcdQueueServicesLevelCalc As Long
    Private vboolRunningAutoEncoder As Boolean
    Private vboolExtensionHostOnLine As Boolean

    Private vdtCampaignHours As Long
    Private vdtDurationCampaign As Long
    Private vdtStartCampaign As Date
    Private vdtEndCampaign As Date

    Private vboolEnabledRingOutBoundCallToHangupInSeconds As Boolean

    Public vboolPDDialerRunningOnPBx As Boolean
    Public vboolHangupDialNextOnClientHangupPhone As Boolean


    Private vdtStartDialAttempt As Date
    Private vdtEndDialAttempt As Date
    ''' <summary>
    ''' Subtracting one Date from another gives a TimeSpan. For example, 10:00:47 minus 10:00:05 has
    ''' a TotalSeconds of 42. Start and end values are kept in separate arrays, so a pair only
    ''' matches when both use the same index.
    ''' </summary>
    Private vArrayStartDialAttempt() As Date
    Private vArrayEndDialAttempt() As Date
    Private vArrayStartTbusy() As Date
    Private vArrayEndTbusy() As Date
    Private vArrayStartBrecog() As Date
    Private vArrayEndBrecog() As Date
    Private vArrayStartDsetup() As Date
    Private vArrayEndDsetup() As Date
    Private vArrayStartTslot() As Date
    Private vArrayEndTslot() As Date
    Private vArrayStartInterrupt() As Date
    Private vArrayEndInterrupt() As Date
    Private vboolStartCallInterrupt As Boolean
    Private vcntCallToInterrupt As Long
    Private vArrayTalkTimeBySeccionCalls() As Integer 'array para almacenar el contindo de llamadas iniciadas por intervalo

    'variables campaigne analisis'

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    'variables the Real predictive dialer calculation'
    Public vCONdenst As Long

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

    Private vidxCount As Long

    ''saux control

    ''Transfer call to on queue

    Public gmvlongCounterForCallTransfer As Long
    Public gmvlongCounterForCallQueueRefresh As Long
    Public gmvlongCounterForCallTransferOnQueue As Long
    Public gmvlongCounterForDeleteCallTransferOnQueueFailed As Long

    '# control de tiempos de llamadas
    ''' <summary>
    ''' A Date field that has not been set holds 01/01/0001 00:00, so subtracting it from the
    ''' current time gives a span of about two thousand years rather than zero.
    ''' </summary>
    Dim m_vdteAgentOffLineQueueTimeStart As Date
    '# control de tiempos de llamadas

    '# control de tiempos de break
    Public m_vdteWrapupTimeStart As Date
    Dim m_vintAgentWrapupTimeCallTypeInbound() As Integer
    '# control de tiempos de break

    '# control enabled queue logoff'
    Private m_lvstrAsteriskQueueOffString() As String
    Private m_lvstrAsteriskQueueOnString() As String
    Public m_vboolLogAgentIntoQueueEnabledCampaign As Boolean
    Public m_vboolLogAgentIntoMultiQueueEnabledCampaign As Boolean
    '# control enabled queue logoffs'

    '# control enabled break time '
    Public m_vboolAgentAutoBreakTimeEnabledCampaign As Boolean
    Public m_vboolAgentNotifyAutoBreakTimeEnabledCampaign As Boolean
    Public m_vLongAgentCounterNotifyAutoBreakTimeCampaign As Long
    ''' <summary>
    ''' These are separate arrays with nothing in the type system linking them. Resizing one leaves
    ''' the others at their old size, so an index valid in one can be out of range in another.
    ''' </summary>
    Private m_vdteDialerUserBrakTimeIni() As DateTime
    Private m_vdteDialerUserBrakTimeFin() As DateTime
    Private m_vdteDialerUserBrakTimeEnabled() As Boolean
    Private m_vdteDialerUserBrakTimePayable() As Boolean
    Private m_vdteDialerUserBrakTimeShift() As String
    Private m_vdteDialerUserRunBrakTimeIni As DateTime
    Private m_vdteDialerUserRunBrakTimeFin As DateTime
    Private m_vstrDurationForBreakStartinseconds As String

    '# control enabled break time '

    'para el rutamiento especial de llamadas'

    Private nCount As Long
    Private vstrArraySkillSetDNISPhones() As String
    Private vstrArraySkillSetDNISMenus() As String
    Private vstrArraySkillSetDNISMenusExt() As String
    Private m_vdteIncomingCallAgentStartTime() As DateTime
    Private m_vdteIncomingCallAgentEndTime() As DateTime
    Private m_vStrIncomingCallAgentResult() As String
    Private m_vstrRecordingPreIncomingCallDuration() As String
    Private m_vboolShowCallDurationEnabledArray() As Boolean
    Private m_vdteOutboundCallAgentStartTime() As DateTime
    Private m_vdteOutboundCallAgentEndTime() As DateTime

    Private m_vdteIncomingCallAdbandoneStartTime() As DateTime
    Private m_vdteIncomingCallAdbandoneEndTime() As DateTime

    Private m_vStrIncomingCallAgentCallId() As String
    Private m_vstrIncomingCallCallIdOrdering As String
    Private m_varPDPhoneClientCallIdOrdering As String
    Private vboolPDDisallowAgentsManageMultipleCallsCampaign As Boolean
    Private vboolPDEnabledCallBlendingCampaign As Boolean
    Private vboolPDAllowAgentsManageMultipleCallsCampaign As Boolean

    'para menu telefono

    'funciona el pool de conexiones de manera independiente en cada form sin ser global
    Private vboolDontRefresh As Boolean

    Public vboolConnectionOnlineEnabled As Boolean
    Private sqlSelect As String
    Private sqlOrder As String
    Private vSQLString As String
    'parametros de busqueda y filtros' cajas de combinacion
    Private vlngOnInboundCallerIdType As Long
    Private vlngOnInboundCallerIdTypeQueue As Long
    Public vdteOrderDateTime As Date
    ''' <summary>
    ''' This field has no As clause, so with Option Strict Off it is Object and accepts any value.
    ''' Under Option Strict On the declaration would not compile.
    ''' </summary>
    Public vstrOrderCreditCardType
    Dim boolVarOrderSaved As Boolean

    'Orders general variables declaration'
    Public vdblAmountChargebyCod As Double
    Public vboolEnabledAmountChargebyCod As Boolean
    Public vboolAmounChargedBycodOn As Boolean
    Public vdblAmountChargebyCrdt As Double
    Public vboolEnabledAmountChargebyCrdt As Boolean
    Public vdblAmountChargedBy As Double
    Public vboolAmounChargedByCrdtOn As Boolean
    Public vdblAmountChargebyeChk As Double
    Public vboolEnabledAmountChargebyeChk As Boolean
    Public vboolAmounChargedByeChkOn As Boolean
    Public varActualizandoDatos As Boolean
    Public varModificandoDatos As Boolean
    'para el control sobre archivos adjuntados'
    Public vboolShowAuthorizationKeyForm As Boolean

    'para campaign profile'
    Private varPDPhoneClientCallingInboundNow() As String
    Private varPDNameClientCallingInboundNow() As String
    Private varPDPhoneClientCallingNowQueue() As String
    Private varPDNameClientCallingNowQueue() As String
    Private varPDAddressClientCallingNowQueue() As String
    Private varPDStateClientCallingNowQueue() As String
    Private varPDCityClientCallingNowQueue() As String
    Private varPDZipCodeClientCallingNowQueue() As String
    Private varPDStatusClientCallingNowQueue() As String
    Private varPDGroupClientCallingNowQueue() As String

    Private varPDPhoneClientCallingNow() As String
    Private varPDNameClientCallingNow() As String
    Private varPDAddressClientCallingNow() As String
    Private varPDStateClientCallingNow() As String
    Private varPDCityClientCallingNow() As String
    Private varPDZipCodeClientCallingNow() As String
    Private varPDStatusClientCallingNow() As String
    Private varPDGroupClientCallingNow() As String
    Private varPDNextDateToCallClientCallingNow() As String
    Private varPDLastDateToCallClientCallingNow() As String
    Private varPDLastDateOrderClientCallingNow() As String
    Private varPDLastItemOrderClientCallingNow() As String
    Private varPDLastRxOrderClientCallingNow() As String
    Private varPDLastStoreOrderClientCallingNow() As String
    Private varPDLastTrackIdOrderClientCallingNow() As String
    Private vvarPDClientEmailCallingNow() As String
    Private vvarPDClientFaxCallingNow() As String
    Private vvarPDClientContactCallingNow() As String

    Private varPhoneClientCallingNowPredictive() As String

    Private varNameClientDialAttempt() As String
    Private varStatusClientDialAttempt() As String
    Private varGroupClientDialAttempt() As String

    Private vArrayPhoneDialAttempt() As String
    Private vArrayVoiceMailDialAttempt() As String
    Private vArrayVoiceMessagesRingingStart() As String
    Private vArrayVoiceMessagesOnHold() As String

    Private vboolcampngEnabledDetailTotalizedColumn1 As Boolean
    Private vboolcampngEnabledDetailTotalizedColumn2 As Boolean
    Private vboolcampngEnabledDetailTotalizedColumn3 As Boolean

    Private vboolcampngEnabledCustomFilterDetails As Boolean

    Private vboolcampngEnabledCustomListFilter As Boolean
    Private vboolcampngEnabledVoiceMailCampaign As Boolean
    Private vboolcampngEnabledPredictiveCampaign As Boolean
    Private vboolEnabledTimeZoneDialingCampaign As Boolean
    Private vboolAvailableHourTimeZoneToDial As Boolean

    Private vboolEncalbedCheckIfPhoneDialedToday As Boolean
    Private vboolAvailableIfPhoneDialedToday As Boolean

    Private vboolcampngEnabledStatementOptions As Boolean
    Private vboolcampngShowStatementAccountsColumns As Boolean
    Private vboolcampngEnabledStatementbyEmail As Boolean
    Private vboolcampngEnabledStatementbyFax As Boolean
    Private vboolcampngEnabledBindingDisposition As Boolean

    Private vvarClientAmount030CallingNow As Double
    Private vvarClientAmount3160CallingNow As Double
    Private vvarClientAmount6190CallingNow As Double
    Private vvarClientAmount91120CallingNow As Double
    Private vvarClientAmountm120CallingNow As Double
    Private vvarClientAmountTotalCallingNow As Double
    Private vboolBindingControlEnabled As Boolean
    Private vstrStatusDncList() As String
    Private vboolStatusDNCFound As Boolean
    Private vboolBindingControlEnabledCtrl1 As Boolean
    Private vboolBindingControlEnabledCtrl2 As Boolean
    Private vboolBindingControlEnabledCtrl3 As Boolean
    Public vboolInternalIncomingCallPBX As Boolean
    Public vboolAnsweringCallOnBusy As Boolean
    Public vboolEnabledMultipleExtensionsOnCab As Boolean
    Public vboolCheckIfIsvalidCreditCardNumber As Boolean

    Public vdblNumbersToDialWithPagination As Long
    Public vdblTotalPaginationNumbersUploaded As Long
    ''' <summary>
    ''' A Long despite the vbool prefix. Read as a Boolean, 0 is False and any other value is True.
    ''' </summary>
    Public vboolOnInboundCallerIdType As Long
    'params to read from campaigns details db catalog'
    Public vboolBindingControlDetailsEnabled As Boolean
    '( **************************************************************************************************************** )'
    '(                                          para carga de datos                                                     )'
    '( **************************************************************************************************************** )'

    Private vintListPreviousQuestionFromAnswers() As Integer
    Private vboolQuestionNoAnswerRequired As Boolean  'para respueta requerida sin contestar
    Private vboolSurveyUpdateResult As Boolean 'control para que deje registro el valor a grabar

    Private vintNextQuestionFromAnswersSurvey() As Integer  'para control del arbol de navegacion por las respuestas
    Private vintListPreviousQuestionFromAnswersSurvey() As Integer
    Private vboolQuestionNoAnswerRequiredSurvey As Boolean  'para respueta requerida sin contestar
    Private vboolQuestionAnswerRequiredSurveyForOpenQuestion As Boolean  'para respueta requerida sin contestar

    Private vstrSelectedAnswerSurveyResponseNo() As String
    Private vstrSelectedAnswerSurveyResponseText() As String
    Private vboolSelectedSurveyResponseTextRequired() As Boolean
    Private vstrSelectedAnswerSurveyResponseTextRequired() As String

    Private vstrSelectedAnswerSurveyResponseNoResult() As Integer
    Private vstrSelectedAnswerSurveyResponseTextResult() As String
    Private vboolSelectedSurveyResponseTextRequiredResult() As Boolean
    Private vstrSelectedAnswerSurveyResponseTextRequiredResult() As String

    '(**************************************************************************************************************)
    Private vlstStatusColorArray() As Object

    'variables campaign predictive dialer
    Public vcntMonDialerTotalCallConnected As Long
    ' Replacement string for removed character

    ' Character positions within string

    '**************************************************************************************************************         
    ''control de variables para funciones y procedimientos'
    '**************************************************************************************************************         

    ''' <summary>
    ''' Result and ItemText are Object, so calls through them are late-bound and resolved at run
    ''' time. A misspelled member name fails only when that line runs, with MissingMemberException,
    ''' and this late binding needs Option Strict Off.
    ''' </summary>
    Private Result As Object 'para resultados
    Private ItemText As Object

    ' Return value for Winsock library functions
    'grabacion'VOICE MAIL'
    Private vstrVoIpSipFileNameBeingRecorded() As String
    Private vstrVoIpSipFileNameBeingRecordedQueue() As String
    'voip sip elements control'

    'voip sip elements Queue control'

    'mixer audio control

    '# vars para el control de sonidos? en la lista de llamada'
    '# vars para el control de sonidos'

    ' Constants to denote what the call's status is.  BUSY_ID
    ' shows the busy line; RINGBACK_ID shows the ringback line;
    ' ANSWERED_ID shows that someone has answered the call.
    Private Const BUSY_ID = 1
    Private Const RINGBACK_ID = 2
    Private Const ANSWERED_ID = 3

#Region "#region for voice to file."
    'for voice to file

    'The following varibales are to store the playing status of the
    'prompt files

    'handle to the main form - used for playing sound
    ''' <summary>
    ''' One second expressed in days, the unit of OLE Automation date values (Date.ToOADate and
    ''' Date.FromOADate), where 1.0 is a whole day. The exact value is 1/86400 = 0.0000115740740...;
    ''' this constant stops at 0.000011574, so each step is about 6.4 microseconds short of a
    ''' second, and 3600 steps come to about 23 milliseconds less than an hour. A VB.NET Date does
    ''' not take Double arithmetic directly, so the constant only applies after converting to or
    ''' from the OLE form.
    ''' </summary>
    Private Const ONE_SECOND As Double = 0.000011574

    ''' <summary>
    ''' These hold a file name only, with no folder. If a name does not resolve to an existing file,
    ''' PlaySound plays the default sound instead unless SND_NODEFAULT is set.
    ''' </summary>
    Private Const WAVE_ANSWER_HUMAN As String = "AnswerHuman.wav"
    Private Const WAVE_ANSWER_MACHINE As String = "AnswerMachine.wav"

    ''' <summary>
    ''' NONE is 0, which is also the default value of an Integer, so a field of this kind counts as
    ''' "none" until it is explicitly set.
    ''' </summary>
    Private Const ANSWERTYPE_NONE As Integer = 0
    Private Const ANSWERTYPE_HUMAN As Integer = 1
    Private Const ANSWERTYPE_MACHINE As Integer = 2

    ''' <summary>
    ''' Each state is defined as the previous one plus 1, so IDLE, DIALING, HANGINGUP, CONNECTING,
    ''' WAITING_FOR_BEEP and GOT_BEEP are 0 to 5. Inserting a new state in the middle of the chain
    ''' renumbers every state after it.
    ''' </summary>
    Private Const STATE_IDLE As Integer = 0
    Private Const STATE_DIALING As Integer = (STATE_IDLE + 1)
    Private Const STATE_HANGINGUP As Integer = (STATE_DIALING + 1)
    Private Const STATE_CONNECTING As Integer = (STATE_HANGINGUP + 1)
    Private Const STATE_WAITING_FOR_BEEP As Integer = (STATE_CONNECTING + 1)
    Private Const STATE_GOT_BEEP As Integer = (STATE_WAITING_FOR_BEEP + 1)
    Private Const STATE_TALKING_TO_ANSWERINGMACHINE As Integer = (STATE_GOT_BEEP + 1)
    Private Const STATE_TALKING_TO_HUMAN As Integer = (STATE_TALKING_TO_ANSWERINGMACHINE + 1)

    'Make the code slightly easier to read
    ''' <summary>
    ''' NetBIOS names are always exactly 16 bytes: up to 15 characters padded with spaces, plus one
    ''' suffix byte. A 5-character name is therefore followed by 10 spaces and then the suffix.
    ''' </summary>
    Private Const NCBNAMSZ = 16 'absolute length of a net name in the nametable
    ''' <summary>
    ''' HEAP_ZERO_MEMORY (8) fills the allocated block with zeros. HEAP_GENERATE_EXCEPTIONS (4)
    ''' makes a failed HeapAlloc raise a structured exception instead of returning 0. Combined with
    ''' Or, the two give 12.
    ''' </summary>
    Private Const HEAP_ZERO_MEMORY = 8
    Private Const HEAP_GENERATE_EXCEPTIONS = 4

    Private gdtConnected As Date 'store the connection time. Used when disconnecting
#End Region

    Private vboolAnswerOnIncomingCallSkillSetBased() As Boolean
    Private vstrSkillSetBasedExtensionRoutingTo() As String
    Private vboolAnswerOnIncomingCallInQueue() As Boolean
    Private vstrCallIDAnswerOnIncomingCallInQueue() As String
    Private vstrCallerIdAnswerOnIncomingCallInQueue() As String
    Private vstrCallerNameAnswerOnIncomingCallInQueue() As String
    Private vStrEdFileNameRecordwaveOnOutBoundCall() As String
    Private vStrEdFileNameRecordwaveOnInBoundCall() As String

    Private vBoolOnRecordingCall() As Boolean
    'Queue control'
    Private vStrEdFileNameRecordwaveOnOutBoundCallQueue() As String
    Private vStrEdFileNameRecordwaveOnInBoundCallQueue() As String

    Private vBoolOnRecordingCallQueue() As Boolean
    'Queue control'

    Private varStation() As String
    Private varAgentName() As String
    Private varPathDir() As String
    Private varClientToRecord() As String


    Private varCallStartTime As Date
    Private varCallEndTime As Date

    'para el control de ingreso y salida'

    'para el control de tiempo idle'

    Private varRecordingCallStartTime() As Date
    Private varRecordingCallEndTime() As Date
    Private varRecordingCallDuration() As String
    Private varPathFileNameRecordingCallNow() As String
    Private varCallTypeRecordingCallNow() As String

    'para las variables de tiempo del marcador
    ''preferred time

    'para info de llamadas


    Private Const vstrEmailLine As String = "---------- Original Messages ----------"
    Private vstrArrayEmailAtachment() As String

    Private vstrLocalAreaCodeList() As String

    '##### Control Live Monitoring'

    'security for server access'
    'mixer audio control
    Private hmixer As Long 'handle for audio vol
    Private volCtrl As ModCtrlVolume.MIXERCONTROL
    Private micCtrl As ModCtrlVolume.MIXERCONTROL
    Private rc As Long 'return value
    Private ok As Boolean 'call status'
    Private vol As Long 'volume value'

    'declared constants
    Private Const SND_ALIAS = &H10000             ' name is a WIN.INI], [sounds] entry
    ''' <summary>
    ''' SND_ALIAS_ID (&amp;H110000) contains the SND_ALIAS bit (&amp;H10000), so a test such as
    ''' (flags And SND_ALIAS) &lt;&gt; 0 is also true for SND_ALIAS_ID. Testing for this flag needs
    ''' (flags And SND_ALIAS_ID) = SND_ALIAS_ID.
    ''' </summary>
    Private Const SND_ALIAS_ID = &H110000          ' name is a WIN.INI alias
    ''' <summary>
    ''' With SND_MEMORY the name argument is the address of a wave image already in memory, not a
    ''' path. If SND_ASYNC is also set, that memory has to stay in place until playback ends,
    ''' because PlaySound returns before it has finished reading it.
    ''' </summary>
    Private Const SND_MEMORY = &H4                ' lpszSoundName points to a memory file
    ''' <summary>
    ''' If a sound is already playing, SND_NOSTOP makes PlaySound return False without playing the
    ''' new one, rather than cutting off the current one.
    ''' </summary>
    Private Const SND_NOSTOP = &H10               ' don't stop any currently playing sound
    ''' <summary>
    ''' If the audio driver is busy, SND_NOWAIT makes PlaySound return False at once instead of
    ''' waiting for the driver.
    ''' </summary>
    Private Const SND_NOWAIT = &H2000             ' don't wait if the driver is busy
    Private Const SND_PURGE = &H40                ' purge non-static events for task
    ''' <summary>
    ''' SND_RESOURCE (&amp;H40004) contains the SND_MEMORY bit (&amp;H4), so the same rule applies:
    ''' compare against the full value, not a single bit.
    ''' </summary>
    Private Const SND_RESOURCE = &H40004          ' name is a resource name or atom

    'Note:  Please note that the file name passed must
    'exist in the path, or the windows default beep will
    'be played if the file does not exist. Fully qualified
    'file names may also be played.  Ex:  C:\ACDIncoming.wav
    Private Declare Function PlaySound Lib "winmm.dll" Alias "PlaySoundA" _
        (ByVal lpszName As String, ByVal hModule As Integer, ByVal dwFlags As Integer) As Integer

    '''mixer control internal audio settings
    Private Declare Function waveOutSetVolume Lib "Winmm" (ByVal wDeviceID As Integer, ByVal dwVolume As UInteger) As Integer
    Private Declare Function waveOutGetVolume Lib "Winmm" (ByVal wDeviceID As Integer, ByRef dwVolume As UInteger) As Integer

    ''' <summary>
    ''' timeGetTime counts milliseconds since Windows started, in an unsigned 32-bit value, so it
    ''' wraps to 0 after 2^32 ms, about 49.7 days of uptime. A difference between two readings is
    ''' right only if it is taken modulo 2^32: a start of 4294967000 and an end of 200 are 496 ms
    ''' apart, not negative.
    ''' </summary>
    Private Declare Function timeGetTime Lib "winmm.dll" () As UInteger


#End Region

End Class
