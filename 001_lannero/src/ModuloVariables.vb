''' <summary>
''' Public constants and shared fields that hold program-wide state for the rest of the application,
''' with no methods of their own. Values are written in one place and read in another without calls
''' between them, so the only contract is that a writer sets a field before any reader uses it;
''' nothing here enforces that order. Many groups pair a code or name field with a Boolean flag on
''' the same subject, such as mvarStrCodigoCliente with mvarConsultandoCliente, or
''' m_gvstrcustomernameselected with vboolExecutingQueryReturnClient. Arrays are declared without
''' bounds and stay Nothing until code dims them. Fields with no initializer start at the type
''' default: Nothing for strings, arrays and the Form, and zero or False otherwise.
''' </summary>
Public Module ModuloVariables

    ''' <summary>
    ''' A Long constant that the compiler inlines at each use, so changing it takes a rebuild of
    ''' every assembly that reads it.
    ''' </summary>
    Public Const vNumbersDigict As Long = 950558
    ' License configuration and Validation is based in the next 3 MASK-Component Rapprosent in one complete 
    ' Begin Mask License Gernerated
    ' You can Modify the value below to make a custom license key for your secure purpose 
    Public Const keylicenseSec1 As String = "153" 'Mask 1
    Public Const keylicenseSec2 As String = "230" 'Mask 2
    ''' <summary>
    ''' The three masks are digit strings of different lengths rather than numbers, so any
    ''' arithmetic on them needs a conversion where they are used.
    ''' </summary>
    Public Const keylicenseSec3 As String = "20"  'Mask 3
    ' End Configure License parameter

    Public Const gStrConstDataBasePassword As String = "YOUR-DATABASE-PASSWORD"

    ' Begin Vax Voip Connectivity variables
    Public Const gstrConstVaxVoipLicensekey As String = "YOUR-VAXVOIP-LICENSE-KEY"
    ' End Vax Voip Connectivity variables

    Public Const ConstSecurityPathFileOne As String = "c:\windows\system32\evvitix.dil"
    ''' <summary>
    ''' Each file name appears twice, once under the windows folder and once under the winnt folder,
    ''' so a check can look in either system-directory layout; all four paths are absolute and fix
    ''' the drive as c:.
    ''' </summary>
    Public Const ConstSecurityPathFileTwo As String = "c:\winnt\system32\evvitix.dil"
    Public Const ConstSecurityPathFileTree As String = "c:\windows\system32\dexcfg.dcf"
    Public Const ConstSecurityPathFileFour As String = "c:\winnt\system32\dexcfg.dcf"
    Public Const ConstSecurityPathFileAdmin As String = "c:\sysadmin\admincfg.dcf"
    ''' <summary>
    ''' These two carry no drive and both start and end with a backslash, so they fit between a
    ''' drive or share prefix and a file name.
    ''' </summary>
    Public Const ConstSecurityPathServerKey1 As String = "\windows\system32\"
    Public Const ConstSecurityPathServerKey2 As String = "\winnt\system32\"
    ''' <summary>
    ''' It has no initializer and starts as Nothing, unlike varRutaSalidaEmail, which starts as an
    ''' empty string; the VB = operator treats both as equal to "", but calling .Length or another
    ''' member on Nothing throws.
    ''' </summary>
    Public varRutaSalidaFax As String

    ' Modulo Items
    Public mvarStrItemCodigoBarra As String
    Public mvarStrDescripcionItemCodigoBarra As String
    Public mvarStrCodigoItem As String
    Public mvarStrDescripcionItem As String
    ''' <summary>
    ''' Holds a Form reference rather than text, and stays Nothing until assigned.
    ''' </summary>
    Public mvarStrFormularioItem As Form
    Public mvarStrCodigoSup As String
    Public mvarStrCodigoCliente As String
    Public mvarStrDescripcionCliente As String
    Public mvarStrCodigoUmedida As String
    Public mvarStrCodigoFamilia As String
    Public mvarStrCodigoDepto As String
    Public mvarStrCodigoUbicacion As String
    Public mvarStrCodigoEmpleado As String
    Public mvarStrCodigoPreciosMoneda As String
    Public mvarStrCodigoTipoTransacciones As String
    Public mvarStrCodigoEntradaUbicaciones As String

    ' Modulo Transacciones
    Public mvarStrDocumentoAjustesInventario As String
    Public mvarStrTipoAjustesInventario As String
    Public mvarStrDocumentoEspecial As String
    Public mvarStrDocumentoTransferencias As String
    Public mvarStrTipoTransferencias As String
    Public mvarStrDocumentoConduces As String
    Public mvarStrDocumentoPedidos As String
    Public mvarStrDocumentoCotiza As String
    Public mvarStrDocumentoDevolucion As String
    Public mvarStrDocumentoComprasLocales As String
    Public mvarStrDocumentoOrdenesLocales As String
    Public mvarStrDocumentoCotizacionCompras As String
    Public mvarStrDocumentoOrdenesConsgn As String
    Public mvarStrDocumentoOrdenesInt As String
    Public mvarStrDocumentoLiquidacion As String

    ' Modulo Items
    Public mvarVerPrecioLista As Boolean
    Public mvarVerPrecioMayor As Boolean
    Public mvarVerPrecioMinimo As Boolean
    Public mvarVerPrecioContado As Boolean
    Public mvarVerUltimoCosto As Boolean
    Public mvarVerCostoFob As Boolean
    Public mvarModPrecioLista As Boolean
    Public mvarModPrecioMayor As Boolean
    Public mvarModPrecioMinimo As Boolean
    Public mvarModPrecioContado As Boolean
    Public mvarModUltimoCosto As Boolean
    Public mvarModCostoFob As Boolean
    Public mvarModDescrip As Boolean

    ' Modulo Empleados
    Public boolVarBuscandoVendedor As Boolean = False
    Public strVarNumeroBusquedaVendedor As String = ""
    Public strVarNombreBusquedaVendedor As String = ""
    Public strVarTelefonoBusquedaVendedor As String = ""
    Public strVarFaxBusquedaVendedor As String = ""
    Public strVarEmailBusquedaVendedor As String = ""
    Public boolvarConsultado As Boolean = False

    ' Servidores
    Public mstrServidorLogs As String
    Public vstrSevidores As String
    Public vstrServidorI As String
    Public vstrServidorII As String
    Public mvstrTipoParametroWorkStationId As String
    ''' <summary>
    ''' This array is declared without bounds, so UBound on it or any index into it throws until it
    ''' is dimmed.
    ''' </summary>
    Public m_vintPOSReturnTENDERID() As Int32
    Public mvarstrSucursalDefault As String
    ''' <summary>
    ''' The length settings start at 0 because they are Integers with no initializer.
    ''' </summary>
    Public mvarLongitudArticulos As Integer
    Public mvarLongitudDocumento As Integer
    Public mvarLongitudClientes As Integer
    Public mvarLongitudEmpleados As Integer
    Public mvarLongitudSuplidor As Integer
    Public mvarDireccionIPHostName As String
    Public mvarDirectorioImages As String
    Public mSpkInstaled As Boolean
    ''' <summary>
    ''' Both policy switches start False, so each one is off until configuration turns it on.
    ''' </summary>
    Public m_gvboolEnabledStoreFilterByCompany As Boolean = False
    Public m_gvboolPolicyEnabledLicenseKeyAutoAuthorization As Boolean = False

    ''' <summary>
    ''' Starts at 0 together with two empty parent keys, so no custom note is pending at startup.
    ''' </summary>
    Public m_vintCustomNoteAddOrInsert As Integer = 0
    Public m_vstrParentItemSelectedToApplyCustomNote As String = ""
    Public m_vstrParentKeyOptSelectedToApplyCustomNote As String = ""

    ''' <summary>
    ''' Maximum and free modifier rules of the item being built, parallel arrays read at the same
    ''' index like the minimum rules of frmLanneRo, and resized with ReDim Preserve as rules are
    ''' added.
    ''' </summary>
    Public vlngModifiersMaximumItem() As Long
    ''' <summary>
    ''' Each array is Nothing until its first ReDim. Because the arrays are read at the same index,
    ''' every resize must give all of them the same upper bound, or a read at the newest index
    ''' throws IndexOutOfRangeException.
    ''' </summary>
    Public vlngModifiersMaximumItemAdded() As Long
    Public vlngModifiersMaximumItemCompleted() As Boolean
    Public vlngModifiersRequiredModNameMax() As String
    Public vlngModifiersRequiredItemIdMax() As String
    Public vstrModifiersRequiredRndDocMax() As String
    Public vlngModifiersRequiredGroupIdMax() As String
    Public vlngModifiersRowCountItemSelMax() As Long
    Public vboolModifierRequiredDisplayedMax() As Boolean
    Public vboolModifierRequiredDeletedMax() As Boolean
    ''' <summary>
    ''' Declared as Integer, unlike the Long counters beside it, so values copied between the two
    ''' need a narrowing conversion.
    ''' </summary>
    Public vlngComboModTypeRequiredItemIdMax() As Integer
    ''' <summary>
    ''' The free group has no Completed, Displayed or Deleted arrays, so it carries fewer columns
    ''' per rule than the maximum group above it.
    ''' </summary>
    Public vlngModifiersFreeItem() As Long
    Public vlngModifiersFreeItemAdded() As Long
    Public vlngModifiersRequiredModNameFree() As String
    Public vlngModifiersRequiredItemIdFree() As String
    Public vstrModifiersRequiredRndDocFree() As String
    Public vlngModifiersRequiredGroupIdFree() As String
    Public vlngModifiersRowCountItemSelFree() As Long
    Public vlngComboModTypeRequiredItemIdFree() As Integer
    ''' <summary>
    ''' This is the only modifier array with neither a Max nor a Free suffix, and it is a String
    ''' array.
    ''' </summary>
    Public vlngModifiersRequiredItemDs() As String

    ''' <summary>
    ''' The forced-question queue split in two while it is reworked: the part up to the current
    ''' question (_Ini) and the part after it (_End).
    ''' </summary>
    Public vSTRArrayItemIDForceQuestion_TEMP_Ini() As String
    ''' <summary>
    ''' Each half holds five parallel arrays: item, parent, price mode as Double, child, and unique
    ''' ID as Long. With three entries in _Ini, all five _Ini arrays need upper bound 2, and the
    ''' same holds for _End on its own count.
    ''' </summary>
    Public vSTRArrayParentIDForceQuestion_TEMP_Ini() As String
    Public vdblArrayPriceModeForceQuestion_TEMP_Ini() As Double
    Public vSTRArrayItemChIDForceQuestion_TEMP_Ini() As String
    Public vLngArrayUniqIDForceQuestion_TEMP_Ini() As Long
    Public vSTRArrayItemIDForceQuestion_TEMP_End() As String
    Public vSTRArrayParentIDForceQuestion_TEMP_End() As String
    Public vdblArrayPriceModeForceQuestion_TEMP_End() As Double
    Public vSTRArrayItemChIDForceQuestion_TEMP_End() As String
    Public vLngArrayUniqIDForceQuestion_TEMP_End() As Long

    'Next products offered on the promotions panel
    Public vstrNextOffersProductIDToShow() As String
    ''' <summary>
    ''' The five offer arrays are read at the same index, so entry i of the ID, description, path,
    ''' menu and key-option arrays describes one product.
    ''' </summary>
    Public vstrNextOffersProductDescToShow() As String
    Public vstrNextOffersProductPathToShow() As String
    Public vstrNextOffersProductMenuToShow() As String
    Public vstrNextOffersProductKeyOptToShow() As String

    ''' <summary>
    ''' The note index starts at 0 and the note text starts as Nothing.
    ''' </summary>
    Public mvarNotaIdx As Int64
    Public mvarNotaText As String
    Public m_gvboolEnabledTouchItemDiscount As Boolean = False
    ''' <summary>
    ''' Enabling and processing the touch discount are separate flags, and the amount starts at 0.0,
    ''' so turning on either flag alone changes no price until an amount is set.
    ''' </summary>
    Public m_gvboolProccessTouchItemDiscount As Boolean = False
    Public m_gvdblTouchItemDiscountAmount As Double = 0.0

    'holds the note number for the current item
    Public m_gvintPixelCustomNoteSelected As Int32 = 0

    'holds the default comments selected for the current item
    Public m_gvstrPixelCustomKitchenCommentCode As String = ""
    ''' <summary>
    ''' There are eight comment-code slots, the first four named and the last four numbered 5 to 8,
    ''' and each starts as an empty string.
    ''' </summary>
    Public m_gvstrPixelCustomPizzaCommentCode As String = ""
    Public m_gvstrPixelCustomBarCommentCode As String = ""
    Public m_gvstrPixelCustomhotCommentCode As String = ""
    Public m_gvstrPixelCustom5CommentCode As String = ""
    Public m_gvstrPixelCustom6CommentCode As String = ""
    Public m_gvstrPixelCustom7CommentCode As String = ""
    Public m_gvstrPixelCustom8CommentCode As String = ""

    Public m_gvboolEnabledPixelPOSCustomNotes As Boolean = False

    ''' <summary>
    ''' The station, campaign and queue identifiers start at 0 and the login concept starts empty,
    ''' so nothing is selected before login.
    ''' </summary>
    Public m_gvlngStationUniqueID As Int64 = 0
    Public m_gvlngCampaignUniqueID As Int64 = 0
    Public m_gvlngACDSelectedIdQueue As Int64 = 0
    Public m_gvstrLoginConceptSelected As String = ""

    Public varRutaSalidaEmail As String = ""

    Public m_vboolExecutingQueryReturn As Boolean = False

    Public m_gintvarAuthorizationType As Integer = 0

    Public m_gvintAcdNumberofUservalidtologin As Integer = 0

    Public strVarFindIdAdrssCustomerId As String = ""
    Public strVarFindIdAddress As String = ""
    Public boolVarFindIdAddress As Boolean = False

    Public strVarFindCustomerName As String = ""
    Public boolVarFindCustomerName As Boolean = False

    Public mstrSQLODBCDSNTDE As String = ""
    Public mstrConnectionStringTDE As String = ""
    Public mstrSeverNameTDE As String = ""
    Public mstrDatabaseNameTDE As String = ""
    Public mstrDatabasePathTDE As String = ""
    Public mstrDatabaseUIDTDE As String = ""
    Public mstrDatabasePWDTDE As String = ""

    Public vboolRetorningRefreshAfterSipUserEdit As Boolean = False

    Public m_gvstrcustomerphotopath As String = ""
    Public vboolExecutingChangeInSIPAccount As Boolean = False

    ''' <summary>
    ''' No unit is fixed here. Whatever unit readers use, the expiry default of 1800 is 180
    ''' keep-alive periods (1800 / 10), and auto-register starts switched off at 0 with a default
    ''' interval of 30.
    ''' </summary>
    Public m_gvlngTimeToExpireRegister As Int64 = 1800
    Public m_gvlngTimeToKeepAlive As Int64 = 10
    Public m_gvintEnabledAutoRegister As Int32 = 0
    Public m_gvintTimeToAutoRegister As Int32 = 30

    Public m_gvintPictLineOpen1 As Int32 = 0
    ''' <summary>
    ''' Each line number n from 1 to 8 uses one field from each of five groups: PictLineOpen n,
    ''' LineOpenValue n, PictLineOpenRemoteSel n, PictLineOpenImageName n and PictLineOpenHoldSet n.
    ''' Adding a ninth line would need a new field in all five groups.
    ''' </summary>
    Public m_gvintLineOpenValue1 As Int64 = 0

    Public m_gvintPictLineOpen2 As Int32 = 0
    Public m_gvintLineOpenValue2 As Int64 = 0

    Public m_gvintPictLineOpen3 As Int32 = 0
    Public m_gvintLineOpenValue3 As Int64 = 0

    Public m_gvintPictLineOpen4 As Int32 = 0
    Public m_gvintLineOpenValue4 As Int64 = 0

    Public m_gvintPictLineOpen5 As Int32 = 0
    Public m_gvintLineOpenValue5 As Int64 = 0

    Public m_gvintPictLineOpen6 As Int32 = 0
    Public m_gvintLineOpenValue6 As Int64 = 0

    Public m_gvintPictLineOpen7 As Int32 = 0
    Public m_gvintLineOpenValue7 As Int64 = 0

    Public m_gvintPictLineOpen8 As Int32 = 0
    Public m_gvintLineOpenValue8 As Int64 = 0

    ''' <summary>
    ''' Starts at 0 together with the eight line values, so no line is selected by default.
    ''' </summary>
    Public m_gvintLineOpenDefaulValueSel As Int64 = 0

    Public m_gvboolHostAgentRegisteredOnline As Boolean = False


    Public m_gvintPictLineOpenRemoteSel1 As Int64 = 0
    Public m_gvintPictLineOpenRemoteSel2 As Int64 = 0
    Public m_gvintPictLineOpenRemoteSel3 As Int64 = 0
    Public m_gvintPictLineOpenRemoteSel4 As Int64 = 0
    Public m_gvintPictLineOpenRemoteSel5 As Int64 = 0
    Public m_gvintPictLineOpenRemoteSel6 As Int64 = 0
    Public m_gvintPictLineOpenRemoteSel7 As Int64 = 0
    Public m_gvintPictLineOpenRemoteSel8 As Int64 = 0

    ''' <summary>
    ''' Every line starts with the same image name, and its hold flag below starts False.
    ''' </summary>
    Public m_gvintPictLineOpenImageName1 As String = "ImgLine24"
    Public m_gvintPictLineOpenImageName2 As String = "ImgLine24"
    Public m_gvintPictLineOpenImageName3 As String = "ImgLine24"
    Public m_gvintPictLineOpenImageName4 As String = "ImgLine24"
    Public m_gvintPictLineOpenImageName5 As String = "ImgLine24"
    Public m_gvintPictLineOpenImageName6 As String = "ImgLine24"
    Public m_gvintPictLineOpenImageName7 As String = "ImgLine24"
    Public m_gvintPictLineOpenImageName8 As String = "ImgLine24"

    Public m_gvintPictLineOpenHoldSet1 As Boolean = False
    Public m_gvintPictLineOpenHoldSet2 As Boolean = False
    Public m_gvintPictLineOpenHoldSet3 As Boolean = False
    Public m_gvintPictLineOpenHoldSet4 As Boolean = False
    Public m_gvintPictLineOpenHoldSet5 As Boolean = False
    Public m_gvintPictLineOpenHoldSet6 As Boolean = False
    Public m_gvintPictLineOpenHoldSet7 As Boolean = False
    Public m_gvintPictLineOpenHoldSet8 As Boolean = False


    ''' <summary>
    ''' Each query-return flag pairs with the selected value and the origin number that follow it.
    ''' All of them start False, empty or 0, so a reader sees no returned selection until one is
    ''' written.
    ''' </summary>
    Public vboolExecutingQueryReturnSalesType As Boolean = False

    Public vboolExecutingQueryReturnClient As Boolean = False
    Public m_gvstrcustomernameselected As String = ""
    Public m_gvintfindingcustomernameselectedFrom As Int32 = 0

    Public vboolExecutingQueryReturnAdressID As Boolean = False
    Public m_gvstrcustomerAddressIDselected As String = ""
    Public m_gvstrcustomerAddressIDPhoneselected As String = ""
    Public m_gvintfindingcustomerAddressIDselectedFrom As Int32 = 0

    Public vboolExecutingQueryReturnProfileName As Boolean = False
    Public m_gvstrcustomerProfilenameselected As String = ""
    ''' <summary>
    ''' The open-line total starts at 0. The eight per-line fields are separate, so nothing here
    ''' keeps this total in step with them.
    ''' </summary>
    Public m_gvlngTotalLinesOpenNow As Int64 = 0
    ''' <summary>
    ''' The activation flag starts False and the selected MAC address starts empty.
    ''' </summary>
    Public m_gvBoolAutorizationKeyAllreadyActivated As Boolean = False
    Public m_vgstrActivationKeyMacAddressSelected As String = ""

    ''' <summary>
    ''' An absolute directory on the C: drive. The failure file path and the not-found file name
    ''' start empty.
    ''' </summary>
    Public m_gvstrOrderAlertDirectoryName As String = "C:\PIXELPOS\ORDERFAILED"
    Public m_gvstrOrderFailAlertPathFileName As String = ""
    Public m_gvstrFileOrderNoFound As String = ""
    Public m_gvboolOrderFormClosingAuthorized As Boolean = False
    Public m_gstrEmployeeNumLoggedInOut As String = ""

    Public m_gvintPixelEmployeePosition As Int32 = 0

    ''' <summary>
    ''' Kept as the string "0" rather than a number, so comparisons against it are text comparisons;
    ''' the two update-status fields further down do the same.
    ''' </summary>
    Public m_ScannerInUse As String = "0"

    Public varNumFaxCte As String = ""
    Public varNombreCteFax As String = ""
    ''' <summary>
    ''' Starts as a single apostrophe rather than an empty string, so a test of varEmpleadoFax = ""
    ''' is False until the field is assigned.
    ''' </summary>
    Public varEmpleadoFax As String = "'"
    Public varEmailCte As String = ""

    Public MvarBoolTeclaPresionada As Boolean = False

    ''' <summary>
    ''' The requester, license code and password code start empty.
    ''' </summary>
    Public mstrposrequester As String = ""
    Public mstrposlicensecode As String = ""
    Public mstrpospasswordcode As String = ""

    Public mstrposSubscriber As String = ""
    Public mvstrEnabledUpdateStatus As String = "0"
    Public mvstrEnabledUpdateStatusOrder As String = "0"

    Public mstrposLocationID As String = ""
    Public mstrposLocationselected As String = ""
    Public mstrposLocationName As String = ""


    ''' <summary>
    ''' This connection group has the same seven fields as the TDE group above and the MchWay group
    ''' below: DSN, connection string, server, database name, path, user ID and password. Pixel adds
    ''' one more field, a telephone mask.
    ''' </summary>
    Public mstrPixelSQLODBCDSN As String = ""
    Public mstrPixelConnectionString As String = ""
    Public mstrPixelSeverName As String = ""
    Public mstrPixelDatabaseName As String = ""
    Public mstrPixelDatabasePath As String = ""
    Public mstrPixelDatabaseUID As String = ""
    Public mstrPixelDatabasePWD As String = ""
    Public mstrPixelTelephonMask As String = ""

    Public mstrMchWaySQLODBCDSN As String = ""
    Public mstrMchWayConnectionString As String = ""
    Public mstrMchWaySeverName As String = ""
    Public mstrMchWayDatabaseName As String = ""
    Public mstrMchWayDatabasePath As String = ""
    Public mstrMchWayDatabaseUID As String = ""
    Public mstrMchWayDatabasePWD As String = ""
    ''' <summary>
    ''' Unlike the constants at the top, this table name is a Public field, so any code can reassign
    ''' it at run time.
    ''' </summary>
    Public mvstr_TableLocationMemberCodedtCtMnbr10119 As String = "dtCtMnbr10119"

    Public m_vgstrPixelPointExternalOrderTableName As String = ""
    Public m_vgstrPixelPointExternalOrderResponseTableName As String = ""

    Public varCodigoDepto As String = ""
    Public varNombreDepto As String = ""

    ''' <summary>
    ''' Every lookup subject has a Consultando flag that starts False; the code and name fields that
    ''' go with them are declared elsewhere in this module.
    ''' </summary>
    Public mvarConsultandoItemCodigoBarra As Boolean = False
    Public mvarConsultandoItem As Boolean = False
    Public mvarConsultandoSup As Boolean = False
    Public mvarStrNombreSup As String = ""
    Public mvarStrPathFoto As String = ""
    Public mvarConsultandoCliente As Boolean = False
    Public mvarStrNombreCliente As String = ""
    Public mvarConsultandoUmedida As Boolean = False
    Public mvarConsultandoFamilia As Boolean = False
    Public mvarConsultandoDepto As Boolean = False
    Public mvarConsultandoUbicacion As Boolean = False
    Public mvarConsultandoEmpleado As Boolean = False
    Public mvarConsultandoPreciosMoneda As Boolean = False
    Public mvarConsultandoTipoTransacciones As Boolean = False
    Public mvarConsultandoEntradaUbicaciones As Boolean = False
    Public mvarConsultandoAjustesInventario As Boolean = False
    Public mvarConsultandoEspeciales As Boolean = False
    Public mvarConsultandoTransferencias As Boolean = False

    ''' <summary>
    ''' Each document type below uses the same three fields: a Tipo that is an Integer starting at
    ''' 0, a Localidad starting empty, and a Consultando flag starting False.
    ''' </summary>
    Public mvarStrTipoConduces As Integer = 0
    Public mvarStrLocalidadConduces As String = ""
    Public mvarConsultandoConduces As Boolean = False

    Public mvarStrTipoPedidos As Integer = 0
    Public mvarStrLocalidadPedidos As String = ""
    Public mvarConsultandoPedidos As Boolean = False

    Public mvarStrTipoCotiza As Integer = 0
    Public mvarStrLocalidadCotiza As String = ""
    Public mvarConsultandoCotiza As Boolean = False

    ''' <summary>
    ''' Stands alone rather than belonging to any one document type's triple.
    ''' </summary>
    Public mvarConsultandoFromOthers As Boolean = False

    Public mvarStrTipoDevolucion As Integer = 0
    Public mvarStrLocalidadDevolucion As String = ""
    Public mvarConsultandoDevolucion As Boolean = False

    Public mvarStrTipoComprasLocales As Integer = 0
    Public mvarStrLocalidadComprasLocales As String = ""
    Public mvarConsultandoComprasLocales As Boolean = False

    Public mvarStrTipoOrdenesLocales As Integer = 0
    Public mvarStrLocalidadOrdenesLocales As String = ""
    Public mvarConsultandoOrdenesLocales As Boolean = False

    Public mvarStrTipoCotizacionCompras As Integer = 0
    Public mvarStrLocalidadCotizacionCompras As String = ""
    Public mvarConsultandoCotizacionCompras As Boolean = False

    Public mvarStrTipoOrdenesConsgn As Integer = 0
    Public mvarStrLocalidadOrdenesConsgn As String = ""
    Public mvarConsultandoOrdenesConsgn As Boolean = False

    Public mvarStrTipoOrdenesInt As Integer = 0
    Public mvarStrLocalidadOrdenesInt As String = ""
    Public mvarConsultandoOrdenesInt As Boolean = False

    Public mvarStrTipoLiquidacion As Integer = 0
    Public mvarStrLocalidadLiquidacion As String = ""
    Public mvarConsultandoLiquidacion As Boolean = False

    ''' <summary>
    ''' The authorization fields start with empty action and form names, validation flags set to
    ''' False and a price level of 0.0.
    ''' </summary>
    Public mvarStrAccionAutorizacion As String = ""
    Public mvarStrFormularioAutorizacion As String = ""
    Public mvarValidacionClaveAutorizacion As Boolean = False

    Public mvarValidarDescuentosAutorizacion As Boolean = False
    Public mvarNivelPrecioDescuentoAutorizacion As Double = 0.0

    Public mvarValidarCodigoEmpleadoAutorizacion As Boolean = False
    Public mvarCodigoEmpleadoAutorizacion As String = ""

    ''' <summary>
    ''' The action identity and the general employee identity are separate sets of code, name, user
    ''' ID and password, so one can change without the other.
    ''' </summary>
    Public mvarUserIDAccion As String = ""
    Public mvarCodigoEmpleadoAccion As String = ""
    Public mvarNombreIDAccion As String = ""
    Public mvarPassWordIDAccion As String = ""
    Public mvarCodigoEmpleadoGeneral As String = ""
    Public mvarNombreEmpleadoGeneral As String = ""
    Public mvarUserIdEmpleadoGeneral As String = ""
    Public mvarPassWordEmpleadoGeneral As String = ""
    Public mvarServidoresOnLine As Boolean = False

    ''' <summary>
    ''' The workstation, server and database names start empty.
    ''' </summary>
    Public mstrWorkStationId As String = ""
    Public mstrWorkServer As String = ""
    Public mstrWorkdatabase As String = ""

    Public mstrposoutgoingPath As String = ""
    Public mstrposexportpath As String = ""

    ''' <summary>
    ''' The outgoing timer defaults to 30 and the status timer to 180, which is six times as long,
    ''' in whatever unit the timers use.
    ''' </summary>
    Public mintposoutgoingTimer As Integer = 30
    Public mintposoutgoingTimerStatus As Integer = 180

    ''' <summary>
    ''' These return fields start empty, while the tender ID that goes with them is the array
    ''' declared earlier, which stays Nothing until dimmed.
    ''' </summary>
    Public m_vstrPOSReturnSOPNUMBR As String = ""
    Public m_vstrPOSReturnORDERID As String = ""
    Public m_vstrPOSReturnSTATUS As String = ""
    Public m_vstrPOSReturnPATRONID As String = ""
    Public m_vstrPOSReturnADDRESSID As String = ""
    Public m_vstrPOSReturnMESSAGES As String = ""

    Public mvarVisibleMainToolBar As Boolean = False
    ''' <summary>
    ''' This is the only flag in this last group that starts True.
    ''' </summary>
    Public m_varMostrarMSGActualizar As Boolean = True
    Public m_varProcesandoItems As Boolean = False
    Public m_varProcesandoTicketCont As Boolean = False
    Public mvarNotaDirecta As Boolean = False
End Module
