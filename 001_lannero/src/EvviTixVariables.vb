' Keeps the program's shared state as public fields of one module, so every form, timer and
' routine reads and writes one copy instead of passing values between calls. The fields fall into
' groups: cached DataTables, per-line call arrays sized with ReDim, ringing and queue call lists,
' login and session values, policy switches, dialer, IVR and campaign flags, item and order
' selections, payment selections and database settings. Nothing here enforces an order, so a
' reference must be assigned or an array ReDimmed before anything reads it. Fields with
' initializers take those values once; the rest start at Nothing, 0, False or DateTime.MinValue.
Option Strict Off
Option Explicit On
Imports System.Data.Odbc
Imports System.Data.SqlClient
''' <summary>
''' As a Module, every field is Shared and can be named without qualification wherever the module is
''' visible, so a bare name such as boolLoginUser in any form refers to this one copy. All
''' initializers run together once, in the module's type initializer, the first time any member is
''' touched; nothing here resets them, so a value changed by one form stays for the rest of the
''' process.
''' </summary>
Public Module EvviTixVariables

    ''' <summary>
    ''' The DataTable fields from here down hold no data until some code assigns them; each starts
    ''' as Nothing, so calling Rows or Select on one that was never loaded throws
    ''' NullReferenceException. DataTable supports concurrent reads, but a write from a worker
    ''' thread while forms read the same table needs outside synchronization.
    ''' </summary>
    Public dtRtLitm75101Products_DT As System.Data.DataTable
    ''' <summary>
    ''' A separate reference from dtRtLitm75101Products_DT even though the number part matches.
    ''' Loading one does not fill the other; if both are set to the same DataTable instance, they
    ''' share rows, so a row change through either name is seen through both.
    ''' </summary>
    Public dtRtLitm75101ProductsMenu_DT As System.Data.DataTable
    Public dtRtModL75106ModifierList_DT As System.Data.DataTable
    Public dtRtModf75105ModProdList_DT As System.Data.DataTable
    Public dtRtItMd75107ModProdDef_DT As System.Data.DataTable
    ''' <summary>
    ''' One of five fields carrying 95101 in their names, together with the three ComboDefList
    ''' fields and dtRtMiCb95101ComboDefList_DT below. They are independent references, so loading,
    ''' clearing or replacing one leaves the other four as they were.
    ''' </summary>
    Public dtRtCbPr95101ComboPriceList1_DT As System.Data.DataTable
    Public dtRtCbdf95102ComboList_DT As System.Data.DataTable
    Public dtRtCbMn95103ComboMealItemDef_DT As System.Data.DataTable
    Public dtRtCbsd95104ComboSideDef_DT As System.Data.DataTable
    Public dtRtMdMi75110ComboModDef_DT As System.Data.DataTable
    Public dtRtCbPr95101ComboDefList2_DT As System.Data.DataTable
    Public dtRtCbPr95101ComboDefList3A_DT As System.Data.DataTable
    Public dtRtCbPr95101ComboDefList3_DT As System.Data.DataTable
    Public dtRtMiCb95101ComboDefList_DT As System.Data.DataTable
    Public dtIvWhse15111StoreList_DT As System.Data.DataTable
    ''' <summary>
    ''' This field has no As clause, so under Option Strict Off it is typed Object, not DataTable.
    ''' It accepts any value, and members called on it are bound at run time, so a misspelled member
    ''' name shows up as MissingMemberException when that line runs rather than as a compile error.
    ''' </summary>
    Public dtIvDlzn15112DeliveryZoneList_DT
    Public dtRtOpGr75103MenuOptions_DT As System.Data.DataTable
    Public dtRtModC75116ModifierCombo_DT As System.Data.DataTable
    Public dtAgScty25100AgentInfo_DT As System.Data.DataTable
    Public dtcfCmpg35100CampaignInfo_DT As System.Data.DataTable
    Public dtRtRmnu75102MenuList_DT As System.Data.DataTable
    Public dtRtMSze75104SizeMenuList_DT As System.Data.DataTable
    Public dtCfCrTp35060CreditCardTypeList_DT As System.Data.DataTable
    Public dtCfMpPx35061PaymentMethodList_DT As System.Data.DataTable
    Public dtCfpxGr35006CouponDiscountList_DT As System.Data.DataTable
    Public dtSpSrvr92101SIPServerAccount_DT As System.Data.DataTable
    Public dtCfcabn35115StationList_DT As System.Data.DataTable
    Public dtLgnVopHstNmHostNameSipExtension_DT As System.Data.DataTable
    Public dtAcaMnu55101QueueList_DT As System.Data.DataTable
    Public dtCfstts35108StatusList_DT As System.Data.DataTable
    Public dtLQstts70115QueueStatusList_DT As System.Data.DataTable
    Public dtRtQstn75209ForceChoiceDefList_DT As System.Data.DataTable
    Public dtRtFcCh75208ForceChoiceItemList_DT As System.Data.DataTable
    Public dtRtItCh75207ForceChoiceItemDef_DT As System.Data.DataTable
    ''' <summary>
    ''' Differs from the next field only in the number part, 75805 against 75804. They are distinct
    ''' references, and filling one leaves the other Nothing until it is assigned on its own.
    ''' </summary>
    Public dtRtPxCb75805PixelComboItemDef_DT As System.Data.DataTable
    Public dtRtPxCb75804PixelComboItemDef_DT As System.Data.DataTable
    ''' <summary>
    ''' A DataSet rather than a single table, so callers reach its values through the Tables
    ''' collection. It is Nothing until assigned, and asking an assigned but empty DataSet for
    ''' Tables(0) throws IndexOutOfRangeException, since no table exists at that index.
    ''' </summary>
    Public dSConfigurationParams_DS As System.Data.DataSet

    ''' <summary>
    ''' WinForms ListBox references held at module level; they start as Nothing and hold items only
    ''' after some code assigns a ListBox instance. A ListBox belongs to the thread that created its
    ''' handle, so changing its Items from another thread has to go through Control.Invoke.
    ''' </summary>
    Public vstrArrayFreeStationList As System.Windows.Forms.ListBox
    Public vstrArrayFreeStationBeingDialedList As System.Windows.Forms.ListBox
    ''' <summary>
    ''' Long counters with no initializer, so each starts at 0. Long is 64-bit, so a counter
    ''' incremented once a second could not reach its limit in practice, whereas an Integer passes
    ''' 2,147,483,647 and, with VB's default overflow checking, throws OverflowException.
    ''' </summary>
    Public m_gvlongTimerForCallTransfer As Long
    Public m_gvlongTimerForCallTransferOnQueue As Long
    Public m_gvlongTimerForCallQueueRefresh As Long

    ''' <summary>
    ''' Typed Date despite the str prefix. Under Option Strict Off, assigning a String converts it
    ''' at run time with the current culture, so the order of day and month in text follows regional
    ''' settings, and text that is not a date throws InvalidCastException. Unassigned, both hold
    ''' DateTime.MinValue.
    ''' </summary>
    Public strVarParametroF1 As Date
    Public strVarParametroF2 As Date
    'EMAIL VARIABLES FOR SENDING

    Public m_glngEmailSendingId As Long
    'Agent Schduler Variables
    Public m_gvdteTodayDate As Date
    ''' <summary>
    ''' A Date always carries both a date part and a time part, so a comparison that should use only
    ''' one of them needs the Date or TimeOfDay property. These fields are separate from the String
    ''' fields m_gvstrTodayDate and m_gvstrTodayTime further down; writing one updates none of the
    ''' others.
    ''' </summary>
    Public m_gvdteTodayTime As Date
    ''' <summary>
    ''' A Const, so the compiler copies 0 into every place that reads it; another assembly reading
    ''' it keeps the old value until rebuilt. vglobalPhoneLenghtToDial below is a Long variable and
    ''' is the one that can change at run time.
    ''' </summary>
    Public Const m_cintPhoneLenghtToDialDefault As Integer = 0
    ''' <summary>
    ''' All scheduler dates and times start at DateTime.MinValue. A start left at that value
    ''' compares earlier than any real end, so subtracting an unset start from a real end gives a
    ''' very large TimeSpan rather than a shift length.
    ''' </summary>
    Public m_vdteAgentSchdulerDate As Date
    Public m_vdteAgentSchdulerStartTime As Date
    Public m_vdteAgentSchdulerEndTime As Date
    Public m_vdteAgentSchdulerStartBreakTime As Date
    Public m_vdteAgentSchdulerEndBreakTime As Date
    Public m_vdteHollyDateSchdulerDate As Date
    ''' <summary>
    ''' Inbound call tallies as Long, each starting at 0. An increment written as x += 1 is a
    ''' separate read, add and write, so two threads adding at the same moment can lose a count;
    ''' Interlocked.Increment does it as one step.
    ''' </summary>
    Public m_vcntCountForTotalOfferedCallsInbound As Long
    Public m_vcntCountForTotalHandlinCallsInbound As Long
    Public m_vcntCountForTotalRejectedCallsInbound As Long
    Public m_vcntCountForTotalAdbandoneCallsInbound As Long
    ''' <summary>
    ''' Port numbers typed Long. TCP and UDP ports only run from 0 to 65535, so a Long accepts
    ''' values no socket call will take, and any range check has to be made where the value is
    ''' assigned or used.
    ''' </summary>
    Public m_gintInitListenerPort As Long
    Public m_gintInitSpeakerPort As Long
    'Timer Counter for status refresh
    Public m_vlongCounterForStatusUpdate As Long
    ''' <summary>
    ''' Each status timer pairs a running counter with a target in seconds, all starting at 0. A
    ''' comparison such as counter &gt;= target is therefore already true before the first tick,
    ''' until a real target is loaded.
    ''' </summary>
    Public m_vlongTimeInSecondsForStatusUpdate As Long
    Public m_vlongCounterForStatusShow As Long
    Public m_vlongTimeInSecondsForStatusShow As Long

    ''' <summary>
    ''' String arrays for the ringing-call list, each Nothing until ReDim. Code that treats them as
    ''' columns of one list must ReDim all of them to the same upper bound: ReDim arr(4) makes five
    ''' slots, indices 0 through 4, and ReDim without Preserve throws away whatever they held
    ''' before.
    ''' </summary>
    Public gArrayCallIdIncomingCallList() As String
    Public gArrayCallerIdIncomingCallList() As String
    Public gArrayCallerNameIncomingCallList() As String
    Public gArrayRingingIncomingCallList() As String
    ''' <summary>
    ''' Backup counterparts of the four arrays above. An assignment such as
    ''' gArrayCallIdIncomingCallListBackup = gArrayCallIdIncomingCallList copies only the reference,
    ''' so both names then point at one array and a change through either shows in both; an
    ''' independent snapshot needs Clone or Array.Copy.
    ''' </summary>
    Public gArrayCallIdIncomingCallListBackup() As String
    Public gArrayCallerIdIncomingCallListBackup() As String
    Public gArrayCallerNameIncomingCallListBackup() As String
    Public gArrayRingingIncomingCallListBackup() As String
    ''' <summary>
    ''' After ReDim, every element of a Date array holds DateTime.MinValue, so a slot never written
    ''' still compares earlier than any real ringing start or end time.
    ''' </summary>
    Public gArrayRingingStartIncomingCallList() As Date
    Public gArrayRingingStartIncomingCallListSelected() As Date
    Public gArrayRingingEndIncomingCallListSelected() As Date
    Public gArrayResultIncomingCallListSelected() As String

    ''' <summary>
    ''' Queue-line counterparts of the incoming-call arrays. They are separate arrays, so sizing or
    ''' filling the main list leaves these untouched, and each needs its own ReDim before it is
    ''' indexed.
    ''' </summary>
    Public gArrayCallIdIncomingCallListQueue() As String
    Public gArrayCallerIdIncomingCallListQueue() As String
    Public gArrayCallerNameIncomingCallListQueue() As String
    Public gArrayRingingIncomingCallListQueue() As String
    Public gArrayRingingStartIncomingCallListQueue() As Date
    Public gArrayRingingStartIncomingCallListSelectedQueue() As Date
    Public gArrayRingingEndIncomingCallListSelectedQueue() As Date
    Public gArrayResultIncomingCallListSelectedQueue() As String

    ''' <summary>
    ''' Per-line call state, sized to the line count by ReDim when the lines are set up and read at
    ''' the line number.
    ''' </summary>
    Public m_vboolShowCallDurationEnabledArray() As Boolean
    ''' <summary>
    ''' Start and end DateTime pairs kept per line. Subtracting start from end gives a TimeSpan: a
    ''' start at 10:00:05 and an end at 10:02:35 gives 2 minutes 30 seconds, TotalSeconds 150. An
    ''' end still at DateTime.MinValue makes the span negative.
    ''' </summary>
    Public m_vdteOutboundCallAgentStartTime() As DateTime
    Public m_vdteOutboundCallAgentEndTime() As DateTime
    Public m_vdteIncomingCallAdbandoneStartTime() As DateTime
    Public m_vdteIncomingCallAdbandoneEndTime() As DateTime
    ''' <summary>
    ''' Company and script choices per line, split between Integer and String arrays. Element i of
    ''' each belongs to the same line only while every array is ReDimmed with the same bound; a
    ''' ReDim of one array without the others shifts nothing but leaves them at different sizes.
    ''' </summary>
    Public m_vintSelectedCallCpnyID() As Integer
    Public m_vstrSelectedCallCpnyName() As String
    Public m_vintSelectedCallPOStP() As Integer
    Public m_vstrSelectedCallScrptId() As String
    ''' <summary>
    ''' After ReDim, each element of these String arrays is Nothing, not an empty string. Calling
    ''' .Length or .Trim on an unwritten slot throws NullReferenceException, while the VB functions
    ''' Len and Trim treat Nothing as an empty string and return 0 and "".
    ''' </summary>
    Public varStation() As String
    Public varAgentName() As String
    Public varPathDir() As String
    Public varClientToRecord() As String
    Public vStrEdFileNameRecordwaveOnInBoundCall() As String
    Public vStrEdFileNameRecordwaveOnOutBoundCall() As String
    Public vstrSkillSetBasedExtensionRoutingTo() As String
    Public vboolAnswerOnIncomingCallSkillSetBased() As Boolean
    Public vboolAnswerOnIncomingCallInQueue() As Boolean
    Public vstrCallIDAnswerOnIncomingCallInQueue() As String
    Public vstrCallerIdAnswerOnIncomingCallInQueue() As String
    Public vstrCallerNameAnswerOnIncomingCallInQueue() As String
    Public varNameClientDialAttempt() As String
    Public varStatusClientDialAttempt() As String
    Public varGroupClientDialAttempt() As String
    Public vArrayVoiceMessagesRingingStart() As String
    Public vArrayVoiceMessagesOnHold() As String
    ''' <summary>
    ''' Each element of a Boolean array reads False after ReDim, so a line whose flag was never
    ''' written reads the same as one that was cleared on purpose.
    ''' </summary>
    Public vArrayboolCustomerDisconnectedCall() As Boolean
    Public vArrayStartDialAttempt() As Date
    Public vArrayEndDialAttempt() As Date
    ''' <summary>
    ''' Customer details kept per line as Strings, including those named for dates and orders.
    ''' String comparison goes character by character, so "10" sorts before "9"; any ordering by
    ''' number or date needs the text converted first.
    ''' </summary>
    Public varPDAddressClientCallingNow() As String
    Public varPDStateClientCallingNow() As String
    Public varPDCityClientCallingNow() As String
    Public varPDZipCodeClientCallingNow() As String
    Public varPDNextDateToCallClientCallingNow() As String
    Public varPDLastDateToCallClientCallingNow() As String
    Public varPDLastDateOrderClientCallingNow() As String
    Public varPDLastItemOrderClientCallingNow() As String
    Public varPDLastRxOrderClientCallingNow() As String
    Public varPDLastStoreOrderClientCallingNow() As String
    Public varPDLastTrackIdOrderClientCallingNow() As String
    Public vvarPDClientEmailCallingNow() As String
    Public vvarPDClientFaxCallingNow() As String
    Public vvarPDClientContactCallingNow() As String
    ''' <summary>
    ''' Attachment names as an array that stays Nothing until ReDim or assignment. UBound on Nothing
    ''' throws ArgumentNullException, so code counting attachments has to check for Nothing first; a
    ''' ReDim to bound 2 gives three slots.
    ''' </summary>
    Public vstrArrayEmailAtachment() As String

    ''' <summary>
    ''' A single Date for the whole process, not an array like the per-line IVR fields that follow;
    ''' every line shares this one appointment time.
    ''' </summary>
    Public vgDateTimeAppointment As Date
    ''' <summary>
    ''' Custom IVR state kept per line: the Boolean arrays record stage flags and the Integer arrays
    ''' hold timeout limits and the counters measured against them. All of them are Nothing until
    ''' ReDim and then False or 0, so each must be sized to the line count before any element is
    ''' read.
    ''' </summary>
    Public vgboolProccessCompletedCustomIvr() As Boolean
    Public vgboolProccessAbortedCustomIvr() As Boolean
    Public vgboolProccessStoppedByAgentCustomIvr() As Boolean
    Public vgboolProccessAbortedCloseLineCustomIvr() As Boolean
    Public vgboolGoodByeCustomIvr() As Boolean
    Public vgboolTimeoutCustomIvr() As Boolean
    Public vgboolPlayingWaveCustomIvr() As Boolean
    Public vgboolStartCustomIvr() As Boolean
    Public vgboolStartWelcomeCustomIvr() As Boolean
    Public vgboolStoppedWelcomeCustomIvr() As Boolean
    ''' <summary>
    ''' Limits and counters come in pairs, such as vintTimeOutCustomIvr with
    ''' vintCounterTimeOutCustomIvr and the good-bye and invalid-data pairs below. After ReDim both
    ''' sides read 0, so a counter-reaches-limit test is met at once until the limit is loaded.
    ''' </summary>
    Public vintTimeOutCustomIvr() As Integer
    Public vintCounterTimeOutCustomIvr() As Integer
    Public vintCounterGoodByeOnTimeOutCustomIvr() As Integer
    Public vintTimeForGoodByeOnTimeOutCustomIvr() As Integer
    Public vintTimeOutInvalidDataCustomIvr() As Integer
    Public vintCounterTimeOutInvalidDataCustomIvr() As Integer
    Public vgboolStartOrderNumberCustomIvr() As Boolean
    Public vgboolStartExpirationDateCustomIvr() As Boolean
    Public vgboolStartCvvCustomIvr() As Boolean
    ''' <summary>
    ''' One order number per line, separate from the single String fields
    ''' vgstrCreditCardNumberVisaIvr and the other VisaIvr scalars further down, which hold one
    ''' value for the whole process.
    ''' </summary>
    Public vgstrOrderNumberCustomIvr() As String
    Public vgboolOrderNumberCustomIvrValidated() As Boolean
    Public vgboolOrderNumberCustomIvrInvalid() As Boolean
    Public vgboolExpirationDateCustomIvrValidated() As Boolean
    Public vgboolCvvCustomIvrValidated() As Boolean
    ''' <summary>
    ''' Typed Date despite the vstr prefix; assigning text converts it with the current culture, and
    ''' text that is not a date throws InvalidCastException under Option Strict Off.
    ''' </summary>
    Public vstrDefinedfieldCurrentDateValueOrderUserDefinedDate As Date
    ''' <summary>
    ''' Inbound and outbound auto-start windows as Date pairs, all starting at DateTime.MinValue. A
    ''' window only encloses real times when its init date is no later than its end date; with both
    ''' at MinValue, no current time falls inside.
    ''' </summary>
    Public vdteAutoStartInitDateSurveyCampaignInbound As Date
    Public vdteAutoStartEndDateSurveyCampaignInbound As Date
    Public vdteAutoStartInitDateSurveyCampaignOutbound As Date
    Public vdteAutoStartEndDateSurveyCampaignOutbound As Date
    'EVVITIX MULTIPLES STATIONS VARIABLES for ODBC
    Public gStrLocationIDConnStringAto() As String
    ''' <summary>
    ''' If entries are matched by position with gStrLocationIDConnStringAto, element i here belongs
    ''' to location i only while both arrays are ReDimmed and filled together; resizing one without
    ''' the other breaks that pairing.
    ''' </summary>
    Public gStrConnectionStringAto() As String

    ''' <summary>
    ''' Per-line copies of incoming-call flags that also exist as single Booleans further down, such
    ''' as vboolExitIncomingcallPopupRingingStop and vgboolPDIncomingcallDetectedTimerStarted.
    ''' Writing an array element does not change the scalar of the same name, and writing the scalar
    ''' does not change any element.
    ''' </summary>
    Public vboolArrExitIncomingcallPopupRingingStop() As Boolean
    Public vgboolArrPDIncomingcallDetectedTimerStarted() As Boolean
    Public vgboolArrPDIncomingcallDetectedTimerStartedLocal() As Boolean
    Public vgboolArrPDIncomingcallProcessingTimerStarted() As Boolean
    Public vgboolArrPDIncomingcallProcessingTimerStartedLocal() As Boolean
    Public vboolArrPDIncomingcallDetectedDialogBoxLoaded() As Boolean
    Public vgboolArrPDIncomingcallProccessedTimerStarted() As Boolean
    Public vgboolArrPDIncomingcallProccessedTimerStartedLocal() As Boolean
    Public vgboolArrPDIncomingcallDetectedTimerNotifying() As Boolean
    Public vgboolArrPDIncomingcallDetectedTimerNotifyingBack() As Boolean
    Public vgboolArrCICIncomingcallDetectedTimerWaitForResponse() As Boolean
    Public vgboolArrPDIncomingcallDetectedTimerAnswerCall() As Boolean
    Public vgboolArrPDIncomingcallDetectedTimerRejectCall() As Boolean
    Public vgboolArrPDIncomingcallDetectedTimerRemoteAttendedCall() As Boolean

    ''' <summary>
    ''' Long fields, so they hold any 32-bit unsigned value without overflow; 4,294,967,295 fits
    ''' here but would throw OverflowException if stored in an Integer.
    ''' </summary>
    Public MyEventMakeCalldwParam2 As Long
    Public MyEventDropCalldwParam2 As Long
    Public MyEventMDevStateRingingdwParam3 As Long

    ''' <summary>
    ''' A Long variable, so it can change at run time; it starts at 0 only because it has no
    ''' initializer.
    ''' </summary>
    Public vglobalPhoneLenghtToDial As Long
    ''' <summary>
    ''' Logoff, callback reminder and callback progress each keep a Count and a Total as Long, all
    ''' starting at 0. A remaining value derived as Total minus Count gives 180 for Total 300 and
    ''' Count 120, and goes negative once Count passes Total.
    ''' </summary>
    Public varTimeCountForLogoffTimer As Long
    Public varTimeTotalForLogoffTimer As Long

    Public varTimeCountForCallBackRemainder As Long
    Public varTimeTotalForCallBackRemainder As Long

    Public varTimeCountForCallBackProgress As Long
    Public varTimeTotalForCallBackProgress As Long

    ''' <summary>
    ''' Separate ringing values for the main line and the queue line; both are Long and start at 0.
    ''' </summary>
    Public varRingingIncomingCall As Long
    Public varRingingIncomingCallQueue As Long

    ''' <summary>
    ''' The count of selected items is a single Long, while the item arrays below are separate and
    ''' unsized. The count does not resize them, so they must each be ReDimmed to cover it:
    ''' zero-based slots for a count of 3 need ReDim arr(2), giving indices 0 to 2.
    ''' </summary>
    Public gAvarConstItmSelectedCount As Long
    Public gAvarConsItmSelectedItemId() As String
    Public gAvarConsItmSelectedItemDs() As String
    Public gAvarConsItmSelectedItemUnitMs() As String
    ''' <summary>
    ''' Quantities, prices and totals are Double, so sums carry binary rounding: 0.1 + 0.2 gives
    ''' 0.30000000000000004. A total compared for equality with a stored or printed amount needs
    ''' Math.Round to two places first.
    ''' </summary>
    Public gAvarConsItmSelectedItemQty() As Double
    Public gAvarConsItmSelectedItemPrc() As Double
    Public gAvarConsItmSelectedItemSh() As Double
    Public gAvarConsItmSelectedItemTt() As Double
    Public gAvarConsItmSelectedItemDoss() As String
    Public gAvarConsItmSelectedItemRxCd() As String
    Public gAvarConsItmSelectedItemRxNm() As String
    Public gAvarConsItmSelectedItemFm() As String
    Public gAvarConsItmSelectedItemCst() As Double
    Public gAvarConsItmSelectedItemMgend() As Double
    Public gAvarConsItmSelectedItemMgenp() As Double
    Public gAvarConsItmSelectedItemTtCst() As Double
    Public gAvarConsItmSelectedItemTtBen() As Double
    Public gAvarConsItmSelectedItemTtPBen() As Double
    ''' <summary>
    ''' Boolean item flags and String item texts in the same group; after ReDim they read False and
    ''' Nothing, so an element that was never set for an item looks the same as one set to False or
    ''' left blank.
    ''' </summary>
    Public gAvarConsItmSelectedItemFreeSh() As Boolean
    Public gAvarConsItmSelectedItemTst() As Double
    Public gAvarConsItmSelectedItemTtBenSlsm() As Double
    Public gAvarConsItmSelectedItemTtPBenSlsm() As Double
    Public gAvarConsItmSelectedTableName() As String
    Public gAvarConsItmSelectedDaysToRefill() As String
    Public gAvarConsItmSelectedDaysToCallBack() As String
    Public gAvarConsItmSelectedRxFreeShDefault() As Boolean
    Public gAvarConsItmSelectedItemTtTax() As Double
    Public gAvarConsItmSelectedItemTtTaxPyament() As Boolean
    Public gAvarConsItmSelectedItemTtTaxIncluded() As Boolean
    Public gAvarConsItmSelectedItemTtTaxPlan() As String


    '---------------------------------------------
    'LOGIN PROGRAM MODULO DE MACHOTO
    '---------------------------------------------
    'VARIABLES DE SESSION USUARIO GENERAL
    Public boolvarAdministradorGeneral As Boolean
    ''' <summary>
    ''' Login session state for the current user. The Nivel fields are Integers, separate from the
    ''' Boolean flags; boolLoginUser and the other initialized flags start False, so until login
    ''' code runs each of these reads False.
    ''' </summary>
    Public vartxtNombreUsuarioGeneralLogiado As String
    Public vartxtNivelUsuarioGeneralLogiado As Integer
    Public vartxtNivelUsuarioLogiadoModulos As Integer
    Public boolvarUsuarioEspecial As Boolean
    Public boolLoginUser As Boolean = False
    'AL AGREGAR UNA APLICACION NECESITAMOS DECIR SI SE PUEDE VER O NO CIERTAS    OPCIONES DEL MENU
    Public boolLoginUserShowMenu As Boolean = False

    Public boolLoginNivelAutorizado As Boolean = False
    Public m_vstrDefaulCitySelected As String = ""
    ''' <summary>
    ''' Integer despite the bool prefix. Under Option Strict Off assigning True stores -1 and False
    ''' stores 0, so a test for 1 would not match a value that was set from True.
    ''' </summary>
    Public boolVarLoginNivel As Integer = 0
    Public boolVarLoginGarantizado As Boolean = False
    Public boolLoginModulos As Boolean = False
    Public boolUploadedTempList As Boolean = False
    'POLICY VARIABLES
    Public vboolPolicyEnabledDisplayClientDeliveryZone As Boolean = True
    Public vboolPolicyEnabledDisplayClientLastOrderType As Boolean = True
    Public vboolPolicyEnabledDisplayClientThirdAddress As Boolean = True
    Public vboolPolicyEnabledDisplayExtendedContactPhone As Boolean = False
    Public vboolPolicyEnabledUpdateSalesOrder As Boolean = False
    Public m_vboolPolicyEnabledForcedChoiceList As Boolean = False
    Public m_vboolPolicyEnabledSubPosOptionWebIntegreation As Boolean = False
    Public m_vintPolicySubPosOptionWebIntegreation As Integer = 0
    ''' <summary>
    ''' The default mode is the String "NEW". A comparison with = follows the project's Option
    ''' Compare setting, which this module does not state, so whether "new" matches depends on that
    ''' setting.
    ''' </summary>
    Public m_vstrPolicyDefaultSalesOrderMode As String = "NEW"
    Public m_vboolPolicyEnabledAlwaysAskForFutureOrderMode As Boolean = False
    ''' <summary>
    ''' Starts at 9, not 0 like most integer policy values here, so a value of 0 cannot be taken to
    ''' mean this setting was never loaded.
    ''' </summary>
    Public m_gvintPolicyWebIPOSOnlineInterfaceInUse As Integer = 9
    Public m_gvboolPolicyEnabledApplyDeliveryChargesByOrderType As Boolean = False
    Public m_gvstrPolicyDeliveryChargesOrderTypeToApply As String = ""
    Public m_gvboolPolicyEnabledApplyOrderTypeCharges As Boolean = False
    Public m_gvboolPolicyEnabledSimplePaymentMode As Boolean = False
    Public m_gvboolPolicyEnabledBluePayPaymentProccess As Boolean = False
    Public m_gvboolPolicyEnabledBluePayGetPaymentResponse As Boolean = False
    Public m_gvboolPolicyDisableCashPayment As Boolean = False
    Public m_gvboolPolicyEnabledApplyTaxByStore As Boolean = False
    Public m_gvboolPolicyEnabledApplyStoreFilterByAgent As Boolean = False
    Public m_gvboolPolicyEnabledUseBluePayLocalURL As Boolean = False
    Public m_vstrPolicyPromoCategoryPath As String = ""
    Public m_vboolPolicyEnabledDisplayTaxID As Boolean = False
    Public m_vboolPolicyEnabledShowPaymentChangeOptions As Boolean = False
    Public m_vboolPolicyEnabledShowPaymentChangeOptionsAsProduct As Boolean = False
    Public m_vboolPolicyEnabledShowPaymentCreditCardOptions As Boolean = False
    Public m_vboolPolicyEnabledSendPaymentOptionAsProduct As Boolean = False
    Public m_vboolPolicyEnabledShowPaymentCashOptions As Boolean = False
    Public m_vboolPolicyEnabledAllowEditOrders As Boolean = False
    Public m_vboolPolicyEnabledBlockClosingOpenChoices As Boolean = False
    Public m_vboolPolicyEnabledFiscalDocuments As Boolean = False
    Public m_vboolPolicyDisableeCheckPaymentOption As Boolean = False
    Public m_vboolPolicyEnabledFiscalTaxFree As Boolean = False
    Public m_vboolPolicyEnabledSameDayFutureOrder As Boolean = False
    Public m_vboolPolicyEnabledItemDescriptionWordWrap As Boolean = False
    ''' <summary>
    ''' Eight numbered payment comment strings, and below them eight numbered custom-amount request
    ''' types, are separate fields rather than arrays. Choosing one by number needs a Select Case or
    ''' similar, and adding a ninth means a new field plus every branch that reads it.
    ''' </summary>
    Public m_vstrPolicyPaymentMethodComment As String = ""
    Public m_vstrPolicyPaymentMethodComment2 As String = ""
    Public m_vstrPolicyPaymentMethodComment3 As String = ""
    Public m_vstrPolicyPaymentMethodComment4 As String = ""
    Public m_vstrPolicyPaymentMethodComment5 As String = ""
    Public m_vstrPolicyPaymentMethodComment6 As String = ""
    Public m_vstrPolicyPaymentMethodComment7 As String = ""
    Public m_vstrPolicyPaymentMethodComment8 As String = ""
    Public m_vboolPolicyClientMicrosNewDefault As Boolean = False
    Public m_vintPolicyEnabledRequestTypeCustomAmount1 As Integer = 0
    Public m_vintPolicyEnabledRequestTypeCustomAmount2 As Integer = 0
    Public m_vintPolicyEnabledRequestTypeCustomAmount3 As Integer = 0
    Public m_vintPolicyEnabledRequestTypeCustomAmount4 As Integer = 0
    Public m_vintPolicyEnabledRequestTypeCustomAmount5 As Integer = 0
    Public m_vintPolicyEnabledRequestTypeCustomAmount6 As Integer = 0
    Public m_vintPolicyEnabledRequestTypeCustomAmount7 As Integer = 0
    Public m_vintPolicyEnabledRequestTypeCustomAmount8 As Integer = 0
    ''' <summary>
    ''' Records which numbered request type is active as an Integer starting at 0; it does not copy
    ''' the value of that type, which stays in its own numbered field.
    ''' </summary>
    Public m_vintPolicyEnabledRequestTypeCustomAmountSelected As Integer = 0
    Public m_vdblCustomAmountSelected As Double = 0
    Public m_vdblCustomAmountPercent As Double = 0
    Public m_vintCustomAmountType As Integer = 0
    Public m_vboolApplyFixedCustomDiscount As Boolean = False
    Public m_vstrPolicyUserDisplayNameComment As String = ""
    Public m_vboolPolicyEnabledSendPaymentMethodAsComment As Boolean = False
    Public m_vboolPolicyEnabledUserNameAsComment As Boolean = False
    Public m_vboolPolicyEnabledAutoBringThirdPartyContactLookup As Boolean = False
    Public m_vboolPolicyEnabledSumTipToGranTotal As Boolean = False
    Public m_vboolPolicyEnabledBackupLogFileOnServer As Boolean = False
    ''' <summary>
    ''' Backup log settings: a timer count starting at 0 and an hour field starting at 9, both
    ''' Integers. The count changes as code runs while the hour stays fixed unless configuration
    ''' writes it.
    ''' </summary>
    Public m_vintPolicyBackupLogFileTimerCount As Integer = 0
    Public m_vintPolicyBackupLogFileTimeExactInHour As Integer = 9
    Public m_vboolPolicyEnabledSendASOrderStatusEmailNotification As Boolean = False
    Public m_vboolPolicyEnabledUseGeneralDiscount As Boolean = False
    Public m_vboolPolicyEnabledC2kFutureOrderOnPixelPoint As Boolean = False
    Public m_vboolPolicyEnabledUseDefaultCityOnGoogleAutoComplete As Boolean = False
    ''' <summary>
    ''' Starts True, unlike the policy flags around it, so the behaviour it controls is on until
    ''' configuration sets it False.
    ''' </summary>
    Public m_gvboolPolicySetAutoAuthorizationKey As Boolean = True
    Public m_gvboolPolicyEnabledPlayOutBoundRingTone As Boolean = False
    Public m_gvboolPolicyEnabledFixedPriceOnCustomNotes As Boolean = False
    Public m_gvintPolicyThirdpartyPaymentGatewayType As Integer = 0

    Public m_gvstrServicesChargeDescript As String = ""
    Public m_vstrServiceChargeObjNum As String = ""
    Public m_vstrServiceChargeType As String = ""
    ''' <summary>
    ''' The charge amount or percent is stored as a String, unlike m_vdblServiceAmountSet. CDbl
    ''' follows the current culture: under en-US "2,5" reads as 25 because the comma is a group
    ''' separator, while a culture with a decimal comma reads 2.5.
    ''' </summary>
    Public m_vstrServiceChargeAmountPrcnt As String = ""
    Public m_vdblServiceAmountSet As Double = 0
    Public m_vboolProccessFixedPriceOnCustomNotes As Boolean = False
    Public m_vboolProccessingCustomNoteOrProduct As Boolean = False

    'blue pay
    Public m_gvstrCompanyProfileConceptName As String = ""
    ''' <summary>
    ''' Start of a hosted payment-form address, already percent-encoded. It ends with the CUSTOM_ID=
    ''' key, so the value placed after it in the final string becomes that parameter's value.
    ''' </summary>
    Public m_gvstrBluePayLocalUrlStart As String = "https://secure.bluepay.com/interfaces/shpf?SHPF_FORM_ID=mobileform01&SHPF_ACCOUNT_ID=YOUR_ACCOUNT_ID&SHPF_TPS_DEF=SHPF%5FFORM%5FID%20SHPF%5FACCOUNT%5FID%20DBA%20TAMPER%5FPROOF%5FSEAL%20AMEX%5FIMAGE%20DISCOVER%5FIMAGE%20TPS%5FDEF%20TPS%5FHASH%5FTYPE%20SHPF%5FTPS%5FDEF%20SHPF%5FTPS%5FHASH%5FTYPE%20REBILLING%20REB%5FCYCLES%20REB%5FAMOUNT%20REB%5FEXPR%20REB%5FFIRST%5FDATE&SHPF_TPS_HASH_TYPE=HMAC%5FSHA512&SHPF_TPS=YOUR_TPS_HASH&MODE=LIVE&TRANSACTION_TYPE=AUTH&DBA=Example%20Pizza%20Company&AMOUNT=&TAMPER_PROOF_SEAL=YOUR_TAMPER_PROOF_SEAL&CUSTOM_ID="
    ''' <summary>
    ''' Kept as a String and joined as text, so it reaches the address exactly as written. It is not
    ''' percent-encoded on the way, which only works while it holds characters that need no
    ''' escaping.
    ''' </summary>
    Public m_gvstrBluePayLocalUrlValue1 As String = "190719213610475"
    ''' <summary>
    ''' Begins with &amp;, so it separates the CUSTOM_ID value from the CUSTOM_ID2 key when the
    ''' pieces are joined in declaration order: Start, Value1, Param2, Value2, End.
    ''' </summary>
    Public m_gvstrBluePayLocalUrlParam2 As String = "&CUSTOM_ID2="
    ''' <summary>
    ''' The CUSTOM_ID2 value, joined as text right after Param2 and before End.
    ''' </summary>
    Public m_gvstrBluePayLocalUrlValue2 As String = "1"
    ''' <summary>
    ''' Closing parameters, starting with &amp; so they follow Value2 directly. The nested redirect
    ''' address inside is encoded twice, which shows as %25 sequences; an edit must keep that double
    ''' encoding, or the nested address decodes wrongly.
    ''' </summary>
    Public m_gvsstrBluePayLocalUrlEnd As String = "&REBILLING=0&REB_CYCLES=&REB_AMOUNT=&REB_EXPR=&REB_FIRST_DATE=&AMEX_IMAGE=amex%2Egif&DISCOVER_IMAGE=discvr%2Egif&REDIRECT_URL=https%3A%2F%2Fsecure%2Ebluepay%2Ecom%2Finterfaces%2Fshpf%3FSHPF%5FFORM%5FID%3Dmobileresult01%26SHPF%5FACCOUNT%5FID%3DYOUR_ACCOUNT_ID%26SHPF%5FTPS%5FDEF%3DSHPF%255FACCOUNT%255FID%2520SHPF%255FFORM%255FID%2520RETURN%255FURL%2520DBA%2520AMEX%255FIMAGE%2520DISCOVER%255FIMAGE%2520SHPF%255FTPS%255FDEF%2520SHPF%255FTPS%255FHASH%255FTYPE%26SHPF%5FTPS%5FHASH%5FTYPE%3DHMAC%255FSHA512%26SHPF%5FTPS%3DYOUR_TPS_HASH%26RETURN%5FURL%3D%26DBA%3DExample%2520Pizza%2520Company%26AMEX%5FIMAGE%3Damex%252Egif%26DISCOVER%5FIMAGE%3Ddiscvr%252Egif&TPS_DEF=MERCHANT%20APPROVED%5FURL%20DECLINED%5FURL%20MISSING%5FURL%20MODE%20TRANSACTION%5FTYPE%20TPS%5FDEF%20TPS%5FHASH%5FTYPE%20REBILLING%20REB%5FCYCLES%20REB%5FAMOUNT%20REB%5FEXPR%20REB%5FFIRST%5FDATE&TPS_HASH_TYPE=HMAC%5FSHA512&CARD_TYPES=vi%2Dmc%2Ddi%2Dam"

    ''' <summary>
    ''' A single Boolean for the whole process; once set, it stays set until some code clears it,
    ''' since no initializer runs again.
    ''' </summary>
    Public m_gvboolTokenSelectedFromCustomerList As Boolean = False

    'Variable drill down for stores and booked of orders
    Public m_gvstrStoreSelectedToFilterByAgent As String = ""
    'Variable drill down for stores and booked of orders Local view
    Public m_gvstrStoreSelecterLocal As String = ""

    ''' <summary>
    ''' A plain flag starting False; it is not reset by the module, so it keeps its last value
    ''' across orders unless cleared.
    ''' </summary>
    Public m_gvboolAddPizzaItemsModifierPixelFeature_CodeMainDone As Boolean = False

    ''' <summary>
    ''' The only paging flag that starts True; the four feature-specific paging flags below all
    ''' start False.
    ''' </summary>
    Public m_gvboolPolicyEnabledFilterProductsByPages As Boolean = True
    Public m_gvboolEnabledUsePagesByCategoriesToFilterProducts As Boolean = False
    ''' <summary>
    ''' Each paging mode keeps its own current, next and total page Integers plus String filters for
    ''' the menu, category, size, question, combo or modifier in force. The modes share none of
    ''' these, so moving pages in one leaves the others where they were.
    ''' </summary>
    Public m_gvintCurrentProductPagesByCategory As Integer = 0
    Public m_gvintNextProductPagesByCategory As Integer = 0
    Public m_gvintTotalProductPagesByCategory As Integer = 0
    Public m_gvstrCurrentMenu_filterNextBack As String = ""
    Public m_gvstrCurrentCategory_filterNextBack As String = ""
    Public m_gvstrCurrentSize_filterNextBack As String = ""

    ''' <summary>
    ''' A single Integer recording which of menu option, forced choice or combo processing is
    ''' running; only its starting value of 0 is set here.
    ''' </summary>
    Public m_gvintProccessingMenuOptionOrForcedChoiceOrCombo As Integer = 0
    Public m_gvboolEnabledUsePagesByForcedQuestionsToFilterProducts As Boolean = False
    Public m_gvintCurrentProductPagesByForceChoiec As Integer = 0
    Public m_gvintNextProductPagesByForceChoiec As Integer = 0
    Public m_gvintTotalProductPagesByForceChoiec As Integer = 0
    Public m_gvstrCurrentQuestion_filterNextBack As String = ""

    Public m_gvboolEnabledUsePagesByComboMealToFilterProducts As Boolean = False
    Public m_gvintCurrentProductPagesByComboMeal As Integer = 0
    Public m_gvintNextProductPagesByComboMeal As Integer = 0
    Public m_gvintTotalProductPagesByComboMeal As Integer = 0
    Public m_gvstrCurrentComboMeal_filterNextBack As String = ""

    Public m_gvboolEnabledUsePagesByModifiersToFilterProducts As Boolean = False
    Public m_gvintCurrentProductPagesByModifiers As Integer = 0
    Public m_gvintNextProductPagesByModifiers As Integer = 0
    Public m_gvintTotalProductPagesByModifiers As Integer = 0
    Public m_gvstrCurrentModifiers_filterNextBack As String = ""

    'POLICY VARIABLES
    Public m_vstrWebPrinterOrderHeader As String = ""
    ''' <summary>
    ''' Header, details, customer info and response of a printed web order are kept as separate
    ''' Strings, alongside the single m_vStrWebPrinterOrderString. Filling the parts does not build
    ''' that string, and building it does not fill the parts.
    ''' </summary>
    Public m_vstrWebPrinterOrderDetails As String = ""
    Public m_vstrWebPrinterOrderCustomerInfo As String = ""
    Public m_vstrWebPrinterOrderResponse As String = ""
    Public m_vboolEnabledWebOrderPrinter As Boolean = False
    Public m_vboolEnabledOnlyWebPrinterResponse As Boolean = False
    ''' <summary>
    ''' Sent and Received are independent flags, both False at start, so any state where one is True
    ''' and the other False lasts until code writes the second.
    ''' </summary>
    Public m_vboolWebPrinterOrderSent As Boolean = False
    Public m_vboolWebPrinterOrderReceived As Boolean = False
    Public m_vStrWebPrinterOrderString As String = ""
    ''' <summary>
    ''' Delivery and extra charges as Double, starting at 0; added to a Double subtotal they carry
    ''' the same binary rounding as other amounts here.
    ''' </summary>
    Public m_vdblDeliveryChargeTotal As Double = 0
    Public m_vdblHandsFeetCharge As Double = 0

    ''' <summary>
    ''' Set to Now when the module's initializer runs, which is the first time any member of this
    ''' module is touched, not at the start of each business day. It keeps that moment, even past
    ''' midnight, until code assigns it again.
    ''' </summary>
    Public m_dteBusinessDateBatch As Date = Now
    Public m_gintvarAlohaItemPriceLeveType As Integer = 0
    Public m_gintvarAuthorizationType As Integer = 0

    ''' <summary>
    ''' Dialer and monitoring switches, all False or 0 at start. They are plain fields with no
    ''' notification, so a form that caches one of them will not see a later change unless it reads
    ''' the field again.
    ''' </summary>
    Public vgboolDialerRegisterOnline As Boolean = False
    Public vgboolAllowNewSurveyCampaign As Boolean = False
    Public vgintNewSurveyCampaignType As Integer = 0
    Public vboolDialerNoActionTimeZone As Boolean = False
    Public vboolDialPadOnDishOrderFormCalledFrom As Integer = 0
    Public vboolStationMonitorFilled As Boolean = False
    Public vboolTimerStationFreeRunning As Boolean = False
    Public vboolActivateAutoCampaignThreadRunning As Boolean = False
    ''' <summary>
    ''' Cloud and local database switches are two separate Booleans, so both can be True or both
    ''' False at the same time; nothing in this module makes them exclusive.
    ''' </summary>
    Public m_vboolEnabledSQLAzureDbCloud As Boolean = False
    Public m_vboolEnabledSQLAzureDbLocal As Boolean = False
    Public m_vboolEnabledShowAllACD As Boolean = False
    Public m_vboolEnabledShowACDInsteadOfNameMonitoring As Boolean = False
    Public m_vboolEnabledVoidPOSOrderOnCancellation As Boolean = False
    'Local SIP account of [CustomSIPAccount], used instead of the agent's account when enabled
    Public m_gboolEnabledUseLocalSIPCustomAccount As Boolean = False
    ''' <summary>
    ''' Four strings making up one local SIP login: user id, password, authorized user id and
    ''' display name. They are set one by one, so a reader in between sees a mix of old and new
    ''' values.
    ''' </summary>
    Public m_gstrLocalCustomVoIpSipLoginUserId As String = ""
    Public m_gstrLocalCustomVoIpSipPassword As String = ""
    Public m_gstrLocalCustomVoIpSipAuthorizedUserId As String = ""
    Public m_gstrLocalCustomVoIpSipDisplayName As String = ""
    Public m_gvstrGoogleApiKey As String = ""

    ''' <summary>
    ''' Fiscal sales-type and price-type codes as Integers starting at 0; the Integer values
    ''' themselves carry the meaning, and no names for them are declared here.
    ''' </summary>
    Public v_gintPixelFiscalSalesTypeDelivery As Integer = 0
    Public v_gintPixelFiscalSalesTypeTakeOut As Integer = 0
    Public v_gintPixelProductPriceType As Integer = 0

    ''' <summary>
    ''' A single Integer row position starting at 0, which is also the first valid grid row, so 0
    ''' alone does not show whether a row was picked.
    ''' </summary>
    Public gridfilaFactura As Integer = 0
    'Working Database variables
    Public m_gvSTRWorkingDatabase_SQLServer_DSNname As String = ""
    ''' <summary>
    ''' Working and cloud DSN name, user and password triples. Each part is its own String, so
    ''' changing one DSN name does not carry its user or password along.
    ''' </summary>
    Public m_gvSTRWorkingDatabase_SQLServer_DSNuid As String = ""
    Public m_gvSTRWorkingDatabase_SQLServer_DSNpwd As String = ""
    Public m_gvSTRDBCloudDatabase_SQLServer_DSNname As String = ""
    Public m_gvSTRDBCloudDatabase_SQLServer_DSNuid As String = ""
    Public m_gvSTRDBCloudDatabase_SQLServer_DSNpwd As String = ""
    ''' <summary>
    ''' Company defaults for station, menu, product, welcome message and name; the station number is
    ''' an Integer starting at 0 and the rest are Strings.
    ''' </summary>
    Public m_gvintCompanyDefaultStationnNo As Integer = 0
    Public m_gvstrCompanyDefaultMenuID As String = ""
    Public m_gvstrCompanyDefaultProdID As String = ""
    Public m_gvstrCompanyDefaultWelcomeMsg As String = ""
    Public m_gvstrCompanyDefaultCompanyName As String = ""
    Public m_gvSTRCompanyDBCloudDatabase_SQLServer_DSNname As String = ""
    Public m_gvSTRCompanyDBCloudDatabase_SQLServer_DSNuid As String = ""
    Public m_gvSTRCompanyDBCloudDatabase_SQLServer_DSNpwd As String = ""
    ''' <summary>
    ''' Integer switches for the working database; each starts at 0, and the module does not
    ''' restrict them to 0 and 1, so any integer can be stored.
    ''' </summary>
    Public m_gvintWorkingDatabaseType_SQLServer_InitFile As Integer = 0
    Public m_gvintWorkingDatabaseType_SQLServer_Access As Integer = 0
    Public m_gvintWorkingStoreProc_SQLServer_Enabled As Integer = 0
    Public m_gvintWorkingDatabaseType_SQLServer_ConnectionType As Integer = 0
    ''' <summary>
    ''' The connection index and state are separate Integers starting at 0; 0 is also the first
    ''' index of a zero-based collection, so the index alone does not show whether a connection was
    ''' chosen.
    ''' </summary>
    Public m_gvintCompanyDSNOdbcConnIndex As Integer = 0
    Public m_gvintCompanyDSNOdbcConnState As Integer = 0
    Public m_gvboolCompanyEnabledSendPixelGroupNum As Boolean = False
    Public m_gvboolDialerInitializedOnLine As Boolean = False

    ''' <summary>
    ''' Global database user, password, DSN, provider and name as separate Strings, independent of
    ''' the working and cloud triples above; filling one set does not fill the other.
    ''' </summary>
    Public m_gstrGlobalDBUserId As String = ""
    Public m_gstrGlobalDBUserPWD As String = ""
    Public m_gstrGlobalDBDSN As String = ""
    Public m_gstrGlobalDBProvider As String = ""
    Public m_gstrGlobalDBName As String = ""

    'CAPTURE ITEM NOT FOUND IN MENU VARIABLES AND SYSTEM PRODUCT ID
    Public m_gvstrProductCodeIdOutofSalesLocation As String = ""
    ''' <summary>
    ''' Code, name, note and location of a product that is out of its sales location, kept as four
    ''' Strings that are written one at a time.
    ''' </summary>
    Public m_gvstrProductNameOutofSalesLocation As String = ""
    Public m_gvstrProductNoteOutofSalesLocation As String = ""
    Public m_gvstrProductLocationOutofSalesLocation As String = ""

    'CHECK OUT IF ORDER TAKENT FROM AGENT DESKTOP APPLICATIONS
    Public m_vintOrderTypeSelectedFromAgentDesktop As Integer = 0
    ''' <summary>
    ''' A single search name shared for the whole process; a second search overwrites the first,
    ''' since there is no per-form copy.
    ''' </summary>
    Public m_gvstrGlobalNameSearchPhoneFromAgentDesktop As String = ""

    'CHECK OUT IF EVVITIX DIALER IS RUMNING SERVING AS CUSTOMER SERVICES CLIENT
    Public m_vintCallCenterDExProgramInitialized As Boolean = False

    'INI PARAMETERS VARIIBLES CALL PROGRESSIVE

    Public m_gstrParametersCallProgressive As String = ""
    ''' <summary>
    ''' Each dialer mode keeps its parameters, campaign, auto-start and licensed values as Strings.
    ''' Any yes/no or numeric meaning comes from text comparison, so "1", "True" and "Yes" are three
    ''' different values unless the reader converts them.
    ''' </summary>
    Public m_gstrParametersCallProgressiveCampaign As String = ""
    Public m_gstrParametersCallProgressiveAutoStart As String = ""
    Public m_gstrParametersCallProgressiveLicensed As String = ""
    'INI PARAMETERS VARIIBLES CALL PREDICTCTIVE
    Public m_gstrParametersCallPredictive As String = ""
    ''' <summary>
    ''' Same four string settings as the progressive group above, kept separately, so setting one
    ''' group leaves the other unchanged.
    ''' </summary>
    Public m_gstrParametersCallPredictiveCampaign As String = ""
    Public m_gstrParametersCallPredictiveAutoStart As String = ""
    Public m_gstrParametersCallPredictiveLicensed As String = ""

    'ADDING ACTIVATION KEY CORRESPONDING TO IP ADDRESS REGISTERED
    Public m_lstrActivationKeyMacAddressSelectedPreview As String = ""

    ''' <summary>
    ''' Integer switches starting at 0; nothing here limits them to 0 and 1.
    ''' </summary>
    Public m_gvintDisableOutBoundStatusonDialer As Integer = 0
    Public m_gvintAutoUnholdLineWhenlineclosed As Integer = 0

    'MULTI ITEM FIXED NOTES
    Public m_gvstrPixelCustomCommentCode As String = ""
    ''' <summary>
    ''' A single Boolean shared for the whole process, starting False; it keeps its last value
    ''' between orders until cleared.
    ''' </summary>
    Public m_gboolItemTouchedForDiscount As Boolean = False

    ''' <summary>
    ''' Eight numbered comment ids for fixed-amount notes as separate Strings, so selecting one by
    ''' number needs a branch per field rather than an index.
    ''' </summary>
    Public m_gvstrPixelCustomFixedAmountCommentId1 As String = ""
    Public m_gvstrPixelCustomFixedAmountCommentId2 As String = ""
    Public m_gvstrPixelCustomFixedAmountCommentId3 As String = ""
    Public m_gvstrPixelCustomFixedAmountCommentId4 As String = ""
    Public m_gvstrPixelCustomFixedAmountCommentId5 As String = ""
    Public m_gvstrPixelCustomFixedAmountCommentId6 As String = ""
    Public m_gvstrPixelCustomFixedAmountCommentId7 As String = ""
    Public m_gvstrPixelCustomFixedAmountCommentId8 As String = ""
    ''' <summary>
    ''' Two flags and an Integer describing fixed multi-item notes; the Integer starts at 0 and the
    ''' flags at False, and each is written on its own.
    ''' </summary>
    Public m_gvboolEnabledMultiItemsCustomFixedNotes As Boolean = False
    Public m_gvboolCustomFixedNotesFromProducts As Boolean = False
    Public m_vintMultiItemsFexedNoteActive As Integer = 0

    'PIXELS code kichen print
    Public m_gvstrPixelCodeKitchenCommentId1 As String = ""
    ''' <summary>
    ''' Four numbered kitchen comment ids as separate Strings, set independently of the fixed-amount
    ''' ids above.
    ''' </summary>
    Public m_gvstrPixelCodeKitchenCommentId2 As String = ""
    Public m_gvstrPixelCodeKitchenCommentId3 As String = ""
    Public m_gvstrPixelCodeKitchenCommentId4 As String = ""
    'PIXELS code voucher print
    Public m_gvstrPixelRNCCommentCode As String = ""
    ''' <summary>
    ''' Comment codes for printed vouchers, each its own String; the three change-amount codes are
    ''' distinct fields and are not derived from one another.
    ''' </summary>
    Public m_gvstrPixelNCFTypeCommentCode As String = ""
    Public m_gvstrPixelBarCommentCambio500 As String = ""
    Public m_gvstrPixelBarCommentCambio1000 As String = ""
    Public m_gvstrPixelBarCommentCambio2000 As String = ""
    Public m_gvstrGeneralApprovalItemNumber As String = ""

    'PIXELS Change for registration forms
    Public m_gvstrPixelBarCommentChangeForParam1 As String = ""
    ''' <summary>
    ''' Four numbered change-for parameters as separate Strings.
    ''' </summary>
    Public m_gvstrPixelBarCommentChangeForParam2 As String = ""
    Public m_gvstrPixelBarCommentChangeForParam3 As String = ""
    Public m_gvstrPixelBarCommentChangeForParam4 As String = ""

    'PIXELS Change notes i remove item DUPLICA CUOPON FREE
    Public m_gvstrPixelItemDuplicaPixelFree As String = ""

    ''' <summary>
    ''' State for copying a past order: a finding flag, a selected flag with the chosen order
    ''' number, and a copying flag. All start False or empty, and none clears the others when set.
    ''' </summary>
    Public m_gvboolFindingOrderCopyFromCustomerHistory As Boolean = False
    Public m_gvboolSelectedOrderCopyFromCustomerHistory As Boolean = False
    Public m_gvstrSelectedOrderNoFromCustomerHistory As String = ""
    Public m_gvboolCopyingOrderToCreateNew As Boolean = False


    'MICROS DRILL DOWWN MENU OPTIONS
    Public gvstrMicrosDbPath As String = ""
    ''' <summary>
    ''' Path, database name, DSN, user and password and two ids as Strings, with one enable switch
    ''' as an Integer starting at 0.
    ''' </summary>
    Public gvstrMicrosDbName As String = ""
    Public m_gvstrMicrosPOSDSN As String = ""
    Public m_gvstrMicrosPOSUID As String = ""
    Public m_gvstrMicrosPOSPWS As String = ""
    Public m_gvstrMicrosEXTCHECKID As String = ""
    Public m_gvstrMicrosOrderModeId As String = ""
    Public m_gvintMicrosEnabledIM As Integer = 0
    Public gvstrMicrosMenuOptionsluname1 As String = ""
    ''' <summary>
    ''' Nine numbered name, From and To triples. From and To are Integers, so a range of From 100 To
    ''' 199 tested with &gt;= and &lt;= covers 100 values including both ends, while a triple left
    ''' at 0 and 0 matches only the value 0.
    ''' </summary>
    Public gvintMicrosMenuOptionsluFrom1 As Integer = 0
    Public gvintMicrosMenuOptionsluTo1 As Integer = 0
    Public gvstrMicrosMenuOptionsluname2 As String = ""
    Public gvintMicrosMenuOptionsluFrom2 As Integer = 0
    Public gvintMicrosMenuOptionsluTo2 As Integer = 0
    Public gvstrMicrosMenuOptionsluname3 As String = ""
    Public gvintMicrosMenuOptionsluFrom3 As Integer = 0
    Public gvintMicrosMenuOptionsluTo3 As Integer = 0
    Public gvstrMicrosMenuOptionsluname4 As String = ""
    Public gvintMicrosMenuOptionsluFrom4 As Integer = 0
    Public gvintMicrosMenuOptionsluTo4 As Integer = 0
    Public gvstrMicrosMenuOptionsluname5 As String = ""
    Public gvintMicrosMenuOptionsluFrom5 As Integer = 0
    Public gvintMicrosMenuOptionsluTo5 As Integer = 0
    Public gvstrMicrosMenuOptionsluname6 As String = ""
    Public gvintMicrosMenuOptionsluFrom6 As Integer = 0
    Public gvintMicrosMenuOptionsluTo6 As Integer = 0
    Public gvstrMicrosMenuOptionsluname7 As String = ""
    Public gvintMicrosMenuOptionsluFrom7 As Integer = 0
    Public gvintMicrosMenuOptionsluTo7 As Integer = 0
    Public gvstrMicrosMenuOptionsluname8 As String = ""
    Public gvintMicrosMenuOptionsluFrom8 As Integer = 0
    Public gvintMicrosMenuOptionsluTo8 As Integer = 0
    Public gvstrMicrosMenuOptionsluname9 As String = ""
    Public gvintMicrosMenuOptionsluFrom9 As Integer = 0
    Public gvintMicrosMenuOptionsluTo9 As Integer = 0

    'FOR VOIP STATION REGISTERED
    Public m_vboolVoipStationRegisteredSuscessfull As Boolean = False

    'XML ODER INTERFACE MESSAGE ENVOLOPE

    Public m_vstrXmlOrderInterfaceHeader As String = ""
    ''' <summary>
    ''' Pieces of an XML envelope as separate Strings, declared in nesting order with Close fields
    ''' for N1, Body and the envelope. Joined as text, the closes must come in reverse order of
    ''' opening, N1 first, then Body, then the envelope, or the result is not well-formed XML.
    ''' </summary>
    Public m_vstrOrderInterfaceDocxmlHeader As String = ""
    Public m_vstrOrderInterfaceDocxmlEnvolope As String = ""
    Public m_vstrOrderInterfaceDocxmlEnvBody As String = ""
    Public m_vstrOrderInterfaceDocxmlEnvN1 As String = ""
    Public m_vstrOrderInterfaceDocxmlEnvRequester As String = ""
    Public m_vstrOrderInterfaceDocxmlEnvLicensed As String = ""
    Public m_vstrOrderInterfaceDocxmlEnvPass As String = ""
    Public m_vstrOrderInterfaceDocxmlEnvSubscriber As String = ""
    Public m_vstrOrderInterfaceDocxmlEnvN1Close As String = ""
    Public m_vstrOrderInterfaceDocxmlEnvBodyClose As String = ""
    Public m_vstrOrderInterfaceDocxmlEnvEnvolopeClose As String = ""
    Public m_vstrOrderInterfaceDocxmlUseVariables As String = ""

    ' CATEGORY WITH TYPE ITEM VARIABLES
    Public m_gvstrCategoryTypeItemsToAdd As Integer = 0
    ''' <summary>
    ''' A String setting next to the Integer m_gvstrCategoryTypeItemsToAdd; despite the prefix the
    ''' latter stores an Integer, so text assigned to it is converted and non-numeric text throws
    ''' InvalidCastException.
    ''' </summary>
    Public m_gvstrCategoryTypeOptional As String = ""


    ''' <summary>
    ''' Start, end and site pieces of a mapping address kept as Strings; they are joined by whatever
    ''' reads them, and none is encoded here.
    ''' </summary>
    Public m_gvstrLocationAddressMappingOnlineWeb As String = ""
    Public m_gvstrLocationAddressMappingOnlineWebStart As String = ""
    Public m_gvstrLocationAddressMappingOnlineWebEnd As String = ""
    Public m_gvstrLocationAddressMappingOnlineWebSite As String = ""

    'ALOHA INTEGRATION
    Public m_gvBoolAlohaPOSMunchAwayOnlineInterface As Boolean = False
    ''' <summary>
    ''' Two groups of five settings each, differing only in the interface name: an enabled flag, an
    ''' XML path, an order path, a send-by-web-services flag and its URL. The groups share no
    ''' values, so configuring one leaves the other at its defaults.
    ''' </summary>
    Public m_gvstrAlohaPOSMunchAwayOnlineInterfaceXmlPath As String = ""
    Public m_gvstrAlohaPOSMunchAwayOnlineInterfaceWsOrderPath As String = ""
    Public m_gvBoolAlohaPOSMunchAwayOnlineInterfaceSendByWebservices As Boolean = False
    Public m_gvstrAlohaPOSMunchAwayOnlineInterfaceUrlWebServices As String = ""
    Public m_gvBoolAlohaPOSSyreRioOnlineInterface As Boolean = False
    Public m_gvstrAlohaPOSSyreRioOnlineInterfaceXmlPath As String = ""
    Public m_gvstrAlohaPOSSyreRioOnlineInterfaceWsOrderPath As String = ""
    Public m_gvBoolAlohaPOSSyreRioOnlineInterfaceSendByWebservices As Boolean = False
    Public m_gvstrAlohaPOSSyreRioOnlineInterfaceUrlWebServices As String = ""

    ''' <summary>
    ''' A Boolean for the agent status, while the next field, despite its bool prefix, is a String.
    ''' </summary>
    Public m_gvboolEnabledUpdatedAgentStatusLiveMonitoring As Boolean = False
    ''' <summary>
    ''' Typed String, so using it as a condition converts the text at run time: "True" and "true"
    ''' both read True, while text such as "yes" throws InvalidCastException under Option Strict
    ''' Off.
    ''' </summary>
    Public m_gvboolEnabledUpdatedAgentIdleStatusLiveMonitoring As String = ""
    Public m_gvstrPixelPaymentMethodCreditCardTypeSelectedPOSOnline As String = ""
    Public m_gvstrPixelPaymentMethodCreditCardSelectedPOSOnline As String = ""
    Public m_gvstrPixelPaymentMethodSelectedPOSOnline As String = ""
    Public m_gvstrPixelPaymentMethodCreditCardTypeLinkPOSOnline As String = ""
    'CreditCardLink split at its commas
    Public m_ArraystrSelectedPaymentMethodCreditCardTypeLinkPOSOnline() As String
    ''' <summary>
    ''' A separate link string for cash, not split into an array like the credit-card link.
    ''' </summary>
    Public m_gvstrPixelPaymentMethodCashTypeLinkPOSOnline As String = ""
    ''' <summary>
    ''' Integer switches starting at 0; the price-source field is an Integer despite its str prefix.
    ''' </summary>
    Public m_gvintSendCreditCardInformationPOSOnline As Integer = 0
    Public m_gvintUpdateAnswerDurationCallStation As Integer = 0
    Public m_gvstrItemIntegrationMenuPriceFromListorMenu As Integer = 0
    Public m_gvstrEnabledSendCallerIDPortCom As String = ""

    ''' <summary>
    ''' An enable flag plus the order type as a String; the String is compared as text, so its exact
    ''' spelling and case matter to any comparison.
    ''' </summary>
    Public m_vgApplyTaxExceptionByOrderTypeEnabled As Boolean = False
    Public m_vgApplyTaxExceptionByOrderType As String = ""

    ''' <summary>
    ''' Each of these features keeps a total and a running counter as Integers starting at 0, so a
    ''' check of the counter against the total is already met before the total is loaded.
    ''' </summary>
    Public m_gvintTotalTimesUpdateOrderStatusWebSite As Integer = 0
    Public m_gvintCounterUpdateOrderStatusWebSite As Integer = 0
    Public m_gvboolShowLabelAddNewCustomer As Boolean = False
    Public m_gvintTimesLabelAddNewCustomer As Integer = 0
    Public m_gvintCounterLabelAddNewCustomer As Integer = 0
    Public m_gvstrCampaignCustomDataview As String = ""
    Public m_gvintRunningMenu_counter As Integer = 0
    Public vgboolPOSTimerWSEnabled As Boolean = False
    Public m_gvboolEnabledShowTrnasferCallScreenLog As Boolean = False
    Public m_gvintLoadEvviTixWsPOSClient As Integer = 0
    'TRUNCATE CALL ID DATA IN PHONE LCD
    Public m_gvintEnabledTruncateCallerIDinfo As Integer = 0
    ''' <summary>
    ''' Enable, length and type switches as Integers starting at 0. If truncation is enabled while
    ''' the length is still 0, a Left(text, 0) would return an empty string.
    ''' </summary>
    Public m_gvintLenghtTruncateCallerIDinfo As Integer = 0
    Public m_gvintTruncateTypeCallerIDinfo As Integer = 0
    ''' <summary>
    ''' The selected discount or charge is described by a finding flag, a filter, a name, an
    ''' apply-by text, a value, a type and an operation. The value is a Double despite its str
    ''' prefix, and the type is an Integer.
    ''' </summary>
    Public m_gvbooldSelectedDiscountChargeFinding As Boolean = False
    Public m_gvstrdSelectedDiscountChargeFindOpertionFilter As String = ""
    Public m_gvstrdSelectedDiscountChargeName As String = ""
    Public m_gvstrdSelectedDiscountChargeApplyBy As String = ""
    Public m_gvstrdSelectedDiscountChargeValue As Double = 0
    Public m_gvintdSelectedDiscountChargeTypeCharge As Integer = 0
    Public m_gvstrdSelectedDiscountChargeTypeOprtion As String = ""
    Public m_gvbooldSelectedDiscountChargeEnabled As Boolean = False
    ''' <summary>
    ''' Four Integer codes for sending, mode, state and delivery number, each starting at 0.
    ''' </summary>
    Public m_gvintAlohaPOSMunchAwayOnlineInterfaceSendOrderAto As Integer = 0
    Public m_gvintAlohaPOSMunchAwayOnlineInterfaceOrderModeAto As Integer = 0
    Public m_gvintAlohaPOSMunchAwayOnlineInterfaceOrderStateAto As Integer = 0
    Public m_gvintAlohaPOSMunchAwayOnlineInterfaceDeliveryNumberAto As Integer = 0

    ''' <summary>
    ''' A single Integer starting at 0; m_gvintPolicyWebIPOSOnlineInterfaceInUse above is a
    ''' different field starting at 9, and writing one does not change the other.
    ''' </summary>
    Public m_gvintPOSOnlineInterfaceInUse As Integer = 0
    'Pixel Point Payments
    Public m_gvintPixelPointPOSSelectedPaymentMethod As Integer = 0
    ''' <summary>
    ''' Payment method and authorization type codes as Integers starting at 0; the selected values
    ''' and the fixed cash, sales and pre-sales codes are separate fields.
    ''' </summary>
    Public m_gvintPixelPointPOSCashPaymentMethod As Integer = 0
    Public m_gvintPixelPointPOSSelectedAuthorizationType As Integer = 0
    Public m_gvintPixelPointPOSAuthorizationTypeSales As Integer = 0
    Public m_gvintPixelPointPOSAuthorizationTypePreSales As Integer = 0
    Public m_gvintPixelPointPOSPaymentAuthorizationTimeOut As Integer = 0
    ''' <summary>
    ''' Long counters for registration expiry and keep-alive, starting at 0, so they can count far
    ''' beyond any Integer without overflow.
    ''' </summary>
    Public m_gvlngTimerCounterToExpireRegister As Long = 0
    Public m_gvlngTimerCounterToKeepAlive As Long = 0


    ''' <summary>
    ''' Company details for report headers as Strings; each is written on its own, so a report built
    ''' between writes mixes old and new values.
    ''' </summary>
    Public strVarNombreCompanyReporte As String = ""
    Public strVarDireccionCompanyReporte As String = ""
    Public strVarTelefonoCompanyReporte As String = ""
    Public strVarFaxCompanyReporte As String = ""
    Public strVarCiudadCompanyReporte As String = ""
    Public strVarRncCompanyReporte As String = ""
    Public strVarEmailCompanyReporte As String = ""
    Public strVarLogoCompanyReporte As String = ""

    ''' <summary>
    ''' Date and time kept as Strings, separate from the Date fields m_gvdteTodayDate and
    ''' m_gvdteTodayTime near the top; the format field is a String used for formatting, and nothing
    ''' here links the two forms.
    ''' </summary>
    Public m_gstrEmailStatus As String = ""
    Public m_gvstrTodayDate As String = ""
    Public m_gvstrTodayTime As String = ""
    Public m_gvstrGlobalConfigDateFormat As String = ""


    ''' <summary>
    ''' A single flag starting False, shared by every form.
    ''' </summary>
    Public m_vboolWithLoginMenuOptionSelected As Boolean = False

    'VARIABLES FOR otherAndoIdAppointments Form
    Public vcntSize As Integer = 0


    ''' <summary>
    ''' Report path and the next monitoring fields are Strings; the type is an Integer starting at
    ''' 0.
    ''' </summary>
    Public m_vstrReportSelectedPath As String = ""

    Public m_vintTypeSystemMonitoringPropietaryAsterisk As Integer = 0
    Public m_vstrKeySystemMonitoringPropietaryAsterisk As String = ""
    Public m_vstrKeySystemMonitoringPropietaryAsteriskWhisper As String = ""

    Public m_vboolExcecutePropietaryAsteriskCommand As Boolean = False

    'For LArrangementDetail
    Public m_vstrSqlLArrangementDetailNo As String = ""

    ''' <summary>
    ''' Integer version starting at 0, followed by the address-book search state: a finding flag, a
    ''' query return, a start position and To, Cc and Bcc strings.
    ''' </summary>
    Public m_vgintMSOutlookVersioninUse As Integer = 0
    Public m_vgboolAddressBookEmailFinding As Boolean = False
    Public m_vgstrAddressBookQueryReturn As String = ""
    ''' <summary>
    ''' Starts at 0, which is the first position of a zero-based search, so an unset start searches
    ''' from the beginning.
    ''' </summary>
    Public m_vgintAddressBookEmailFindStartFrom As Integer = 0
    Public m_vgstrAddressBookEmailTo As String = ""
    Public m_vgstrAddressBookEmailCc As String = ""
    Public m_vgstrAddressBookEmailBcc As String = ""


    ''' <summary>
    ''' Table name and field list for the order admin view, kept as Strings next to the custom
    ''' versions further down; changing one pair does not touch the other.
    ''' </summary>
    Public m_vstrTableNameOrderAdmin As String = ""
    Public m_vstrFieldListOrderAdmin As String = ""
    'variables function find typeSales
    Public intVarFindSalesType As Integer = 0
    ''' <summary>
    ''' One lookup result kept as an Integer, a String and a Boolean in separate fields; they are
    ''' written one after another, so a reader in between can see values from two different lookups.
    ''' </summary>
    Public strVarFindSalesType As String = ""
    Public boolVarFindSalesType As Boolean = False
    ''' <summary>
    ''' Startup parameter values: one String and several Booleans, all False at start, so each
    ''' navigate or update option reads off until configuration writes it.
    ''' </summary>
    Public m_vstrInitParameterVariableResolution As String = ""
    Public m_vboolInitParameterVariableUpdateCustomerAddress As Boolean = False
    Public m_vboolInitParameterVariableEnabledQueueLogin As Boolean = False
    Public m_vboolInitParameterVariableNavigateCustomerAddress As Boolean = False
    Public m_vboolInitParameterVariableNavigateLocationAddress As Boolean = False
    Public m_vboolInitParameterVariableNavigateLocationCustomerDisplayAddress As Boolean = False
    Public m_vboolInitParameterVariableNavigateDeliveryZoneAddress As Boolean = False
    Public strVarSalesTypeGroup As String = ""
    'agent scheduler
    Public m_vstrCustomTableNameOrderAdmin As String = ""
    ''' <summary>
    ''' Agent scheduler details as Strings and two Booleans for break time; the dates and times for
    ''' the same schedule are the Date fields near the top.
    ''' </summary>
    Public m_vstrCustomFieldListOrderAdmin As String = ""
    Public m_vstrAgentSchdulerId As String = ""
    Public m_vstrAgentSchdulerName As String = ""
    Public m_vstrAgentSchdulerShift As String = ""
    Public m_vboolAgentSchdulerEnabledBreakTime As Boolean = False
    Public m_vboolAgentSchdulerPayableBreakTime As Boolean = False
    Public m_vstrAgentSchdulerNote As String = ""
    Public m_vstrAgentSchdulerStation As String = ""
    Public m_vstrAgentSchdulerRoleType As String = ""
    'agent scheduler
    Public m_vboolCreatingHollyDateScheduler As Boolean = False
    ''' <summary>
    ''' Each scheduler flow has a Creating flag and a Done flag, both False at start. They are
    ''' independent, so both can read True at once unless the code that sets Done also clears
    ''' Creating.
    ''' </summary>
    Public m_vboolCreateHollyDateSchedulerDone As Boolean = False
    Public m_vboolCreatingAgentScheduler As Boolean = False
    Public m_vboolCreateAgentSchedulerDone As Boolean = False


    ' FOR SYSTEM MONTORING REPORT
    Public m_vstrAsteriskMonitoringString As String = ""
    ''' <summary>
    ''' Monitoring, queue on, queue off and extension strings, written separately.
    ''' </summary>
    Public m_vstrAsteriskQueueOnString As String = ""
    Public m_vstrAsteriskQueueOffString As String = ""
    Public m_vstrAsteriskUserExtensionMon As String = ""
    'enabling asterisk queue option with this var
    Public m_gvboolAsteriskQueueEnabled As Boolean = False
    ''' <summary>
    ''' Report file name and a found flag starting False.
    ''' </summary>
    Public vstrReportFileName As String = ""
    Public vboolControlPropsFound As Boolean = False
    ''' <summary>
    ''' An Integer initialized from False, which converts to 0; assigning True later stores -1, not
    ''' 1.
    ''' </summary>
    Public vboolRemoteDialPadCalledFrom As Integer = False
    Public m_gstrSqlStringLvMonitorReport As String = ""

    ''' <summary>
    ''' Routing state exists twice, once for the main line and once with the Queue suffix, each with
    ''' two Strings and a Boolean; setting the main set does not set the queue set.
    ''' </summary>
    Public m_vstrToURIDNISCallStation As String = ""
    Public m_vstrToURIDNISacdRouting As String = ""
    Public m_vboolAcdRoutingActive As Boolean = False
    Public m_vstrToURIDNISCallStationQueue As String = ""
    Public m_vstrToURIDNISacdRoutingQueue As String = ""
    Public m_vboolAcdRoutingActiveQueue As Boolean = False
    ''' <summary>
    ''' Start and stop monitoring are separate flags, both False, so both can read True at once
    ''' unless code clears one when it sets the other.
    ''' </summary>
    Public m_gboolStartServerMonitoring As Boolean = False
    Public m_gboolStopServerMonitoring As Boolean = False
    Public m_gboolDialerDialToActivated As Boolean = False
    'MODULO DE SELECT MOP FORM
    'Variables de ventana para pasar datos a select mop form
    'tintSelectingCreditCardFrom = 0 is no-init or no-active.
    'tintSelectingCreditCardFrom = 1 is active for process from orders.
    'tintSelectingCreditCardFrom = 2 is active for Plex Orders. made with pixels point
    'tintSelectingCreditCardFrom = 4 is active for Plex Orders. made with pixels point POS
    'tintSelectingCreditCardFrom = 44 is active for Plex Orders. made with pixels point
    'tintSelectingCreditCardFrom = 66 is active for Group Collections Pixel point POS
    'tintSelectingCreditCardFrom = 6 is active for Group Collections with direct sales POS
    'tintSelectingCreditCardFrom = 3 is active by regular invoices made by Pixel point plus.
    Public vboolSelectingCreditCardIni As Boolean = False
    ''' <summary>
    ''' Two flags opening the card selection, both False at start and written separately from the
    ''' selection fields that follow.
    ''' </summary>
    Public vboolSelectingCreditCardInfo As Boolean = False
    ''' <summary>
    ''' The codes listed above are not contiguous (1, 2, 3, 4, 6, 44, 66), so a range test such as
    ''' &gt; 0 And &lt; 5 would miss 6, 44 and 66; only 0, the default, means no selection.
    ''' </summary>
    Public vintSelectingCreditCardFrom As Integer = 0
    Public vintSelectedCreditCardPaymentTp As Integer = 0
    Public vstrSelectedCreditCardPaymentDs As String = ""
    Public vstrSelectedCreditCardTypeCd As String = ""
    Public vstrSelectedCreditCardTypeDs As String = ""
    Public vstrSelectedCreditCardName As String = ""
    Public vstrSelectedCreditCardNumber As String = ""
    Public vstrSelectedCreditCardDisplay As String = ""
    Public vstrSelectedCreditCardDate As String = ""
    Public vstrSelectedCreditCardCvv As String = ""
    Public vstrSelectedCreditCardApproval As String = ""
    Public vstrSelectedCreditCardCustomerPhone As String = ""
    ''' <summary>
    ''' Total, subtotal and tax as separate Doubles. Nothing here keeps Total equal to SubTotal plus
    ''' Tax, and with Double rounding an equality check between them needs Math.Round to two places
    ''' first.
    ''' </summary>
    Public vdblSelectedCreditCardTotal As Double = 0
    Public vdblSelectedCreditCardSubTotal As Double = 0
    Public vdblSelectedCreditCardTax As Double = 0
    Public vstrSelectedCreditCardCustomerId As String = ""
    Public vstrSelectedCreditCardFirstName As String = ""
    Public vstrSelectedCreditCardLasttName As String = ""
    Public vstrSelectedCreditCardEmail As String = ""
    Public vstrSelectedCreditCardPaymentMethod As String = ""
    'VARIABLES FOR payment proccess
    Public vstrCreditCardProccessingParamUsuario As String = ""
    ''' <summary>
    ''' Processing parameters as six separate Strings, filled by whatever configures the payment
    ''' step.
    ''' </summary>
    Public vstrCreditCardProccessingParamPassword As String = ""
    Public vstrCreditCardProccessingParamPaymentSystem As String = ""
    Public vstrCreditCardProccessingParamFicode As String = ""
    Public vstrCreditCardProccessingParamRef5 As String = ""
    Public vstrCreditCardProccessingParamRef6 As String = ""

    ''' <summary>
    ''' Response code, ticket id and two flags that start False; the flags and the strings are
    ''' written separately, so Done can be read before the strings are filled.
    ''' </summary>
    Public vstrCreditCardResponseEntityCode As String = ""
    Public vstrCreditCardResponseTicketId As String = ""
    Public vboolCreditCardResponseDone As Boolean = False
    Public vboolCreditCardFindResponse As Boolean = False
    Public vgstrLanguageIdDefault As String = ""

    'VARIABLES DE STATUS BAR STATION DURING CONFERENCE
    Public vstrStatusBarByteReceivedConference As String = ""
    ''' <summary>
    ''' Bytes received and sent are kept as Strings, not numbers, so adding them or comparing sizes
    ''' needs a conversion first.
    ''' </summary>
    Public vstrStatusBarByteSentConference As String = ""
    'VARIABLES DIAL PHONE
    Public vcntCallStationPowerDialer As Integer = 0

    ''' <summary>
    ''' A dial-pad flag and the number to dial; the number is kept as text, so leading zeros and
    ''' symbols are preserved.
    ''' </summary>
    Public vboolDialPhoneFromDialPad As Boolean = False
    Public vstrNumberToDialFromDialPad As String = ""
    'bool var for find options in combos
    Public vBoolNoExecuteWhileSearchInCombo As Boolean = False
    'Varible pool for sip server accounts
    Public vstrSipServerAccountSelected As String = ""
    ''' <summary>
    ''' Selected, group, campaign, default and backup SIP account names are separate Strings;
    ''' choosing one does not fill or clear the others.
    ''' </summary>
    Public vstrSipServerAccountSelectedGroup As String = ""
    Public vstrSipServerAccountSelectedCampaign As String = ""
    Public vstrSipServerAccountSelectedDefault As String = ""
    Public m_gvstrSipServerAccountSelectedBackupFailOver As String = ""
    ''' <summary>
    ''' Typed Boolean despite the int prefix: assigning any nonzero number stores True and 0 stores
    ''' False, and reading it back into an Integer gives -1 for True.
    ''' </summary>
    Public m_gvintEnabledRegisterFailOver As Boolean = False
    'Varible pool for sip users selected
    Public vstrSipUserSelectedGroupName As String = ""
    'Selected Store for display orders by store
    Public vstrSelectedStoreLocationNameForKDS As String = ""
    ''' <summary>
    ''' Store name and id for the display are separate Strings, followed by company and customer
    ''' choices each with a flag and a String.
    ''' </summary>
    Public vstrSelectedStoreLocationIDForKDS As String = ""
    Public vboolSelectCompanyInf As Boolean = False
    Public vstrSelectedCompanyInf As String = ""
    Public vstrSelectedCompanyId As String = ""
    Public vboolSelectCustomerInvited As Boolean = False
    Public vstrSelectedCustomerInvited As String = ""


    ''' <summary>
    ''' A single flag starting False and shared by all timer code; once set it stays set until some
    ''' code clears it.
    ''' </summary>
    Public vboolErrorOnTimerCycle As Boolean = False


    ''' <summary>
    ''' Both tax factors start at 0, so an amount multiplied by either before it is loaded comes out
    ''' 0.
    ''' </summary>
    Public srvarFactorTaxIncluded As Double = 0
    Public srvarFactorTaxNoIncluded As Double = 0

    'EMAILS
    Public vstrGeneralNotifyInternalMailTo As String = ""
    ''' <summary>
    ''' To, from, subject and note of an internal notification as Strings, written one at a time.
    ''' </summary>
    Public vstrGeneralNotifyInternalMailFrom As String = ""
    Public vstrGeneralNotifyInternalMailSubject As String = ""
    Public vstrGeneralNotifyInternalMailNote As String = ""

    ''' <summary>
    ''' Two flags that start False and remain set for the rest of the process once written, unless
    ''' some code clears them.
    ''' </summary>
    Public gvBoolAutorizationKeyAllreadyActivated As Boolean = False
    Public gvBoolLoadingCRMactivitiesFromCalendar As Boolean = False
    ''' <summary>
    ''' Two separate Integers starting at 0, which is also a valid first index, so 0 does not show
    ''' that nothing is selected; ListBox.SelectedIndex, by contrast, uses -1 for no selection.
    ''' </summary>
    Public gIncomingCallSelectedItemIndex As Integer = 0
    Public gIncomingCallSelectedItemIndexArray As Integer = 0

    ''' <summary>
    ''' Item table name, default warehouse and data path as Strings; gvarConsItmSelectedTableName is
    ''' a different field from the gAvarConsItmSelectedTableName array and from
    ''' varConsItmSelectedTableName.
    ''' </summary>
    Public gvarConsItmSelectedTableName As String = ""
    Public gvarConsItmDefaulWarehouse As String = ""
    Public varRutaDatos As String = ""

    'GLOBAL VARIABLES FOR SCREEN POP POSITION IN COLLUMN
    Public gIdxCallIdICall As Integer = 0
    ''' <summary>
    ''' Column positions for call id, caller id, caller name and ring count; all four start at 0, so
    ''' until assigned every one points at the first column.
    ''' </summary>
    Public gIdxCallerIdICall As Integer = 0
    Public gIdxCallerNameICall As Integer = 0
    Public gIdxRingCountICall As Integer = 0
    'VARIABLES FOR CONTROL RUNNING TIME CYCLE PROGRESSIVE DIALER OBLAVO
    Public vgPDboolTimerCycleOpenDialNext As Boolean = False
    ''' <summary>
    ''' Open, close and refresh flags for the dialing cycle, all False at start and independent of
    ''' each other.
    ''' </summary>
    Public vgPDboolTimerCycleCloseDialNext As Boolean = False
    Public vgPDboolRefreshDetailsByNewOrders As Boolean = False

    ' FOR CRM ACTIVITIES
    Public vgstrIdTask As String = ""
    ''' <summary>
    ''' Appointment details, mostly Strings; the type is an Integer despite its vgstr prefix, and
    ''' the start and end values are Integers, so a length derived as end minus start comes out in
    ''' whatever unit they were stored in.
    ''' </summary>
    Public vgstrIdAppointment As String = ""
    ''' <summary>
    ''' Integer despite the vgstr prefix, so text assigned to it is converted at run time and
    ''' non-numeric text throws InvalidCastException.
    ''' </summary>
    Public vgstrIdAppointmentType As Integer = 0
    Public vgstrPhoneClientAppointment As String = ""
    Public vgstrNameClientAppointment As String = ""
    Public vgstrAccountClientAppointment As String = ""
    Public vgstrAgentIdAppointment As String = ""
    Public vgstrAgentUsrAppointment As String = ""
    Public vgstrAgentNameAppointment As String = ""
    Public vgstrAgentGroupAppointment As String = ""
    Public vgstrAgentExtAppointment As String = ""
    Public vgstrAgentEmailAppointment As String = ""
    Public vgstrStatusAppointment As String = ""
    Public vgTimeAppointment As String = ""
    Public vgnStartAppointment As Integer = 0
    Public vgnEndAppointment As Integer = 0
    Public vgnTimeStartAppointment As Integer = 0
    Public vgnTimeEndAppointment As Integer = 0
    'VARIABLE ACTIVATION KEY MAC ADDRESS
    Public vgstrActivationKeyMacAddressSelected As String = ""
    ''' <summary>
    ''' A flag and several client table names by campaign, with a Back copy; copying a String field
    ''' keeps the old text, since assigning a new String later does not change the copy.
    ''' </summary>
    Public vgboolEnabledClientTableNameByCampaign As Boolean = False
    Public vgstrClientTableNameCampaign As String = ""
    Public vgstrClientTableNameCampaignBack As String = ""
    Public vgstrClientDetailsTableNameCampaign As String = ""
    Public vgstrClientTableNameCampaignPredictive As String = ""
    Public vgstrClientTableNameCampaignSelected As String = ""

    'VARIABLES SET MENU OF A AGENT form F5554 OF original FFFrmsetchoosedMenuof_a059Agent.vb
    Public vgstrNewMenuCrated As String = ""
    ''' <summary>
    ''' The new menu name and a creating flag, written separately.
    ''' </summary>
    Public vgboolCreatingNewMenu As Boolean = False

    'FOR CAMPAIGN SETTIGN OR SET LIST
    Public vgboolSettingListClientCampaignFilter As Boolean = False
    ''' <summary>
    ''' Campaign setup flags and filters; the Predictive and VoiceMail filter fields below are
    ''' Booleans despite the vgstr prefix.
    ''' </summary>
    Public vgboolCreatingNewCampaign As Boolean = False
    Public vgstrNewCampaignCrated As String = ""
    Public vgstrCampaignSettingFilter As String = ""
    Public vgstrCampaignProfileSettingFilter As String = ""
    ''' <summary>
    ''' Typed Boolean, so a String assigned to it is converted: "True" reads True, while text that
    ''' is not True or False or a number throws InvalidCastException.
    ''' </summary>
    Public vgstrCampaignSettingFilterPredictive As Boolean = False
    Public vgstrCampaignSettingFilterVoiceMail As Boolean = False

    'VARIABLES Sip Account 
    Public vgboolCreatingNewSipAccount As Boolean = False
    ''' <summary>
    ''' The new SIP account name, paired with the creating flag above; both stay as written until
    ''' some code clears them.
    ''' </summary>
    Public vgstrNewSipAccountCrated As String = ""
    'VARIABLES CONTROLL FILTER CAMPAIGN PAGE 1 ON CONTROL OF DIALER OBLAVO
    Public vgboolgCtrlFilterCampaignOnDialer1 As Boolean = False
    ''' <summary>
    ''' Three numbered page filter flags and custom filter flags, all False at start.
    ''' </summary>
    Public vgboolgCtrlFilterCampaignOnDialer2 As Boolean = False
    Public vgboolgCtrlFilterCampaignOnDialer3 As Boolean = False
    Public vboolSettingCustomFilterClt As Boolean = False
    Public vboolSettingCustom1 As Boolean = False
    Public vboolSettingCustom2 As Boolean = False
    'SETTINGS FOR CUSTOM LOOKUP OPTIONS ON CAMPAIGN PANT IZQUIERDO VARIABLES AND  F5555  OF AGENTE OPTIONS
    Public vboolSettingCustom3 As Boolean = False
    ''' <summary>
    ''' Four name and key pairs numbered blank, 1, 2 and 3; they are separate fields, so picking one
    ''' by number needs a branch for each.
    ''' </summary>
    Public vstrSettingNameCustom As String = ""
    Public vstrSettingKeyCustom As String = ""
    Public vstrSettingNameCustom1 As String = ""
    Public vstrSettingKeyCustom1 As String = ""
    Public vstrSettingNameCustom2 As String = ""
    Public vstrSettingKeyCustom2 As String = ""
    Public vstrSettingNameCustom3 As String = ""
    Public vstrSettingKeyCustom3 As String = ""
    'SETTINGS FOR CUSTOM LOOKUP OPTIONS ON CAMPAIGN PANT IZQUIERDO VARIABLES
    Public vstrSettingCampaignCustom As String = ""
    ''' <summary>
    ''' Custom campaign and detail settings with separate on and deleted flags; both can read True
    ''' at once, since nothing here ties them together.
    ''' </summary>
    Public vboolSettingCampaignCustomOn As Boolean = False
    Public vboolSettingCampaignCustomDeleted As Boolean = False
    Public vboolSettingCampaignCustomDetailOn As Boolean = False
    Public vboolSettingCampaignCustomDetailDeleted As Boolean = False
    Public vstrSettingFieldNameCustomerTable As String = ""
    Public vstrSettingFieldNameDetailTable As String = ""
    Public vstrSetListFieldDisplayDetailTableSelected As String = ""
    Public vstrSetListFieldRealDetailTableSelected As String = ""
    Public vstrSetListFieldSizeDetailTableSelected As String = ""
    Public vboolSettingCustomDetailFilter As Boolean = False
    Public vstrSettingNameCustomDetail As String = ""
    Public vstrSettingKeyCustomDetail As String = ""
    ''' <summary>
    ''' Five campaign filter flags, all False; more than one can be True at the same time.
    ''' </summary>
    Public vboolAllCampaign As Boolean = False
    Public vboolAllPharmacyCampaign As Boolean = False
    Public vboolAllDishCampaign As Boolean = False
    Public vboolAllAllProductCampaign As Boolean = False
    Public vboolAllCobranzasCampaign As Boolean = False
    'VARIABLES FOR IVR SYSTEM
    Public vgboolIvrSystemActive As Boolean = False
    ''' <summary>
    ''' Stage and result flags and text for a card-entry IVR, one set for the whole process, unlike
    ''' the per-line custom IVR arrays near the top.
    ''' </summary>
    Public vgboolSecurityIvrActive As Boolean = False
    Public vgboolProccessCompletedVisaIvr As Boolean = False
    Public vgboolProccessAbortedVisaIvr As Boolean = False
    Public vgboolProccessStoppedByAgentVisaIvr As Boolean = False
    ''' <summary>
    ''' An Integer initialized from False, which converts to 0; assigning True later stores -1.
    ''' </summary>
    Public vgboolOrderFormRxCalledFrom As Integer = False
    Public vgboolGoodByeVisaIvr As Boolean = False
    Public vgboolTimeoutVisaIvr As Boolean = False
    Public vgboolPlayingWaveVisaIvr As Boolean = False
    Public vgboolStartVisaIvr As Boolean = False
    Public vgboolStartWelcomeVisaIvr As Boolean = False
    Public vgboolStoppedWelcomeVisaIvr As Boolean = False
    Public vintTimeOutVisaIvr As Integer = 0
    Public vintCounterTimeOutVisaIvr As Integer = 0
    Public vintTimeOutInvalidDataVisaIvr As Integer = 0
    Public vintCounterTimeOutInvalidDataVisaIvr As Integer = 0
    ''' <summary>
    ''' Each entry step has a start flag, a text value and both a validated and an invalid flag;
    ''' validated and invalid are separate Booleans, so both can read False before a check runs.
    ''' </summary>
    Public vgboolStartCreditCardNumberVisaIvr As Boolean = False
    Public vgboolStartExpirationDateVisaIvr As Boolean = False
    Public vgboolStartCvvVisaIvr As Boolean = False
    Public vgstrCreditCardNumberVisaIvr As String = ""
    Public vgstrExpirationDateVisaIvr As String = ""
    Public vgstrCvvVisaIvr As String = ""
    Public vgboolCreditCardNumberVisaIvrValidated As Boolean = False
    Public vgboolExpirationDateVisaIvrValidated As Boolean = False
    Public vgboolCvvVisaIvrValidated As Boolean = False
    Public vgboolCreditCardNumberVisaIvrInvalid As Boolean = False
    Public vgboolExpirationDateVisaIvrInvalid As Boolean = False
    Public vgboolCvvVisaIvrInvalid As Boolean = False
    ''' <summary>
    ''' A single flag starting False and shared by all code that handles card entry.
    ''' </summary>
    Public vgboolErrCreditCardNumberNotEncrypted As Boolean = False

    'PATH FILE OF WAVE FILES FOR CUSTOM IVR
    Public vStrWelcomePlayWaveFile As String = ""
    ''' <summary>
    ''' Wave file paths for each IVR prompt as Strings, set by configuration; an unset path leaves
    ''' the prompt with no file to play.
    ''' </summary>
    Public vStrCreditCardPlayWaveFile As String = ""
    Public vStrExpDatePlayWaveFile As String = ""
    Public vStrCvvPlayWaveFile As String = ""
    Public vStrBadCreditCardPlayWaveFile As String = ""
    Public vStrBadExpDatePlayWaveFile As String = ""
    Public vStrBadCvvPlayWaveFile As String = ""
    Public vStrTimeOutPlayWaveFile As String = ""
    Public vStrGoodByePlayWaveFile As String = ""
    Public vstrCryptoFileNameResults As String = ""
    'FOR Order Forms Custom IVR
    'PATH FILE OF WAVE FILES FOR CUSTOM ORDER IVR
    Public vStrWelcomeCustomOrderPlayWaveFile As String = ""
    ''' <summary>
    ''' Prompt paths for the order IVR, separate from the card IVR paths above.
    ''' </summary>
    Public vStrCustomOrderPlayWaveFile As String = ""
    Public vStrBadCustomOrderPlayWaveFile As String = ""
    Public vStrTimeOutCustomOrderPlayWaveFile As String = ""
    Public vStrGoodByeCustomOrderPlayWaveFile As String = ""
    'VARIABLES FOR USER FIELDS TABLES 
    Public vstrDefinedfieldTablename As String = ""
    ''' <summary>
    ''' Table, field, label and language values for user-defined field editing, written one by one.
    ''' </summary>
    Public vstrDefinedfieldName As String = ""
    Public vstrDefinedfieldCurrentLabel As String = ""
    Public vstrDefinedfieldNewLabel As String = ""
    Public vstrDefinedfieldIdLanguate As String = ""
    'frmorderform Uer Defined variables Values
    Public vstrDefinedfieldCurrentValueOrderUserDefined1 As String = ""
    ''' <summary>
    ''' Six order and several customer user-defined values as Strings; the date value for the order
    ''' is the separate Date field near the top.
    ''' </summary>
    Public vstrDefinedfieldCurrentValueOrderUserDefined2 As String = ""
    Public vstrDefinedfieldCurrentValueOrderUserDefined3 As String = ""
    Public vstrDefinedfieldCurrentValueOrderUserDefined4 As String = ""
    Public vstrDefinedfieldCurrentValueOrderUserDefined5 As String = ""
    Public vstrDefinedfieldCurrentValueOrderUserDefined6 As String = ""
    Public vstrDefinedfieldCurrentValueCustomer1 As String = ""
    Public vstrDefinedfieldCurrentValueCustomer2 As String = ""
    Public vstrDefinedfieldCurrentValueCustomer3 As String = ""
    Public vstrDefinedfieldCurrentValueCustomerCountry As String = ""
    Public vstrDefinedfieldCurrentValueCustomerRegion As String = ""
    Public vstrDefinedfieldCurrentValueCustomerCountryBill As String = ""
    Public vstrDefinedfieldCurrentValueCustomerRegionBill As String = ""
    Public vstrDefinedfieldCurrentValueCustomerUserDefined1 As String = ""
    Public vstrDefinedfieldCurrentValueCustomerUserDefined2 As String = ""
    'VARIBLES FOR OUTBOUD MATRIX INBOUND POWER CALLS
    Public vboolfieldCurrentValueCustomerExist As Boolean = False
    ''' <summary>
    ''' Values for the current customer as Strings, with billing copies suffixed Bill; shipping and
    ''' billing fields are independent, so filling one set leaves the other unchanged.
    ''' </summary>
    Public vstrfieldCurrentValueCustomerPhone As String = ""
    Public vstrfieldCurrentValueCustomerName As String = ""
    Public vstrfieldCurrentValueCustomerAddress1 As String = ""
    Public vstrfieldCurrentValueCustomerAddress2 As String = ""
    Public vstrfieldCurrentValueCustomerZipCode As String = ""
    Public vstrfieldCurrentValueCustomerState As String = ""
    Public vstrfieldCurrentValueCustomerCity As String = ""
    Public vstrfieldCurrentValueCustomerEmail As String = ""
    Public vstrfieldCurrentValueCustomerTaxId As String = ""
    Public vstrfieldCurrentValueCustomerAddress1Bill As String = ""
    Public vstrfieldCurrentValueCustomerAddress2Bill As String = ""
    Public vstrfieldCurrentValueCustomerZipCodeBill As String = ""
    Public vstrfieldCurrentValueCustomerStateBill As String = ""
    Public vstrfieldCurrentValueCustomerCityBill As String = ""
    Public vstrfieldCurrentValueCustomerEmailBill As String = ""
    Public vstrfieldCurrentValueCustomerTaxIdBill As String = ""
    ''' <summary>
    ''' Integer despite the vbool prefix; assigning True stores -1.
    ''' </summary>
    Public vbooltestvariableTemp As Integer = 0
    Public vboolfieldCurrentValueCustomerPowerInbound As Boolean = False
    'dialer multi user variables
    Public vboolDialerAllreadyRunning As Boolean = False
    ''' <summary>
    ''' Running, aborting and temporary-list flags, all False at start and set independently.
    ''' </summary>
    Public vboolDialerAllreadyRunningAborting As Boolean = False
    Public vboolActivateLocalPathListTemp As Boolean = False
    'Dialer startup program auto disconnect all agents sessions
    Public vboolStartUpStatusOn As String = ""

    'new for app
    'VARIABLES FOR STARTUP PROGRAM OF Predictive Dialer OBLAVO odf class EVVITIX from frm principal
    Public vBoolMdiPrincipalLoadAllreadyDone As Boolean = False
    ''' <summary>
    ''' Startup state: two flags and a campaign name String; the flag can be True while the name has
    ''' not yet been written.
    ''' </summary>
    Public vBoolAutoCampaignActivated As Boolean = False
    Public vstrNameAutoCampaignActiavated As String = ""
    'VARIABLE for Stop Dialer Service based on scheduler
    'for identifier predictive campaign dialig or runing
    Public vgBoolPredictiveDialerRunningCampaign As Boolean = False
    ''' <summary>
    ''' Several campaign-started flags for predictive, progressive and preview dialing; they are
    ''' separate, so more than one can read True at once unless code clears the others.
    ''' </summary>
    Public vgBoolPredictiveDialerCampaignStarted As Boolean = False
    Public vgBoolProgressiveDialerCampaignStarted As Boolean = False
    Public vgBoolProgressiveWrapTimeStarted As Boolean = False
    Public vgBoolPreviewDialerCampaignStarted As Boolean = False
    Public vBoolDialerVersionVoIpActivated As Boolean = False
    Public gvboolVoIPDialerActivatedOn As Boolean = False
    Public vgBoolPredictiveDialerCampaignNotifyerOff As Boolean = False
    Public vgstrRunningCampaignName As String = ""
    Public m_gvintCampaignAgentWrapupTimeForCallType As Integer = 0

    'EMAILS Internal Module
    Public vstrGeneralUserLoggedInternalMail As String = ""
    ''' <summary>
    ''' User, path and message file for internal mail as Strings, plus two flags that start False.
    ''' </summary>
    Public vstrGeneralUserPathInternalMail As String = ""
    Public vstrGeneralUserMessageFileInternalMail As String = ""
    Public vBoolMessageActiveFromInternalMail As Boolean = False
    Public vBoolViewAllUserOnMessageActiveFromInternalMail As Boolean = False

    'CAMPAIGN SCRIPT
    Public vboolCampignScriptIsRunning As Boolean = False
    ''' <summary>
    ''' Script running, stopped and paused flags are independent Booleans, so stopped and paused can
    ''' both read True unless code keeps them apart.
    ''' </summary>
    Public vboolCallRunningCampignScriptStop As Boolean = False
    Public vboolCallRunningCampignScriptPaused As Boolean = False
    Public vstrCampaignScriptTableName As String = ""
    Public vstrCampaignScriptId As String = ""
    Public vstrCampaignScriptDescription As String = ""
    'for call ringing active campaign script
    Public vstrCampaignScriptIdOutBound As String = ""
    Public vstrCampaignScriptDescriptionOutBound As String = ""
    Public vstrCampaignScriptIdInBound As String = ""
    Public vstrCampaignScriptDescriptionInBound As String = ""
    Public vboolActivateCampaignScriptInBound As Boolean = False
    Public vboolActivateCampaignScriptOutBound As Boolean = False
    ''' <summary>
    ''' Next, previous and current question numbers start at 0, so until a script loads, all three
    ''' point at question 0.
    ''' </summary>
    Public vintScriptNextQuestionNumber As Integer = 0
    Public vintScriptPreviousQuestionNumber As Integer = 0
    Public vintScriptActuallyQuestionNumber As Integer = 0
    ''' <summary>
    ''' Height, width, top and left of the loaded script area as Integers starting at 0; a control
    ''' sized from them before they are set would be 0 by 0 at the origin.
    ''' </summary>
    Public vscriptingOwnHeight As Integer = 0
    Public vscriptingloadedHeight As Integer = 0
    Public vscriptingloadedWith As Integer = 0
    Public vscriptingloadedTop As Integer = 0
    Public vscriptingloadedLeft As Integer = 0


    'CAMPAIGN SURVEY
    Public vboolCampignSurveyIsRunning As Boolean = False
    ''' <summary>
    ''' Survey state mirrors the script state above with its own running, stop and paused flags and
    ''' its own names and ids; changing one leaves the other untouched.
    ''' </summary>
    Public vstrCampaignSurveyDeSurveyion As String = ""
    Public vstrCampaignSurveyIdResultRuning As String = ""
    Public vStrCampignSurveyIdRunning As String = ""
    Public vboolCallRunningCampignSurveyStop As Boolean = False
    Public vboolCallRunningCampignSurveyPaused As Boolean = False
    Public vstrCampaignSurveyTableName As String = ""
    Public vstrCampaignSurveyId As String = ""
    Public vstrCampaignSurveyDescription As String = ""
    Public vstrCampaignSurveyIdOutBound As String = ""
    Public vstrCampaignSurveyDescriptionOutBound As String = ""
    Public vstrCampaignSurveyIdResultOutBound As String = ""
    Public vstrCampaignSurveyIdInBound As String = ""
    Public vstrCampaignSurveyDescriptionInBound As String = ""
    Public vstrCampaignSurveyIdResultInBound As String = ""
    Public vboolActivateCampaignSurveyInBound As Boolean = False
    Public vboolActivateCampaignSurveyOutBound As Boolean = False
    Public vboolActivatedByTimerCampaignSurveyInBound As Boolean = False
    Public vboolActivatedByTimerCampaignSurveyOutBound As Boolean = False
    'I AM THINK IN SHARE WITH SCRIPT THE NEXT VARIBLES
    Public vintSurveyNextQuestionNumber As Integer = 0
    ''' <summary>
    ''' Survey question numbers start at 0 like the script numbers, but they are separate fields, so
    ''' moving through a survey does not move the script.
    ''' </summary>
    Public vintSurveyPreviousQuestionNumber As Integer = 0
    Public vintSurveyActuallyQuestionNumber As Integer = 0
    ''' <summary>
    ''' Survey area height, width, top and left start at 0, like the script area values.
    ''' </summary>
    Public vSurveyingOwnHeight As Integer = 0
    Public vSurveyingloadedHeight As Integer = 0
    Public vSurveyingloadedWith As Integer = 0
    Public vSurveyingloadedTop As Integer = 0
    Public vSurveyingloadedLeft As Integer = 0
    Public vintSurveyActuallyResponseId As Integer = 0


    'FOR LIVE STATUS REPORTS
    Public gvfrmSttusCampaingHistoryTalbleName As String = ""
    ''' <summary>
    ''' Each of the three report views keeps a table name, display fields, real fields, lengths,
    ''' positions, a start date and a column count. If the field lists are split into columns, they
    ''' line up only while each list has QtyCols entries: QtyCols 4 needs four names, four lengths
    ''' and four positions.
    ''' </summary>
    Public gvfrmSttusCampaingHistoryDisplayFields As String = ""
    Public gvfrmSttusCampaingHistoryRealFields As String = ""
    Public gvfrmSttusCampaingHistoryLenghtFields As String = ""
    Public gvfrmSttusCampaingHistoryPositionFields As String = ""
    Public gvfrmSttusCampaingHistoryStartFromDate As String = ""
    ''' <summary>
    ''' Column count as an Integer starting at 0, so a loop from 0 To QtyCols - 1 runs no times
    ''' until a count is loaded.
    ''' </summary>
    Public gvfrmSttusCampaingHistoryQtyCols As Integer = 0
    Public gvfrmClientCampaingStationTalbleName As String = ""
    Public gvfrmClientCampaingStationDisplayFields As String = ""
    Public gvfrmClientCampaingStationRealFields As String = ""
    Public gvfrmClientCampaingStationLenghtFields As String = ""
    Public gvfrmClientCampaingStationPositionFields As String = ""
    Public gvfrmClientCampaingStationStartFromDate As String = ""
    Public gvfrmClientCampaingStationQtyCols As Integer = 0
    Public gvfrmAgentCampaingResultTalbleName As String = ""
    Public gvfrmAgentCampaingResultDisplayFields As String = ""
    Public gvfrmAgentCampaingResultRealFields As String = ""
    Public gvfrmAgentCampaingResultLenghtFields As String = ""
    Public gvfrmAgentCampaingResultPositionFields As String = ""
    Public gvfrmAgentCampaingResultStartFromDate As String = ""
    Public gvfrmAgentCampaingResultQtyCols As Integer = 0
    Public gvfrmAgentCampaingResultStatusToEvaluateInTotals As String = ""

    'control variable for next process
    Public vstrGeneralActiveForm As String = ""
    'control form for call on dial oper
    Public vstrActiveFormOnDialer As String = ""
    ''' <summary>
    ''' Active form names for the dialer, its processing and customer service as separate Strings;
    ''' each is overwritten by the next form that sets it.
    ''' </summary>
    Public vstrActiveFormOnDialerProc As String = ""
    Public vstrActiveFormOnDialerCustomerService As String = ""
    Public vstrPathDirSelectedToExportWav As String = ""


    'GLOBAL VARIABLES MULTIPLE DATABASES SUPPORT
    'db based
    Public gStrConnectionStringDB1 As String = ""
    ''' <summary>
    ''' Connection strings for several databases, kept apart from the DSN triples above; nothing
    ''' here builds one from the other.
    ''' </summary>
    Public gStrConnectionStringDB2 As String = ""
    Public gStrConnectionStringDB3 As String = ""
    Public gStrConnectionStringDBTmp As String = ""
    Public gStrConnectionStringDBExport As String = "" 'variable for connection online on commit data
    Public gStrConnectionStringDBOnline As String = ""
    Public gStrConnectionStringPlaceOrderOnline As String = ""
    Public gvExportAgentCommissionsEnabled As Boolean = False

    'PopUps Modulo especial para validaciones de incoming call
    Public vboolExitIncomingcallPopupRingingStop As Boolean = False
    'start multiple users dialer only 
    Public vgboolPDIncomingcallDetectedTimerStarted As Boolean = False
    ''' <summary>
    ''' Scalar incoming-call flags, separate from the per-line arrays of the same names near the
    ''' top; writing one does not update the other.
    ''' </summary>
    Public vgboolPDIncomingcallDetectedTimerStartedLocal As Boolean = False
    Public vgboolPDIncomingcallProcessingTimerStarted As Boolean = False
    Public vgboolPDIncomingcallProcessingTimerStartedLocal As Boolean = False
    Public vboolPDIncomingcallDetectedDialogBoxLoaded As Boolean = False
    Public vboolPDDialingcallActivatedWebBrowserLoadDialogBox As Boolean = False
    ''' <summary>
    ''' Status code as an Integer starting at 0, next to the Boolean load flags.
    ''' </summary>
    Public vintPDStatuscallActivatedWebBrowserLoadDialogBox As Integer = 0
    'WResponce variables for captuing iincoming call events from js web browser control
    Public vboolPDIncomingcallWebBrowserLoadDialogBox As Boolean = False
    ''' <summary>
    ''' Requests and values handed over from the browser dialog, mostly flags plus the strings they
    ''' carry. A flag and its string are set separately, so a True dial flag can be read before its
    ''' number string is written.
    ''' </summary>
    Public vstrPDIncomingcallCallerIdWebBrowserLoadDialogBox As String = ""
    Public vboolPDIncomingcallAcceptedWebBrowserLoadDialogBox As Boolean = False
    Public vboolPDAgentPausedQueueWebBrowserLoadDialogBox As Boolean = False
    Public vboolPDDialingcallWebBrowserLoadDialogBox As Boolean = False
    Public vboolPDDialcallNumberFromWebBrowserLoadDialogBox As Boolean = False
    Public vstrPDDialcallNumberToDialFromWebBrowserLoadDialogBox As String = ""
    Public vgboolPDIncomingcallProccessedTimerStarted As Boolean = False
    Public vgboolPDIncomingcallProccessedTimerStartedLocal As Boolean = False
    Public vboolPDHangupCallFromWebBrowserLoadDialogBox As Boolean = False
    Public vboolPDRestartPausedFromWebBrowserLoadDialogBox As Boolean = False
    Public vboolPDRestartBreakFromWebBrowserLoadDialogBox As Boolean = False
    Public vboolPDRestartWrapUpFromWebBrowserLoadDialogBox As Boolean = False
    Public vboolPDGoOnlineFromWebBrowserLoadDialogBox As Boolean = False
    Public vboolPDSetDialPadRemoteFromWebBrowserLoadDialogBox As Boolean = False
    Public vstrPDNumberToSetDialPadRemoteFromWebBrowserLoadDialogBox As String = ""
    Public vboolPDHoldLineRemoteFromWebBrowserLoadDialogBox As Boolean = False
    Public vboolPDUnHoldLineRemoteFromWebBrowserLoadDialogBox As Boolean = False
    Public vboolPDUnHoldedLineRemoteFromWebBrowserLoadDialogBox As Boolean = False
    Public vboolPDPausedRemoteFromWebBrowserLoadDialogBox As Boolean = False
    Public vboolPDRestartRemoteFromWebBrowserLoadDialogBox As Boolean = False
    Public vboolPDExitProgramRemoteFromWebBrowserLoadDialogBox As Boolean = False
    Public vboolExitAuxPhoneRemoteFromDialogBox As Boolean = False
    Public vgstrPDNumberToTransferFromWebBrowserLoadDialogBox As String = ""
    Public vgboolPDTransferToRemoteConsultFromWebBrowserLoadDialogBox As Boolean = False
    Public vgboolPDTransferToRemoteCompletedFromWebBrowserLoadDialogBox As Boolean = False
    ''' <summary>
    ''' Integer despite its vgbool prefix; assigning True stores -1.
    ''' </summary>
    Public vgboolPDTransferToRemoteTypeFromWebBrowserLoadDialogBox As Integer = 0
    Public vgboolPDIncomingcallDetectedTimerNotifying As Boolean = False
    Public vgboolPDIncomingcallDetectedTimerNotifyingBack As Boolean = False
    Public vgboolCICIncomingcallDetectedTimerWaitForResponse As Boolean = False
    Public vgboolPDIncomingcallDetectedTimerAnswerCall As Boolean = False
    Public vgboolPDIncomingcallDetectedTimerRejectCall As Boolean = False
    Public vgboolPDIncomingcallDetectedTimerRemoteAttendedCall As Boolean = False
    Public vboolRunningIncomingCallPad As Boolean = False
    Public vboolRunningNewOrderNotify As Boolean = False
    Public vstrNumberDialingNowDialPadRemote As String = ""
    Public vstrLastphonenumberOnIncomingCall As String = ""

    'Open Microsip Client in line in a diferent form
    Public vBoolClientMasterCalledFromDialer As Boolean = False
    ''' <summary>
    ''' Two flags starting False; each stays set after a call until some code clears it.
    ''' </summary>
    Public vBoolAgentBrowserCalledFromDialer As Boolean = False

    'FOR VOIP  DIALER EXCLUSIVE var
    Public vboolCFGOnCallRingingDoubleLineNotAcceptSetLocMsg As Boolean = False
    ''' <summary>
    ''' Double-line message flags for the VoIP dialer, all False at start and written independently.
    ''' </summary>
    Public vboolOnCallRingingDoubleLineMsgDisplayed As Boolean = False
    Public vboolOnCallRingingDoubleLineDescartedOnOfferingMsg As Boolean = False
    Public vboolAgentWebBrowserAdminUser As Boolean = False
    Public vBoolUsingTapiEx As Boolean = False

    'VARIABLE FOR IDENTIFY ACTION TAKEN
    Public varNoActionTakenDialerActivate As Boolean = False 'for now work only with agent after-Voip call
    Public varNoActionTakenDialerTalking As Boolean = False
    Public varNoActionTakenDialerRunningCampaing As Boolean = False
    Public varHangUpOnStopDialerFromStatusRunningCampaing As Boolean = False
    Public vboolOnStopDialerFromStatusRunningCampaing As Boolean = False
    Public vboolRemoteHangUpPhoneByAgent As Boolean = False
    Public varCallTalkRunCustomServiceCampaing As Boolean = False
    Public vDialerRunningExternalAplication As Boolean = False

    'IDENTIFICADORES OF OTHER INCOMING CALL BUSY DoubleLine 
    Public vboolOnAnotherCallRingingDoubleLineToMsg As Boolean = False
    ''' <summary>
    ''' Answer, reject and hold for a second ringing call are separate Booleans, so more than one
    ''' can read True at once; nothing here makes them exclusive.
    ''' </summary>
    Public vboolGlobalVoipDialerHangupActiveCall As Boolean = False
    Public vboolOnAnotherCallRingingDoubleLine As Boolean = False
    Public vboolOnAnotherCallRingingDoubleLineAnswer As Boolean = False
    Public vboolOnAnotherCallRingingDoubleLineReject As Boolean = False
    Public vboolOnAnotherCallRingingDoubleLineHold As Boolean = False
    Public vboolRemoteHangUpPhoneByAnsweredCallDoubleLine As Boolean = False
    Public vboolOnAnotherCallRingingDoubleLineRejectNoIdle As Boolean = False
    Public vboolOnAnotherCallRingingDoubleLineRejectNoConnected As Boolean = False
    Public vboolOnAnotherCallRingingDoubleLineDescartedOnOffering As Boolean = False

    'VARIABLES FOR AGENT FORM OPTIONS ANSER CALL
    Public varEnabledOrdersFromClientMasterOnAnswerCall As Boolean = False
    Public varEnabledItemsClientsFromClientMasterOnAnswerCall As Boolean = False

    'VARIABLES CONTROL OF DIALER OBLAVO
    Public vgPDTimerStoppedbySales As Boolean = False
    ''' <summary>
    ''' Each run target, form, HTTP page, worksheet, document and application, has a Boolean and a
    ''' String, once for inbound and once with the Out suffix. The pair is written separately, so a
    ''' True flag can be read while its String still holds its first value.
    ''' </summary>
    Public varRestartTimerStopped As Boolean = False
    Public varDialerCampaingDefault As String = "" 'dialer
    Public gvarDialerCampaignSelected As String = ""
    Public gvarACDSkillSetMenuSelected As String = ""
    Public varDialerVoiceMailCampaignSelected As String = ""
    Public gvarDialerStationSelected As String = ""
    Public varRunFormCampaingOnDialer As Boolean = False
    Public varFormCampaingRunningDialer As String = ""
    Public varRunHttpCampaingOnDialer As Boolean = False
    Public varHttpCampaingRunningDialer As String = ""
    Public varRunXlsWsheetCampaingOnDialer As Boolean = False
    Public varXlsWsheetCampaingRunningDialer As String = ""
    Public varRunWordDocCampaingOnDialer As Boolean = False
    Public varWordDocCampaingRunningDialer As String = ""
    Public varRunAppCampaingOnDialer As Boolean = False
    Public varAppPathFileCampaingRunningDialer As String = ""
    Public varRunFormCampaingOnDialerOut As Boolean = False
    Public varFormCampaingRunningDialerOut As String = ""
    Public varRunHttpCampaingOnDialerOut As Boolean = False
    Public varHttpCampaingRunningDialerOut As String = ""
    Public varRunXlsWsheetCampaingOnDialerOut As Boolean = False
    Public varXlsWsheetCampaingRunningDialerOut As String = ""
    Public varRunWordDocCampaingOnDialerOut As Boolean = False
    Public varWordDocCampaingRunningDialerOut As String = ""
    Public varRunAppCampaingOnDialerOut As Boolean = False
    Public varAppPathFileCampaingRunningDialerOut As String = ""
    Public varExcelApplicationRunnedFromShell As Boolean = False

    'DIALING RULES AND CONFIGURATION MOdule in drop70

    Public varDialingRulesLocalAreaCode As String = ""
    ''' <summary>
    ''' Local area code and rules for local and long-distance calls kept as Strings, so prefixes
    ''' keep any leading zeros.
    ''' </summary>
    Public varDialingRulesUsedForLocalCalls As String = ""
    Public varDialingRulesUsedForLongDistanceCalls As String = ""
    ''' <summary>
    ''' Tone and pulse are separate Booleans, so both can be True or both False; nothing here makes
    ''' them exclusive.
    ''' </summary>
    Public varDialingRulesUseToneOnCalls As Boolean = False
    Public varDialingRulesUsePulseOnCalls As Boolean = False
    Public MyEventDialingFromCallStation As Boolean = False
    'VARIABLES THAT CONTROL PHONE NUMBER DIAL FROM CALLSTATION
    Public CallingPhoneDialedDirect As Boolean = False
    ''' <summary>
    ''' Dial and hang-up flags exist for the main line and, with the Queue suffix, for the queue
    ''' line; each pair is independent.
    ''' </summary>
    Public HangUpPhoneDialedDirect As Boolean = False
    Public CallingPhoneDialedDirectQueue As Boolean = False
    Public HangUpPhoneDialedDirectQueue As Boolean = False
    'CALLING FROM CLIENT CALLBACK PROGRESS FORM CALLING PHONE
    Public varRecordSourceCallBack As String = ""
    ''' <summary>
    ''' Callback source and two activation flags, written separately.
    ''' </summary>
    Public varActivateCallBackNow As Boolean = False
    Public vboolAutomaticFromClientNewCallback As Boolean = False

    ''' <summary>
    ''' Answering mode flags and the auto-answer ring count; the count is an Integer starting at 0,
    ''' so a ring-count test against it is met at once until a count is set.
    ''' </summary>
    Public gmboolvarAnsweringModeOnNoAutorization As Boolean = False
    Public gmboolvarAnsweringModeOn As Boolean = False
    Public gmboolvarAnswerMachineOn As Boolean = False
    ''' <summary>
    ''' The auto-answer ring count starts at 0, so if it is used as a threshold, any ring count
    ''' already reaches it before configuration loads a real value.
    ''' </summary>
    Public vIntAutoAnswerAfterRings As Integer = 0
    Public gmboolvarDialerDialingCall As Boolean = False
    Public gmboolvarDialerAnsweringCall As Boolean = False
    Public gmboolvarDialerOnOutBoundCall As Boolean = False
    Public varNumberCalling As String = ""
    'VARIABLES DEL MODULO DE LOGIN PRINCIPAL
    Public boolvarCerrarLogin As Boolean = False
    ''' <summary>
    ''' Login close flag and talk and hang-up flags, all False at start; talk and hang-up are
    ''' separate, so both can read True.
    ''' </summary>
    Public varCallTalk As Boolean = False
    Public varCallHangup As Boolean = False

    'paramets agent phoneText
    'VARIABLES FOR DIALER INCOMING CALL DETECTION THREAD PROCESS
    Public varDialerBrakTimeIni As String = ""
    ''' <summary>
    ''' Break start and end kept as Strings, so comparing them as times needs conversion; as text,
    ''' "9:30" sorts after "10:00".
    ''' </summary>
    Public varDialerBrakTimeFin As String = ""
    Public varLogoffDialerOnBrakTime As Boolean = False
    'BOOLEAN FOR EDITING CLIENT CALLBACK PROGRESS TABLE WITH NEW STATUS
    Public varRestartDialerStoppedInCallBackProgress As Boolean = False
    ''' <summary>
    ''' Callback progress control flags, each False at start and set and cleared on its own.
    ''' </summary>
    Public varStopDialerToCallBackProgress As Boolean = False
    Public varDialerStoppedToCallBackProgress As Boolean = False
    Public varRestartCallBackProgress As Boolean = False
    Public varCallNowDialerToCallBackProgress As Boolean = False
    Public varDeleteCallNowDialerToCallBackProgress As Boolean = False
    'paramets agent phoneText Incoming Call
    Public varClientPhoneIncomingCall As String = ""
    ''' <summary>
    ''' Incoming call details for the main line; the queue line has its own copies below with the
    ''' Queue suffix.
    ''' </summary>
    Public varClientNameIncomingCall As String = ""
    Public varStatusIncomingCall As String = ""
    Public vBoolOnAutoAnsweringCall As Boolean = False
    Public varDialerIncomingCallDetected As Boolean = False
    Public varDialerIncomingCallCanceled As Boolean = False
    Public varDialerAnswerIncomingCall As Boolean = False
    Public varDialerRejectIncomingCall As Boolean = False
    Public varDialerAnswerIncomingCallAutoAnswered As Boolean = False

    'VARIABLES OF INCOMING QUEUE LINE
    Public varClientPhoneIncomingCallQueue As String = ""
    ''' <summary>
    ''' Queue-line copies of the incoming call details, separate from the main-line set above.
    ''' </summary>
    Public varClientNameIncomingCallQueue As String = ""
    Public varStatusIncomingCallQueue As String = ""
    Public vBoolOnAutoAnsweringCallQueue As Boolean = False
    Public varDialerIncomingCallDetectedQueue As Boolean = False
    Public varDialerIncomingCallCanceledQueue As Boolean = False
    Public varDialerAnswerIncomingCallQueue As Boolean = False
    Public varDialerRejectIncomingCallQueue As Boolean = False
    Public varDialerAnswerIncomingCallAutoAnsweredQueue As Boolean = False

    'BOOLEAN CONTROLL PROGRESIVE DIALER 
    'VARIABLES FOR CALLBACK SIMPLE LOOKUP
    Public varClientPhoneCallBackProgress As String = ""
    ''' <summary>
    ''' Callback details as Strings, including date and time, so their order is text order unless
    ''' converted.
    ''' </summary>
    Public varClientNameCallBackProgress As String = ""
    Public varDateToCallBackProgress As String = ""
    Public varTimeToCallBackProgress As String = ""
    Public varNoteToCallBackProgress As String = ""
    Public varStatusToCallBackProgress As String = ""
    'frmClientCallBackProgress invoice varibles
    Public varStateToCallBackProgress As String = ""
    Public varCityToCallBackProgress As String = ""
    Public varZipCodeToCallBackProgress As String = ""
    Public varAddressToCallBackProgress As String = ""
    Public varDocnoToCallBackProgress As String = ""
    Public varNewStatusToCallBackProgress As String = ""

    'VARIABLES FOR frmClientCallBack Followup
    Public varClientPhoneCallBack As String = ""
    ''' <summary>
    ''' Callback phone, name, address, medication and status values as Strings, kept apart from the
    ''' callback progress set above.
    ''' </summary>
    Public varClientNameCallBack As String = ""
    'VARIABLES FOR Shipping Details
    Public varClientZipCodeCallBack As String = ""
    Public varClientStateCallBack As String = ""
    Public varClientCityCallBack As String = ""
    Public varClientAddressCallBack As String = ""
    'VARIABLES FOR ClientCallBack FORM Invoice details 
    Public varClientMedicationCallBack As String = ""
    Public varClientMedicationPriceCallBack As String = ""
    'MORE VARIABLES For RX Details 
    Public varClientMedicationRxNmCallBack As String = ""
    Public varClientMedicationRxCdCallBack As String = ""

    'VARIABLE FOR CUSTOMER TABLE STATUS BASED
    Public varStatusToCallBack As String = ""
    Public varDateToCallBack As String = ""
    Public varTimeToCallBack As String = ""
    'VARIABLES FOR NEW RERCOD
    Public vBoolEditingRecordCallBack As Boolean = False
    ''' <summary>
    ''' Editing and new-record flags for a callback, plus the new record's phone, name and agent;
    ''' both flags can read True at once, since nothing here ties them.
    ''' </summary>
    Public vBoolNewRecordCallBack As Boolean = False
    Public vstrNewRecordCallBackPhone As String = ""
    Public vstrNewRecordCallBackName As String = ""
    Public vstrNewRecordCallBackAgentId As String = ""
    Public vstrNewRecordCallBackAgentName As String = ""
    'VARIABLES SIMPLES LOOKUP
    Public varConsClientPhoneCallBack As String = ""
    ''' <summary>
    ''' Lookup flags and phone for the simple callback search.
    ''' </summary>
    Public boolvarBuscandoClientsCallBack As Boolean = False
    Public boolvarLookingFromClientsCallBack As Boolean = False

    'VARIABLES FOR CLIENT masterClientcall BACK PROGRESS FINDING CLIENT WIRTH ORDERS
    Public varClientPhoneCallBackOrder As String = ""
    ''' <summary>
    ''' Order callback details, all as Strings including price, quantity, shipping and total, so
    ''' summing them needs conversion first, and text "10" sorts before "9".
    ''' </summary>
    Public varClientNameCallBackOrder As String = ""
    Public varOrderDateToCallBackOrder As String = ""
    Public varStatusToCallBackOrder As String = ""
    Public varStateShipToCallBackOrder As String = ""
    Public varCityShipToCallBackOrder As String = ""
    Public varZipCodeShipToCallBackOrder As String = ""
    Public varAddressShipToCallBackOrder As String = ""
    Public varMedicationCallBackOrder As String = ""
    Public varOrderIdCallBackOrder As String = ""
    Public varTrackIdCallBackOrder As String = ""
    Public varMedicationPriceCallBackOrder As String = ""
    Public varMedicationQtyCallBackOrder As String = ""
    Public varMedicationShippingCallBackOrder As String = ""
    Public varMedicationTotalCallBackOrder As String = ""
    Public varActivateCallBackOrder As Boolean = False
    'CONTROLL VARIABLES FOR CLIENT CALLBACK PROGRESS
    Public varStopDialerToCallBackOrder As Boolean = False
    ''' <summary>
    ''' Stop, stopped, restart and call-now flags for order callbacks, independent of the callback
    ''' progress flags above.
    ''' </summary>
    Public varDialerStoppedToCallBackOrder As Boolean = False
    Public varRestartCallBackOrder As Boolean = False
    Public varCallNowDialerToCallBackOrder As Boolean = False
    ''' <summary>
    ''' Integer count and total, unlike the Long Count and Total pairs near the top; with VB's
    ''' default overflow checking, an Integer past 2,147,483,647 throws OverflowException.
    ''' </summary>
    Public varTimeCountForCallBackOrders As Integer = 0
    Public varTimeTotalForCallBackOrders As Integer = 0
    Public varRunningCallBackOrdersOffLine As Boolean = False
    'VARIABLES FOR CLOSE LINE STATUS WITH ORDER CREATED
    Public varCallDoneToCallBackOrder As Boolean = False
    ''' <summary>
    ''' Done, delete and confirmation flags, all False at start.
    ''' </summary>
    Public varCallDeleteToCallBackOrder As Boolean = False
    Public varCheckStatusCallConfirmation As Boolean = False


    ''' <summary>
    ''' Activity editing and sales-point flags, an activity id, and a row count starting at 0.
    ''' </summary>
    Public boolvarEditingActivities As Boolean = False
    Public strvarIdActivityToEdit As String = ""
    Public boolvarCerrarPuntoVentas As Boolean = False
    Public varnumerorenglones As Integer = 0
    'NEW VARIABLES FOR CREATING DIRECT ORDERS
    Public varBoolCreatingOrders As Boolean = False
    ''' <summary>
    ''' Order creation flags with the client phone; the created-phone flag and its String are
    ''' written separately.
    ''' </summary>
    Public varPhoneClientCreatingOrders As String = ""
    Public varBoolDirectCreatingOrders As Boolean = False
    Public vboolClientPhoneCreated As Boolean = False
    Public vstrClientPhoneCreated As String = ""
    'VARIABLES FOR try comand instruc SELECTED
    Public m_gvarConsCustomersPhoneSelected As String = ""
    ''' <summary>
    ''' Selected customer phone, name and id, plus phone and order id for order creation, each a
    ''' String overwritten by the next selection.
    ''' </summary>
    Public m_gvarConsNameCustomersSelected As String = ""
    Public m_gvarConsIdCustomersSelected As String = ""
    Public varConsClientPhoneSelectedCreatingOrders As String = ""
    Public varConsOrderIdOrdSelected As String = ""

    'CONTROL PANTALLA LLAMADOR
    Public BoolvarStatusFromDialerAutoQueue As Boolean = False
    ''' <summary>
    ''' Auto-dialer status for the queue line, separate from the main-line set that follows.
    ''' </summary>
    Public varStrStatusUserAccionFromDialerAutoQueue As String = ""
    Public varStrStatusCampaingFromDialerAutoQueue As String = ""

    ''' <summary>
    ''' Main-line dialer status plus disposition and skill-set strings, each written on its own.
    ''' </summary>
    Public BoolvarStatusFromDialerAuto As Boolean = False
    Public varStrStatusUserAccionFromDialerAuto As String = ""
    Public varStrStatusCampaingFromDialerAuto As String = ""
    Public varStrStatusCampaingFromDispositioning As String = ""
    Public vboolStatusCampaingFromDispositioningDone As Boolean = False
    Public m_vstrSkillSetNameDialedOnIVR As String = ""
    Public m_vstrSkillSetNameSelectedAuxTemp As String = ""
    Public m_vstrSScriptIDFromkillSetDialedOnIVR As String = ""
    'Campaign options read from dtcfCmpg35100
    Public vboolEncalbedCheckIfPhoneDialedToday As Boolean = False
    ''' <summary>
    ''' Campaign options as Booleans, all False at start; several can be True together.
    ''' </summary>
    Public vboolEnabledTimeZoneDialingCampaign As Boolean = False
    Public vboolcampngEnabledDetailTotalizedColumn1 As Boolean = False
    Public vboolcampngEnabledDetailTotalizedColumn2 As Boolean = False
    Public vboolcampngEnabledDetailTotalizedColumn3 As Boolean = False
    Public vboolcampngEnabledCustomFilterDetails As Boolean = False
    Public vboolcampngEnabledCustomListFilter As Boolean = False
    Public vboolcampngEnabledVoiceMailCampaign As Boolean = False
    Public vboolcampngEnabledPredictiveCampaign As Boolean = False
    Public vboolcampngEnabledStatementOptions As Boolean = False
    Public vboolcampngShowStatementAccountsColumns As Boolean = False
    Public vboolcampngEnabledStatementbyEmail As Boolean = False
    Public vboolcampngEnabledStatementbyFax As Boolean = False
    Public vboolcampngEnabledBindingDisposition As Boolean = False
    Public vstrFindingCaseNoSelected As String = ""
    Public boolvarFindindCaseNoSelected As Boolean = False

    ''' <summary>
    ''' Arrangement, arrangement detail and income searches each keep a number String and a flag,
    ''' independent of one another.
    ''' </summary>
    Public vstrFindingArngmtNoSelected As String = ""
    Public boolvarFindindArngmtNoSelected As Boolean = False

    Public vstrFindingArngmtDetailsNoSelected As String = ""
    Public boolvarFindindArngmtDetailsNoSelected As Boolean = False
    Public vstrFindingIncomeNoSelected As String = ""
    Public boolvarFindindIncomeNoSelected As Boolean = False
    ''' <summary>
    ''' Scalar item fields with the same suffixes as the gAvarConsItmSelected arrays near the top;
    ''' nothing here copies between the scalar and the array forms.
    ''' </summary>
    Public varConsItmSelectedItemId As String = ""
    Public varConsItmSelectedItemDs As String = ""
    Public varConsItmSelectedItemQty As Double = 0
    Public varConsItmSelectedItemPrc As Double = 0
    Public varConsItmSelectedItemSh As Double = 0
    Public varConsItmSelectedItemTt As Double = 0
    Public varConsItmSelectedItemDoss As String = ""
    Public varConsItmSelectedItemRxCd As String = ""
    Public varConsItmSelectedItemRxNm As String = ""
    Public varConsItmSelectedItemFm As String = ""
    Public varConsItmSelectedItemCst As Double = 0
    Public varConsItmSelectedItemMgend As Double = 0
    Public varConsItmSelectedItemMgenp As Double = 0
    Public varConsItmSelectedItemTtCst As Double = 0
    Public varConsItmSelectedItemTtBen As Double = 0
    Public varConsItmSelectedItemTtPBen As Double = 0
    Public varConsItmSelectedItemFreeSh As Boolean = False
    Public varConsItmSelectedItemTst As Double = 0
    Public varConsItmSelectedItemTtBenSlsm As Double = 0
    Public varConsItmSelectedItemTtPBenSlsm As Double = 0
    Public varConsItmSelectedTableName As String = ""
    Public varConsItmSelectedDaysToRefill As String = ""
    Public varConsItmSelectedDaysToCallBack As String = ""
    Public varConsItmSelectedRxFreeShDefault As Boolean = False
    Public varConsItmSelectedItemTtTax As Double = 0
    Public varConsItmSelectedItemTtTaxPayment As Boolean = False
    Public varConsItmSelectedItemTtTaxIncluded As Boolean = False
    ''' <summary>
    ''' Shipping total as a Double starting at 0; adding item shipping amounts to it carries the
    ''' usual Double rounding.
    ''' </summary>
    Public varConsItmSelectedTotalShOrder As Double = 0
    'FOR POSTO ORDERS CREATED FROM MASTER TO A GOVERMENT ENTITY API 
    ' WEBSERVICE E SERVICED ATO
    Public vboolEnabledPostoSendOrdersATO As Boolean = False
    Public vboolShowingCustomOrderFields As Boolean = False
    'FOR SPECIALTY OVELER IN FIND SPECIALTY SPITM_DB
    Public varConsItmSelectedItemSpCd As String = ""
    ''' <summary>
    ''' Further item details, with Strings for codes and names, Doubles for price and unit ratio,
    ''' and Booleans for shipping and tax.
    ''' </summary>
    Public varConsItmSelectedItemSpNm As String = ""
    Public varConsItmSelectedSpFreeShDefault As Boolean = False
    Public varConsItmSelectedItemPartNo As String = ""
    Public varConsItmSelectedItemLongName As String = ""
    Public varConsItmSelectedItemPrice As Double = 0
    Public varConsItmSelectedItemstoreDblsnm As String = ""
    Public varConsItmSelectedItemShippingIncluded As Boolean = False
    Public varConsItmSelectedItemTaxPayment As Boolean = False
    Public varConsItmSelectedItemTaxIncluded As Boolean = False
    Public varConsItmSelectedItemTaxPlan As String = ""
    Public gvarConsItmSelectedItemUnitMs As String = ""
    ''' <summary>
    ''' A Double ratio starting at 0, so a quantity multiplied by it before it is loaded comes out
    ''' 0.
    ''' </summary>
    Public gvarConsItmSelectedItemUnitMsQtyEqv As Double = 0

    ''' <summary>
    ''' Five pharmacy order and shipping flags, all False; more than one can be True together.
    ''' </summary>
    Public gvPharmacyShippingByEachItems As Boolean = False
    Public gvPharmacyShippingRestrictionByState As Boolean = False
    Public gvPharmacyOrderByEachItem As Boolean = False
    Public gvPharmacyOrderByUsaAffiliated As Boolean = False
    Public gvPharmacyShippingByOrders As Boolean = False

    'CONTROL VARIABLES FOR CLIENTS OBLAVO
    Public varPhoneClientCallingNow As String = ""
    ''' <summary>
    ''' Scalar details of the client being called, counterparts of the per-line
    ''' varPD...ClientCallingNow arrays near the top; writing one does not update the array element
    ''' for any line.
    ''' </summary>
    Public varNameClientCallingNow As String = ""
    Public varAddressClientCallingNow As String = ""
    Public varStateClientCallingNow As String = ""
    Public varCityClientCallingNow As String = ""
    Public varZipCodeClientCallingNow As String = ""
    Public varStatusClientCallingNow As String = ""
    Public varGroupClientCallingNow As String = ""
    Public varNextDateToCallClientCallingNow As String = ""
    Public varLastDateToCallClientCallingNow As String = ""
    Public varLastDateOrderClientCallingNow As String = ""
    Public varLastItemOrderClientCallingNow As String = ""
    Public varLastRxOrderClientCallingNow As String = ""
    Public varLastStoreOrderClientCallingNow As String = ""
    Public varLastTrackIdOrderClientCallingNow As String = ""
    Public varUserIdLogin As String = ""
    Public varUserNameLogin As String = ""
    'VARIABLES FOR SALES REPORTS DISPLAY CONTROL
    Public gvstrGralUserLoggedInUserName As String = ""
    ''' <summary>
    ''' Logged-in user details as Strings, two Booleans and an Integer level, written separately at
    ''' login.
    ''' </summary>
    Public gvstrGralUserLoggedInEnployeeID As String = ""
    Public gvstrGralUserLoggedInEnployeeName As String = ""
    Public gvstrGralUserLoggedInEnployeeEmail As String = ""
    Public gvstrGralUserLoggedInEnployeeExtno As String = ""
    Public gvstrGralUserLoggedInEnployeeGroup As String = ""
    Public gvstrGralUserLoggedInEnployeeGroupMonitoring As String = ""
    Public gvboolGralUserLoggedInEnployeeMstrAdmin As Boolean = False
    Public gvboolGralUserLoggedInEnployeeGroupOwner As Boolean = False
    Public gvstrGralUserLoggedInEnployeeGroupOwnerName As String = ""
    ''' <summary>
    ''' An Integer despite the gvstr prefix, so text assigned to it is converted and non-numeric
    ''' text throws InvalidCastException.
    ''' </summary>
    Public gvstrGralUserLoggedInUserLevel As Integer = 0
    Public varUserIdLoginDialer As String = ""
    Public varUserNameLoginDialer As String = ""
    Public varUserIdLoginOrderProccess As String = ""
    Public varUserNameLoginOrderProccess As String = ""
    Public m_varStrUserTypeLoginccd As String = ""
    'control variable station host name monitoring doublg dialer
    Public m_barboolHostMonitorPortRegistred As Boolean = False
    'For startup program
    Public varSalesmanId As String = ""
    ''' <summary>
    ''' Salesman and station details as Strings, each overwritten by the next login or station
    ''' choice.
    ''' </summary>
    Public varSalesmanName As String = ""
    Public varSalesmanEmail As String = ""
    Public varSalesmanContactPhone As String = ""
    Public varStrStationHostNameMonitoring As String = ""
    Public vstrLocalIpAddressHostName As String = ""
    'CURRENT STATION HOST NAME LOGIN ID REIGISTERED
    Public varStrStationIdHostName As String = ""
    ''' <summary>
    ''' Group, station and assigned-station names as Strings.
    ''' </summary>
    Public gvstrSalesmanGroupName As String = ""
    Public varStationIdOnSales As String = ""
    Public varStationOnSales As String = ""
    Public varStationCustomerService As String = ""
    Public varAgentStationAssigned As String = ""
    'Variables For prueba dialer
    Public varCntNumbersToDial As Long = 0
    ''' <summary>
    ''' Dial test count, index and dialed total as Long, starting at 0.
    ''' </summary>
    Public varIndiceNumbersToDial As Long = 0
    Public varDialedNumbers As Long = 0
    'For Maintenence Email
    Public varIdPharmacyOnOrder As String = ""
    'For Registration enabled button form option a070Agent  controll
    Public varRegistrarEmail As Boolean = False
    ''' <summary>
    ''' Registration and invoicing flags and numbers; the numbers are Strings, so leading zeros are
    ''' kept.
    ''' </summary>
    Public varRegistraFurgon As Boolean = False
    Public varNumeroFurgonFacturando As String = ""
    Public varNumeroFurgonDefault As String = ""
    Public varNumeroEnvioActivo As String = ""
    Public varBuscarClientePorTelefono As Boolean = False
    Public vartxtNombreUsuarioAutorizado As String = ""
    Public varGuardardesdeImpresion As Boolean = False
    Public boolvarImprimirReferencias As Boolean = False
    Public boolVarConteoLineasFacturas As Integer = 0
    Public boolVarBuscandoGastosMenores As Boolean = False
    Public strVarNumeroBusquedaGastosMenores As String = ""
    Public boolVarCambiarMesa As Boolean = False
    Public boolVarRecuperarFactura As Boolean = False

    'variables para busquedas especiales
    Public boolVarFondoCajaAsignado As Boolean = False
    ''' <summary>
    ''' Search and cash fund flags, all False at start and independent.
    ''' </summary>
    Public boolVarBusquedaEspecialFacturas As Boolean = False
    Public boolVarBusquedaEspecialConduces As Boolean = False
    Public boolVarBusquedaEspecialCONTADO As Boolean = False

    ''' <summary>
    ''' Cash fund amount as a Double starting at 0; adding amounts to it carries the usual Double
    ''' rounding.
    ''' </summary>
    Public varMontoFondoCaja As Double = 0
    'variables para busquedas especiales
    Public LoginSucceeded As Boolean = False
    Public varCodigoFondoCaja As String = ""
    'vARIABLES DE IMPRESION FACTURAS DE ENVIO
    Public boolvarImprimirFacturaEnvio As Boolean = False
    ''' <summary>
    ''' Print, pay and edit flags for shipping invoices, plus the number and type of the invoice
    ''' being edited.
    ''' </summary>
    Public boolvarPagarFacturaEnvio As Boolean = False
    Public boolvarEditarFacturaEnvio As Boolean = False
    Public strVarNumeroFacturaEnvioEditar As String = ""
    Public strVarTipoFacturaEnvioEditar As String = ""

    ''' <summary>
    ''' A search flag and number, kept apart from the order search pair below.
    ''' </summary>
    Public boolVarBuscandoTipoFacturas As Boolean = False
    Public strVarNumeroBusquedaTipoFacturas As String = ""

    Public boolVarBuscandoOrdenes As Boolean = False
    Public strVarNumeroBusquedaOrdenes As String = ""

    'VARIABLES PARA ORDER EDITING FACTURAR VENTAS
    Public m_gstrVarNumberEditingOrders As String = ""
    ''' <summary>
    ''' Order editing state: a number, a flag and the customer and order details, all written one by
    ''' one when editing starts.
    ''' </summary>
    Public m_gboolVarEditingOrders As Boolean = False

    ''' <summary>
    ''' Customer and order details for the order being edited, kept as Strings including the date.
    ''' </summary>
    Public m_gstrVarCustomerNameEditingOrders As String = ""
    Public m_gstrVarCustomerPhoneEditingOrders As String = ""
    Public m_gstrDateEditingOrders As String = ""
    Public m_gstrstatusEditingOrders As String = ""
    Public m_gstrAgentEditingOrders As String = ""
    Public m_gstrVarOrderRefEditingOrders As String = ""
    'VARIABLES PARA ORDER EDITING FACTURAR VENTAS
    Public m_gstrVarCustomerAddressEditingOrders As String = ""
    ''' <summary>
    ''' Address details for the order being edited as Strings, separate from the current customer
    ''' fields above.
    ''' </summary>
    Public m_gstrVarCustomerCityEditingOrders As String = ""
    Public m_gstrVarCustomerZipCodeEditingOrders As String = ""
    Public m_gstrVarCustomerStateEditingOrders As String = ""
    Public m_gstrVarCustomerDeliveryZoneEditingOrders As String = ""

    'Variables for update Call Status from console with variable st - Sent Stated By  menu Bar
    Public boolVarFindCampaignSched As Boolean = False
    ''' <summary>
    ''' A find flag and two campaign name Strings for the scheduler.
    ''' </summary>
    Public strVarNameCampaignSched As String = ""
    Public strVarNameCampaignNameSched As String = ""

    'FOR CRYPTO SECURITY STRING
    Public m_gstrVarCryptSecurityString As String = "YOUR_SECURITY_STRING"

    'Activation form and the log of actions that needed a supervisor's authorization
    Public vboolShowAuthorizationKeyForm As Boolean = False
    ''' <summary>
    ''' The authorizing user, the agent, the action and the log paths, written separately when an
    ''' authorized action is recorded.
    ''' </summary>
    Public g_vstrUserWhoAutorizedTheAction As String = ""
    Public g_vstrUserAgentAuthorized As String = ""
    Public g_vstrActionRequiringAuthorization As String = ""
    Public g_vStrPathToRecordCallToSaveLog As String = ""
    Public gvstrTextMsgLogAuthorizationFileName As String = ""

    'lock EVENTS
    Public ilock As Boolean = False
    ''' <summary>
    ''' Two shared Boolean flags starting False; their meaning comes only from whatever code tests
    ''' and sets them.
    ''' </summary>
    Public clock As Boolean = False

End Module
