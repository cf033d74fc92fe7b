' Resets the form's dialer, call, SIP, monitoring, paging and grid-layout state to fixed starting
' values through one method, InitVariables. Flags become False or True, text fields become empty
' strings, counters become zero, and the login start time takes the current clock. Most
' assignments run twice, and the second pass writes the same values as the first, so the result is
' that of a single pass. When changing a default, edit both places, because the later assignment
' decides the final value.
Imports Microsoft.Win32
Imports VB = Microsoft.VisualBasic
Imports Microsoft.DirectX.AudioVideoPlayback

Partial Public Class frmLanneRo
    Inherits System.Windows.Forms.Form

#Region " Variables Def "
#End Region

#Region "Initialize Variables"



    'Add support to call blending

    'for restoring defaults after getting from server



    Public Sub InitVariables()

        ' Clears the sales-stop mark on the predictive dialer timer so no stopped state from an
        ' earlier run carries into the next one.
        vgPDTimerStoppedbySales = False

        ' Both broadcasting flags start False, so live monitoring begins with neither a start nor
        ' a stop pending.
        vboolLiveMonitoringStartBroadCasting = False
        vboolLiveMonitoringStopBroadCasting = False
        ' Gets 3 rather than 0 or False. Apart from gridfilaFacturaTiming, this is the only
        ' non-zero numeric default in the method.
        vgboolOrderFormRxCalledFrom = 3
        ' Each connected-call count and duration total starts at zero, so any totals built
        ' afterwards count only from this reset.
        vcntPredictiveDialerTotalCallConnected = 0
        vcntPredictiveDialerTotalDurationCallConnected = 0
        m_vcntMonDialerTotalCallConnectedInbound = 0
        m_vcntMonDialerTotalCallConnectedInbound = 0
        ' The inbound connected-call counter above is set to zero twice in a row. The
        ' answer-duration, idle and login totals are then zeroed as well.
        m_cntMonTotalAnswerDurationTakeCallConnected = 0
        m_vcntMonDialerTotalTimesIdle = 0
        m_vcntMonTotalTimesDurationIdle = 0
        m_vcntMonTotalTimesDurationLogin = 0
        m_vcntMonDialerTotalLogin = 0
        vboolInternalIncomingCallPBX = False
        vboolAnsweringCallOnBusy = False
        ' SIP registration starts off. The login, auth, password, proxy and display-name strings
        ' are emptied and the line count is zero. The three UseGeneral flags are False, so none of
        ' the general SIP settings is selected by default.
        vboolVoIpSipRegisterToSipProxy = False
        vstrVoIpSipLoginUserId = ""
        vstrVoIpSipExtHostName = ""
        vstrVoIpSipAuthorizedUserId = ""
        vstrVoIpSipPassword = ""
        vstrVoIpSIPProxyServer = ""
        vstrVoIpSipOutBoundProxyServer = ""
        vstrVoIpSipDisplayName = ""
        vintVoIpSipTotalLine = 0
        vboolUseGeneralVoIpSipLoginParameters = False
        vboolUseGeneralVoIpSipDisplayName = False
        vboolUseGeneralSipProxyServer = False
        vboolDialerRunningStatusOffLine = False
        vBoolCallAllreadyLiveMonitored = False
        vboolRunningAutoEncoder = False
        vboolPDDialerRunningOnPBx = False
        vboolDialerSetBackGround = False
        ' One of the few flags whose default is True instead of False.
        vBoolUsingTapiEx = True
        vlngOnInboundCallerIdType = 0
        vstrMessagesPickupString = ""
        vboolHangupDialNextOnClientHangupPhone = False
        vboolActivatePaginUplooadList = False
        ' The paging count, position and reload count are all zeroed together, and the activation
        ' flag above is set to False, so paging starts at the beginning.
        vintPaginListQty = 0
        vintPaginListPos = 0
        vintPaginListQtyReload = 0
        vboolGlobalVoipDialerHangupActiveCall = False
        vgBoolPredictiveDialerCampaignStarted = False
        vboolPDDialerDialingManual = False
        ' Stamps the login start with the clock at reset time. The second pass stamps it again a
        ' moment later, and that later value is the one kept.
        varLoginDialerStartTime = Now
        vBoolDeleteAllMessage = False
        gmboolvarDialerOnOutBoundCall = False
        ' Marked True here, so the dialer starts in its initializing state while the surrounding
        ' call-state flags stay False.
        varBoolInitializingDialer = True
        varCallCallBackDirect = False
        varNoActionTakenDialerActivate = False
        ' Defaults to True, unlike the neighbouring call-action flags.
        MyEventDialingFromCallStation = True
        varCallConnectedTalking = False
        varRestartDialerByTimer = False
        varActivateCallBackNow = False
        varNoActionTakenDialerRunningCampaing = False
        varHangUpOnStopDialerFromStatusRunningCampaing = False
        vboolOnStopDialerFromStatusRunningCampaing = False
        varEnabledOrdersFromClientMasterOnAnswerCall = False
        varEnabledItemsClientsFromClientMasterOnAnswerCall = False
        vBoolOnAutoAnsweringCall = False
        varNoActionTakenDialerTalking = False
        varDialerIncomingCallDetected = False
        varDialerAnswerIncomingCall = False
        varDialerRejectIncomingCall = False
        varDialerIncomingCallCanceled = False
        vboolPhoneBeingDialedNow = False
        vBoolcmdSetLasNumber = False
        varDeleteCallNowDialerToCallBackProgress = False
        ' The call-duration text starts empty, while the call-back orders option on the next line
        ' defaults to True.
        vStrtxtCallDuration = ""
        vBoolchkEnableCallBackOrders = True
        vboolOptionPhoneDeviceMuteOnOff = False

        vboolRemoteHangUpPhoneByAgent = False
        vboolOnAnotherCallRingingDoubleLine = False
        vboolOnAnotherCallRingingDoubleLineAnswer = False
        vboolOnAnotherCallRingingDoubleLineReject = False
        vboolOnAnotherCallRingingDoubleLineHold = False
        vboolCurrCallonHoldFromRemote = False
        vboolCurrallonTransfertoFromRemote = False
        vBoolDownloadListFromServerDefault = False
        vstrLastFilterListToSQL = ""

        ' Starts at 1, not 0, in both passes.
        gridfilaFacturaTiming = 1

        ' Defaults to True, while the browser, forwarding and multiple-extension flags after it
        ' default to False.
        vboolStopDialerLoading = True
        vboolAgentWebBrowserAdminUser = False
        vboolActiveForwardOnExtension = False
        vboolEnabledMultipleExtensionsOnCab = False

        ' Three grid setting groups, for status history, client station and agent result, are
        ' reset the same way. Each gets an empty table name, empty display, real, length, position
        ' and start-date strings, and a column count of 0.
        gvfrmSttusCampaingHistoryTalbleName = ""
        gvfrmSttusCampaingHistoryDisplayFields = ""
        gvfrmSttusCampaingHistoryRealFields = ""
        gvfrmSttusCampaingHistoryLenghtFields = ""
        gvfrmSttusCampaingHistoryPositionFields = ""
        gvfrmSttusCampaingHistoryStartFromDate = ""
        gvfrmSttusCampaingHistoryQtyCols = 0

        gvfrmClientCampaingStationTalbleName = ""
        gvfrmClientCampaingStationDisplayFields = ""
        gvfrmClientCampaingStationRealFields = ""
        gvfrmClientCampaingStationLenghtFields = ""
        gvfrmClientCampaingStationPositionFields = ""
        gvfrmClientCampaingStationStartFromDate = ""
        gvfrmClientCampaingStationQtyCols = 0

        ' The agent result group has one extra string beyond the other two groups: the statuses
        ' evaluated in totals.
        gvfrmAgentCampaingResultStatusToEvaluateInTotals = ""
        gvfrmAgentCampaingResultTalbleName = ""
        gvfrmAgentCampaingResultDisplayFields = ""
        gvfrmAgentCampaingResultRealFields = ""
        gvfrmAgentCampaingResultLenghtFields = ""
        gvfrmAgentCampaingResultPositionFields = ""
        gvfrmAgentCampaingResultStartFromDate = ""
        gvfrmAgentCampaingResultQtyCols = 0

        ' The four digit strings for playing, skipping, repeating and deleting messages start
        ' empty.
        vstrDigitPlayMessages = ""
        vstrDigitNextMessages = ""
        vstrDigitRepeatMessages = ""
        vstrDigitDeleteMessages = ""


        ' The double-line setting defaults to True, while its message-displayed companion starts
        ' False.
        vboolCFGOnCallRingingDoubleLineNotAcceptSetLocMsg = True
        vboolOnCallRingingDoubleLineMsgDisplayed = False

        ' These three flags default to True. Remote answer and the campaign options after them
        ' default to False.
        vThrewayTransferCallTypeTechSettedOnHookFlash = True
        vBoolClientMasterCalledFromDialer = True
        vBoolAgentBrowserCalledFromDialer = True
        vboolRemoteAnswerOnIncomingCall = False
        ' Call blending and the multi-call restriction both start disabled.
        vboolPDEnabledCallBlendingCampaign = False
        vboolPDDisallowAgentsManageMultipleCallsCampaign = False

        vboolPDIncomingcallDetectedDialogBoxLoaded = False

        vboolPDDialerRunningAnswerMachineLocal = False

        ' Ends the first pass. Everything from here down to the multi-call block repeats the same
        ' assignments with the same values.
        m_gboolDialerDialToActivated = False

        ' Start of the second pass. These values match the ones already assigned above, so the
        ' state does not change unless one of the two copies is edited.
        m_vcntMonDialerTotalTimesIdle = 0
        m_vcntMonTotalTimesDurationIdle = 0
        m_vcntMonTotalTimesDurationLogin = 0
        m_vcntMonDialerTotalLogin = 0
        vboolInternalIncomingCallPBX = False
        vboolAnsweringCallOnBusy = False
        vboolVoIpSipRegisterToSipProxy = False
        vstrVoIpSipLoginUserId = ""
        vstrVoIpSipExtHostName = ""
        vstrVoIpSipAuthorizedUserId = ""
        vstrVoIpSipPassword = ""
        vstrVoIpSIPProxyServer = ""
        vstrVoIpSipOutBoundProxyServer = ""
        vstrVoIpSipDisplayName = ""
        vintVoIpSipTotalLine = 0
        vboolUseGeneralVoIpSipLoginParameters = False
        vboolUseGeneralVoIpSipDisplayName = False
        vboolUseGeneralSipProxyServer = False
        vboolDialerRunningStatusOffLine = False
        vBoolCallAllreadyLiveMonitored = False
        vboolRunningAutoEncoder = False
        vboolPDDialerRunningOnPBx = False
        vboolDialerSetBackGround = False
        vBoolUsingTapiEx = True
        vlngOnInboundCallerIdType = 0
        vstrMessagesPickupString = ""
        vboolHangupDialNextOnClientHangupPhone = False
        vboolActivatePaginUplooadList = False
        vintPaginListQty = 0
        vintPaginListPos = 0
        vintPaginListQtyReload = 0
        vboolGlobalVoipDialerHangupActiveCall = False
        vgBoolPredictiveDialerCampaignStarted = False
        vboolPDDialerDialingManual = False
        ' The second clock read overwrites the first login start time.
        varLoginDialerStartTime = Now
        vBoolDeleteAllMessage = False
        gmboolvarDialerOnOutBoundCall = False
        varBoolInitializingDialer = True
        varCallCallBackDirect = False
        varNoActionTakenDialerActivate = False
        MyEventDialingFromCallStation = True
        varCallConnectedTalking = False
        varRestartDialerByTimer = False
        varActivateCallBackNow = False
        varNoActionTakenDialerRunningCampaing = False
        varHangUpOnStopDialerFromStatusRunningCampaing = False
        vboolOnStopDialerFromStatusRunningCampaing = False
        varEnabledOrdersFromClientMasterOnAnswerCall = False
        varEnabledItemsClientsFromClientMasterOnAnswerCall = False
        vBoolOnAutoAnsweringCall = False
        varNoActionTakenDialerTalking = False
        varDialerIncomingCallDetected = False
        varDialerAnswerIncomingCall = False
        varDialerRejectIncomingCall = False
        varDialerIncomingCallCanceled = False
        vboolPhoneBeingDialedNow = False
        vBoolcmdSetLasNumber = False
        varDeleteCallNowDialerToCallBackProgress = False
        vStrtxtCallDuration = ""
        vBoolchkEnableCallBackOrders = True
        vboolOptionPhoneDeviceMuteOnOff = False

        vboolRemoteHangUpPhoneByAgent = False
        vboolOnAnotherCallRingingDoubleLine = False
        vboolOnAnotherCallRingingDoubleLineAnswer = False
        vboolOnAnotherCallRingingDoubleLineReject = False
        vboolOnAnotherCallRingingDoubleLineHold = False
        vboolCurrCallonHoldFromRemote = False
        vboolCurrallonTransfertoFromRemote = False
        vBoolDownloadListFromServerDefault = False
        vstrLastFilterListToSQL = ""

        gridfilaFacturaTiming = 1

        vboolStopDialerLoading = True
        vboolAgentWebBrowserAdminUser = False
        vboolActiveForwardOnExtension = False
        vboolEnabledMultipleExtensionsOnCab = False

        gvfrmSttusCampaingHistoryTalbleName = ""
        gvfrmSttusCampaingHistoryDisplayFields = ""
        gvfrmSttusCampaingHistoryRealFields = ""
        gvfrmSttusCampaingHistoryLenghtFields = ""
        gvfrmSttusCampaingHistoryPositionFields = ""
        gvfrmSttusCampaingHistoryStartFromDate = ""
        gvfrmSttusCampaingHistoryQtyCols = 0

        gvfrmClientCampaingStationTalbleName = ""
        gvfrmClientCampaingStationDisplayFields = ""
        gvfrmClientCampaingStationRealFields = ""
        gvfrmClientCampaingStationLenghtFields = ""
        gvfrmClientCampaingStationPositionFields = ""
        gvfrmClientCampaingStationStartFromDate = ""
        gvfrmClientCampaingStationQtyCols = 0

        gvfrmAgentCampaingResultStatusToEvaluateInTotals = ""
        gvfrmAgentCampaingResultTalbleName = ""
        gvfrmAgentCampaingResultDisplayFields = ""
        gvfrmAgentCampaingResultRealFields = ""
        gvfrmAgentCampaingResultLenghtFields = ""
        gvfrmAgentCampaingResultPositionFields = ""
        gvfrmAgentCampaingResultStartFromDate = ""
        gvfrmAgentCampaingResultQtyCols = 0

        vstrDigitPlayMessages = ""
        vstrDigitNextMessages = ""
        vstrDigitRepeatMessages = ""
        vstrDigitDeleteMessages = ""


        vboolCFGOnCallRingingDoubleLineNotAcceptSetLocMsg = True
        vboolOnCallRingingDoubleLineMsgDisplayed = False

        vThrewayTransferCallTypeTechSettedOnHookFlash = True
        vBoolClientMasterCalledFromDialer = True
        vBoolAgentBrowserCalledFromDialer = True
        vboolRemoteAnswerOnIncomingCall = False
        vboolPDEnabledCallBlendingCampaign = False

        '''''added to multiple calls 
        vboolPDAllowAgentsManageMultipleCallsCampaign = False
        ' Allow and disallow for multiple calls are both False, and call blending is set False
        ' once more. The action code for the disallow case starts at 0.
        vboolPDDisallowAgentsManageMultipleCallsCampaign = False
        vboolPDEnabledCallBlendingCampaign = False
        ' The allow flag and this action code appear only in this second block.
        vintActionOnDisallowAgentsManageMultipleCalls = 0

        vboolPDIncomingcallDetectedDialogBoxLoaded = False

        vboolPDDialerRunningAnswerMachineLocal = False

        ' These two flags are reset only here, clearing any pending hang-up check and any earlier
        ' wave-file open error.
        vboolCheckIfNeedHangupEnabled = False
        vboolCantOpenWaveFileError = False

        ' Final statement. It repeats the dial-to flag reset, so this flag ends False like every
        ' other call-state flag.
        m_gboolDialerDialToActivated = False
    End Sub
#End Region

End Class
