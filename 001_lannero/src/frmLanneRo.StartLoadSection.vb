' Initializes the call-center ordering form in one long pass: it loads lookup data, resets
' per-call state, signs the agent in, and builds the first menu screen. Lookup data comes in three
' batches through a single ClassDataControles instance. The first two batches fill DataTable
' objects held in shared EvviTixVariables fields, and the third fills the
' EvviTixVariables.dSConfigurationParams_DS DataSet. After the loads it sizes the per-line and
' modifier arrays, then sets up the SIP account, the campaign, the agent's offline status, menus,
' payment and zone lists, field limits, tooltips and captions. It starts the timers last, and the
' later steps read the tables, campaign and station values that the earlier steps set.
Imports AxVAXSIPUSERAGENTOCXLib
Imports System.Security.Permissions
Imports Microsoft.DirectX.AudioVideoPlayback
Imports System.IO
Imports System.Data.Odbc
Imports System.Xml.XPath
Imports Microsoft.DirectX.DirectSound
Imports System.Drawing.Drawing2D
Imports System.Media
Imports System.Data.SqlClient
Imports NAudio
Imports NAudio.Wave
Imports System.Net.Mail
Imports System.Web.Script.Serialization

Partial Public Class frmLanneRo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs top to bottom with no early exit. Most file-system and lookup steps sit in empty
    ''' Try/Catch blocks, so a failed step leaves its target at the previous or default value and
    ''' startup carries on.
    ''' </summary>
    Public Sub StartLoadSection()
        Dim QueryArray() As String = New String() {}
        Dim vgcUtiDM2GrlV2 As New ClassDataControles
        Dim vardtResultsetArray() As DataTable
        Dim QueryStringArray() As String
        Dim QueryStringFieldArray() As String


        ' This fill runs on the same connection as the batches below and comes before the shared
        ' tables are recreated.
        FillGeneralDataTablesLocalCustomProdField(sqlConncnConEvviTixStart2)

        ' Each shared field gets a new, empty DataTable before the arrays are built. The arrays
        ' take these references, so the fields have to exist first or the slots would hold
        ' Nothing.
        EvviTixVariables.dtRtLitm75101ProductsMenu_DT = New DataTable
        EvviTixVariables.dtRtModL75106ModifierList_DT = New DataTable
        EvviTixVariables.dtRtModf75105ModProdList_DT = New DataTable
        EvviTixVariables.dtRtItMd75107ModProdDef_DT = New DataTable
        EvviTixVariables.dtRtCbPr95101ComboPriceList1_DT = New DataTable
        EvviTixVariables.dtRtCbdf95102ComboList_DT = New DataTable
        EvviTixVariables.dtRtCbMn95103ComboMealItemDef_DT = New DataTable
        EvviTixVariables.dtRtCbsd95104ComboSideDef_DT = New DataTable
        EvviTixVariables.dtRtMdMi75110ComboModDef_DT = New DataTable
        EvviTixVariables.dtRtCbPr95101ComboDefList2_DT = New DataTable
        EvviTixVariables.dtRtCbPr95101ComboDefList3A_DT = New DataTable
        EvviTixVariables.dtRtMiCb95101ComboDefList_DT = New DataTable
        EvviTixVariables.dtRtModC75116ModifierCombo_DT = New DataTable
        EvviTixVariables.dtAgScty25100AgentInfo_DT = New DataTable
        EvviTixVariables.dtcfCmpg35100CampaignInfo_DT = New DataTable
        EvviTixVariables.dtRtRmnu75102MenuList_DT = New DataTable
        EvviTixVariables.dtRtMSze75104SizeMenuList_DT = New DataTable
        EvviTixVariables.dtRtFcCh75208ForceChoiceItemList_DT = New DataTable
        EvviTixVariables.dtRtQstn75209ForceChoiceDefList_DT = New DataTable
        EvviTixVariables.dtRtItCh75207ForceChoiceItemDef_DT = New DataTable
        EvviTixVariables.dtRtPxCb75805PixelComboItemDef_DT = New DataTable
        EvviTixVariables.dtRtPxCb75804PixelComboItemDef_DT = New DataTable

        ' ReDim with 22 gives 23 slots, indices 0 to 22, in both arrays. A slot's table and the
        ' procedure name at the same index form one pair, so the two arrays must stay the same
        ' length and in the same order.
        ReDim vardtResultsetArray(22)
        ReDim QueryStringArray(22)

        ' The slot is then set to the shared EvviTixVariables table, so the array and the field
        ' refer to the same DataTable object. Rows the fill adds to that object in place are what
        ' later code reads through the field.
        vardtResultsetArray(0) = New DataTable
        ' Overwriting the slot drops the DataTable created on the line above, and the slot ends up
        ' holding the shared field's object.
        vardtResultsetArray(0) = EvviTixVariables.dtRtModL75106ModifierList_DT
        QueryStringArray(0) = "spGetSQLSpdtRtModL75106lst"
        vardtResultsetArray(1) = New DataTable
        vardtResultsetArray(1) = EvviTixVariables.dtRtModf75105ModProdList_DT
        QueryStringArray(1) = "spGetSQLSpdtRtModf75105Lst"
        vardtResultsetArray(2) = New DataTable
        vardtResultsetArray(2) = EvviTixVariables.dtRtItMd75107ModProdDef_DT
        QueryStringArray(2) = "spGetSQLSpdtRtItMd75107srclst"
        vardtResultsetArray(3) = New DataTable
        vardtResultsetArray(3) = EvviTixVariables.dtRtCbPr95101ComboPriceList1_DT
        QueryStringArray(3) = "spGetSQLdtRtCbPr95101srcLst"
        vardtResultsetArray(4) = New DataTable
        vardtResultsetArray(4) = EvviTixVariables.dtRtCbdf95102ComboList_DT
        QueryStringArray(4) = "spGetSQLSpdtRtCbdf95102srcLst"
        vardtResultsetArray(5) = New DataTable
        vardtResultsetArray(5) = EvviTixVariables.dtRtCbMn95103ComboMealItemDef_DT
        QueryStringArray(5) = "spGetSQLSpdtRtCbMn95103srcLst"
        vardtResultsetArray(6) = New DataTable
        vardtResultsetArray(6) = EvviTixVariables.dtRtCbsd95104ComboSideDef_DT
        QueryStringArray(6) = "spGetCntSQLSpdtRtCbsd95104srcLst"
        vardtResultsetArray(7) = New DataTable
        vardtResultsetArray(7) = EvviTixVariables.dtRtMdMi75110ComboModDef_DT
        QueryStringArray(7) = "spGetSQLSpdtRtMdMi75110srcLst"
        vardtResultsetArray(8) = New DataTable
        vardtResultsetArray(8) = EvviTixVariables.dtRtCbPr95101ComboDefList2_DT
        QueryStringArray(8) = "spGetSQLdtRtCbPr95101srcInf1Lst"
        vardtResultsetArray(9) = New DataTable
        vardtResultsetArray(9) = EvviTixVariables.dtRtCbPr95101ComboDefList3A_DT
        QueryStringArray(9) = "spGetSQLdtRtCbPr95101srcInf2Lst"
        vardtResultsetArray(10) = New DataTable
        vardtResultsetArray(10) = EvviTixVariables.dtRtMiCb95101ComboDefList_DT
        QueryStringArray(10) = "spGetSQLSpdtRtMiCb95101srcList"
        vardtResultsetArray(11) = New DataTable
        vardtResultsetArray(11) = EvviTixVariables.dtRtModC75116ModifierCombo_DT
        QueryStringArray(11) = "spGetSQLSpdtRtModC75116srcLst"
        vardtResultsetArray(12) = New DataTable
        QueryStringArray(12) = "spGetSQLSpdtRtModC75116srcLst"
        vardtResultsetArray(13) = New DataTable
        vardtResultsetArray(13) = EvviTixVariables.dtAgScty25100AgentInfo_DT
        QueryStringArray(13) = "spGetSQLAgntdtAgScty25100Lst"
        vardtResultsetArray(14) = New DataTable
        vardtResultsetArray(14) = EvviTixVariables.dtcfCmpg35100CampaignInfo_DT
        QueryStringArray(14) = "spGetcmpgnlstdtcfCmpg35100"
        vardtResultsetArray(15) = New DataTable
        vardtResultsetArray(15) = EvviTixVariables.dtRtRmnu75102MenuList_DT
        QueryStringArray(15) = "spGetSQLSpdtRtRmnu75102srclst"
        vardtResultsetArray(16) = New DataTable
        vardtResultsetArray(16) = EvviTixVariables.dtRtMSze75104SizeMenuList_DT
        QueryStringArray(16) = "spGetSQLSpdtRtMSze75104srclst"
        vardtResultsetArray(17) = New DataTable
        vardtResultsetArray(17) = EvviTixVariables.dtRtQstn75209ForceChoiceDefList_DT
        QueryStringArray(17) = "spGetSQLItmFChdtRtQstn75209OptnsLst"
        vardtResultsetArray(18) = New DataTable
        vardtResultsetArray(18) = EvviTixVariables.dtRtFcCh75208ForceChoiceItemList_DT
        QueryStringArray(18) = "spGetSQLItmFChdtRtFcCh75208Lst"
        vardtResultsetArray(19) = New DataTable
        vardtResultsetArray(19) = EvviTixVariables.dtRtItCh75207ForceChoiceItemDef_DT
        QueryStringArray(19) = "spGetSQLItmFChdtRtItCh75207Lst"
        vardtResultsetArray(20) = New DataTable
        vardtResultsetArray(20) = EvviTixVariables.dtRtLitm75101ProductsMenu_DT
        QueryStringArray(20) = "spGetSQLdtRtLMnu75101lstv2"
        vardtResultsetArray(21) = New DataTable
        vardtResultsetArray(21) = EvviTixVariables.dtRtPxCb75805PixelComboItemDef_DT
        QueryStringArray(21) = "spGetItmCatdtRtPxCb5805Lst"
        vardtResultsetArray(22) = New DataTable
        vardtResultsetArray(22) = EvviTixVariables.dtRtPxCb75804PixelComboItemDef_DT
        QueryStringArray(22) = "spGetItmCatdtRtPxCb75804Lst"

        ' Receives the table array, the procedure-name array and the connection together, and
        ' matches them by index. Slot 20, the products menu, is filled in this batch even though
        ' its field was created first.
        vgcUtiDM2GrlV2.FillGeneralDataTablesArray(vardtResultsetArray, QueryStringArray, sqlConncnConEvviTixStart2)

        '--------------------------
        EvviTixVariables.dtIvWhse15111StoreList_DT = New DataTable
        ' These eleven tables are recreated empty before the second batch, in the same way as the
        ' first batch, so the slots below can share their references.
        EvviTixVariables.dtIvDlzn15112DeliveryZoneList_DT = New DataTable
        EvviTixVariables.dtCfCrTp35060CreditCardTypeList_DT = New DataTable
        EvviTixVariables.dtCfMpPx35061PaymentMethodList_DT = New DataTable
        EvviTixVariables.dtCfpxGr35006CouponDiscountList_DT = New DataTable
        EvviTixVariables.dtSpSrvr92101SIPServerAccount_DT = New DataTable
        EvviTixVariables.dtCfcabn35115StationList_DT = New DataTable
        EvviTixVariables.dtLgnVopHstNmHostNameSipExtension_DT = New DataTable
        EvviTixVariables.dtAcaMnu55101QueueList_DT = New DataTable
        EvviTixVariables.dtCfstts35108StatusList_DT = New DataTable
        EvviTixVariables.dtLQstts70115QueueStatusList_DT = New DataTable


        ' ReDim without Preserve empties the arrays for the second batch. The tables from the
        ' first batch stay reachable through their EvviTixVariables fields. This batch has 11
        ' slots, indices 0..10, and all three arrays must be the same length.
        ReDim vardtResultsetArray(10)
        ReDim QueryStringArray(10)
        ReDim QueryStringFieldArray(10)

        '-------------------------------------------------

        vardtResultsetArray(0) = New DataTable
        ' The second batch adds a third parallel array holding a field name for each slot. Every
        ' slot here uses "idxIndex".
        vardtResultsetArray(0) = EvviTixVariables.dtIvWhse15111StoreList_DT
        QueryStringArray(0) = "spGetSQLSpdtIvWhse15111Lst3"
        QueryStringFieldArray(0) = "idxIndex"
        vardtResultsetArray(1) = New DataTable
        vardtResultsetArray(1) = EvviTixVariables.dtIvDlzn15112DeliveryZoneList_DT
        QueryStringArray(1) = "spGetSQLSpdtIvDlzn15112LstR3v3"
        QueryStringFieldArray(1) = "idxIndex"
        vardtResultsetArray(2) = New DataTable
        vardtResultsetArray(2) = EvviTixVariables.dtCfCrTp35060CreditCardTypeList_DT
        QueryStringArray(2) = "spGetSQLSpdtCfCrTp35060Lst"
        QueryStringFieldArray(2) = "idxIndex"
        vardtResultsetArray(3) = New DataTable
        vardtResultsetArray(3) = EvviTixVariables.dtCfMpPx35061PaymentMethodList_DT
        QueryStringArray(3) = "spGetSQLSpdtCfMpPx35061Lst"
        QueryStringFieldArray(3) = "idxIndex"
        vardtResultsetArray(4) = New DataTable
        vardtResultsetArray(4) = EvviTixVariables.dtCfpxGr35006CouponDiscountList_DT
        QueryStringArray(4) = "spGetSQLSpdtCfpxGr35006Lst"
        QueryStringFieldArray(4) = "idxIndex"
        vardtResultsetArray(5) = New DataTable
        vardtResultsetArray(5) = EvviTixVariables.dtSpSrvr92101SIPServerAccount_DT
        QueryStringArray(5) = "spGetCSQLTablesdtSpSrvr92101Lst"
        QueryStringFieldArray(5) = "idxIndex"
        vardtResultsetArray(6) = New DataTable
        vardtResultsetArray(6) = EvviTixVariables.dtCfcabn35115StationList_DT
        QueryStringArray(6) = "spGetSQLdtCfcabn35115lst"
        QueryStringFieldArray(6) = "idxIndex"
        vardtResultsetArray(7) = New DataTable
        'get the list of sip accounts avayable and configured
        vardtResultsetArray(7) = EvviTixVariables.dtLgnVopHstNmHostNameSipExtension_DT
        ' Each procedure name is paired with the table at the same index. Changing the order in
        ' one array without changing it in the others would put rows into the wrong shared table.
        QueryStringArray(7) = "spGetCLognInfVopByHostNmLst"
        QueryStringFieldArray(7) = "idxIndex"
        vardtResultsetArray(8) = New DataTable
        vardtResultsetArray(8) = EvviTixVariables.dtAcaMnu55101QueueList_DT
        QueryStringArray(8) = "spGetagntgrpspdtAcaMnu55101Lst"
        QueryStringFieldArray(8) = "idxIndex"
        vardtResultsetArray(9) = New DataTable
        vardtResultsetArray(9) = EvviTixVariables.dtCfstts35108StatusList_DT
        QueryStringArray(9) = "spGetSQLSpdtCfstts35108srcLst"
        QueryStringFieldArray(9) = "idxIndex"
        vardtResultsetArray(10) = New DataTable
        vardtResultsetArray(10) = EvviTixVariables.dtLQstts70115QueueStatusList_DT
        QueryStringArray(10) = "spGetSQLlstdtLQstts70115Lst"
        QueryStringFieldArray(10) = "idxIndex"

        ' This call takes the field-name array as well, so its argument list differs from
        ' FillGeneralDataTablesArray above. The same connection is reused.
        vgcUtiDM2GrlV2.FillDynamicDataTablesArray(vardtResultsetArray, QueryStringArray, QueryStringFieldArray, sqlConncnConEvviTixStart2)
        ' New String(4) makes five elements, indices 0 to 4. QueryStringFieldArray is replaced, so
        ' it now holds table names in place of the "idxIndex" values used above.
        QueryArray = New String(4) {}
        QueryStringFieldArray = New String(4) {}

        ' Each name at index i is paired with the procedure at QueryArray(i). "dtCfCfGr35002" is
        ' the same table name passed to FindIdFieldValueVariantAnyTableCfg further down.
        QueryStringFieldArray(0) = "dtCfCfGr35002"
        QueryArray(0) = "spGetSQLSpdtCfCfGr35002Lst"
        QueryStringFieldArray(1) = "dtCfCfGr35004"
        QueryArray(1) = "spGetSQLSpdtCfCfGr35004Lst"
        QueryStringFieldArray(2) = "dtSpDpln92001"
        QueryArray(2) = "SpGetSQLDialplninfdtSpDpln92001Lst"
        QueryStringFieldArray(3) = "dtCfSdlv35150"
        QueryArray(3) = "spGetSQLSpdtCfSdlv35150Lst"
        QueryStringFieldArray(4) = "dtSotpPx20015"
        QueryArray(4) = "spGetdtSotpPx20015SrcLst"

        ' The DataSet is replaced with a new one before the fill, so tables from an earlier run
        ' are not carried over. Here the names array is passed before the query array, which is
        ' the opposite order to the table fills.
        EvviTixVariables.dSConfigurationParams_DS = New DataSet
        vgcUtiDM2GrlV2.FillDynamicDataSetArray(EvviTixVariables.dSConfigurationParams_DS, QueryStringFieldArray, QueryArray, sqlConncnConEvviTixStart2)

        'Find predefined local server proxy       
        WriteLogFilesCallCenter("Finding Default Sip proxy server.")

        EvviTixVariables.dtRtCbPr95101ComboDefList3_DT = New DataTable
        ' Passes the current time as the parameter named "dte", together with the string
        ' "Connected", so the rows loaded depend on the clock at startup.
        vgcUtiDM2GrlV2.FillDyamicDataTablesParamDte(EvviTixVariables.dtRtCbPr95101ComboDefList3_DT, "spGetSQLdtRtCbPr95101srcInf2LstR2", "Connected", "dte", Now, sqlConncnConEvviTixStart2)

        'For inventory
        Dim vintCompanyId As Integer = 0
        ' Company and warehouse ids stay 0 unless company mode is on. In company mode the
        ' warehouse id takes the selected call company id and the company id becomes 1; for
        ' example, a selected id of 5 gives warehouse 5 and company 1. Both values go on to
        ' FillDeliveryOrderType, FindPixelSalesType, FillDeliveryZone and
        ' DisplaySubMenuCondimentsMicsFix.
        Dim vintWarehouseId As Integer = 0
        Dim vstrMenuIDFilterStr As String = ""

        If m_vboolEnabledCompanyID = True Then
            vintWarehouseId = vintSelectedCallCpnyID
            vintCompanyId = 1
        End If


        Try
            ' An exception here is swallowed, so startup goes on without the service charge list
            ' step.
            FindInsertServiceChargeList()
        Catch ex As Exception

        End Try

        WriteLogFilesCallCenter("Creating Temp Directory")
        Try
            ' Builds varRutaDatos & "CallingNow\" & the day, month and four-digit year with no
            ' separators. This is a plain string join, so varRutaDatos has to end with a path
            ' separator.
            vstrPathOnDialPhone = varRutaDatos & "CallingNow\" & Now.ToString("ddMMyyyy")
            If Directory.Exists(vstrPathOnDialPhone) = False Then
                Directory.CreateDirectory(vstrPathOnDialPhone)
            End If
        Catch ex As Exception

        End Try

        ' The policy value is trimmed and upper-cased before matching, so " draft " selects the
        ' draft button. Only DRAFT and FUTURE pick a mode other than sales; every other value,
        ' including unknown text, selects sales.
        Select Case EvviTixVariables.m_vstrPolicyDefaultSalesOrderMode.Trim.ToUpper
            Case "NEW"
                rdbOrderModeSales.Checked = True
            Case "RECEIVED"
                rdbOrderModeSales.Checked = True
            Case "ON DISPATCHER"
                rdbOrderModeSales.Checked = True
            Case "ON ROUTE"
                rdbOrderModeSales.Checked = True
            Case "DELIVERED"
                rdbOrderModeSales.Checked = True
            Case "DRAFT"
                rdbOrderModeDraft.Checked = True
            Case "FUTURE"
                rdbOrderModeFuture.Checked = True
            Case Else
                rdbOrderModeSales.Checked = True
        End Select

        ' The future-order date starts at the current time whatever order mode was chosen above.
        dtpFutureOrderDate.Value = Now
        ' Interfaces 1 to 4 limit the delivery zone combo to listed entries. Any other value lets
        ' the agent type free text.
        If m_gvintPOSOnlineInterfaceInUse = 1 Or m_gvintPOSOnlineInterfaceInUse = 2 Or m_gvintPOSOnlineInterfaceInUse = 3 Or m_gvintPOSOnlineInterfaceInUse = 4 Then
            ctCmbDeliveryZone.DropDownStyle = ComboBoxStyle.DropDownList
        Else
            ctCmbDeliveryZone.DropDownStyle = ComboBoxStyle.DropDown
        End If

        'Find predefined local server proxy     
        WriteLogFilesCallCenter("Finding Default Sip proxy server.")
        ' The default SIP server account is looked up here, before the per-station SIP account
        ' steps further down.
        fnFindDefaultSipServerAccount()
        'find company information 
        FindCompanyInfoByCpnyID(vintSelectedCallCpnyID)

        ' All four incoming-call indices start at zero. The arrays below use them as upper bounds,
        ' so each incoming-call array gets exactly one element. This is true whichever of the zero
        ' indices sizes a given array.
        gIdxCallIdICall = 0
        gIdxCallerIdICall = 0
        gIdxCallerNameICall = 0
        gIdxRingCountICall = 0

        vintImportance = 0
        m_gvlngTotalLinesOpenNow = 0

        WriteLogFilesCallCenter("Setting Global Arrays")
        'Array for info of incoming call list storing information.
        ReDim vstrArrayEmailAtachment(1)

        ReDim gArrayCallIdIncomingCallList(gIdxCallerIdICall)
        ReDim gArrayCallerIdIncomingCallList(gIdxCallerIdICall)
        ReDim gArrayCallerNameIncomingCallList(gIdxCallerNameICall)
        ReDim gArrayRingingIncomingCallList(gIdxRingCountICall)
        ReDim gArrayRingingStartIncomingCallList(gIdxCallerIdICall)
        ReDim gArrayRingingStartIncomingCallListSelected(gIdxCallerIdICall)
        ReDim gArrayRingingEndIncomingCallListSelected(gIdxCallerIdICall)
        ReDim gArrayResultIncomingCallListSelected(gIdxCallerIdICall)

        ' vintVoIpSipTotalLine is used as the upper bound, so each per-line array has
        ' vintVoIpSipTotalLine + 1 entries; a value of 4 gives indices 0 to 4. ReDim without
        ' Preserve clears any values left from an earlier run.
        ReDim m_vdteIncomingCallAgentStartTime(vintVoIpSipTotalLine)
        ReDim m_vdteIncomingCallAgentEndTime(vintVoIpSipTotalLine)
        ReDim m_vStrIncomingCallAgentResult(vintVoIpSipTotalLine)
        ReDim m_vdteOutboundCallAgentStartTime(vintVoIpSipTotalLine)
        ReDim m_vdteOutboundCallAgentEndTime(vintVoIpSipTotalLine)
        ReDim m_vboolShowCallDurationEnabledArray(vintVoIpSipTotalLine)
        ReDim m_vstrRecordingPreIncomingCallDuration(vintVoIpSipTotalLine)
        ReDim m_vStrIncomingCallAgentCallId(vintVoIpSipTotalLine)
        ReDim m_vdteIncomingCallAdbandoneStartTime(vintVoIpSipTotalLine)
        ReDim m_vdteIncomingCallAdbandoneEndTime(vintVoIpSipTotalLine)
        ReDim m_vintSelectedCallCpnyID(vintVoIpSipTotalLine)
        ReDim m_vstrSelectedCallCpnyName(vintVoIpSipTotalLine)
        ReDim m_vintSelectedCallPOStP(vintVoIpSipTotalLine)
        ReDim m_vstrSelectedCallScrptId(vintVoIpSipTotalLine)

        ' The queue copies of the incoming-call arrays start with one element each, sized by the
        ' same zero indices.
        ReDim gArrayCallIdIncomingCallListQueue(gIdxCallerIdICall)
        ReDim gArrayCallerIdIncomingCallListQueue(gIdxCallerIdICall)
        ReDim gArrayCallerNameIncomingCallListQueue(gIdxCallerNameICall)
        ReDim gArrayRingingIncomingCallListQueue(gIdxRingCountICall)

        ' Station, agent, recording path and dial-attempt arrays are indexed by line in the same
        ' way as the arrays above, so a given line number refers to the same call in all of them.
        ReDim vStrEdFileNameRecordwaveOnInBoundCall(vintVoIpSipTotalLine)
        ReDim varStation(vintVoIpSipTotalLine)
        ReDim varAgentName(vintVoIpSipTotalLine)
        ReDim varPathDir(vintVoIpSipTotalLine)

        ReDim varClientToRecord(vintVoIpSipTotalLine)
        ReDim vStrEdFileNameRecordwaveOnOutBoundCall(vintVoIpSipTotalLine)
        ReDim varPDPhoneClientCallingInboundNow(vintVoIpSipTotalLine)
        ReDim varPDNameClientCallingInboundNow(vintVoIpSipTotalLine)
        ReDim vstrSkillSetBasedExtensionRoutingTo(vintVoIpSipTotalLine)
        ReDim vboolAnswerOnIncomingCallSkillSetBased(vintVoIpSipTotalLine)
        ReDim varNameClientDialAttempt(vintVoIpSipTotalLine)
        ReDim varStatusClientDialAttempt(vintVoIpSipTotalLine)
        ReDim varGroupClientDialAttempt(vintVoIpSipTotalLine)
        ReDim vStrEdFileNameRecordwaveOnOutBoundCallPredictive(vintVoIpSipTotalLine)
        ReDim vArrayVoiceMessagesRingingStart(vintVoIpSipTotalLine)
        ReDim vArrayVoiceMessagesOnHold(vintVoIpSipTotalLine)
        ReDim vboolAnswerOnIncomingCallInQueue(vintVoIpSipTotalLine)
        ReDim vstrCallIDAnswerOnIncomingCallInQueue(vintVoIpSipTotalLine)
        ReDim vstrCallerIdAnswerOnIncomingCallInQueue(vintVoIpSipTotalLine)
        ReDim vstrCallerNameAnswerOnIncomingCallInQueue(vintVoIpSipTotalLine)

        ReDim m_vdteIncomingCallAgentStartTime(vintVoIpSipTotalLine)
        ReDim m_vdteIncomingCallAgentEndTime(vintVoIpSipTotalLine)
        ReDim m_vStrIncomingCallAgentResult(vintVoIpSipTotalLine)
        ReDim m_vstrRecordingPreIncomingCallDuration(vintVoIpSipTotalLine)
        ReDim m_vdteOutboundCallAgentStartTime(vintVoIpSipTotalLine)
        ReDim m_vdteOutboundCallAgentEndTime(vintVoIpSipTotalLine)
        ReDim m_vboolShowCallDurationEnabledArray(vintVoIpSipTotalLine)
        ' The current-caller profile arrays start empty, one slot per line, and line n's caller
        ' details sit at index n in every one of them.
        ReDim varPDPhoneClientCallingNow(vintVoIpSipTotalLine)
        ReDim varPDNameClientCallingNow(vintVoIpSipTotalLine)
        ReDim varPDAddressClientCallingNow(vintVoIpSipTotalLine)
        ReDim varPDStateClientCallingNow(vintVoIpSipTotalLine)
        ReDim varPDCityClientCallingNow(vintVoIpSipTotalLine)
        ReDim varPDZipCodeClientCallingNow(vintVoIpSipTotalLine)
        ReDim varPDStatusClientCallingNow(vintVoIpSipTotalLine)
        ReDim varPDGroupClientCallingNow(vintVoIpSipTotalLine)
        ReDim vvarPDClientEmailCallingNow(vintVoIpSipTotalLine)
        ReDim vvarPDClientFaxCallingNow(vintVoIpSipTotalLine)
        ReDim vvarPDClientContactCallingNow(vintVoIpSipTotalLine)
        ReDim varPDNextDateToCallClientCallingNow(vintVoIpSipTotalLine)
        ReDim varPDLastDateToCallClientCallingNow(vintVoIpSipTotalLine)
        ReDim varPDLastDateOrderClientCallingNow(vintVoIpSipTotalLine)
        ReDim varPDLastItemOrderClientCallingNow(vintVoIpSipTotalLine)
        ReDim varPDLastRxOrderClientCallingNow(vintVoIpSipTotalLine)
        ReDim varPDLastStoreOrderClientCallingNow(vintVoIpSipTotalLine)
        ReDim varPDLastTrackIdOrderClientCallingNow(vintVoIpSipTotalLine)
        ReDim varCallTypeRecordingCallNow(vintVoIpSipTotalLine)
        ReDim vstrVoIpSipFileNameBeingRecorded(vintVoIpSipTotalLine)
        ReDim varRecordingCallStartTime(vintVoIpSipTotalLine)
        ReDim varRecordingCallEndTime(vintVoIpSipTotalLine)
        ReDim varRecordingCallDuration(vintVoIpSipTotalLine)
        ReDim vBoolOnRecordingCall(vintVoIpSipTotalLine)
        ReDim varPathFileNameRecordingCallNow(vintVoIpSipTotalLine)
        ReDim vArrayboolCustomerDisconnectedCall(vintVoIpSipTotalLine)
        ReDim m_vintAgentWrapupTimeCallTypeInbound(vintVoIpSipTotalLine)
        ReDim vArrayStartDialAttempt(vintVoIpSipTotalLine)
        ReDim vArrayEndDialAttempt(vintVoIpSipTotalLine)


        ' Every minimum, maximum and free-item modifier tracking array restarts with two empty
        ' slots, indices 0 and 1. Values from a previous order are discarded.
        ReDim vlngModifiersMinumumItem(1)
        ReDim vlngModifiersMaximumItem(1)
        ReDim vlngModifiersFreeItem(1)
        ReDim vlngModifiersRequiredModNameMin(1)
        ReDim vlngModifiersRequiredModNameMax(1)
        ReDim vlngModifiersRequiredModNameFree(1)
        ReDim vlngModifiersRequiredItemIdMin(1)
        ReDim vlngModifiersRequiredItemIdMax(1)
        ReDim vlngModifiersRequiredItemIdFree(1)
        ReDim vlngModifiersRequiredItemDs(1)
        ReDim vstrModifiersRequiredRndDocMin(1)
        ReDim vstrModifiersRequiredRndDocMax(1)
        ReDim vstrModifiersRequiredRndDocFree(1)
        ReDim vlngComboModTypeRequiredItemIdMin(1)
        ReDim vlngComboModTypeRequiredItemIdMax(1)
        ReDim vlngComboModTypeRequiredItemIdFree(1)
        ReDim vboolModifierRequiredAddedMin(1)
        ReDim vlngModifierRequiredCompletedMin(1)
        ReDim vboolModifierRequiredDisplayedMin(1)
        ReDim vboolModifierRequiredDeletedMin(1)
        ReDim vboolModifierRequiredDisplayedMax(1)
        ReDim vboolModifierRequiredDeletedMax(1)
        ReDim vlngModifiersFreeItemAdded(1)
        ReDim vlngModifiersMaximumItemAdded(1)
        ReDim vlngModifiersRequiredGroupIdMin(1)
        ReDim vlngModifiersRequiredGroupIdMax(1)
        ReDim vlngModifiersRequiredGroupIdFree(1)
        ReDim vlngModifiersMaximumItemCompleted(1)
        ReDim vlngModifiersRowCountItemSelMin(1)
        ReDim vlngModifiersRowCountItemSelMax(1)
        ReDim vlngModifiersRowCountItemSelFree(1)

        'VoIP IPCall configuration parameters
        'started initializing IP call
        WriteLogFilesCallCenter("Setting Sip user account")
        ' The station host name is looked up first. The per-host SIP account is then read only
        ' when general login parameters are off, or when the login user id is blank or whitespace.
        Call FindStationHostName()
        If vboolUseGeneralVoIpSipLoginParameters = False Or vstrVoIpSipLoginUserId.Trim() = "" Then
            Call FindSipUserAccountHostname()
        End If
        'Define Store selection base on Agent info
        If m_gvboolPolicyEnabledApplyStoreFilterByAgent = True Then
            ' When the store-by-agent policy is on, the store filter is taken from the agent's
            ' "cpnid" value, looked up by the trimmed salesman id.
            m_gvstrStoreSelectedToFilterByAgent = FindAgentDataInfo(varSalesmanId.Trim, "cpnid")
        End If
        WriteLogFilesCallCenter("Sip user account done.")

        'verify the user is trying manually login into dialer to print or is autorized to answering mode on   
        EvviTixVariables.gmboolvarAnsweringModeOnNoAutorization = False
        If EvviTixVariables.gmboolvarAnsweringModeOn = True Then
            EvviTixVariables.gmboolvarAnsweringModeOnNoAutorization = True
        End If

        ' The flag is True only while cmdSetCampaign runs and is cleared right after it.
        vBoolcmbCampaingInitializingNoValidate = True

        ' A blank or whitespace-only name falls back to a fixed default. Trim is called on these
        ' fields, so they must not be Nothing when this method runs.
        If EvviTixVariables.vgstrClientTableNameCampaign.Trim = "" Then
            EvviTixVariables.vgstrClientTableNameCampaign = "dtCtMstr10101"
        End If
        If EvviTixVariables.vgstrClientTableNameCampaignBack.Trim = "" Then
            EvviTixVariables.vgstrClientTableNameCampaignBack = "dtCtBckp10102"
        End If
        If EvviTixVariables.vgstrClientTableNameCampaignPredictive.Trim = "" Then
            EvviTixVariables.vgstrClientTableNameCampaignPredictive = "dtCtMstP10110"
        End If

        WriteLogFilesCallCenter("Setting Campaign parameters")
        Call cmdSetCampaign()
        vBoolcmbCampaingInitializingNoValidate = False

        ' The label shows the campaign name trimmed and lower-cased, with a trailing space.
        lblCampaign.Text = "Campaign: " & EvviTixVariables.gvarDialerCampaignSelected.Trim.ToLower & " "


        vBoolcmbCampaingInitializingNoValidate = False

        WriteLogFilesCallCenter("Setting Up Default Custom filters")

        FindUserAgentQueueLoginParameter(varSalesmanId)

        'Defining status
        m_gvlngStationUniqueID = GetStationUniqueID(EvviTixVariables.varStationOnSales.Trim())
        m_gvlngCampaignUniqueID = GetCampaignUniqueID(EvviTixVariables.gvarDialerCampaignSelected.Trim())

        lblStationInf.Text = EvviTixVariables.varStationOnSales.Trim().ToLower
        lblUserInf.Text = EvviTixVariables.varUserNameLoginDialer.ToLower.Trim()
        ' Shows the selected SIP server account and the proxy server joined by " : ".
        lblProxyInf.Text = EvviTixVariables.vstrSipServerAccountSelected.Trim() & " : " & vstrVoIpSIPProxyServer.Trim()
        tstSipStatus.Text = "Auth : " & vstrVoIpSipAuthorizedUserId.Trim()

        If vboolUseGeneralVoIpSipLoginParameters = False Then
            ' Appends " - " and the login id to the existing contact phone; for example, "100"
            ' with login "201" becomes "100 - 201". The existing value is kept and appended to, so
            ' each run adds another suffix.
            EvviTixVariables.varSalesmanContactPhone = EvviTixVariables.varSalesmanContactPhone.Trim & " - " & vstrVoIpSipLoginUserId.Trim

        End If
        lblExtension.Text = vstrVoIpSipLoginUserId.Trim

        WriteLogFilesCallCenter("Getting Queue informations")
        UpdateMonitoringSipExtInfo()

        ' The host name used by the two delete calls below is read from EvviTixVariables after
        ' this call.
        SetearStationHostName(EvviTixVariables.varStationOnSales, EvviTixVariables.varSalesmanName)

        ' Removes the order-detail and call-record report data stored under this station's
        ' monitoring host name.
        fnDeleteReportDataOrderDtlByHostNameGrl(EvviTixVariables.varStrStationHostNameMonitoring.Trim())
        fnDeleteReportDataCallRcrdByHstnmGrl(EvviTixVariables.varStrStationHostNameMonitoring.Trim())


        ' The dialed-number counter restarts at zero for the shift.
        EvviTixVariables.varDialedNumbers = 0

        'variable available during the shift to diferenciate the company records
        EvviTixVariables.strVarNombreCompanyReporte = BuscarNombreCompany()

        vstrlblCompany = EvviTixVariables.strVarNombreCompanyReporte
        'flag to get status of voice response after calling
        EvviTixVariables.BoolvarStatusFromDialerAuto = True

        Call ClearVariableCallBackOrder()

        dtcfgQu70215CompanyDT = New DataTable
        ' Loads the queue configuration rows for the current campaign, passing the trimmed,
        ' lower-cased campaign name as parameter "Cmpgn".
        vgcUtiDM2GrlV2.FillDyamicDataTablesParamStr(dtcfgQu70215CompanyDT, "spGetSQLTabledtLCfgQu70215srcLstCpgn", "Connected", "Cmpgn", EvviTixVariables.gvarDialerCampaignSelected.Trim.ToLower, 80, sqlConncnConEvviTixStart2)

        WriteLogFilesCallCenter("Setting init values for sound control")

        'for init values the sound-console
        vStrEdPathFileRecordwaveOnAnswerMessages = vStrEdPathFileRecordwaveOnAnswerMessages.Trim & "\NOSTATION"
        ' Three segments are appended in a row, so a base "X" becomes
        ' "X\NOSTATION\NOAGENT\MESSAGES". The existing value is trimmed and extended, so another
        ' run would append the segments again.
        vStrEdPathFileRecordwaveOnAnswerMessages = vStrEdPathFileRecordwaveOnAnswerMessages.Trim & "\NOAGENT"
        vStrEdPathFileRecordwaveOnAnswerMessages = vStrEdPathFileRecordwaveOnAnswerMessages.Trim & "\MESSAGES"

        If Not Directory.Exists(vStrEdPathFileRecordwaveOnAnswerMessages) Then
            Try
                ' If creating the directory fails, the error is ignored and the path is left as
                ' built.
                Directory.CreateDirectory(vStrEdPathFileRecordwaveOnAnswerMessages)
            Catch ex As Exception

            End Try
        End If

        Call FillLocalAreaCodeList()

        ' Dir returns an empty string when nothing matches, so logdebug.dat in the current
        ' directory is deleted only if it exists.
        If Dir(Directory.GetCurrentDirectory & "\logdebug.dat") <> "" Then
            Kill(Directory.GetCurrentDirectory & "\logdebug.dat")
        End If

        If vboolActivateVoIpSipStationLineDefault = True Then
            ' This runs only when the station-line default is active, and the same call is
            ' repeated later after the agent status is set.
            SetLineModemDefault()
        End If

        ' The status lists are generated before the queue status value is read.
        GenerateStatusList()
        GenerateStatusQueueList()
        ReadLogQStatusValue_DT()


        If EvviTixVariables.m_vboolPolicyEnabledFiscalTaxFree = True Then
            ' The checkbox caption follows the tax-free policy.
            chkUseTaxID.Text = "Tax Free"
        Else
            chkUseTaxID.Text = "Tax ID:"
        End If

        ' The fiscal layout is used only when FiscalDocs.txt exists in the current directory and
        ' either interface 3 is in use or the fiscal-documents policy is on. The taller panels
        ' leave room for the fiscal list, and the tax company panel moves down to top 124.
        ' Otherwise the list is hidden and that panel sits at top 7.
        If File.Exists(Directory.GetCurrentDirectory & "\FiscalDocs.txt") = True And (m_gvintPOSOnlineInterfaceInUse = 3 Or EvviTixVariables.m_vboolPolicyEnabledFiscalDocuments = True) Then

            GenerateMCDFiscalDocsType("FiscalDocs.txt")
            tlpPanelTaxIDInfo.Width = 290
            tlpPanelTaxIDInfo.Height = 273
            Panel69TaxIDContent.Width = 278
            Panel69TaxIDContent.Height = 257
            PanelFiscalList.Visible = True
            PanelTaxCompany.Top = 124
            PanelTaxCompany.Left = 3

        Else
            tlpPanelTaxIDInfo.Width = 290
            tlpPanelTaxIDInfo.Height = 161
            Panel69TaxIDContent.Width = 278
            Panel69TaxIDContent.Height = 147
            PanelFiscalList.Visible = False
            PanelTaxCompany.Top = 7
            PanelTaxCompany.Left = 3

        End If

        vBoolchkEnableCallBackInProgress = True

        Try
            ' The path is varRutaDatos, then the station name, then "\" and the monitoring host
            ' name. A failure here is ignored.
            If Directory.Exists(varRutaDatos.Trim & EvviTixVariables.varStationOnSales.Trim & "\" & EvviTixVariables.varStrStationHostNameMonitoring.Trim) = False Then
                Directory.CreateDirectory(Trim(varRutaDatos) & EvviTixVariables.varStationOnSales.Trim & "\" & EvviTixVariables.varStrStationHostNameMonitoring.Trim)
            End If
        Catch ex As Exception

        End Try

        'Start monitoring user 

        Call RefreshCountersCallStationMon()

        'init script and monitoring users            
        EvviTixVariables.vboolCampignScriptIsRunning = False
        EvviTixVariables.vboolCallRunningCampignScriptStop = False
        EvviTixVariables.vboolCallRunningCampignScriptPaused = False

        Try
            ' On any exception the monitoring type falls back to 0. This value is read again
            ' later, and only a value of 1 starts server monitoring at the end of the method.
            EvviTixVariables.m_vintTypeSystemMonitoringPropietaryAsterisk = FindIdFieldValueVariantAnyTableCfg("tpMon", "dtCfCfGr35002", 0)
        Catch ex As Exception
            EvviTixVariables.m_vintTypeSystemMonitoringPropietaryAsterisk = 0
        End Try
        Try
            ' The status-update interval in seconds falls back to 0 when the lookup throws.
            EvviTixVariables.m_vlongTimeInSecondsForStatusUpdate = FindIdFieldValueVariantAnyTableCfg("tmUpdSttusUsr", "dtCfCfGr35002", 0)

        Catch ex As Exception
            EvviTixVariables.m_vlongTimeInSecondsForStatusUpdate = 0
        End Try

        WriteLogFilesCallCenter("Setting Agent status")
        ' The agent is recorded as "Off line" in both the live monitor and the statistics, under
        ' the salesman and station names.
        SetOffOnLineCallStationMon(True, "Off line", EvviTixVariables.varSalesmanName, EvviTixVariables.varStationOnSales)
        SetOffOnLineCallStationMonStatistic(True, "Off line", EvviTixVariables.varSalesmanName, EvviTixVariables.varStationOnSales)

        ' Monitoring is flagged to start here. The final decision comes from the monitoring type
        ' near the end of the method, which overrides these values.
        EvviTixVariables.m_gboolStartServerMonitoring = True
        EvviTixVariables.m_gboolStopServerMonitoring = False

        EvviTixVariables.m_gboolStartServerMonitoring = True
        EvviTixVariables.m_gboolStopServerMonitoring = False
        If vboolActivateVoIpSipStationLineDefault = True Then
            SetLineModemDefault()
        End If

        'Sub generate the list of status
        WriteLogFilesCallCenter("Generating List status")

        ' The campaign script flags are cleared again, in the same way as before the monitoring
        ' lookups.
        EvviTixVariables.vboolCampignScriptIsRunning = False
        EvviTixVariables.vboolCallRunningCampignScriptStop = False
        EvviTixVariables.vboolCallRunningCampignScriptPaused = False

        ClickPictObjFilter()

        ' The inbound extension length comes from the dial plan and is read once more further
        ' down.
        vExtensionLongth = FindDialPlanInboundExtensionLen()

        FillStores(0, 0)

        ' In company mode the menu id filter is built only when menu filtering by company is on.
        ' Database type 1 uses the _DT lookup and any other type uses the plain one. Menus are
        ' displayed for the default company id, while the connections are found for the call
        ' company id.
        If m_vboolEnabledCompanyID = True Then
            'it is for just one divisions
            If _vboolEnabledMenuFilterByCompany = True Then
                Select Case EvviTixVariables.m_gvintWorkingDatabaseType_SQLServer_Access
                    Case 1
                        vstrMenuIDFilterStr = FindMenuIDByCpnyID_DT(vintSelectedDefaultCpnyID)
                    Case Else
                        vstrMenuIDFilterStr = FindMenuIDByCpnyID(vintSelectedDefaultCpnyID)
                End Select
            End If

            DisplayMenus(1, vintSelectedDefaultCpnyID, vstrMenuIDFilterStr)
            FindCompanyConnectionsByCpnyID_DT(vintSelectedCallCpnyID)
        Else
            ' Without company mode, menus are shown with zero ids and no filter.
            DisplayMenus(0, 0, "")
        End If


        SetMenuDefault(0, 0)

        WriteLogFilesCallCenter("Starting web browser")

        WriteLogFilesCallCenter("Starting Speaker & Microphone Control")

        WriteLogFilesCallCenter("Getting Screen fonts")
        Dim vintLoopRadion As Integer
        Dim vintRadioOption As Integer
        vintRadioOption = 0


        ' Starts at -1, meaning no option found. The loop stops at the first checked option in
        ' order 1 to 4; for example, if options 2 and 3 are both checked, option 2's Tag becomes
        ' vMenuGrp. If none is checked, vMenuGrp keeps the value it had before.
        vintRadioOption = -1
        For vintLoopRadion = 1 To 4
            Select Case vintLoopRadion
                Case 1
                    If CBool(OptMenuTypes1.Checked) = True Then
                        vintRadioOption = vintLoopRadion
                        vMenuGrp = CStr(OptMenuTypes1.Tag)
                        Exit For
                    End If
                Case 2
                    If CBool(OptMenuTypes2.Checked) = True Then
                        vintRadioOption = vintLoopRadion
                        vMenuGrp = CStr(OptMenuTypes2.Tag)
                        Exit For
                    End If
                Case 3
                    If CBool(OptMenuTypes3.Checked) = True Then
                        vintRadioOption = vintLoopRadion
                        vMenuGrp = CStr(OptMenuTypes3.Tag)
                        Exit For
                    End If
                Case 4
                    If CBool(OptMenuTypes4.Checked) = True Then
                        vintRadioOption = vintLoopRadion
                        vMenuGrp = CStr(OptMenuTypes4.Tag)
                        Exit For
                    End If
            End Select
        Next vintLoopRadion

        'this is to redo the menu when the numeric keys are enabled
        vboolModMenuKeyOptCountGoForwardStart = True
        ' If no option was checked, the value becomes 0.
        If vintRadioOption = -1 Then
            vintRadioOption = 0
        End If

        ' Menu options are shown for vMenuGrp first. The category id found afterwards then drives
        ' the active menu option, the topping flag, the size display and the product display
        ' below.
        DisplayMenuOptionsGral(vMenuGrp, 0, 0)
        Dim vstrOffersKeyMod As String = ""
        Dim sizeSelected As String = ""
        Dim idxCat As String = ""
        idxCat = FindGeneralMenuIdOptions(1, vMenuGrp.Trim, 0, 0)
        ' The modifier code is derived from vstrKeyMod, and that code is later stored in the
        ' go-back history.
        vstrCodeIdMod = fFindModifierCodeID(vstrKeyMod, 0, 0)
        vMenuGrp = vMenuGrp.Trim
        vstrActiveMenuOpt = idxCat

        vboolRestaurantToppingOption = FindMenuOptionsType(idxCat, 0, 0)

        DisplayMenuSizeGrl(idxCat.Trim, vMenuGrp.Trim, 0, 0)
        Me.ctToolBarOfertas.Visible = False
        Me.ctToolBarModifiers.Visible = True

        ' Reads the last size only after DisplayMenuSizeGrl has run, so the products below are
        ' shown for the size that call leaves selected.
        sizeSelected = vstroptLastSizeSelected

        If m_gvintPOSOnlineInterfaceInUse = 1 Or EvviTixVariables.m_gvintPOSOnlineInterfaceInUse = 3 Or EvviTixVariables.m_gvintPOSOnlineInterfaceInUse = 4 Then
            'For selection additive, Reduce and substitute
            Me.Panel35.Visible = True
            ' The panels shown for interfaces 1, 3 and 4 are hidden for every other interface
            ' value.
            Me.PanelTabGral4_5.Visible = True
        Else
            Me.Panel35.Visible = False
            Me.PanelTabGral4_5.Visible = False
        End If

        vstrActiveCatOpt = idxCat.Trim

        'This is to show the products when the 4 serving charts are selected
        If m_gvintPOSOnlineInterfaceInUse = 0 Then
            ' Interface 0 uses the plain product display and interface 3 uses the NewPOS display.
            ' Interfaces 1, 2 and 4, and any other value, use the Mics display.
            DisplayProductMenuOptions(vMenuGrp.Trim, idxCat.Trim, sizeSelected, 0, 0)
        ElseIf m_gvintPOSOnlineInterfaceInUse = 1 Then
            DisplayProductMenuOptionsMics(vMenuGrp.Trim, idxCat.Trim, sizeSelected, 0, 0)
        ElseIf m_gvintPOSOnlineInterfaceInUse = 2 Then
            DisplayProductMenuOptionsMics(vMenuGrp.Trim, idxCat.Trim, sizeSelected, 0, 0)
        ElseIf m_gvintPOSOnlineInterfaceInUse = 3 Then
            DisplayProductMenuOptionsNewPOS(vMenuGrp.Trim, idxCat.Trim, sizeSelected, 0, 0)
        ElseIf m_gvintPOSOnlineInterfaceInUse = 4 Then
            DisplayProductMenuOptionsMics(vMenuGrp.Trim, idxCat.Trim, sizeSelected, 0, 0)
        Else
            'default types display menu
            DisplayProductMenuOptionsMics(vMenuGrp.Trim, idxCat.Trim, sizeSelected, 0, 0)
        End If


        ' The default offer key selects which offers are shown. Display then starts at offer index
        ' 0.
        vstrOffersKeyMod = FindMenuOptionOffersDefault(0, 0)
        ShowProductMenuOptionsOffers(vMenuGrp.Trim, vstrOffersKeyMod, sizeSelected, 0, 0)
        vintNextOffersProductToShowIndex = 0
        ShowProductOffersImage(vintNextOffersProductToShowIndex)

        Try
            ' If UBound succeeds, the count equals the array's current upper bound. If it throws
            ' and Err.Number is 9, the count becomes 1; any other error adds 1 to the existing
            ' count.
            vlngMenuKeyOptCountGoBack = UBound(vstrLastKeyOptSelectedGoBack)
        Catch ex As Exception
            If Err.Number = 9 Then
                vlngMenuKeyOptCountGoBack = 1
            Else
                vlngMenuKeyOptCountGoBack = vlngMenuKeyOptCountGoBack + 1
            End If
        End Try

        Try
            ' Each image is resized to 30 by 30 into a new bitmap, and the original is then
            ' disposed so its file is released. All four loads share one Try, so a missing file
            ' skips that image and every image after it.
            Dim srcGiftType As String = Directory.GetCurrentDirectory & "\photo\25455.jpg"
            Dim originalImg As Bitmap = CType(Image.FromFile(srcGiftType), Bitmap)
            Dim newImg As New Bitmap(originalImg, New Size(30, 30))
            originalImg.Dispose()
            btnPrd15.Image = newImg
            btnPrd15.ImageAlign = ContentAlignment.TopRight
            btnPrd15.TextImageRelation = TextImageRelation.ImageBeforeText
            btnPrd15.TextAlign = ContentAlignment.MiddleRight

            Dim srcGiftType1 As String = Directory.GetCurrentDirectory & "\photo\25473.jpg"
            Dim originalImg1 As Bitmap = CType(Image.FromFile(srcGiftType1), Bitmap)
            Dim newImg1 As New Bitmap(originalImg1, New Size(30, 30))
            originalImg1.Dispose()
            btnPrd16.Image = newImg1
            btnPrd16.ImageAlign = ContentAlignment.MiddleRight
            btnPrd16.TextImageRelation = TextImageRelation.ImageBeforeText
            btnPrd16.TextAlign = ContentAlignment.MiddleRight

            Dim srcGiftType2 As String = Directory.GetCurrentDirectory & "\photo\25485.jpg"
            Dim originalImg2 As Bitmap = CType(Image.FromFile(srcGiftType2), Bitmap)
            Dim newImg2 As New Bitmap(originalImg2, New Size(30, 30))
            originalImg2.Dispose()
            btnPrd17.Image = newImg2
            btnPrd17.ImageAlign = ContentAlignment.MiddleRight
            btnPrd17.TextImageRelation = TextImageRelation.ImageBeforeText
            btnPrd17.TextAlign = ContentAlignment.MiddleRight

            Dim srcGiftType3 As String = Directory.GetCurrentDirectory & "\photo\13036.jpg"
            Dim originalImg3 As Bitmap = CType(Image.FromFile(srcGiftType3), Bitmap)
            Dim newImg3 As New Bitmap(originalImg3, New Size(30, 30))
            originalImg3.Dispose()
            btnPrd19.Image = newImg3
            btnPrd19.ImageAlign = ContentAlignment.MiddleRight
            btnPrd19.TextImageRelation = TextImageRelation.ImageBeforeText
            btnPrd19.TextAlign = ContentAlignment.MiddleRight

        Catch ex As Exception

        End Try

        Try
            ' ReDim Preserve keeps earlier history and resizes all four arrays to the same bound
            ' so they stay in step. The current state goes into slot count - 1; a count of 1
            ' writes slot 0, and a bound of 3 writes slot 2.
            ReDim Preserve vstrLastKeyOptSelectedGoBack(vlngMenuKeyOptCountGoBack)
            ReDim Preserve vstrLastMenuGrpIDSelectedGoBack(vlngMenuKeyOptCountGoBack)
            ReDim Preserve vstrLastKeyOptTypeSelectedGoBack(vlngMenuKeyOptCountGoBack)
            ReDim Preserve vstrLastModGroupIDSelectedGoBack(vlngMenuKeyOptCountGoBack)
            vstrLastMenuGrpIDSelectedGoBack(vlngMenuKeyOptCountGoBack - 1) = vMenuGrp
            vstrLastKeyOptSelectedGoBack(vlngMenuKeyOptCountGoBack - 1) = vstrActiveMenuOpt
            vstrLastKeyOptTypeSelectedGoBack(vlngMenuKeyOptCountGoBack - 1) = 1 'means category
            vstrLastModGroupIDSelectedGoBack(vlngMenuKeyOptCountGoBack - 1) = vstrCodeIdMod
        Catch ex As Exception

        End Try

        Dim vintloopCountSelections As Integer = 0
        lblHInfo14MenuSelections.Text = ""
        Try
            ' Builds a breadcrumb from every slot except the last, skipping blank entries. Entries
            ' "A", "" and "B" give "»A»B". A Nothing entry throws on ToString, and the Catch then
            ' ends the loop with the text built so far.
            For vintloopCountSelections = 0 To UBound(vstrLastKeyOptSelectedGoBack) - 1
                If Not String.IsNullOrEmpty(vstrLastKeyOptSelectedGoBack(vintloopCountSelections).ToString) And vstrLastKeyOptSelectedGoBack(vintloopCountSelections).Trim <> "" Then
                    lblHInfo14MenuSelections.Text = lblHInfo14MenuSelections.Text & "»" & vstrLastKeyOptSelectedGoBack(vintloopCountSelections)
                End If
            Next vintloopCountSelections
        Catch ex As Exception

        End Try


        'Filling Credit Card Combo
        Call FillCreditCardCombo()
        ' The Micros general-discount payment list is used only for interface 1 with the
        ' general-discount policy on. Every other case loads the normal list.
        If m_gvintPOSOnlineInterfaceInUse = 1 And EvviTixVariables.m_vboolPolicyEnabledUseGeneralDiscount = True Then
            Call FillPaymentMethodListMicrosGeneralDiscount()
        Else
            Call FillPaymentMethodList()
        End If
        Call FillCouponDiscountList()
        'initiazing charges values 
        Call InitChargesVariables()

        fnInitialize()

        FillDeliveryOrderType(vintCompanyId, vintWarehouseId)
        ' The sales type is set to the delivery value before FindPixelSalesType fills the label
        ' with the company and warehouse ids chosen above.
        EvviTixVariables.intVarFindSalesType = EvviTixVariables.v_gintPixelFiscalSalesTypeDelivery
        EvviTixVariables.strVarSalesTypeGroup = m_gSalesDefaultGroupNum.Trim
        lblSalesNcfTypePixel.Text = FindPixelSalesType(EvviTixVariables.intVarFindSalesType, vintCompanyId, vintWarehouseId)
        ' Payable time is total work time minus payable break time; for example, 480 minus 30
        ' gives 450.
        m_vdblDialerUserTotalWorkTimePayable = m_vdblDialerUserTotalWorkTime - m_vdblDialerUserTotalBreakTimePayable
        FillDeliveryZone("", vintCompanyId, vintWarehouseId)

        'initiazing Default forcing questions
        m_vintSelectedSplitForceQuestion = 1
        txtqtyDivideFQ.Text = "0"
        txtqtyDivideFQ.Enabled = False
        Me.btnMenu36DivideFC.Enabled = False
        btnMenu36DivideFC.Visible = False
        txtqtyDivideFQ.Visible = False
        Me.lblExpandDetails.Enabled = True

        mvboolFirstForcedChoiceParentItemSelected = False
        mvstrForcedChoiceParentItemSelectedFirst = ""

        ' Field length limits depend on the POS interface. Cases 3 and 6 share one set of limits.
        ' A field not named in a case keeps whatever MaxLength it already had, and the Else case
        ' only sets the two address fields.
        Select Case m_gvintPOSOnlineInterfaceInUse
            Case 0
                cmbAddressClient.MaxLength = 80
                txtAddressClient2.MaxLength = 40
                txtCustomerProfileInf59State.MaxLength = 25

            Case 1
                cmbAddressClient.MaxLength = 36
                txtAddressClient2.MaxLength = 80
                txtCustomerProfileInf59State.MaxLength = 32
                txtCustomerProfileInf64Addr3.MaxLength = 32
                '' aviilable only for v3 set local length.
                txtOrderNote1Delivery.MaxLength = 32
                txtOrderNote2Order.MaxLength = 32
                txtCustomerProfileInf57CmpnyRnc.MaxLength = 32

            Case 2
                cmbAddressClient.MaxLength = 30
                txtAddressClient2.MaxLength = 30
                txtCustomerProfileInf64Addr3.MaxLength = 78
                cmbCityClient0.MaxLength = 30
                txtCustomerProfileInf59State.MaxLength = 10
                txtCustomerProfileInf58ZpCd.MaxLength = 10
                '' aviilable only for v3 set local length.
                txtCustomerProfileInf57CmpnyRnc.MaxLength = 50

            Case 3, 6
                cmbAddressClient.MaxLength = 30
                txtAddressClient2.MaxLength = 30
                txtCustomerProfileInf64Addr3.MaxLength = 40
                cmbCityClient0.MaxLength = 30
                txtCustomerProfileInf59State.MaxLength = 10
                txtCustomerProfileInf58ZpCd.MaxLength = 10
                '' available only for PIXEL F
                txtCustomerProfileInf57CmpnyRnc.MaxLength = 15
                txtTaxIDCompanyName.MaxLength = 40

            Case 4
                cmbAddressClient.MaxLength = 30
                txtAddressClient2.MaxLength = 30
                txtCustomerProfileInf64Addr3.MaxLength = 78
                cmbCityClient0.MaxLength = 30
                txtCustomerProfileInf59State.MaxLength = 10
                txtCustomerProfileInf58ZpCd.MaxLength = 10
                '' aviilable only for v3 set local length.
                txtCustomerProfileInf57CmpnyRnc.MaxLength = 50

            Case Else
                cmbAddressClient.MaxLength = 40
                txtAddressClient2.MaxLength = 80
        End Select

        'start the default server
        Call RefreshCountersCallStationMon()
        ' Monitoring flags and lookups are set again here, after the menus and lists are loaded.
        ' These values replace the ones set earlier in the method.
        EvviTixVariables.m_gboolStartServerMonitoring = True
        EvviTixVariables.m_gboolStopServerMonitoring = False

        Try
            ' The monitoring type is read again with the same fallback to 0 on exception. The
            ' start/stop decision at the end uses this value.
            EvviTixVariables.m_vintTypeSystemMonitoringPropietaryAsterisk = FindIdFieldValueVariantAnyTableCfg("tpMon", "dtCfCfGr35002", 0)
        Catch ex As Exception
            EvviTixVariables.m_vintTypeSystemMonitoringPropietaryAsterisk = 0
        End Try
        Try
            EvviTixVariables.m_vlongTimeInSecondsForStatusUpdate = FindIdFieldValueVariantAnyTableCfg("tmUpdSttusUsr", "dtCfCfGr35002", 0)

        Catch ex As Exception
            EvviTixVariables.m_vlongTimeInSecondsForStatusUpdate = 0
        End Try
        WriteLogFilesCallCenter("Setting Agent status")
        ' The offline status is written a second time under the same salesman and station names.
        SetOffOnLineCallStationMon(True, "Off line", EvviTixVariables.varSalesmanName, EvviTixVariables.varStationOnSales)
        SetOffOnLineCallStationMonStatistic(True, "Off line", EvviTixVariables.varSalesmanName, EvviTixVariables.varStationOnSales)

        If Not Directory.Exists(varRutaDatos & "Predictive") Then
            Try
                ' A failure to create the Predictive directory is ignored, and the check and
                ' create are repeated right below.
                Directory.CreateDirectory(varRutaDatos & "Predictive")
            Catch ex As Exception
            End Try
        End If

        If Not Directory.Exists(varRutaDatos & "Predictive") Then
            Try
                Directory.CreateDirectory(varRutaDatos & "Predictive")
            Catch ex As Exception
            End Try
        End If

        If Directory.Exists(varRutaDatos & "Predictive\PredStart.str") Then
            ' The predictive-campaign flag is only ever set True here and is never cleared by this
            ' method.
            EvviTixVariables.vgBoolPredictiveDialerCampaignStarted = True
        End If

        'Sub generate the list of status
        GenerateStatusList()

        EvviTixVariables.vboolCampignScriptIsRunning = False
        EvviTixVariables.vboolCallRunningCampignScriptStop = False
        EvviTixVariables.vboolCallRunningCampignScriptPaused = False

        vExtensionLongth = FindDialPlanInboundExtensionLen()
        ' The charge variables are initialized again, after the payment and coupon lists were
        ' loaded.
        InitChargesVariables()

        If m_vboolPolicyDisableeCheckPaymentOption = True Then
            ' The e-check toolbar button is hidden only when the policy disables it. Otherwise its
            ' visibility is left as it was.
            tsbeCheck.Visible = False
        End If

        ' The ACD group comes from the logged-in user's employee group, and the queue id is looked
        ' up by the trimmed group name.
        varDialerAcdGroupSelected = EvviTixVariables.gvstrGralUserLoggedInEnployeeGroup
        m_gvlngACDSelectedIdQueue = FindSkillMenuQueueID(EvviTixVariables.gvstrGralUserLoggedInEnployeeGroup.Trim)

        Me.cmbNumberToDial.Focus()

        ' The break options list is filled on sqlConncnConEvviTix, which is a different connection
        ' from the one used for the startup batches.
        vgcUtiDM2GrlV2.FillListSqlSp(Me.lstBreakOptions, "acde", "spGetSQLSpdtCfAcde35144Lst", 2, sqlConncnConEvviTix, 0)

        ' TimerMunchClt ticks every second and Timer3 every 20 seconds. TimerEcri gets its
        ' interval here but is not enabled by this method.
        TimerMunchClt.Interval = 1000
        TimerMunchClt.Enabled = True
        Timer3.Interval = 20000
        Timer3.Enabled = True
        TimerEcri.Interval = 1000

        TimerWrapup.Interval = 1000
        TimerWrapup.Enabled = True

        Try
            ' A failure to load the "Person" resource is ignored, and the picture keeps its
            ' previous image.
            pictContactImg.Image = My.Resources.ResourceManager.GetObject("Person")
            pictContactImg.Refresh()
        Catch ex As Exception

        End Try

        Try
            Dim files() As IO.FileInfo, file As IO.FileInfo
            Dim dirloop As IO.DirectoryInfo

            ' The diagnostic log name is "logsip" plus year, month and day plus ".log". Any
            ' logsip*.log file in the current directory whose name differs, compared
            ' case-insensitively, is deleted, so only today's log is kept.
            gvstrTextMsgDiagnosticFileName = "logsip" & Now.ToString("yyyyMMdd") & ".log"

            Try
                Dim varPatternv6 As String = "logsip*.log"
                dirloop = New IO.DirectoryInfo(Directory.GetCurrentDirectory)
                files = dirloop.GetFiles(varPatternv6, IO.SearchOption.TopDirectoryOnly)
                For Each file In files
                    If file.Name.ToString.Trim.ToLower <> gvstrTextMsgDiagnosticFileName.Trim.ToLower Then
                        file.Delete()
                    End If
                Next
            Catch ex As Exception

            End Try
        Catch ex As Exception

        End Try

        'find screen resolution
        Try
            Dim screenWidth As Long
            With Screen.PrimaryScreen.WorkingArea
                screenWidth = CLng(.Width)
            End With

        Catch ex As Exception

        End Try

        ' Query parameters are set up before pending call-backs for today are shown.
        Call StartQueryParams()

        'view the call back tracking park
        Call ShowTodayCallBackPending()

        'ToolTip info
        Dim toolTip1 As New ToolTip()

        ' Each control gets its own new ToolTip instance with its caption.
        toolTip1.SetToolTip(btnClickDial, "Click Dial")

        '========================
        toolTip1 = New ToolTip()
        toolTip1.SetToolTip(btnMenu24PhoneBook, "Phone Book")

        '========================
        toolTip1 = New ToolTip()
        toolTip1.SetToolTip(btnClientProfile, "Customer Profile")

        '========================
        toolTip1 = New ToolTip()
        toolTip1.SetToolTip(cmdSaveAddress, "Save Address")

        '========================
        toolTip1 = New ToolTip()
        toolTip1.SetToolTip(btnFindCustNames, "Related Names")

        '========================
        toolTip1 = New ToolTip()
        toolTip1.SetToolTip(btnCustomerInfo, "Customer Pop up Note")

        '========================
        toolTip1 = New ToolTip()
        toolTip1.SetToolTip(cmdEnabledSMS, "Customer SMS")

        'New button
        toolTip1 = New ToolTip()
        toolTip1.SetToolTip(btnRefreshZones, "Show all sectors")
        toolTip1 = New ToolTip()
        toolTip1.SetToolTip(btnDialLocation, "Store Click Dial")
        toolTip1 = New ToolTip()
        toolTip1.SetToolTip(btnMenu34PixelSalesType, "Sales Type")

        toolTip1 = New ToolTip()
        toolTip1.SetToolTip(btnUpDownAddr1, "Next Address")

        toolTip1 = New ToolTip()
        toolTip1.SetToolTip(btnUpDownAddr0, "Previous Address")

        toolTip1 = New ToolTip()
        toolTip1.SetToolTip(btnAddrIDBook, "Address Book")

        toolTip1 = New ToolTip()
        toolTip1.SetToolTip(btnFindCustomer, "Find Contact")

        toolTip1 = New ToolTip()
        toolTip1.SetToolTip(btnShowMapAddress, "Address map")

        toolTip1 = New ToolTip()
        toolTip1.SetToolTip(btnFind, "Find contact")

        ' The volume tooltip uses the vToolTipVolume field instead of a new local instance.
        vToolTipVolume.SetToolTip(tbSpeaker, "Volume")

        toolTip1 = New ToolTip()
        toolTip1.SetToolTip(lblCustomLabel1, "Double click to change the caption")
        toolTip1 = New ToolTip()
        toolTip1.SetToolTip(lblCustomLabel2, "Double click to change the caption")
        toolTip1 = New ToolTip()
        toolTip1.SetToolTip(lblCustomLabel3, "Double click to change the caption")
        toolTip1 = New ToolTip()
        toolTip1.SetToolTip(lblCustomLabel4, "Double click to change the caption")
        toolTip1 = New ToolTip()
        toolTip1.SetToolTip(lblCustomLabel5, "Double click to change the caption")
        toolTip1 = New ToolTip()
        toolTip1.SetToolTip(lblCustomLabel6, "Double click to change the caption")

        Select Case EvviTixVariables.m_gvintWorkingDatabaseType_SQLServer_Access
            Case 1
                ' Label captions come from dtDcMstr45101 for language "01". Database type 1 reads
                ' them over ODBC, and any other type reads them over OLE DB.
                vgcUtiDM2GrlV2.DisplayLabelDataTableOdbc(Me, "dtDcMstr45101", "fldnm,dsc", "fldnm", "dsc", "IdLngge", "01", sqlConncnConEvviTix)
            Case Else
                vgcUtiDM2GrlV2.DisplayLabelDataTableOledb(Me, "dtDcMstr45101", "fldnm,dsc", "fldnm", "dsc", "IdLngge", "01", OledbConnEvviTix3)
        End Select

        ' Fills indices 0 to 3, so vArrayStatusCall must already have at least four elements.
        vArrayStatusCall(0) = "ACCEPTED"
        vArrayStatusCall(1) = "REJECTED"
        vArrayStatusCall(2) = "ADBANDONED"
        vArrayStatusCall(3) = "TRANSFERED"

        fSetVarFromTablesConfigGr()

        ' Start/stop the server monitoring for the proprietary monitoring
        If EvviTixVariables.m_vintTypeSystemMonitoringPropietaryAsterisk = 1 Then
            ' Only monitoring type 1 sets the start flag. Any other value, including the 0
            ' fallback from a failed lookup, leaves both start and stop False. This overrides the
            ' earlier assignments.
            EvviTixVariables.m_gboolStartServerMonitoring = True
            EvviTixVariables.m_gboolStopServerMonitoring = False
        Else
            EvviTixVariables.m_gboolStartServerMonitoring = False
            EvviTixVariables.m_gboolStopServerMonitoring = False
        End If

        ' For interfaces 1 and 3 the first order type is selected if the list has any. Every other
        ' interface clears the selection.
        If m_gvintPOSOnlineInterfaceInUse = 1 Or m_gvintPOSOnlineInterfaceInUse = 3 Then
            If cmbOrderType.Items.Count > 0 Then
                cmbOrderType.SelectedIndex = 0
            End If
        Else
            cmbOrderType.SelectedIndex = -1
        End If
        ' With items in the city combo, the default city is located through BuscarIndiceCombo, or
        ' else the first item is used. With an empty combo, the default city is placed as text
        ' instead.
        If cmbCityClient0.Items.Count > 0 Then
            If EvviTixVariables.m_vstrDefaulCitySelected.Trim <> "" Then
                cmbCityClient0.SelectedIndex = BuscarIndiceCombo(cmbCityClient0, EvviTixVariables.m_vstrDefaulCitySelected)
            Else
                cmbCityClient0.SelectedIndex = 0
            End If
        Else
            If EvviTixVariables.m_vstrDefaulCitySelected.Trim <> "" Then
                cmbCityClient0.Text = EvviTixVariables.m_vstrDefaulCitySelected.Trim
            Else
                cmbCityClient0.Text = ""
            End If
        End If
        DisplaySubMenuCondimentsMicsFix(vintCompanyId, vintWarehouseId)
        ' A default order mode of 0 or more is applied only when it is a valid index. For example,
        ' 2 with three items selects index 2, and 2 with two items changes nothing. It runs after
        ' the order-type selection above and overrides it.
        If mvintDefaultOrderMode > -1 Then
            If cmbOrderType.Items.Count > 0 Then
                If cmbOrderType.Items.Count > mvintDefaultOrderMode Then
                    cmbOrderType.SelectedIndex = mvintDefaultOrderMode
                End If
            End If
        End If

        'notify the agent of a call back
        TimerNotify.Enabled = True 'inicializar el monitore

        ' The timers start last, after all state they depend on is set. Notify, incoming-call and
        ' refresh-users timers tick every second, and keep-alive ticks every 800 milliseconds.
        TimerNotify.Interval = 1000 'velocidad del monitoreo
        TimerIncomingCall.Interval = 1000
        TimerIncomingCall.Enabled = True
        TimerKeepAliveAgent.Interval = 800
        TimerKeepAliveAgent.Enabled = True

        TimerRefreshUsers.Interval = 1000
        TimerRefreshUsers.Enabled = True

    End Sub


End Class
