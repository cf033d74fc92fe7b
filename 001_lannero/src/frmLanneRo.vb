Imports System.Data
Imports System.Data.Sql
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.Threading
Imports System.Threading.Thread
Imports System.IO
Imports System.Web
Imports System
Imports System.Xml
Imports System.Runtime.InteropServices
Imports System.Data.odbc
Imports System.Xml.Serialization
Imports System.Web.UI
Imports System.Reflection
Imports System.Drawing
Imports System.Drawing.Printing
Imports System.ComponentModel
Imports System.Text.RegularExpressions
Imports System.Net.Mail
Imports System.Net.NetworkInformation
Imports System.Net.Dns
Imports System.Management
Imports System.Management.Instrumentation
Imports System.Security.Permissions
Imports System.Security.Cryptography
Imports System.Runtime.Serialization.Formatters.Soap
Imports Microsoft.VisualBasic.FileIO
Imports Microsoft.VisualBasic.FileIO.FileSystem
Imports Microsoft.Office.Interop.Word
Imports Microsoft.File
Imports Microsoft.Directory
Imports Microsoft.DriveInfo
Imports Microsoft.Office
Imports Microsoft.Office.Interop.Office
Imports Microsoft.ApplicationServices
Imports Microsoft.ComponentModel
Imports Microsoft.Office.Interop
Imports MySql.Data
Imports MySql.Data.MySqlClient
Imports System.Security
Imports System.Security.Principal
Imports System.Web.Script.Serialization
Imports System.Web.Script.Serialization.JavaScriptSerializer
Imports System.Net.Mime.MediaTypeNames
Imports System.ComponentModel.ByteConverter
Imports System.Drawing.ImageConverter

' New Imports ModCommConectionString2 and ModVariablesComponentes2 for theForm execution 
Imports ModVariablesComponentes2
Imports ModCommConectionString2
Imports lannero.AxVAXSIPUSERAGENTOCXLib
Imports System.Web.UI.WebControls
Imports System.Runtime.Serialization.Formatters.Binary
Imports NAudio.CoreAudioApi
Imports NAudio
Imports System.TimeZone

Partial Public Class frmLanneRo
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Every field below belongs to one form instance and is initialized in the order written each
    ''' time a form is constructed. These buttons are created at that point but belong to no tool
    ''' strip until code adds them to one.
    ''' </summary>
    Dim ToolStripButtonGnral As New ToolStripButton
    Dim ToolStripButtonBarOfertas As New ToolStripButton
    Dim ToolStripButtonBarModifiers As New ToolStripButton
    Dim ToolStripButtonToolBarGral4 As New ToolStripButton
    Dim ToolStripButonToolBarGral6AllowedCond As New ToolStripButton
    Dim ToolStripButtonToolBarGral5 As New ToolStripButton

    ''' <summary>
    ''' Each form instance gets its own empty list here. Entries stay until code removes them.
    ''' </summary>
    Dim myCPixelComboItemList As New List(Of PxCombo)
    Dim myOrdersOnHoldItemList As New List(Of OrdersOnHold)
    Dim myPixelFeatureCodeList As New List(Of pxFeatureCode)
    Dim myPixelForcedChoiceDefaultList As New List(Of ForcedChoiceDefault)
    ''' <summary>
    ''' This is a separate List instance from myPixelForcedChoiceDefaultList. Adding to or clearing
    ''' one does not change the other.
    ''' </summary>
    Dim myPixelForcedChoiceDefaultListBackup As New List(Of ForcedChoiceDefault)
    Dim myOrdersHeaderList As New List(Of OrderHeader)
    Dim myOrdersDetailsList As New List(Of OrderDetails)
    Dim myForcedChoiceOptList As New List(Of ForcedChoiceClass)
    Dim myForcedChoiceOptList_Ini As New List(Of ForcedChoiceClass)
    Dim myForcedChoiceOptList_End As New List(Of ForcedChoiceClass)
    Dim myDiscountItemCatsClassList As New List(Of DiscountCatClass)
    Dim myDiscountCatCountClassList As New List(Of DiscountCatCountClass)
    Dim myDiscountItmCountClassList As New List(Of DiscountItmCountClass)
    Dim myDiscountDealsItemsClassList As New List(Of DiscountDealItemsClass)
    Dim myDiscountDealAmountClassList As New List(Of DiscountDealAmountClass)
    Dim myDiscountDealStructClassList As New List(Of DiscountDealStructClass)
    Dim myDiscountDealStructCategoryClassList As New List(Of DiscountDealStructCategoryClass)
    Dim myDiscountDealStructItemClassList As New List(Of DiscountDealStructItemClass)

    Dim mvboolProccessingOrdersOnHold As Boolean = False
    Dim mvboolImportExternalOrders As Boolean = False
    Dim mvboolImportExternalOrderDtl As Boolean = False

    Dim mvboolAutomaticCouponItemCode As Boolean = False
    Dim mvboolAutomaticCouponItemCodeByOrderType As Boolean = False
    Dim mvboolRequiredModifierMicEnabledMinMax As Boolean = False
    Dim mvintRequiredModifierMicQty As Integer = 0

    Dim m_vboolLocationFutureOrderEnabled As Boolean = False

    Dim ctrlToolTipPrd As New Windows.Forms.ToolTip
    Dim ctrlToolTipPrdFC As New Windows.Forms.ToolTip

    Dim m_vboolNewCustomerOrdering As Boolean = False

    Dim vstrLastGenrealKeyOptSelectedForItem As String = ""
    Dim vstrLastGenrealMenuSelectedForItem As String = ""

    Dim m_vstrDeliveryRDPostUrl As String = "http://deliveryrd.do/api/v1/order/"
    Dim m_vstrDeliveryRDCreateUserCltPostUrl As String = "http://test.deliveryrd.com.do/api/v1/create_user/"
    Dim m_vstrDeliveryRDPostDomainURL As String = "deliveryrd.do"
    Dim m_vstrDeliveryRDPostDomainQueryURL As String = "deliveryrd.com.do"
    Dim m_vstrDeiveryRDPostCredentialUser As String = ""
    Dim m_vstrDeiveryRDPostCredentialPwd As String = ""

    Dim m_vstrLastordertobecopied As String = ""

    Dim m_vintNoteTypeSelected As Integer = 0

    Dim m_vboolSendingOrdersnowAppSV1 As Boolean = False
    Dim m_vintCountSendingOrdersNew As Integer = 0

    Dim m_vstrWebPrinterURL As String = "http://203.0.113.10:81/"
    Dim m_vstrWebPrinterUserID As String = "printeruser"
    Dim m_vstrWebPrinterUserPWD As String = ""
    ''' <summary>
    ''' This repeats the port already written into m_vstrWebPrinterURL. If the port changes, both
    ''' values need the new number.
    ''' </summary>
    Dim m_vstrWebPrinterPort As String = "81"

    Dim m_vstrWebOrderIntegrationURL As String = "http://devext.ordersapi.example/api/c2k/"
    Dim m_vstrWebOrderIntegrationUserToken As String = ""
    Dim m_vstrWebOrderIntegrationUserID As String = ""
    Dim m_vstrWebOrderIntegrationUserPWD As String = ""
    Dim m_vstrWebOrderIntegrationPort As String = "81"

    Dim m_vstrWebOrderCommandURL As String = "members/purchases/orders"
    Dim m_vstrWebMembersCommandURL As String = "members"

    ''' <summary>
    ''' Each search prefix ends in "=", so the value joined after it has to be URL-encoded. An
    ''' unencoded last name such as "Smith &amp; Co" would be cut at the "&amp;" and start a new
    ''' query parameter, and a "+" would be read as a space.
    ''' </summary>
    Dim m_vstrSearchWebMemberCommandByPhoneURL As String = "members?phone="
    Dim m_vstrSearchWebMemberCommandByFirstNameURL As String = "members?first_name="
    Dim m_vstrSearchWebMemberCommandByLastNameURL As String = "members?last_name="
    Dim m_vstrSearchWebMemberCommandByEmailURL As String = "members?email="

    Dim m_vstrWebOrderPaymentLinkURL As String = "/members/notification"

    Dim m_vstrSearchWebMemberAddressCommandURL As String = "members/"

    ''' <summary>
    ''' This "members/" and the "/addresses" complement below leave room for a member id between
    ''' them. With id 123 the joined path is members/123/addresses.
    ''' </summary>
    Dim m_vstrSearchWebListMemberAddressCommandURL As String = "members/"
    Dim m_vstrWebListMemberAddressCommandComplementURL As String = "/addresses"


    Dim mvboolEnabledPriceMinimunExceptionByOrderType As Boolean = False
    Dim mvStrPriceMinimunExceptionByOrderType As String = ""

    Dim m_vboolOrderTobeproccessed As Boolean = False

    ''' <summary>
    ''' Now is read once, when the form is constructed, not when an order is placed. Until code
    ''' assigns a new value, this holds the form's creation time.
    ''' </summary>
    Dim m_gvdteFutureDateTime As Date = Now
    Dim m_gvIntOrderForFutureDateTime As Integer = 0
    Dim mvintDefaultOrderMode As Integer = -1

    Dim m_gvintPOSOnlineInterfaceInUse_backup As Integer = 0


    Dim mvintRowIndexToApplyDiscount As Long = 0
    Dim m_vintDealAcountSequency As Integer = 1

    Dim m_vstrBluePayPaymentToken As String = ""
    Dim m_vstrBluePayPaymentCustomID As String = ""

    Dim m_vboolCreatingMemberWhileSendingNewOrder As Boolean = False
    Dim m_vboolCancelSendingNewOrderByNoMemberAS As Boolean = False
    Dim m_vStrCancelSendingNewOrderByNoMemberASReasons As String = ""

    Dim m_vboolBluePayLinkingProccesssStarted As Boolean = False
    Dim m_vstrBluePayLinkingProccessReferenceNo As String = ""
    Dim m_vstrBluePayLinkingProccessLinkNo As String = ""
    Dim m_vboolBluePayLinkingProccessedSuccess As Boolean = False
    Dim m_vstrBluePayLinkingPayment_Account As String = ""

    Dim m_vboolProccessingBluePayManually As Boolean = False
    Dim m_vboolBluePayPaymentProccessInitialized As Boolean = False
    Dim m_vboolProccessingBluePayPaymentNow As Boolean = False

    Dim m_vFindingBluePayLinkInfoCounter As Integer = 90
    Dim m_vFindingBluePayLinkInfoCount As Integer = 0
    Dim m_vboolExcecutingStoreForward As Boolean = False

    Dim m_vboolDeliveryChargeByDeliveryZoneApplied As Boolean = False
    Dim m_vStrDeliveryChargeByDeliveryZoneItemCodeApplied As String = ""

    Dim m_vboolDeliveryChargeByOrderTypeApplied As Boolean = False
    Dim m_vStrDeliveryChargeByOrderTypeItemCodeApplied As String = ""

    Dim m_vstrGoogleMapsDefaultAddress As String = ""
    Dim m_vstrGoogleAddressAutoCompleteLanguage As String = ""

    Dim m_vstrDeliveryRDClientID As String = ""
    Dim m_vstrDeliveryRDClientAddressID As String = ""

    Dim m_vboolForcedChoiceHasDefaultOptions As Boolean = False
    Dim m_vdblForcedChoiceQuantityDiv As Double = 0

    Dim m_vboolLastProductChildItemComefromForceChoice As Boolean = False
    Dim m_vboolLastProductChildItemComefromForceChoiceNewForcedChoiceIsGrill As Boolean = False

    Dim m_vintGeneralDecimalRoundingPoint As Integer = 2

    Dim vboolForceQuestionFromForceQuestionIsGrill As Boolean = False

    Dim m_vBoolEnabledHalfHalfManualKeyBoard As Boolean = False
    Dim m_vstrHalfHalfDefaultItemKeyBoard As String = ""

    Dim m_vboolFindingItemPriceNow As Boolean = False
    Dim m_vstrNameLastButtonFound As String = ""

    ''' <summary>
    ''' The enumerator is built during construction, before InitializeComponent runs. Any failure
    ''' from the audio subsystem here throws out of New, and no form is created.
    ''' </summary>
    Dim MMDE As MMDeviceEnumerator = New MMDeviceEnumerator()
    ''' <summary>
    ''' Field initializers run in the order they are written, so MMDE must stay declared above this
    ''' line. If it were moved below, MMDE would still be Nothing here and constructing the form
    ''' would throw. DataFlow.All with DeviceState.All lists both playback and capture endpoints,
    ''' including disabled, unplugged and absent ones. With no As clause DevCol is typed Object, so
    ''' every member used on it is late bound.
    ''' </summary>
    Dim DevCol = MMDE.EnumerateAudioEndPoints(DataFlow.All, DeviceState.All)


    Dim m_vstrTaxPlanToApply As String = ""

    Dim vstrLiveMapAddressSrc1 As String = ""
    Dim vstrLiveMapAddressSrc2 As String = ""
    Dim vstrLiveMapAddressSrc3 As String = ""
    Dim vboolShowLiveMapingAddressRefresh As Boolean = False
    Dim vintShowLiveMappingAddressRefreshCounter As Integer = 0


    Dim vstrKeyValodbcDSN As String = ""
    Dim vstrKeyValodbcUID As String = ""
    Dim vstrKeyValodbcPWD As String = ""


    Dim m_vboolEnabledOrdersOnHold As Boolean = False

    ''' <summary>
    ''' These two are Public, unlike most fields here, so code outside the form can read and set
    ''' them directly.
    ''' </summary>
    Public g_audioPosition As Double = 0#
    Public g_audioPlayBackEnabled As Boolean = True


    '=============================== Start Variable Definition Section ===========================================================================================================================
    ' ========== Start Property MonthToAlertCustomerUpdateData ================
    Private _vintMonthToAlertCustomerUpdateData As Integer = 0
    ' ========== End Property MonthToAlertCustomerUpdateData =================

    ' ========== Start Dialing Pad Defining variables and Properties ===============
    Private _vboolDialingOutDialToneStarted As Boolean = False
    Private _vintCounterDialingOutDialTone As Integer = 0
    ' ========== End Dialing Pad Defining variables and Properties ===============

    Private _vboolEnabledFindIndexedStoredDatatable As Boolean = False
    Private _vboolEnabledFindIndexedDeliveryZoneDatatable As Boolean = False
    Private _vboolFindItemHasPixelFeatureCode As Boolean = False
    Private _vboolFindItemHasQuestionCombinedWithPixelFeatureCode As Boolean = False
    Private _vboolFindItemHasQuestionCombinedWithPixelFeatureCode_Running As Boolean = False
    Private _vboolFindItemPixelFeatureCode_hasForcedQuestion As Boolean = False
    Private _vboolFindIfItemHasPixelCombo As Boolean = False
    Private _vboolFindItemHasQuestionCombinedWithPixelCmbo As Boolean = False
    Private _vboolFindItemHasQuestionCombinedWithPixelCbo_Running As Boolean = False
    Private _vboolFindItemHasFoundForceQuestion As Boolean = False
    Private _vboolFindItemHasQuestionCombinedWithPixelCb_FChoice As Boolean = False
    Private _vboolSelectedProductIscommingFromRecipeValueMeal As Boolean = False
    Private _vstrSelectedRecipeCodeParentFromRecipeValueMeal As String = ""

    Dim vboolEnabledChangeBranchOrdered As Boolean = False
    Dim m_vboolEnabledSendCondimentAsItems As Boolean = False
    Dim m_vboolEnabledSendCondimentAsItems_Company As Boolean = False
    Dim m_vboolEnabledeCreditCardGateWay As Boolean = False
    Dim m_vstrLabelPaymentTypeSelectedMicros As String = ""
    Dim m_vstrLabelPaymentTypeSelectedPixelPoint As String = ""
    Dim m_viNTLabelPaymentTypeSelected As Integer = -1

    Dim m_vboolEnabledExsecuteGoogleAutoSearch As Boolean = False
    Dim m_vstrTextToGoogleAutoSearch As String = ""
    Dim m_vintTextCharCountTOExecuteGoogleAutoSearch As Integer = 0
    Dim m_vintTextCharCountAddressGoogleSearch As Integer = 0

    Dim m_vintDisplayHourPromoScreenItemsCount As Integer = 0

    Dim vboolShowRelatedContactPhonesOnNew As Boolean = False
    Dim vboolEnabledRelatedContactPhoneToSave As Boolean = False

    Dim m_vboolEnabledChildItemsGroup As Boolean = False
    ''' <summary>
    ''' Declared Long, so any fractional quantity stored here is rounded to a whole number. VB
    ''' rounds halves to even, so 2.5 becomes 2 and 3.5 becomes 4.
    ''' </summary>
    Dim m_vdblQuantitySelGroup As Long = 0

    Private _vboolLastItemComeFromCombo As Boolean = False
    Private _vstrLastItemComboSelectedDisplayed As String = ""

    Private _vboolValTaxExceptionEnabled As Boolean = False
    Private _vstrTaxExceptionType As String = ""

    Private _vintDefaultPriceValCompany As Integer = 0

    Dim vboolFindingSMSNotification As Boolean = False

    Dim m_vboolEnabledCompanyID As Boolean = False

    Dim varStrStatusCampaingFromDispositioning As String = ""
    Dim vboolStatusCampaingFromDispositioningDone As Boolean = False

    Private _vintEnabledStationDefaultPrice As Integer = 0
    Private _vintPOSStationDefaultFromCompany As Integer = 0
    Private _vintPOSStationDefaultInuse As Integer = 0

    Private _vboolEnabledMenuFilterByCompany As Boolean = False
    Private _vboolEnabledMenuFilterByStore As Boolean = False
    Private _vboolEnabledMultiMenuProducts As Boolean = False

    Dim vboolSelectingOrderTypeNoRefresh As Boolean = False
    Dim vboolSelectingDeliveryZoneNoRefresh As Boolean = False
    Dim vboolSelectingOrderBranchNoRefresh As Boolean = False

    Dim vboolTransactionByCreditCardPayed As Boolean = False
    Dim vboolValidatingAuthorization As Boolean = False

    Dim m_vboolEnabledMemberGroupNumber As Boolean = False
    Dim m_gSalesDefaultGroupNum As String = "109"
    Dim m_gSalesSpecialGroupNum As String = "110"

    Dim m_vboolMuteLineMIC As Boolean = False

    Dim m_vintCallTypeDefaultInbound As Integer = 1

    Dim m_vstrDefaultCashPaymentMethod As String = ""

    Dim m_vlngIDCustomerCallOrderName As Long = 0
    Dim m_gvlngIDCustomerCallOrderName As Long = 0

    Dim m_vlngStationUniqueID As Long = 0
    Dim m_vlngCampaignUniqueID As Long = 0

    Dim ECRiCrdCardPaymentPathRunning As String = "\ECRI"
    Dim ECRiCrdCardPaymentTimerTimeout As Integer = 120
    Dim ECRiCrdCardPaymentTimerTimeoutCounter As Integer = 0

    Dim mvboolInterfaceTCPIPCreditCardEnabled As Boolean = False
    Dim mvstrInterfaceTCPIPServerCreditCard As String = ""
    Dim mvintInterfaceTCPIPPortCreditCard As Integer = 0

    Dim vintCreditCardRequestType As Integer = 0

    Dim vintUseItemCategoryPixel As Integer = 0
    Dim vstrReportNoItemCatPixel As String = ""

    Dim m_vboolDiscountBasedOnNetAmount As Boolean = False
    Dim m_vboolDisabledDiscountBasedOnNetAmount As Boolean = False

    Dim M_vboolEnabledGoogleAddressAutoComplete As Boolean = False

    Dim m_gvstrAmexPaymentMethodCreditCardTypeLinkPOSOnline As String = ""
    Dim m_gvstrSelectedPaymentMethodCreditCardTypeLinkPOSOnline As String = ""

    Dim m_intvpmultiID As Integer = 0
    Dim m_intvpCpnyID As Integer = 0

    ''' <summary>
    ''' Each array declared with (1) has two ComboBox slots, indices 0 and 1. Every slot is Nothing
    ''' until code assigns a control to it.
    ''' </summary>
    Dim vComboBranchLocationReadyTime(1) As ComboBox
    Dim vdblBranchLocationReadyTime As Double = 30
    Dim vdblDeliveryZoneReadyTime As Double = 0
    Dim vdblTakeoutReadyTime As Double = 30
    Dim vComboBranchLocationMerchantID(1) As ComboBox
    Dim vComboBranchLocationMerchantnO(1) As ComboBox
    Dim vComboBranchLocationMenuDef(1) As ComboBox
    Dim vComboBranchLocationMenuPrdID(1) As ComboBox
    Dim vComboBranchLocationMenuCompanyID(1) As ComboBox
    Dim vComboDeliveryZoneEnabledTime(1) As ComboBox
    Dim vComboDeliveryZoneTimeStart(1) As ComboBox
    Dim vComboDeliveryZoneTimeEnd(1) As ComboBox
    Dim vComboDeliveryZoneUniqueID(1) As ComboBox
    Dim vComboStoreLocationUniqueID(1) As ComboBox
    Dim vComboOrderTypeUniqueID(1) As ComboBox
    Dim vComboStoreLocationGeoCode(1) As ComboBox
    Dim vComboStoreFutureOrder(1) As ComboBox
    Dim vComboStoreCustomSettingStoreAsApi(1) As ComboBox
    Dim vComboStoreCustomTaxPlan(1) As ComboBox
    ''' <summary>
    ''' Bound 2 gives this array three slots, 0 to 2, one more than the arrays above it.
    ''' </summary>
    Dim vComboStoreCustomUserDef(2) As ComboBox

    Dim vboolShowCallDurationEnabled As Boolean = False
    Dim vboolSendingOrdersnow As Boolean = False
    Dim vboolProccessingOrdernow As Boolean = False
    Dim vboolProccessingXmlOrderNow As Boolean = False
    Dim vboolUpdatingOrderStatus As Boolean = False

    Dim vintTotalProductButtonList As Integer = 60
    Dim vintTotalProductButtonListForcedChoice As Integer = 60

    Dim m_gvintMaxLenAddress1 As Integer = 0
    Dim m_gvintMaxLenAddress2 As Integer = 0
    Dim m_gvintMaxLenAddress3 As Integer = 0
    Dim m_gvintMaxLenState As Integer = 0
    Dim m_gvintMaxLenCity As Integer = 0
    Dim m_gvintMaxLenZipCode As Integer = 0
    Dim m_gvintMaxLenDlvryNte As Integer = 0
    Dim m_gvintMaxLenOrdrNte As Integer = 0
    Dim m_gvintMaxLenTaxId As Integer = 0

    ''' <summary>
    ''' Four slots, indices 0 to 3, each starting as Nothing rather than an empty string.
    ''' </summary>
    Dim vArrayStatusCall(3) As String

    Dim vlngTotalLoginQueuedUsers As Long = 0
    Dim vlngTotalFreeQueueUsers As Long = 0
    Dim vlngTotalBusyQueueUsers As Long = 0

    Dim vstrIncomingPhoneType As String = ""
    Dim vstrIncomingPhoneContact As String = ""
    Dim vstrIncomingPhoneResidential As String = ""
    Dim vstrIncomingPhoneBusiness As String = ""
    Dim vstrIncomingPhoneMobile As String = ""
    Dim vstrIncomingPhoneOther As String = ""

    Dim vboolCustomerTaxExcempt As Boolean = False
    Dim vstrtxtCustomerProfileInfAddressType As String = ""
    Dim vboolCustomerSaveAddress As Boolean = False
    Dim vstrCustomerLoyaltyNumber As String = ""


    'Default item if not defined in the recipe 
    Dim vstrDefaultLabelWithItem As String = ""
    Dim vstrDefaultLabelNoItem As String = ""
    Dim vstrDefaultLabelExtraItem As String = ""


    ' ========== Start Variable Definition for StatusControOncalStatic Property =============================
    Dim vlngSttusIDDISCONNECTED As Long = -1
    Dim vstrSttusDISCONNECTED As String = ""
    '   OFFERED
    Dim vlngSttusIDOFFERED As Long = -1
    Dim vstrSttusOFFERED As String = ""
    '   ABANDONED
    Dim vlngSttusIDADBANDONED As Long = -1
    Dim vstrSttusADBANDONED As String = ""
    '   BUSY DETECTED
    Dim vlngSttusIDBUSYDETECTED As Long = -1
    Dim vstrSttusBUSYDETECTED As String = ""
    '   QUEUE
    Dim vlngSttusIDQUEUE As Long = -1
    Dim vstrSttusQUEUE As String = ""
    '   TRANSFER FAILED
    Dim vlngSttusIDTRANSFERFAILED As Long = -1
    Dim vstrSttusTRANSFERFAILED As String = ""
    '   INVALID CALL
    Dim vlngSttusIDINVALIDCALL As Long = -1
    Dim vstrSttusINVALIDCALL As String = ""
    '   TRANSFERED
    Dim vlngSttusIDTRANSFERED As Long = -1
    Dim vstrSttusTRANSFERED As String = ""
    '   TRANSFER SUCCESS
    Dim vlngSttusIDTRANSFERSUCCESS As Long = -1
    Dim vstrSttusTRANSFERSUCCESS As String = ""
    '   CALL ACCEPTED
    Dim vlngSttusIDCALLACCEPTED As Long = 10
    Dim vstrSttusCALLACCEPTED As String = ""
    '   CALL REJECTED
    Dim vlngSttusIDCALLREJECTED As Long = -1
    Dim vstrSttusCALLREJECTED As String = ""
    '   EXTENSION BUSY
    Dim vlngSttusIDEXTBUSY As Long = -1
    Dim vstrSttusEXTBUSY As String = ""
    ' ========== End Variable Definition for StatusControOncalStatic Property =============================

    ' ========== Start Variable Definition for Property RndDlznTemp ==========================================
    Dim vlngRndDlznTemp As Long = 0
    Dim vintTimerCounter As Integer = 0

    '  ========== End Variable Definition for Property RndDlznTemp ===========================================

    ' ========== Start Variable Definition for Property TimerCounterStatus ==================================
    Dim vintTimerCounterStatus As Integer = 0
    ' ========== End Variable Definition for Property TimerCounterStatus ===================================

    ' ========== Start Variable Definition for DialerStop on no Activity ======================================================
    Dim vboolProccessing As Boolean = False
    Dim vintTimerInactiveTime As Integer = 30  ' Value in minutes
    Dim vintTimerInactiveCounter As Integer = 0
    ' ========== End Variable Definition for DialerStop on no Activity =========================================================

    '    ========== Start Variable Definition for Property Station ============================================
    Dim vstrStation As String = ""
    '    ========== End Variable Definition for Property Station ==============================================

    '    ========== Start Variable Definition for Property HostName ============================================
    Dim vstrHostName As String = ""
    '    ========== End Variable Definition for Property HostName ==============================================

    '    ========== Start Variable Definition for Property HostIpAddress ============================================
    Dim vstrHostIpAddress As String = ""
    '    ========== End Variable Definition for Property HostIpAddress ==============================================

    '    ========== Start Variable Definition for Property Property UserExtension ============================================
    Dim vstrUserExtension As String = ""
    '    ========== End Variable Definition for Property Property UserExtension ==============================================


    ' ========== Start Variable Definition for Selected Pahoneto be Monitored ====================================
    Dim vboolMonitoringProccessAllreadyDone As Boolean = False
    Dim vboolReverseMonitoringProccessSatarted As Boolean = False
    Dim vboolStationAllreadyMonitoring As Boolean = False
    Dim vboolMonitoringProccessStarted As Boolean = False
    Dim vboolMonitoringProccessAllreadyListening As Boolean = False
    Dim vboolMonitoringProccessStartedCounter As Integer = 0
    ' ========== End Variable Definition for Selected Pahoneto be Monitored ======================================

    ' ========== Start Variable Definitions Section Associated with Controls
    Dim TextBoxHintPhone As String = "Phone"
    Dim TextBoxHintName As String = "Name"
    Dim TextBoxHintZip As String = "Zip code"
    Dim TextBoxHintState As String = "State/province"
    Dim TextBoxHintAproval As String = "Approval number"
    Dim TextBoxHintCreditCard As String = "Last 4 digits"
    Dim TextBoxHintStreetL1 As String = "Street line 1"
    Dim TextBoxHintStreetL2 As String = "Street line 2"
    Dim TextBoxHintStreetL3 As String = "Street line 3"
    Dim TextBoxHintStreetLNo As String = "No."
    Dim TextBoxHintCity As String = "City"
    Dim TextBoxHintCustomerType As String = "Customer Type"
    Dim TextBoxHintDepartment As String = "Department"
    Dim TextBoxHintExtension As String = "Extension"
    Dim TextBoxHintItemPrice As String = "Price"
    Dim TextBoxHintItemDescription As String = "Name"
    Dim TextBoxHintItemInfo As String = "Description"

    Dim vstrDurationIncCallingNow As String = ""

    Dim vintTempVarWhoHangupClick As Integer = 0

    Dim vstrNotifyOrderComplainLocationid As String = ""


    ' ========== End Variable Definitions Section Associated with Controls


    ' Item defined indicating the Modified Item
    Dim vstrGroupModifierIdItemSelected As String = ""
    Dim vstrRequiredModifierIdSelectedMicros As String = ""
    Dim vstrAllowedModifierIdSelectedMicros As String = ""
    Dim vstrOwnerModifierIdSelectedMicros As String = ""
    Dim vstrFileNameAgentBreakTime As String = ""

    Dim mvlngItemIdDuplicaCounterPixel As Long = 0

    Dim mvstrLastRandomItemModDocID As String = ""

    Dim vboolRefreshingCallToQueue As Boolean = False
    Dim gmvlongCounterForCallQueueRefresh As Long = 0

    ' Host Agent to Register the Agent as a SingleAgent
    Dim gmvboolHostAgentRegisteredOnline As Boolean = False

    Dim mvboolFirstForcedChoiceParentItemSelected As Boolean = False
    Dim mvstrForcedChoiceParentItemSelectedFirst As String = ""

    Dim mvboolRejectingCallDonotRecord As Boolean = False

    Dim vintItemIdSelectedForceAnswerPrice As Integer = 0

    Dim varDialerAcdGroupSelected As String = ""

    Dim mvboolComboProductDefaultSelect As Boolean = False
    Dim mvstrComboProductItemIdDefaultSelect As String = ""

    Dim vstrKeyOpt As String = ""
    Dim vstrKeyMod As String = ""
    Dim vstrCodeIdMod As String = ""
    Dim vMenuGrp As String = ""
    Dim vboolDontRefresh As Boolean = False

    'gvclMain varible error name 
    Dim m_gvstrErrorNameInboundcall As String = ""

    'gvconMain varible for pattern conditions allowed
    Dim mgvstrMenuCondsAllowed As String = ""


    'gvconMain Boolean to use on the disable controls section
    Dim vboolNovalidateMinimumOrMaximum As Boolean = False

    'gvconMain Boolean to be kept when Modifiers Item is assigned to the Code as Microsoft Visual Basic
    Dim vstrAllowedMenuItemIdSel As String = ""
    Dim vstrAllowedMenuOptionSel As String = ""
    Dim vintSelectedMemCode As Long = 0
    Dim vstroptLastSizeSelected As String = ""

    Dim vboolStartClockTalkTime As Boolean = False
    Dim vdbolQtySelectedForcedChoice As Double = 0
    Dim vdbolQtyLastSelectedSelected As Double = 0
    Dim vdbolQtySelectedPixelCombo As Double = 0
    Dim vdbolQtySelectedPixelFeatureCode As Double = 0

    Dim vstrChangeItemDsNm As String = ""
    Dim vlngPositionItemChangeSelected As Long = 0
    Dim vdblChangeItemQty As Double = 0
    Dim vdblChangeItemPrice As Double = 0
    Dim vdblChangeItemTotal As Double = 0
    Dim vdblChangeItemTax As Double = 0
    Dim vBoolChangingItemSelected As Boolean = False
    Dim vBoolChangingItemPriceSelected As Boolean = False
    Dim vstrNewItemToChangeCode As String = ""
    Dim vstrNewItemToChangeDescrip As String = ""

    Dim vintPixelQtyDuplicaItemPizzaPromo As Integer = 0
    Dim vBoolPixelQtyDuplicaItemPizzaPromo As Boolean = False

    Dim vBoolItemSpecialPriceSelected As Boolean = False
    Dim vdblItemSpecialPriceSelected As Double = 0

    Dim vlngMicrosChageSetseqSelected As Long = 1
    Dim vstrMicrosChageSetseqSelected As Long = "1"
    Dim vlngMicrosPriceLevelSelected As Long = 1

    'DEBUG ONLY : VALOR A 0 PARA PRODUCCION 
    Dim vlngMicrosComboItemPriceTier1 As Long = 0
    Dim vlngMicrosComboItemPriceTier2 As Long = 0

    Dim vstrItemCommentid As String = ""
    Dim vstrItemCommentText As String = ""
    Dim vboolItemisComment As Boolean = False

    Dim vstrGeneralMenuSelected As String = ""

    Dim m_gvStrShowLabelMessageCustomer As String = ""


    Dim vintSelectedSalesTypeNum As Integer = 0
    Dim vintSelectedSalesTypeGroup As String = ""
    Dim vintSelectedSalesTypeGroupRef As String = ""

    Dim vstrModifierAllowedList As String = ""
    '================================================================================================= Start Static Variable Definition in Line Section about Property Table DialPlan ===============================
    'This conforms the putput of the CID to Pixel Micros to generate the Parent and Children Items Relation 
    Dim m_vlngItemIdCounterPixel As Long = 0
    Dim m_vlngItemParentIdCounterPixel As Long = 0
    Dim m_vlngItemParentIdCounterModifierPixel As Long = 0
    Dim m_vlngItemParentIdSelectedPixel As Long = 0
    Dim m_vlngItemParentIdSelectedModifierPixel As Long = 0
    Dim m_vlngParentIdSelectedModifierPixel As Long = 0
    Dim m_vlngLastItemIdSelectedPixel As Long = 0
    Dim m_vlngLastItemIdSelectedPixelFromModifier As Long = 0
    Dim m_vlngLastItemIdSelectedPixelForcedChoice As Long = 0
    Dim m_vlngItemParentIdSelectedPixelForcedChoice As Long = 0
    Dim m_vlngParentIdSelectedForcedChoice As Long = 0
    Dim m_vlngLastItemIdSelectedPixelFeatureCode As Long = 0

    Dim m_vboolLastItemProccessedWasModifier As Boolean = False
    Dim m_vboolLastItemProccessedWasForcedChoice As Boolean = False

    Dim m_vlngAnswerIDSelectedPixel As Long = 0
    Dim m_vlngAnswerPriceSelectedPixel As Long = 0
    Dim m_vlngForcedAnswerSelectedPixel As Long = 0
    Dim m_vlngComboItemIdSelectedPixel As Long = 0


    Dim vboolItemHasForceQuestion As Boolean = False
    Dim vSTRItemIDForceQuestion As String = ""
    Dim vDBLItemPriceModeForceQuestion As Double = 0

    Dim vboolForceQuestionFromForceQuestion As Boolean = False
    Dim vboolForceQuestionLastParentIsItemID As Boolean = False

    Dim vintForceQuestionCount As Integer = 0
    Dim vintForceQuestionQty As Integer = 0
    Dim vboolStartForcedQuestionCycle As Boolean = False
    Dim vstrCurrentQuestionNoProccessing As String = ""
    Dim vstrCurrentQuestionItemProccessing As String = ""

    Dim vintCurrentQuestionForceQuestionQtyIndex As Long = 0

    'Force Questions with UniqueId
    Dim m_vintCurrentForcedQuestionUniqIDClassLstIndex As Long = 0
    Dim m_vstrCurrentForcedQuestionUniqIDClassLstInUse As String = ""

    'coming directly from CusDialPlan
    Dim m_vSTRNameForceQuestion As String = ""
    Dim m_vintForceQtyForceQuestion As Integer = 0
    Dim m_vintNumberChoiceForceQuestion As Integer = 0
    Dim m_vintDefaultChoiceForceQuestion As Integer = 0
    Dim m_vintFreeChoiceForceQuestion As Integer = 0
    Dim m_vintUseBottonForceQuestion As Integer = 0
    Dim m_vintAllowMultipleForceQuestion As Integer = 0
    Dim vintAllowMultipleForceQuestionCounter As Long = 0

    Dim m_vintAllowSplitForceQuestion As Integer = 0
    Dim m_vintSelectedSplitForceQuestion As Integer = 0
    Dim vintAllowSplitForceQuestionCounter As Long = 0

    'coming from CusDialPlan 
    Dim vdblPriceModePixelSelected As Double = 0
    'coming from CusDialPlan 
    Dim m_vstrDescriptionForceQuestion As String = ""
    'computed from RestCusDialPlan
    Dim vdblFixedPriceValuePixelSelected As Double = 0

    Dim vintFreeChoiceForceQuestionCounter As Integer = 0
    Dim vintForceQtyForceQuestionCounter As Integer = 0
    Dim vintNumberChoiceForceQuestionCounter As Integer = 0

    Dim vboolItemHasPixelFeatureCode As Boolean = False
    Dim vSTRItemIDPixelFeatureCode As String = ""
    Dim vDBLItemPriceModePixelFeatureCode As Double = 0

    Dim vintPixelFeatureCodeCount As Integer = 0
    Dim vintPixelFeatureCodeQty As Integer = 0
    Dim vintQtyPixelFeatureCodeCounter As Integer = 0
    Dim vintNumberPixelFeatureCodeCounter As Integer = 0
    Dim m_vintNumberChoicePixelFeatureCode As Integer = 0
    Dim m_vintQtyPixelFeatureCode As Integer = 0
    Dim m_vstrQstnPixelFeatureCodeModID As String = ""

    Dim vboolItemHasPixelCombo As Boolean = False
    Dim vSTRItemIDPixelCombo As String = ""
    Dim vDBLItemPriceModePixelCombo As Double = 0


    Dim vintPixelComboCount As Integer = 0
    Dim vintPixelComboQty As Integer = 0
    Dim vintQtyPixelComboCounter As Integer = 0
    Dim vintNumberPixelComboCounter As Integer = 0

    Dim m_vintNumberChoicePixelCombo As Integer = 0
    Dim m_vintQtyPixelCombo As Integer = 0

    Dim vintLocationLevelPrice As Integer = 0

    Dim vintCounterParentArray As Long = 0
    '' This Array will track the Parent Menu Opt
    Dim vstrGroupCodeIdParentArray(1, 1) As String
    '' This Array will track the Chaild Menu Opt
    Dim vstrGroupCodeIdChaildArray(1, 1) As String
    '' This Array will track if the Parent Menu is already Found
    Dim vboolGroupCodeIdFoundArray(1, 1) As Boolean
    '' This Array will track the Parent Menu Opt Found
    Dim vstrGroupRndDOCIDParentArray(1, 1) As String


    'Backups Variables for original values, this backup value are required if the restriction is to select Minimun Modifiers Items to the Maximun Allowed 
    Dim vlngFindItemMinimumCount As String = ""
    Dim vlngFindItemMaximumCount As String = ""
    Dim vlngFindItemFreeCount As String = ""
    ' This has to ber a Global one because the Getgridrowfromactivebutton will Calculate the Returned Modifier Items Count, and the Modifiers has to be Added in the Same Order as are selected, the triky part is that the MModifiers are added on the order from the Minimum selected etc, but the returned order is Backupward from the Add order, So Between the First row Left and the Next to we assume that is just on other grid that is showing something, but, no is not the case, We Recounting the inserted modifiers 
    Dim vLngItemAddedRowCount As Long = 0




    Dim m_vstrOptionModifierGroupIdSelected As String = ""

    Dim vstrMenuCategoryNameID As String = ""
    Dim vstrCategoryItemIdOptions As String = ""
    Dim vstrCategorySalesIdOptions As String = ""

    'Check the Selected Modifier codeId is Different from the Previous one and Not Equal to 0
    Dim vstrSelModifierCodeID As String = ""

    Dim vstrlblUsuario As String = ""

    Dim vboolOfferMenuOptionSelected As Boolean = False

    Dim vlngModifiersMinumum As Long = 0
    Dim vlngModifiersMaximum As Long = 0
    Dim vlngModifiersMaximumAdded As Long = 0
    Dim vlngModifiersMaximumCompleted As Boolean = 0
    Dim vlngModifiersFree As Long = 0
    Dim vlngModifiersFreeAdded As Long = 0
    Dim vlngModifiersItemIdMin As String = ""
    Dim vlngModifiersItemIdMax As String = ""
    Dim vlngModifiersItemIdFree As String = ""
    Dim vstrModifiersRndDocMin As String = ""
    Dim vstrModifiersRndDocMax As String = ""
    Dim vstrModifiersRndDocFree As String = ""
    Dim vlngModifiersGroupIdMin As String = ""
    Dim vlngModifiersGroupIdMax As String = ""
    Dim vlngModifiersGroupIdFree As String = ""
    Dim vlngModifiersItemDs As String = ""
    Dim vlngModifiersModNameMin As String = ""
    Dim vlngModifiersModNameMax As String = ""
    Dim vlngModifiersModNameFree As String = ""

    'VARIABLE FOR COUNTING THE MODIFIERS ITEMS ADDED MIN OR MAX 
    Dim vboolModifierAddedMin As Boolean = False
    Dim vlngModifierCompletedMin As Long = 0
    Dim vboolModifierDisplayedMin As Boolean = False
    Dim vboolModifierDeletedMin As Boolean = False

    Dim vboolModifierDisplayedMax As Boolean = False
    Dim vboolModifierDeletedMax As Boolean = False

    Dim vlngModifiersRowCountSelMin As Long = 0
    Dim vlngModifiersRowCountSelMax As Long = 0
    Dim vlngModifiersRowCountSelFree As Long = 0

    'FOR AUTOMATING THE SELECTION OF THE NEXT OPTION FROM THE VCURRENT MENU SELECTED GOING BACKWARD 
    Dim vlngMenuKeyOptCountGoBack As Long = 0
    Dim vlngModMenuKeyOptCountGoBack As Long = 0

    'FOR AUTOMATING THE SELECTION OF THE NEXT OPTION FROM THE VCURRENT MENU SELECTED GOING FORWARD 
    Dim vboolModMenuKeyOptCountGoForwardStart As Boolean = False
    Dim vlngModMenuKeyOptCountGoForward As Long = 0
    Dim vboolMenuKeyOptCountGoForwardStart As Boolean = False
    Dim vlngMenuKeyOptCountGoForward As Long = 0
    '============================== End Of Variables Definitions ============================================================================================================

    ' These Variables will keep temporally the Menu Opt button Get/SetBackcolor
    Dim vstrMenuOptionsButtonBackColor As String = ""
    Dim vstrMenuOptionsButtonForeColor As String = ""

    ' These Variables will keep temporally the Menu Opt button Modfier Get/SetBackcolor
    Dim vstrModMenuOptionsButtonBackColor As String = ""
    Dim vstrModMenuOptionsButtonForeColor As String = ""

    Dim vboolModifiersItemDisplayed As Boolean = False

    Dim vstrSOPDeliveryNote As String = ""
    Dim vstrSOPOrderNote As String = ""


    'Connection Test OnLine and Place Order OnLine 
    Dim vboolConnectionOnlineEnabled As Boolean = False
    Dim vgboolConnectionPlaceOrderOnlineEnabled As Boolean = False
    Dim vgboolConnectionPlaceOrderServerOnline As Boolean = False
    Dim vstrOrderPosSentxmlWServicesResult As String = ""
    Dim vstrOrderPosSentxmlWServicesSOPNumber As String = ""
    Dim vstrOrderPosSentxmlWServicesTenderID As String = ""
    Dim vstrOrderPosSentxmlWServicesPatronID As String = ""
    Dim vstrOrderPosSentxmlWServicesAddressID As String = ""
    Dim vstrOrderPosSentxmlWServicesStatus As String = ""
    Dim vstrOrderPosSentxmlWServicesOrderNoSent As String = ""
    Dim vstrOrderPosSentxmlWServicesLocationIDSent As String = ""
    Dim vstrOrderPosSentxmlWServicesSOPSusscefull As Boolean = False

    'Value Item from Selected Menu Option to be Add as modifier Item 
    Dim vintValueItemModifier As Integer = 0

    Dim vstrXmlOrderInterfaceDocument As String = ""
    Dim vstrXmlOrderInterfaceBody As String = ""
    Dim vstrXmlOrderInterfaceTender As String = ""

    Public Ret As Integer = 0, temp As String = ""

    Public hLogFile As Integer = 0
    Dim vboolPortOpend As Boolean = False

    'Variable to check if the Menu opt is enable to Added the Master Item for the diferent Customization items, Add to the current Order Pres Topping Topping Tree Type 
    Dim vboolRestaurantToppingOption As Boolean = False
    Dim vboolRestaurantToppingOptionCondiment As Boolean = False
    Dim vboolRestaurantToppingOptionCondimentCombo As Boolean = False
    Dim vboolRestaurantToppingOptionCondimentAdded As Boolean = False
    Dim vboolRestaurantToppingOptionPriceEnabled As Boolean = False
    Dim vboolRestaurantToppingOptionDisableReq As Boolean = False


    'Value of an item from the diferent Modifiers,ForceQuestion Ot PixelFeature Code items 
    Dim vintValueAddItemOrderType As Integer = 0

    'Store the Item Tax Plan Selected when a New Order is Selected
    Dim vstrItemSelectedTaxPlan As String = ""
    Dim vboolItemSelectedTaxPayment As Boolean = False
    Dim vdblItemSelectedTaxPercent As Double = 0

    'Store the Customer Tax Plan Selected when a New Order is Selected
    Dim vstrItemSelectedCustomerTaxPlan As String = ""

    Dim sqlString As String = ""
    Dim vbool As Boolean = False


    Dim xDown As Integer = 0
    Dim yDown As Integer = 0

    Dim vstrlblCompany As String = ""

    Dim vboolTimerStatusDialerEnabled As Boolean = False

    Dim vstrtxtActivityId As String = ""
    Dim vintImportance As Integer = 0
    Dim vidxArray As Integer = 0

    Dim varPharmacyPaymentUrl As String = ""
    Dim varStrHomeUrl As String = ""

    Dim StartingAddress As String = ""
    Dim mbDontNavigateNow As Boolean = False
    Dim varStatusPaymentUrl As String = ""
    Dim varStrHomeStatusUrl As String = ""

    'Saving Customer Information Colection to do some test before inserting the new info
    Dim vintCustomerContacts() As Integer
    Dim vintCustomerRelations() As Integer


    'campaing management display setting general 
    Dim m_vboolEnabledListManagementCampaign As Boolean = False
    Dim m_vboolEnabledActivitiesManagementCampaign As Boolean = False
    Dim m_vboolEnabledCustomerDetailsManagementCampaign As Boolean = False
    Dim m_vboolEnabledExplorerManagementCampaign As Boolean = False
    Dim m_vboolEnabledEmailManagementCampaign As Boolean = False
    Dim m_vintCustomerSectionDefaultCampaign As Integer = 0

    'Offline Agent non acd Queue Time 
    Dim m_vlongAgentOffLineQueueTime As Long = 0
    Dim m_vboolAgentOffLineQueueTimeOn As Boolean = False
    Dim m_vboolAgentOffLineQueueCoachingOn As Boolean = False
    Dim m_vboolAgentOffLineQueueCoachingOnPriority As Boolean = False
    Dim m_vboolAgentOffLineQueueCoachingOnBreak As Boolean = False
    Dim m_vstrDurationForAgentOffLineQueueTimeStart As String = ""

    'Agent Break Time from Queue 
    Dim m_vboolAgentBreakTimeQueueTimeOn As Boolean = False
    Dim m_vboolAgentOnCustomBreakTime As Boolean = False
    Dim m_vstrAgentOnCustomBreakTimeStatus As String = ""
    Dim m_vboolBreakTimeStartDuration As Boolean = False

    '16 First Time Login Dialer Start Time 

    Dim varFirstTimeLoginDialerStartTime As Date = Now
    Dim m_vboolAgentOffLineWrapupTimeOn As Boolean = False
    Dim m_vlongAgentWrapupTime As Long = 0
    Dim m_vboolAgentWrapupTimeEnabledCampaign As Boolean = False
    Dim m_vboolAgentWrapupTimeEnabledParams As Boolean = False
    Dim m_vlongAgentWrapupTimeParam As String = ""
    Dim m_vlongAgentWrapupTimeParam2 As String = ""
    Dim m_vstrDurationForWrapupTimeStart As String = ""
    Dim m_vlongTimeForWrapupTimeStart As Long = 0

    Dim m_vboolAgentWrapupTimeOn As Boolean = False
    Dim m_vboolAgentWrapupTimeAllreadyStarted As Boolean = False

    'Agent Queue Login New Parameters by Campaings 
    Dim vintAgentEnabledQueueLoginAgenIDKey As Integer = 0
    Dim vintAgentEnabledQueueLoginAgenPinNo As Integer = 0
    Dim vstrAgentQueueLoginAgenIDKey As String = ""
    Dim vstrAgentQueueLoginAgenPinNo As String = ""
    Dim m_vboolLogAgentIntoQueueEnabledCampaign As Boolean = False
    Dim m_vboolLogAgentIntoMultiQueueEnabledCampaign As Boolean = False

    'AgentBreakTime defined for Campaing Settings 
    Dim m_vboolAgentAutoBreakTimeEnabledCampaign As Boolean = False
    Dim m_vboolAgentNotifyAutoBreakTimeEnabledCampaign As Boolean = False
    Dim m_vLongAgentCounterNotifyAutoBreakTimeCampaign As Long = 0

    'Dialer Tables Calculations 
    Dim m_vdblDialerUserTotalWorkTime As Double = 0
    Dim m_vdblDialerUserTotalBreakTimePayable As Double = 0
    Dim m_vdblDialerUserTotalWorkTimePayable As Double = 0
    Dim m_vlngDialerUserBrakTimeIniCount As Long = 0

    Dim m_vdteDialerUserRunBrakTimeEnabled As Boolean = False
    Dim m_vdteDialerUserRunBrakTimePayable As Boolean = False

    Dim m_vintTimeTotalForLogoffTimerToStart As Integer = 0
    Dim m_vboolDialerUserBrakTimeAlreadyRunning As Boolean = False
    Dim m_vboolDialerUserBrakTimeAlreadyStarted As Boolean = False
    Dim m_vdteDialerUserBrakTimePayableSelected As Boolean = False
    Dim m_vboolBreakTimeSelected As Boolean = False

    Dim m_vdteDialerUserBrakTimeIdxSelected As Integer = 0
    Dim m_vboolInitilizingForBreakTime As Boolean = False
    Dim m_vboolUnInitilizingForBreakTime As Boolean = False
    Dim vintIdx As Integer = 0
    Dim m_vlongTimeForBreakTimeStart As Long = 0

    Dim m_vstrDurationForBreakStart As String = ""
    Dim m_vstrDurationForBreakStartinseconds As String = ""

    'Monitoring Counters
    Dim m_cntMonTotalAnswerDurationTakeCallConnected As Double = 0
    Dim vcntMonDialerTotalCallConnected As Long = 0
    Dim m_vcntMonDialerTotalTimesIdle As Long = 0
    Dim vcntMonDialerTotalDurationCallConnected As Long = 0
    Dim m_vcntMonTotalTimesDurationIdle As Long = 0
    Dim m_vcntMonTotalTimesDurationLogin As Long = 0
    Dim m_vcntMonDialerTotalLogin As Long = 0

    'Agend List Display and Event Reset Data 
    Dim vintLastFilterActivities As Integer = 0
    Dim vstrActivityTypeApplyed As String = ""

    Dim sqlSelect As String = ""
    Dim sqlOrder As String = ""
    Dim vSQLString As String = ""
    Dim sqlWhere As String = ""


    Dim m_vstrIncomingCallCallIdOrdering As String = ""
    Dim m_varPDPhoneClientCallIdOrdering As String = ""

    Dim vintSelectedCallCpnyID As Integer = 0
    Dim vintSelectedDefaultCpnyID As Integer = 0
    Dim vstrSelectedCallCpnyName As String = ""
    Dim vintSelectedCallPOStP As Integer = 0
    Dim vstrSelectedCallScrptId As String = ""

    'Active Dial Plan Connection 
    Dim vstrdataDialPlanSQLString As String = ""

    'ORDER HEADER ID
    Dim vstrOrderId As String = ""
    Dim m_vstrCurrentIdOrderNoInUse As String = ""

    Dim vstrStatusOrder As String = ""
    'CURRENT IDENTIFICATION ASSIGNED TO THE ORDER WITHOUT THE PREFIX PROCESING HOST ID AND DATE 
    Dim vstrOrderIdClient As String = ""
    'CREDIT CARD TYPE ASSIGNED TO THE ORDER
    Dim vstrOrderCreditCardType As String = ""

    'SAVE CURRENT ACTIVE MENU OPT
    Dim vstrActiveMenuOpt As String = ""

    'SAVE CURRENT ACTIVE MODIFIER OPT
    Dim vstrActiveModifierOpt As String = ""

    'SAVE CURRENT ACTIVE MODIFIER OPT
    Dim vstrActiveCatOpt As String = ""


    'savem Boolean variable to know if the order has been saved in teh database as the current order
    Dim boolVarOrderSaved As Boolean = False

    'ARRAYLIST to save the addresses found for the customer

    Dim varArrayShipping(100, 100) As String
    Dim varArrayDetails(100, 100) As String
    Dim varArrayShippingState(100, 100) As String
    Dim varArrayShippingEspecial(100, 100) As String
    Dim varArrayChargeCod(100, 100) As String

    'ShipingTypes 
    Dim vPeymentType As Integer = 0

    'Amount Charged By Payment Type 
    Dim vdblAmountChargebyCod As Double = 0
    Dim vboolEnabledAmountChargebyCod As Boolean = False
    Dim vintTypeAmountChargebyCod As Integer = 0
    Dim vintTypeOperationChargebyCod As Integer = 0
    Dim vboolAmounChargedBycodOn As Boolean = False

    Dim vdblAmountChargebyCrdt As Double = 0
    Dim vboolEnabledAmountChargebyCrdt As Boolean = False
    Dim vintTypeAmountChargebyCrdt As Integer = 0
    Dim vintTypeOperationChargebyCrdt As Integer = 0
    Dim vintAmountChargedTp As Integer = 0
    Dim vdblAmountChargedBy As Double = 0
    Dim vboolAmounChargedByCrdtOn As Boolean = False

    Dim vdblAmountChargebyeChk As Double = 0
    Dim vboolEnabledAmountChargebyeChk As Boolean = False
    Dim vintTypeAmountChargebyeChk As Integer = 0
    Dim vintTypeOperationChargebyeChk As Integer = 0
    Dim vboolAmounChargedByeChkOn As Boolean = False

    Dim vdblAmountChargeGral As Double = 0
    Dim vboolEnabledAmountChargeGral As Boolean = False
    Dim vintTypeAmountChargeGral As Integer = 0
    Dim vstrTypeOperationChargeGral As String = ""

    'Actulaizar inserta and busca
    Dim varTipoActualizacion As Integer = 0
    Dim varActualizandoDatos As Boolean = False
    Dim varModificandoDatos As Boolean = False
    'Formating exising numbers below
    Dim strDialPlanPrefixToDial As String = ""
    Dim vstrDialPlanTrunkToDial As String = ""
    Dim vstrSkeillNameFound As String = ""

    Dim strText As String = ""
    Dim nCount As Long = 0

    Dim sqlSelectII As String = ""
    Dim vsqlStringII As String = ""

    'Path Dir Server 
    Dim vExtensionLongth As Integer = 0
    Dim vInboundPhone As String = ""
    Dim vInboundName As String = ""
    Dim vintCallProgressStep As Integer = 0
    Dim vintCheckIfNeedHangup As Long = 0
    Dim vboolCheckIfNeedHangupEnabled As Boolean = False
    Dim vboolCantOpenWaveFileError As Boolean = False
    Dim vboolErrResponse3Activated As Boolean = False

    Dim vboolPDAllowAgentsManageMultipleCallsCampaign As Boolean = False
    Dim vboolPDDisallowAgentsManageMultipleCallsCampaign As Boolean = False
    Dim vboolPDEnabledCallBlendingCampaign As Boolean = False
    Dim vintActionOnDisallowAgentsManageMultipleCalls As Integer = 0
    Dim vstrExtensionOnDisallowAgentsManageMultipleCalls As String = ""
    Dim vboolShowIncCallsPopupWhenAgentBusy As Boolean = False

    'gvconMain disposition status when no answer 
    Dim vstrDispositionDefaultNoAnswer As String = ""

    Dim vvarClientAmount030CallingNow As Double = 0#
    Dim vvarClientAmount3160CallingNow As Double = 0#
    Dim vvarClientAmount6190CallingNow As Double = 0#
    Dim vvarClientAmount91120CallingNow As Double = 0#
    Dim vvarClientAmountm120CallingNow As Double = 0#
    Dim vvarClientAmountTotalCallingNow As Double = 0#

    Dim vvarClientEmailCallingNow As String = ""
    Dim vvarClientFaxCallingNow As String = ""
    Dim vvarClientContactCallingNow As String = ""
    Dim vvarClientVoiceMailCallingNow As String = ""

    'Agent Call Back From List 
    Dim vstrRealFieldEval As String = ""

    'gvconMain Variables to DNC
    Dim vboolStatusDNCFound As Boolean = False

    Dim vboolExtensionIncomingCallPBX As Boolean = False
    Dim vboolInternalIncomingCallPBX As Boolean = False
    Dim vboolAnsweringCallOnBusy As Boolean = False

    'Define Key Digits to be Used dorinf campaign Drop message Control Actions
    Dim vstrDigitPlayMessages As String = ""
    Dim vstrDigitNextMessages As String = ""
    Dim vstrDigitRepeatMessages As String = ""
    Dim vstrDigitDeleteMessages As String = ""

    'ENABLED MULTIPLE EXTENSIONS CAB 
    Dim vboolEnabledMultipleExtensionsOnCab As Boolean = False
    'CHECK IF CREDIT CARD IS VALID CREDIT CARD CAMPAING SETTINGS 
    Dim vboolCheckIfIsvalidCreditCardNumber As Boolean = False
    Dim vdblNumbersToDialWithPagination As Long = 0
    Dim vdblTotalPaginationNumbersUploaded As Long = 0

    Dim vlngOnInboundCallerIdType As Long = 0
    Dim vstrMessagesPickupString As String = ""

    'Developing TimeDifference for the Ordering Process and Average Order per Taker
    Dim varClienteProceso As String = ""
    Dim vFieldCompareClient As String = ""

    Dim gridfilaFacturaTiming As Integer = 0

    'FilterListToSql of the Current Filter, also used to refresh the datagrid when changing the SQL Where
    Dim vstrLastFilterListToSQL As String = ""

    'Working Loop
    Dim intLoop As Integer = 0
    Dim vboolRunningAutoEncoder As Boolean = False

    'Embeded Timer Variable
    Dim hTimer As Long

    ''' <summary>
    ''' This is only a declaration. No timer exists until code creates one with New, so using aTimer
    ''' before that throws NullReferenceException.
    ''' </summary>
    Dim aTimer As System.Timers.Timer

    'Last Number dialed Always 0
    Dim vLastnoDialed As Integer = 0
    Dim vlistcntToDial As Integer = 0

    'Offers Variables
    Dim vintNextOffersProductToShowIndex As Long = 0
    Dim vintNextOffersProductToShowCount As Long = 0
    Dim vintNextOffersProductToShowCurrIndexSel As Long = 0
    Dim vintTimerCountShowOffers As Long = 250
    Dim vintTimerCounterShowOffers As Long = 0

    'Question to Next Question From Answers Replies
    Dim vintNextQuestionFromAnswers(6) As Integer

    'Dynamic Diferent Survey List 
    Dim vintListPreviousQuestionCount As Integer = 0
    Dim vboolQuestionNoAnswerRequired As Boolean = False
    Dim vIntNextForNoAnswerRequired As Integer = 0

    'CampaignSurvey Data Base to Update When Variable get Saved and Campaign Selected 
    Dim vboolSurveyUpdateResult As Boolean = False

    'Campaign Survey Type Runing
    Dim vintSurveyCampaignTypeRunning As Integer = 0

    'Dynamic Different Survey List For surveyField
    Dim vintListPreviousQuestionCountSurvey As Integer = 0
    Dim vboolQuestionAnswerRequiredSurvey As Boolean = False
    Dim vIntNextForNoAnswerRequiredSurvey As Integer = 0

    'Dynamic Different Survey List For surveyField
    Dim vboolQuestionAnswerRequiredSurveyForOpenQuestion As Boolean = False
    Dim vIntQuestionAnswerTypeSingleOrManySurvey As Integer = 0

    'Dynamic hangup when a Dialed Calling Phone Hanged 
    Dim vboolHangupDialNextOnClientHangupPhone As Boolean = False

    'Activate Auto Dial Plan On Hold 
    Dim vboolActivatePaginUplooadList As Boolean = False


    'Live Listen Located On Timer Form 
    Dim vxLiveWhile As Boolean = False

    Dim vboolEnabledDialTo As Boolean = False

    Dim vintPaginListQty As Long = 0
    Dim vintPaginListPos As Long = 0
    Dim vintPaginListQtyReload As Long = 0
    Dim vlngPaginListPosAuto As Long = 0

    Dim vstrtxtCallingZipCode As String = ""
    Dim vboolDialerRunningStatusOffLine As Boolean = False
    Dim vboolExtensionHostOnLine As Boolean = False
    'This Boolean is to prevent an Asyncronus Status Update form Call Inbound and a current Update happening in this moment, Null is not in the list of Allowed Status 
    Dim vboolUpdateStatusCallStationRunning As Boolean = False
    Dim vcntPredictiveDialerCampaignNotifyerCounter As Integer = 0
    Dim vboolPredictiveDialerCampaignNotifyerCounterStart As Boolean = False
    Dim vcntPredictiveDialerTotalCallConnected As Long = 0
    Dim vcntPredictiveDialerTotalDurationCallConnected As Long = 0

    Dim m_vcntMonDialerTotalCallConnectedInbound As Long = 0

    Dim vboolPDDialerDialingManual As Boolean = False
    Dim vboolPDDialerRunningOnPBx As Boolean = False
    Dim vboolPDDialerRunningAnswerMachineLocal As Boolean = False
    Dim vboolDialerDialingOutboundCallConecting As Boolean = False
    Dim vboolDialerSetBackGround As Boolean = False

    '' This Variables will Replace the Module VariablescallStatus global Array.
    Dim vStatus As String = ""
    ''' The color to use in OffersPanel
    Dim vColor As Long = 0

    Dim vboolRunningDialPad As Boolean = False

    'Status Ringcount
    Dim vboolEnabledRingOutBoundCallToHangupInSeconds As Boolean = False
    Dim vintTotalRingOutBoundCallToHangupInSeconds As Integer = 0
    Dim vintRingCountOutBoundCall As Integer = 0
    Dim vintRingCountOutBoundCallStart As Integer = 0
    Dim vintRingCountOutBoundCallRinging As Integer = 0

    Dim strStringName As String = ""
    Dim intPosName As Long = 0
    Dim strClass As String = ""
    Dim strClassII As String = ""
    Dim strClassSelected As String = ""

    Dim strNombreArchivo As String = ""
    Dim strTitulo As String = ""
    Dim strTituloPath As String = ""
    Dim strTituloViewer As String = ""
    Dim strTituloViewerII As String = ""
    Dim strTituloViewerSelected As String = ""
    Dim strComando As String = ""

    Dim vIntchkCheckGSM610 As Integer = 0
    Dim vIntchkCheckiLBC As Integer = 0
    Dim vIntchkCheckG711A As Integer = 0
    Dim vIntchkCheckG711U As Integer = 0
    Dim vIntchkCheckEchoCancel As Integer = 0
    Dim vIntchkCheckAGC As Integer = 0
    Dim vIntchkCheckMicBoost As Integer = 0
    Dim vIntchkCheckDisturb As Integer = 0
    Dim vboolCheckStartConference As Boolean = False
    Dim vboolCheckStartRecording As Boolean = False
    Dim vboolTransferConferenceCallActivate As Integer = 0
    Dim vboolTransferCallDone As Boolean = False
    Dim vboolCallConferenceDone As Boolean = False

    Dim vboolStopDialerButtonPressed As Boolean = False
    Dim vboolStopDialerLoading As Boolean = False
    Dim vboolActivateCallForwardDone As Boolean = False

    Dim vIntPosFieldDialer As Integer = 0

    Dim vIntPositionPhoneClientList As Integer = 0
    Dim vIntPositionTimeIniClientList As Integer = 0
    Dim vIntPositionTimeFinClientList As Integer = 0
    Dim vIntPositionStatusClientList As Integer = 0
    Dim vIntPositionNameClientList As Integer = 0
    Dim vIntPositionStateClientList As Integer = 0
    Dim vIntPositionZipCodeClientList As Integer = 0
    Dim vIntPositionAddressClientList As Integer = 0
    Dim vIntPositionCityClientList As Integer = 0

    Dim vIntPositionNextDateToCallClientList As Integer = 0
    Dim vIntPositionLastDateToCallClientList As Integer = 0
    Dim vIntPositionLastDateOrderClientList As Integer = 0
    Dim vIntPositionLastItemOrderClientList As Integer = 0

    Dim vIntPositionLastRxOrderClientList As Integer = 0
    Dim vIntPositionLastStoreOrderClientList As Integer = 0
    Dim vIntPositionLastTrackIdOrderClientList As Integer = 0

    Dim vIntPositionGroupClientList As Integer = 0
    Dim vIntPositionAmount030ClientList As Integer = 0
    Dim vIntPositionAmount3160ClientList As Integer = 0
    Dim vIntPositionAmount6190ClientList As Integer = 0
    Dim vIntPositionAmount91120ClientList As Integer = 0
    Dim vIntPositionAmountm120ClientList As Integer = 0
    Dim vIntPositionAmountTotalClientList As Integer = 0

    Dim vIntPositionEmailClientList As Integer = 0
    Dim vIntPositionFaxClientList As Integer = 0
    Dim vIntPositionContactClientList As Integer = 0
    Dim vIntPositionVoiceMailClientList As Integer = 0
    Dim vIntPositionPrefferedContactTimeClientList As Integer = 0
    Dim vIntPositionContactTimeInitClientList As Integer = 0
    Dim vIntPositionContactTimeEndClientList As Integer = 0

    'Additional Dynamic Variables 
    'Tables Variables 
    Dim vstrDisplayFieldsClient As String = ""
    Dim vstrRealFieldsClient As String = ""
    Dim vstrLenghtFieldsClient As String = ""
    Dim vstrPositionFieldsClient As String = ""

    Dim vstrPhoneNumberToBeDialNow As String = ""
    Dim vstrStatusClientPhoneToBeDialNow As String = ""
    Dim vstrStartTimeClientPhoneToBeDialNow As String = ""
    Dim vstrEndTimeClientPhoneToBeDialNow As String = ""
    Dim vstrStartTimeZoneClientPhoneToBeDialNow As String = ""
    Dim vstrEndTimeZoneClientPhoneToBeDialNow As String = ""
    Dim vBoolUseStationClientFieldsFromCampaingSettings As Boolean = False
    Dim vBoolUseAgentResultFieldsFromCampaingSettings As Boolean = False
    Dim vBoolcmbCampaingInitializingNoValidate As Boolean = False

    Dim LineNo As Long = 0

    Dim vLineNo As Long = 0 'LineNumber
    Dim DeviceID As Integer = 0
    Dim RingCount As Integer = 0
    Dim RingCount2 As Integer = 0
    Dim LineNoQ As Long = 0

    Dim vCallerName As String = ""

    Dim Retval As Long = 0

    Dim SelectedItemIndex As Integer = 0

    Dim vintLineInUseOutBound As Integer = 0

    'Voip Sip variables definition
    Dim vboolVoIpSipRegisterToSipProxy As Boolean = False

    Dim vboolUseGeneralVoIpSipLoginParameters As Boolean = False
    Dim vboolUseGeneralVoIpSipDisplayName As Boolean = False
    Dim vIntVoIpSipSelectedLine As Integer = 0
    Dim vboolActiveForwardOnExtension As Boolean = False
    Dim vstrForwardToExtension As String = ""
    Dim vstrForwardOnBusyExtension As String = ""
    Dim vboolUseGeneralSipProxyServer As Boolean = False
    Dim vIntVoIpSipStationLineDefault As Integer = 0
    Dim vboolActivateVoIpSipStationLineDefault As Boolean = False

    Dim vBoolEnabledLiveMonitoring As Boolean = False
    Dim vBoolCallAllreadyLiveMonitored As Boolean = False

    Dim vboolMixerOpened As Boolean = False
    Dim vboolWay2CallCloseOpenLine As Boolean = False
    Dim vboolWay2CallMuteLine As Boolean = False

    'for  locating a phone number on a list 
    Dim ptFound As Boolean = False
    Dim idxElement As Integer = 0

    Dim CleanUp As Long = 0

    'save1
    Dim m_TapiInit As Boolean = False

    ''' <summary>
    ''' Unlike the strings around it, g_error has no initializer and starts as Nothing. VB's =
    ''' operator treats Nothing as equal to "", but calling a String member such as .Length on it
    ''' before it is assigned throws NullReferenceException.
    ''' </summary>
    Dim g_error As String
    ''' <summary>
    ''' This is a Visual Basic Collection, whose indexes start at 1, not 0, so g_cMsgs(0) throws.
    ''' </summary>
    Dim g_cMsgs As New Collection
    Dim g_lMsgPlaying As Long = 0

    'for events on button clicks
    Dim hWndApp As Long = 0

    'for events on button clicks
    Dim AnswerType As Integer = 0
    'for the line state
    Dim State As Integer = 0

    ' Common variable for NewCall event
    Dim giCalls As Integer = 0

    Dim gsPath As String = ""
    Dim gsWavPath As String = ""

    Dim vIntCallMonitorSilenceDuration As Integer = 0
    Dim vBoolCallMonitorSilenceActive As Boolean = False

    Dim vstrTextStatus As String = ""

    Dim vBoolDeleteAllMessage As Boolean = False
    '0=Idle,1=OnHold,2=Answering,3=Calling,4=Ringing,5=Conferencing,9=Error
    'Transfer Call Through the Link Interface

    Dim vThrewayTransferCallTypeTechSettedOnHookFlash As Boolean = False
    Dim vboolRemoteAnswerOnIncomingCall As Boolean = False

    Dim vintCntGridColumnsForPharmacyCampaing As Integer = 0
    Dim vintCntGridColumnsForOtherCampaing As Integer = 0

    Dim vStrEdPlayBackWaveFileName As String = ""
    Dim vStrEdPathFileRecordwaveOnAnswerMessages As String = ""
    Dim vStrEdPathFileDeleteRecordwaveOnAnswerMessages As String = ""
    Dim vStrNowPlayingRecordedMessages As String = ""
    Dim vStrNowPlayingRecordedMessagesFileName As String = ""

    'TO CHECK IF THE STATION IS ON HOLD AND THE OPTION CAN BE CHANGED
    Dim vboolCurrCallonHoldFromRemote As Boolean = False
    Dim vboolOptionPhoneDeviceEnabled As Boolean = False
    Dim vboolOptionPhoneDeviceMuteOnOff As Boolean = False
    Dim vboolCurrallonTransfertoFromRemote As Boolean = False

    'VARIABLE IF IT HAS BEEN CHANGED ON ANSWER TYPE BUTTON TO BE CHECKED OR UNCHECKED THE FLAG
    Dim vBoolCbAnswerOnOffering As Boolean = False
    Dim vBoolCBAcceptOnOffering As Boolean = False
    Dim vBoolOnTransferingCall As Boolean = False

    'RECORD CALL ENABLED FROM PRIVAT VARIABLE 
    Dim vStrPathToRecordCall As String = ""

    'VARIABLES FOR LOAD THE SETTINGS XP SELECTED PHONE AND FOR WHEN IS ONLINE TO SET UP THE OPTIONS 
    Dim phonenumberOnCallerId As String = ""
    Dim vboolOnSignalsDetect As Boolean = False
    Dim vboolCbAutoStartOnConn As Boolean = False
    Dim vstrTxtAccuracy As String = ""
    Dim vIntOptSignalsDetectSoftwareHardware As Integer = 0
    Dim vstrPathOnDialPhone As String = ""

    '   VARIABLE TO CHANGE THE DEFAULT LINE TO BE SELECTED 
    Dim vboolPhoneBeingDialedNow As Boolean = False
    Dim vBoolcmdSetLasNumber As Boolean = False
    Dim vstrLineNameSetAsDefault As String = ""
    Dim vlongVolumenSpeakerDefaul As Long = 0
    Dim vlongVolumenMicrophoneDefault As Long = 0

    Dim vstrMsgFileName As String = ""
    Dim ifila As Integer = 0
    Dim CancelFlag As Boolean = False

    Dim varStatusPhoneLine As String = ""
    Dim varCallCallBackDirect As Boolean = False
    Dim vboolErrorOnOfferingbyloadformAnswering As Boolean = False
    Dim vDialerRunninbgExternalAplication As Boolean = False

    Dim varCallConnectedTalking As Boolean = False
    Dim varDisplayAgentScreen As Boolean = False
    Dim varDisplayAgentScreenTitle As String = ""
    Dim varDisplayAgentScreenOption As String = ""
    Dim varBoolInitializingDialer As Boolean = False
    Dim varClientNameRecordingCallNow As String = ""
    Dim varClientPhoneRecordingCallNow As String = ""
    Dim varStatusClientRecordingCallNow As String = ""
    Dim varGroupClientRecordingCallNow As String = ""

    Dim vstrStatusCallTypeTalkingNow As String = ""

    Dim vStrtxtCallDuration As String = ""
    Dim vStrtxtToDate As String = ""
    Dim vStrtxtFromDate As String = ""
    Dim vBoolchkEnableCallBackOrders As Boolean = False
    Dim vBoolchkEnableCallBackInProgress As Boolean = False
    Dim vBoolchkSetStatusPhone As Boolean = False
    Dim vBoolchkStatusDialer As Boolean = False

    Dim cntCount As Integer = 0
    Dim cntCountErrorExit As Integer = 0
    Dim varNumeroRenglonModificar As Integer = 0
    Dim boolVarDialUsingOne As Boolean = False

    Dim varHourTimeDialer As String = ""
    Dim varClientPreferedTimeDialer As String = ""
    Dim varHourTimeToRestartDialer As String = ""
    Dim varRestartDialerByTimer As Boolean = False
    Dim vBoolActivateClientPreferedTime As Boolean = False
    Dim vClientPreferedTimeIni As String = ""
    Dim vClientPreferedTimeFin As String = ""
    Dim vBoolClientOnPreferedTimeToBeCalled As Boolean = False

    Dim varBoolEnabledCallBack As Boolean = False
    Dim varBoolEnabledCallBackProgress As Boolean = False
    Dim varBoolEnabledCallBackOrders As Boolean = False
    Dim varBoolEnabledLoggoffDialer As Boolean = False

    'RECORD ENABLED FOR DIALER DELETED MESSAGES
    Dim vstrPathDeletedMessage As String = ""

    Dim vBoolDownloadListFromServerDefault As Boolean = False
    Dim vstrFormatGridAgentForPharmacyCampaing As String = ""
    Dim vstrFormatGridAgentForOtherCampaing As String = ""


    Dim vintTimerCounterSalesmanBilling As Long = 0
    Dim vintTimerTotalCountSalesmanBilling As Long = 0

    Dim xvcallingNumber As String = ""
    Dim xvcallingname As String = ""
    Dim xvcallingstate As String = ""
    Dim xvcallingStatusClient As String = ""
    Dim xvcallingGroupClient As String = ""

    'PATH TO MONITORING CALL ON DIAL BY EXTENSION AND REGISTER
    Dim vstrPathMonitoring As String = ""
    Dim vstrAppPathFileLiveMonitoring As String = ""
    Dim vBoolLiveMonitoringStarted As Boolean = False
    Dim vBoolLiveMonitoringStopRecord As Boolean = False
    Dim vboolReverseMonitoringStarted As Boolean = False
    Dim vboolLiveMonitoringStartBroadCasting As Boolean = False
    Dim vboolLiveMonitoringStopBroadCasting As Boolean = False

    'GLOBAL VARIBALES CONTROL SYSTEM VOLUME UP AND DOWN
    Dim varConteoMascarilla As Integer = 0
    Dim vstrval As String = ""
    Dim hmixer As Long = 0
    Dim rc As Long = 0
    Dim ok As Boolean = False
    Dim vol As Long = 0

    'Diagnostic Malfunction Read and Write Log Entry 
    Public gvstrTextIncomingMsgDiagnostic As String = "" 'incoming text message to be saved for diagnostic buttons
    'Save the Entry on a File preserving time y Day
    Public gvstrTextMsgDiagnosticFileName As String = "" 'incoming text message to be saved for diagnostic buttons
    'Get the last entry on teh file an put it to the label diagnostic buttons
    Public gvstrTextOutgoingMsgDiagnostic As String = "" 'outgoing text message to be saved for diagnostic buttons
    Public gvstrTextOutgoingMsgDiagnosticMSG As String = "" 'outgoing text message to be saved for diagnostic buttons

    'Save the Entry on a File preserving time y Day
    Public gvstrTextMsgLogEntryFileName As String = "" 'incoming text message to be saved for diagnostic buttons

    Public gvlngMsgLogEntryFileDeleteCounter As String = 90000 'Ten days more or less 
    Public gvlngMsgLogEntryFileDeleteCount As String = 0 'Variable to set the file Total Counts to be Delete 

    Dim vintAcdNumberofUservalidtologinCounter As Integer = 0

    Dim vToolTipVolume As New ToolTip

    ''' <summary>
    ''' 65535 is the largest unsigned 16-bit value and marks the top of this scale. A level of 32768
    ''' sits at about half of it.
    ''' </summary>
    Dim vTbSoundTotal As Long = 65535
    Dim vTbSoundLevel As Long = 0
    Dim vTbSoundPercent As Long = 0

    Dim vTbSoundLevelToolTip As Long = 0
    Dim vTbSoundPercentToolTip As Long = 0

    ''' <summary>
    ''' This uses the same 65535 top as vTbSoundTotal.
    ''' </summary>
    Dim vTbMicSoundTotal As Long = 65535
    Dim vTbMicSoundLevel As Long = 0
    Dim vTbMicSoundPercent As Long = 0

    ' Media Controls variable for setting when the Dialer put an Active Call on Hold 
    Dim vSnSoundTotal As Long = -74
    Dim vSnSoundLevel As Long = 0
    Dim vSnSoundPercent As Long = 0

    Dim vHPSoundTotal As Long = -74
    Dim vHPSoundLevel As Long = 0
    Dim vHPSoundPercent As Long = 0

    'MC SL V3.0
    Dim vMCSoundTotal As Long = -74
    Dim vMCSoundLevel As Long = 0
    Dim vMCSoundPercent As Long = 0


    ' Media Control variables to be capture the Siginal Value from the Voip Line 
    Dim vboolSettingInitSoundA As Boolean = False
    Dim vboolSettingInitSoundT As Boolean = False
    Dim vboolSettingInitSoundH As Boolean = False
    Dim vboolSettingInitSoundM As Boolean = False
    Dim vboolSettingInitSoundMicT As Boolean = False

    ' Variable to setting the Voip Call TuneBar Begin Level and the Value to be Set 
    Dim vboolSetTBLevelValue As Boolean = False
    Dim vlngTbLevelValueToSet As Double = 0

    Dim vboolMicSetTBLevelValue As Boolean = False
    Dim vlngMicTbLevelValueToSet As Double = 0

    'Variable used for Identifying the Sip Port Voip Kind Selected 
    Dim vintAppSIPRptPortVoipSelected As Integer = 0


    'RESTAURANT CUSTOMIZATION: DONT CHECK MANUAL ENTERING CALL BACK
    'OR ANY OTHER REMINDER NOTIFICATION SOUND
    ' This variables will hold the values for the time count of the remainder starting time
    ' by the remainder start and trhe counter values associated wkith the 
    Dim vintReminderCallBackTimeCount As Integer = 15
    Dim vintReminderCallBackTimeCounter As Integer = 0
    Dim vintReminderCallBackTimeIndex As Integer = 0

    'Auto Register
    Dim m_gintTimerCountAutoRegister As Integer = 0
    Dim m_gboolAutoRegisterIsTrying As Boolean = False
    Dim m_gboolAutoRegisterIsActive As Boolean = False

    ' Variables to activate the Timer Transfer the Call from One Phone Number to Other by First Redirecting to Audio Instruction for the Client announcing the Transfer.
    Dim vlngCustomerNoTDE As Long = 0
    Dim vintCounterRegisterFailOver As Integer = 0
    Dim mvboolTDEEnabled As Boolean = False
    '===================== End of Variable Definitions Section

    'Manual Varibles Checks
    Dim vIntchkRunCaller As Integer = 0

    Dim vstrtxtLastNumberDialed As String = ""
    '' Variable containing all the numberstoDial()
    Dim vstrtxtNumbersToDial As String = ""
    '' Variable containing all the numbersDialed()     
    Dim vstrtxtNumbersDialed As String = ""
    '' Variable containing all the numbersPendings()
    Dim vstrtxtPendingNumbers As String = ""

    'VARIABLE TO USE ATRANSFER FORM FROM THE TIMERS BY LOOSING THE CONTROL MENUSTRUCT POSITION IN TEH GRID 
    'WHEN CYCLING THRU OTRANFER TOO OT SPLIT COMBINE 

    '' Station where will be send the Call to transfer
    '' Variable containing the LineNumber1 used by the Transfer line
    Dim vintLineNo1ToTransferTo As Integer = 0
    '' Variable containing the LineNumber2 used by the Operator line
    Dim vintLineNo2ToTrnasferFrom As Integer = -1
    Dim vbooltemmut As Boolean = False

    '***************** Global Variable for Audio SetUp Volume Control *********************************************
    'General
    ' Arrays to work with variable =============================================================================================================================================================
    'Array to get the common of TABLE DESCRIPTION field =====================================================================================================================================


    Dim strTabla(3) As String
    Dim strIndiceTabla(3) As String
    Dim strCamposTabla(3) As String
    Dim strCamposTablaSelect(3) As String
    Dim strTitulosColumnasTabla(3) As String
    Dim strSizeColumnasTabla(3) As String

    Dim strFormatoColumnasTabla(3) As String
    Dim strPositionColumnasTabla(3) As String

    'Variable to control AddNewDial Plan
    Dim vboolNewDialPlan As Boolean = False
    Dim vboolCancelingAction As Boolean = False


    ' Join of Vector to work with, present situation: DIALPLAN AND SYSTEM SEQUENCE FILES =================================================================================================
    Dim ds(3) As DataSet
    ' Great Vector of eight(3) Data Views for present situation: DIALPLAN AND SYSTEMS SEQUENCE! =========================================================================================
    Dim dv(3) As DataView
    ' Greate Vector of Four Tables Data Tables  
    Dim dtb(3) As DataTable

    ' Great Vector of fourtTeen(3) Combos boxes  ==========================================================================================================================================
    Dim varComboIndicesReales(3) As ComboBox
    Dim varComboIndicesFieldType(3) As ComboBox
    Dim varComboIndicesFieldSize(3) As ComboBox

    '=========================================== CRM VOIP SIP TAPI Phone SECTION ================================================================================ AxVAXPHONEAPILib.AxTapi
    Dim m_nTotalLine As Integer = 0

    'Define Transfer Call Type New Number 1 to be Transfered and Forward and Second Number to Drop 2 to be Dropcall

    Dim vstrVoIpSipLoginUserId As String = ""

    Dim vstrVoIpSipExtHostName As String = ""

    Dim vstrVoIpSipPassword As String = ""

    Dim vstrVoIpSipAuthorizedUserId As String = ""

    Dim vstrVoIpSIPProxyServer As String = "sip01.us.overvoip.net"

    Dim vstrVoIpSIPDomainServer As String = "sip01.us.overvoip.net"

    Dim vstrVoIpSipOutBoundProxyServer As String = ""

    Dim vboolVoIpSipCaptureSoundDevice As Boolean = False

    Dim vstrVoIpSipDisplayName As String = ""

    ''' <summary>
    ''' This value also sets the bound of vStrEdFileNameRecordwaveOnOutBoundCallPredictive further
    ''' down, at construction time only.
    ''' </summary>
    Dim vintVoIpSipTotalLine As Integer = 20

    Dim vboolVoIpSipBtnOnline As Boolean = False
    Dim vstrVoIpSipDisplayNameAsExtension As String = ""

    Dim vboolVoIpSipCheckkStartRecording As Boolean = False

    'PREDICTIVE DIALER BY SIP 
    Dim vboolVoIpSipCheckMuteLineSPK As Boolean = False
    Dim vboolVoIpSipCheckMuteLineMIC As Boolean = False
    Dim vboolVoIpSipCheckAllowListenConf As Boolean = False
    Dim vboolVoIpSipCheckAllowSpeakConf As Boolean = False
    Dim vboolVoIpSipCheckLeftSpkListen As Boolean = False
    Dim vboolVoIpCheckRightSpkListen As Boolean = False

    Dim vboolVoIpSipCheckPlayRingTone As Boolean = False
    Dim vboolVoIpSipCheckPlayDialTone As Boolean = False

    Dim varDialerAcdGroupExtSelected As String = ""
    Dim varDialerAcdSipProxyAccountSelected As String = ""
    Dim vintDialerMenuTupeOfRouting As Integer = 0
    Dim T1counterTimerPredictive As Integer = 0
    Dim T2counterTimerPredictive As Integer = 0

    Dim varRutaDatos As String = ""
    Dim vdtDurationDialAttempt As String = ""
    Dim strAutoDialerTransferPhoneNumber As String = ""
    Dim vcntTotalTimerAutoRunCampaign As Integer = 0
    Dim vcntTimerAutoRunCampaignCounter As Integer = 0

    Dim vN1calc As Long = 0
    Dim vN2calc As Long = 0
    Dim vTsetup As Long = 0
    Dim vTmean As Long = 0
    Dim vTsigma As Long = 0

    'New Variables Added SafetyLevel 
    Dim vOPnum As Long = 0
    Dim vAratio As Long = 0
    Dim vNOPmax As Long = 0

    Dim C1first As Double = 0
    Dim C2second As Double = 0
    Dim C3Third As Double = 0

    Dim vBusys As Long = 0
    Dim vNOPratio As Long = 0
    Dim vINTtotal As Long = 0

    Dim vAuxDurationTbusy As Double = 0
    Dim vAuxTbusySum As Double = 0
    Dim vAuxDurationBrecog As Double = 0
    Dim vAuxBrecogSum As Double = 0
    Dim vAuxDurationStslot As Double = 0
    Dim vAuxStslotSum As Double = 0
    Dim vAuxDurationDsetup As Double = 0
    Dim vAuxDsetupSum As Double = 0

    Dim C1firstconstant As Double = 0
    Dim C2secondconstant As Double = 0
    Dim C3thirdconstant As Double = 0

    Dim vNdialCalculatedintimerProcess As Long = 0

    Dim vAuxPromedioTiempoperCallConnected As Double = 0

    Dim vTotalNumberDialedAbandonedNoFreeAgentPred As Long = 0
    Dim vTotalNumberDialedQueueNoFreeAgentPred As Long = 0
    Dim vTotalNumberAttemptToDialPred As Long = 0

    Dim vPlusSigneC1 As Boolean = False


    Dim vSAFETYlevel As Long = 0
    Dim vSession As Long = 0
    Dim vTbusy As Long = 0
    Dim vTtalk As Long = 0
    Dim vBrecog As Long = 0
    Dim vDsetup As Long = 0
    Dim vOPexp As Long = 0
    Dim vOPavail As Long = 0
    Dim vN2 As Long = 0
    Dim vNinsetup As Long = 0
    Dim vNInt As Long = 0
    Dim vStslot As Long = 0
    Dim vDIALmax As Long = 0
    Dim vINTmax As Long = 0
    Dim vINTratio As Long = 0
    Dim vNinprogressTotalNumberBeingDialedPred As Long = 0
    Dim vAratioTotalDialedConnectedPred As Long = 0
    Dim vNOPratioNuisanceTotalAbandonedNoFreeAgentPerCallsPred As Long = 0
    Dim vNOPmaxTotalNumberAgentNoFreePerCallsPred As Double = 0
    Dim vNOPucl As Double = 0
    Dim vNOPlcl As Double = 0
    Dim vcntTotalPhoneNumberDialedAbandonedFailPredictive As Long = 0
    Dim vCONNratioTotalDialedTransferedPred As Long = 0
    Dim vTmeanCONtimePromedioDuracionPorCallSessionPred As Long = 0
    Dim vTsigmaCONtimeStdDesviationPorCallSessionPred As Long = 0
    Dim vAnswersTotalDialedPred As Long = 0
    Dim vLOratioTotalLinesbyStations As Long = 0
    Dim vNcalculatedintimerproccess As Long = 0
    Dim vN1calculatedintimerproccess As Long = 0
    Dim vN2calculatedintimerproccess As Long = 0
    Dim vTmeanCalculatedtimerproccess As Long = 0
    Dim vTsigmaCalculatedtimerproccess As Long = 0
    Dim vNTotalLineFreeToDialEvetyTime As Double = 0
    Dim vTsetupPromedioTiempoperCallConnectedPred As Double = 0
    Dim vAuxTsetupPromedioTiempoperCallConnectedSum As Double = 0
    Dim vTtalkPromedioTiempoTalkedPerHourAgentPred As Double = 0
    Dim vOPnumTotalAgentOnLinePred As Long = 0
    Dim vcntTotalFreeAgentPredictive As Long = 0
    Dim vcntTotalPhoneNumberDialedDisconnectedPredictive As Long = 0
    Dim vcntTotalPhoneNumberDialedFailedPredictive As Long = 0
    Dim vcntTotalPhoneNumberDialedNodFoundPredictive As Long = 0

    Dim vAuxCONtimePromDurPorCallSessPredCounter As Long = 0

    Dim vExtensn As String = ""
    Dim vboolTransferOnMonitoring As String = ""
    Dim vboolTransferOnMonitoringListen As String = ""

    Dim vboolProductoutofsales As Boolean = False

    Dim vboolLocationoutofsales As Boolean = False


    Dim vproto As String = ""

    'Boolean to know if the we are transfering a call to ather Acd the ACD Managef
    Dim vboolTransferingCallToOnQueue As Boolean = False
    Dim vboolDeletingTransferCallToOnQueueFailed As Boolean = False

    'Boolean To Show if the Transfer Call when Click the Button is to a User or toan Agent
    Dim vboolShowStatusCallStationRunning As Boolean = False

    'Boolean To Show if the Transfer Call Agent has a coaching call and needs to suspended on call wile transfering
    Dim vboolCheckifAgenthascoacing As Boolean = False

    'Boolean To Show if the Transfer Call when Click the Button is to a User or toan Agent
    Dim vboolTransferingCallToStationRunning As Boolean = False
    'Booolean used to alert the user that we are transferingcall only and do not call the Live Listen Function 
    Dim vboolTransferingCallToStationOnStart As Boolean = False
    Dim vboolTransferingCallToQueueOnStart As Boolean = False
    '   Variables of Ateh Acd Manager General Settings Form 
    Dim gmboolvarPlayMessagesOnRoutingCall As Boolean = False
    Dim gmboolvarEnabledPlayMessagesOnRoutingCall As Boolean = False


    Dim gmboolvarEnabledRedirectCallWhenCallerHasOrderToday As Boolean = False
    Dim gmstrvarExtensionToRedirectCallWhenCallerHasOrderToday As String = ""

    Dim gmboolvarEnabledRedirectCallToQueue As Boolean = False
    Dim gmboolEnabledRedirectExtensionToQueue As Boolean = False
    Dim gmboolvarEnabledPlayMessagesOnHold As Boolean = False

    Dim vboolStartLoadSectionDone As Boolean = False


    Dim vdblSlideSpkMaxValue As Long = 0

    Dim vdblSlideMicMaxValue As Long = 0

    ' Variable for Telehpony Station Display on VBComputerTelephony.uservice 
    Dim vstrExtStatus As String = ""
    Dim vboolExtBusy As Boolean = False
    Dim vstrAgentStatus As String = ""
    Dim vboolIdle As Boolean = False
    Dim vboolTalking As Boolean = False


    Dim vstrFontSizeSelected As String = ""
    Dim vstrVirtualIp As String = ""

    Dim vstrKyDrctRtngPth As String = ""


    'Active Predictive Campaing 
    Dim vstrPhoneNumberToBeDialNowReadyPredictive As String = ""
    Dim vstrPhoneNumberDialingNowPredictive As String = ""
    Dim vstrVoiceMailPathDialingNowPredictive As String = ""
    Dim vstrNameClientDialingNowPredictive As String = ""
    Dim vstrGroupClientDialingNowPredictive As String = ""
    Dim vstrStatusClientDialingNowPredictive As String = ""



    Dim vstrVoiceMailToBeDialNow As String = ""
    Dim vstrVoiceMailPathToBeDialNow As String = ""
    Dim M_vintIdxRtngFound As Integer = 0
    Dim m_vstrRoutingKeyPad As String = ""
    Dim m_vstrSkillSetFound As String = ""
    Dim vintEnabledDefaultAcdSkillSet As Integer = 0
    Dim vstrDefaultAcdSkillSetCallRouting As String = ""
    Dim vstrDefaultAcdSkillSetCallRoutingExt As String = ""

    ''' <summary>
    ''' The bound is read from vintVoIpSipTotalLine while fields are being initialized. It holds 20
    ''' at that point, so the array has 21 slots, 0 to 20. This line must stay below
    ''' vintVoIpSipTotalLine: placed above it, the bound would read 0 and the array would get a
    ''' single slot. If vintVoIpSipTotalLine changes later, this array keeps its 21 slots unless it
    ''' is ReDim'd.
    ''' </summary>
    Dim vStrEdFileNameRecordwaveOnOutBoundCallPredictive(vintVoIpSipTotalLine) As Object

    Dim vStrVoiceMailDialAllAttempt As String = ""
    Dim vStrVoiceMessagesRingStart As String = ""
    Dim vStrVoiceMessagesOnHold As String = ""


    Dim vintcampngDefaultDateFilterDetails As Integer = 0
    'Detail TotalizedTotalColumn 1
    Dim vintcampngTypeDetailTotalizedColumn1 As Integer = 0
    Dim vintcampngTypeDetailTotalizedColumn2 As Integer = 0
    Dim vintcampngTypeDetailTotalizedColumn3 As Integer = 0
    Dim vstrcampngFieldNameDetailTotalizedColumn1 As String = ""
    Dim vstrcampngFieldNameDetailTotalizedColumn2 As String = ""
    Dim vstrcampngFieldNameDetailTotalizedColumn3 As String = ""
    Dim vstrcampngCaptionDetailTotalizedColumn1 As String = ""
    Dim vstrcampngCaptionDetailTotalizedColumn2 As String = ""
    Dim vstrcampngCaptionDetailTotalizedColumn3 As String = ""
    Dim vstrcampngDateFilterDetailColumnTot1 As String = ""
    Dim vstrcampngDateFilterDetailColumnTot2 As String = ""
    Dim vstrcampngDateFilterDetailColumnTot3 As String = ""
    Dim vintcampngDetailTableSelectedLinking As Integer = 0
    Dim vstrcampngDetailsFieldSelectedLinkingWith As String = ""

    Dim vstrcampngDetailsFieldSelectedLinkingWithDs As String = ""

    Dim vstrcampngDetailsFieldSelectedLinkingWithReal As String = ""

    'List Column Filter Related

    Dim vstrcampngGroupCustomerListFilterCampaign1 As String = ""
    Dim vstrcampngStatusCustomerListFilterCampaign1 As String = ""
    Dim vstrcampngCustomerListFilterCampaign1 As String = ""
    Dim vstrcampngCustomerListFilterCampaign2 As String = ""
    Dim vstrcampngCustomerListFilterCampaign3 As String = ""

    Dim vLabelDisplayControl As String = ""
    Dim vTableBindingControl As String = ""
    Dim vFieldBindingControl As String = ""

    Dim vTableBindingControlCompare1 As String = ""
    Dim vTableBindingControlCompare2 As String = ""
    Dim vTableBindingControlCompare3 As String = ""
    Dim vFieldCompareClientCtrl1 As String = ""
    Dim vFieldCompareClientCtrl2 As String = ""
    Dim vFieldCompareClientCtrl3 As String = ""

    Dim vboolBindingFieldsRelationsType As Integer = 0
    Dim vboolProfileCampaign As String = ""

    Dim vboolBindingFieldsRelationsTypeCtrl1 As Integer = 0
    Dim vboolBindingFieldsRelationsTypeCtrl2 As Integer = 0
    Dim vboolBindingFieldsRelationsTypeCtrl3 As Integer = 0

    Dim vTableBindingControlCompareDetails1 As String = ""
    Dim vTableBindingControlDetails As String = ""
    Dim vFieldCompareDetails As String = ""
    Dim vLabelDisplayControlDetails As String = ""
    Dim vFieldBindingControlDetails As String = ""

    Dim vintRingCountOutBoundCallQueue As Integer = 0
    Dim vintRingCountOutBoundCallStartQueue As Integer = 0
    Dim vintRingCountOutBoundCallRingingQueue As Integer = 0

    Dim vIntPositionEnabledContactMeAtClientList1 As Integer = 0

    Dim vIntPositionEnabledContactMeAtClientList2 As Integer = 0

    Dim vIntPositionEnabledContactMeAtClientList3 As Integer = 0

    Dim vIntPositionPhoneContactMeAtClientList1 As Integer = 0

    Dim vIntPositionPhoneContactMeAtClientList2 As Integer = 0

    Dim vIntPositionPhoneContactMeAtClientList3 As Integer = 0


    Dim vIntPositionPreferedPhoneRsdtlphClientList As Integer = 0
    Dim vIntPositionPreferedPhoneOffcePhClientList As Integer = 0
    Dim vIntPositionPreferedPhoneCelphClientList As Integer = 0
    Dim vIntPositionPreferedPhoneBperPhClientList As Integer = 0

    Dim vstrPreferedPhoneRsdtlphClientList As String = ""
    Dim vstrPreferedPhoneOffcePhClientList As String = ""
    Dim vstrPreferedPhoneCelphClientList As String = ""
    Dim vstrPreferedPhoneBperPhClientList As String = ""
    Dim vstrPreferedPhoneSelected1ClientList As String = ""
    Dim vstrPreferedPhoneSelected2ClientList As String = ""
    Dim vstrPreferedPhoneSelected3ClientList As String = ""
    Dim vstrPreferedPhoneSelectedClientList As String = ""

    Dim vboolPhoneNumberAllreadyDialedToday As Boolean = False


    Dim vboolEnabledPreferedPhoneSelected1ClientList As Boolean = False
    Dim vboolEnabledPreferedPhoneSelected2ClientList As Boolean = False
    Dim vboolEnabledPreferedPhoneSelected3ClientList As Boolean = False

    Dim vboolFailedPreferedPhoneSelected1ClientList As Boolean = False
    Dim vboolFailedPreferedPhoneSelected2ClientList As Boolean = False
    Dim vboolFailedPreferedPhoneSelected3ClientList As Boolean = False

    Dim vstrEnabledPhoneNumberPrefferedToBeDialNow As String = ""
    Dim vstrPhoneTypePrefferedToBeDialNow As String = ""
    Dim vstrPhoneNumberPrefferedToBeDialNow As String = ""


    ' VoippSip Variable On Queue to Produce the Station Queue Call Back Queue 
    Dim vstrVoIpSipLoginUserIdQueue As String = ""
    Dim vstrVoIpSipAuthorizedUserIdQueue As String = ""
    Dim vstrVoIpSipExtHostNameQueue As String = ""
    Dim vstrVoIpSipPasswordQueue As String = ""
    Dim vstrVoIpSIPProxyServerQueue As String = ""
    Dim vstrVoIpSipOutBoundProxyServerQueue As String = ""
    Dim vboolVoIpSipRegisterToSipProxyQueue As Boolean = False
    Dim vstrVoIpSipDisplayNameQueue As String = ""
    Dim vintVoIpSipTotalLineQueue As Integer = 0

    Dim phonenumberOnCallerIdQueue As String = ""

    Dim PhoneNumberOnCllerIdMissed As String = ""
    Dim PhoneNameOnCllerIdMissed As String = ""

    'Record Setting Local Variables NownPlaying Player Intinal Settings 
    Dim vStrEdPlayBackWaveFileNameQueue As String = ""
    Dim vStrEdPathFileRecordwaveOnAnswerMessagesQueue As String = ""
    Dim vStrEdPathFileDeleteRecordwaveOnAnswerMessagesQueue As String = ""
    Dim vStrNowPlayingRecordedMessagesQueue As String = ""
    Dim vStrNowPlayingRecordedMessagesFileNameQueue As String = ""

    'TO CHECK IF QUEUE STATION IS ON HOLD AND THE OPTION CAN BE CHANGED
    Dim vboolCurrCallonHoldFromRemoteQueue As Boolean = False
    Dim vboolOptionPhoneDeviceEnabledQueue As Boolean = False
    Dim vboolOptionPhoneDeviceMuteOnOffQueue As Boolean = False
    Dim vboolCurrallonTransfertoFromRemoteQueue As Boolean = False

    Dim vBoolCbAnswerOnOfferingQueue As Boolean = False
    Dim vBoolCBAcceptOnOfferingQueue As Boolean = False
    Dim vBoolOnTransferingCallQueue As Boolean = False
    Dim vStrPathToRecordCallQueue As String = ""


    Dim vBoolchkSetStatusPhoneQueue As Boolean = False
    Dim vBoolchkStatusDialerQueue As Boolean = False

    Dim varRutaDatosKey As String = ""

    Dim vintCustomerAdressSelected As Integer = 0

    Dim vboolSelectedChangeListTab As Boolean = False

    Dim vstrAppSIPPortVoIP As String = ""

    Dim vintAppSIPPortVoIP As Integer = 0

    'central file server key path conf from connection file sql 
    Dim varDrivePathServer As String = ""

    Dim varIntStationDefault As Integer = 0

    'New Parameters for the Multi Server
    Dim varFileSecurityServer1 As String = ""
    Dim varFileSecurityServer2 As String = ""
    Dim varFileSecurityServer3 As String = ""

    ''' <summary>
    ''' When this body starts, every field initializer above has already run, including the audio
    ''' endpoint enumeration and every New List, ToolStripButton and ToolTip. Designer controls are
    ''' still Nothing at that moment, so no field initializer may refer to one; InitializeComponent
    ''' is what creates them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

End Class
    
