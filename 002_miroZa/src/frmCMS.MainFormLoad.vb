' Startup for the call-center main form: the Load handler reads the working-directory ini file,
' opens the database connections, checks the machine's licence, fills the form's lists and ends by
' starting the login timer. Connections must be open before the security checks and list loading,
' since both query them. Settings are stored in shared globals that other code reads later. Most
' failures are caught and logged so the form can still open, but an empty data path or an
' unactivated licence ends the process.
Imports System.Data
Imports System.Net.Mail
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.Math
Imports System.Text
Imports System.Net
Imports System.IO
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Excel
Imports System.Runtime.InteropServices
Imports miroZa.ModuloVariables
Imports miroZa.ConnModule
Imports miroZa.ModuloConexion
Imports miroZa.EvviTixWsInOutLoader

Partial Public Class frmCMS
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The steps run in a fixed order: ini and paths, connections, settings, import connections,
    ''' security, InitVariables, list filling, and finally the timer that drives login.
    ''' </summary>
    Private Sub MainForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' These log lines leave a trail of how far startup got if it stops, because several later
        ' steps can end the process outright.
        WriteLogFailedRunCallCenter("Load started.")

        Dim intNumberOfDevices As Integer = fnCountSoundDevices()

        ' Progress marker shown in the settings error message near the end of the inner Try. For
        ' example, a failure after the value is set to 7 ends the message with "manager.7".
        Dim varUseServer As Integer

        clasedcontrol2 = New ClassDataControles

        Dim mstrSQLODBCDSN As String = ""
        Dim mstrSQLODBCDSNUid As String = ""
        Dim mstrSQLODBCDSNPwd As String = ""

        Dim mstrSQLODBCDSNLocal As String = ""
        Dim mstrSQLODBCDSNUidLocal As String = ""
        Dim mstrSQLODBCDSNPwdLocal As String = ""

        Dim mvIniFile As IniFile

        'AUTOMATIC CALL NUMBER SELECT
        Dim varDialNumber As String

        Dim clsClassData As ClassDataControles

        varUseServer = 0

        ' The path comes from the current directory, not the executable's folder, so the working
        ' directory at launch decides which file is read.
        mvIniFile = New IniFile(Directory.GetCurrentDirectory & "\EvviTix.ini")

        WriteLogFailedRunCallCenter("Init file evvitix started.")

        Try
            ' The returned text is converted on assignment. It is later compared to 1
            ' (stored-procedure and licence path) and 3 (key-file check). If the text does not
            ' convert, the message box appears and the global keeps its previous value.
            m_gvintWorkingDatabaseType_SQLServer_Access = mvIniFile.GetString("EvviTixInit", "databaseconnectiontype", "0")
        Catch objex As Exception
            MsgBox(Err.Description)
        End Try

        clsClassData = New ClassDataControles

        Try
            varUseServer = 1

            WriteLogFailedRunCallCenter("Going to load path.")

            ' An empty path means no data folder can be used, so End stops the whole process at
            ' once.
            varRutaDatos = vLoadRuta()

            If varRutaDatos = "" Then
                End
                Exit Sub
            End If

            WriteLogFailedRunCallCenter("Load path done.")

            ' This runs before any connection is opened, because each Start call below reads the
            ' DSN name, user and password fields from EvviTixVariables.
            SetConnectionString()
            WriteLogFailedRunCallCenter("Set connection string done.")

            ' The same DSN triple opens this module's connection, the shared module's connection
            ' and the licence connection.
            StartConEvviTixOdbc(EvviTixVariables.m_gvSTRWorkingDatabase_SQLServer_DSNname, _
            EvviTixVariables.m_gvSTRWorkingDatabase_SQLServer_DSNuid, EvviTixVariables.m_gvSTRWorkingDatabase_SQLServer_DSNpwd)
            ' The forms miroZa shares with lannero (activation, authorization, SIP settings) use lannero's connections.
            Global.lannero.ModuloConexion.StartConEvviTixOdbc(EvviTixVariables.m_gvSTRWorkingDatabase_SQLServer_DSNname, _
            EvviTixVariables.m_gvSTRWorkingDatabase_SQLServer_DSNuid, EvviTixVariables.m_gvSTRWorkingDatabase_SQLServer_DSNpwd)
            Global.lannero.ModuloConexion.StartConEvviTixOnlineLicense(EvviTixVariables.m_gvSTRWorkingDatabase_SQLServer_DSNname, _
            EvviTixVariables.m_gvSTRWorkingDatabase_SQLServer_DSNuid, EvviTixVariables.m_gvSTRWorkingDatabase_SQLServer_DSNpwd)

            ' The cloud connection uses its own DSN triple, kept apart from the working
            ' database's.
            StartConEvviTixOnlineMSA(EvviTixVariables.m_gvSTRDBCloudDatabase_SQLServer_DSNname, _
                EvviTixVariables.m_gvSTRDBCloudDatabase_SQLServer_DSNuid, EvviTixVariables.m_gvSTRDBCloudDatabase_SQLServer_DSNpwd)

            ' This connection is optional and depends only on whether that file exists.
            ' mvboolTDEEnabled records the outcome so other code can tell whether the connection
            ' was opened.
            If File.Exists(Directory.GetCurrentDirectory & "\OBLAVOExtde.ini") Then
                ' The three values come from a separate ini file in the current directory.
                mstrSQLODBCDSNTDE = clsClassData.GetSeccionINICCDX("CCDEXDSN", CurDir.ToString & "\ccdextde.ini")
                mstrDatabaseUIDTDE = clsClassData.GetSeccionINICCDX("CCDEXDBUID", CurDir.ToString & "\ccdextde.ini")
                mstrDatabasePWDTDE = clsClassData.GetSeccionINICCDX("CCDEXDBPWD", CurDir.ToString & "\ccdextde.ini")

                StartConEvviTixTDE()
                mvboolTDEEnabled = True
            Else
                mvboolTDEEnabled = False

            End If

            WriteLogFailedRunCallCenter("Odbc Connection started.")

            ' Column widths are in pixels.
            ListViewLineStatus.Columns.Add("Line No.", 76)
            ListViewLineStatus.Columns.Add("Status", 140)

            WriteLogFailedRunCallCenter("List view initialized.")

            ' ACD routing is switched on unconditionally at every start.
            m_vboolAcdRoutingActive = True

            varUseServer = 8

            Try
                ' Each ini value is text converted on assignment. If a value cannot be converted,
                ' control jumps to this block's handler and every setting after it stays unread,
                ' including mintposoutgoingTimer.
                m_vboolInitParameterVariableUpdateCustomerAddress = mvIniFile.GetString("MapSettings", "UpdateAddress", "False")

                m_vboolInitParameterVariableNavigateCustomerAddress = mvIniFile.GetString("MapSettings", "MapCustomerAddress", "False")

                m_vboolInitParameterVariableNavigateDeliveryZoneAddress = mvIniFile.GetString("MapSettings", "MapDeliveryZoneAddress", "")

                m_vboolInitParameterVariableEnabledQueueLogin = mvIniFile.GetString("GlobalSettings", "EnabledQueueLogin", "False")
                m_gvBoolAlohaPOSSyreRioOnlineInterface = mvIniFile.GetString("GlobalSettings", "EnabledPOSOnlineInterface", "False")

                m_gvBoolAlohaPOSSyreRioOnlineInterfaceSendByWebservices = mvIniFile.GetString("GlobalSettings", "EnabledPOSWebServicesConnection", "False")

                m_gvstrAlohaPOSSyreRioOnlineInterfaceUrlWebServices = mvIniFile.GetString("GlobalSettings", "APOSWebServicesAddress", "")
                m_gvstrAlohaPOSSyreRioOnlineInterfaceXmlPath = mvIniFile.GetString("GlobalSettings", "APOSInterfaceXmlPath", "")
                m_gvstrAlohaPOSSyreRioOnlineInterfaceWsOrderPath = mvIniFile.GetString("GlobalSettings", "POSInterfaceWsOrderPath", "")

                m_gvboolEnabledUpdatedAgentStatusLiveMonitoring = mvIniFile.GetString("GlobalSettings", "UpdatedAgentStatusLive", "False")

                m_vboolInitParameterVariableNavigateLocationAddress = mvIniFile.GetString("GlobalSettings", "MapBranchAddress", "False")

                ' Hard-coded off, whatever the ini file contains.
                m_gvboolEnabledUpdatedAgentIdleStatusLiveMonitoring = False

                m_vboolInitParameterVariableNavigateLocationCustomerDisplayAddress = mvIniFile.GetString("GlobalSettings", "MapBranchAddressOnDisplay", "False")

                m_gvintWorkingStoreProc_SQLServer_Enabled = mvIniFile.GetString("SQLParameters", "StoredProcedures", "0")

                m_vgApplyTaxExceptionByOrderTypeEnabled = mvIniFile.GetString("GeneralSettings", "ApplyTaxException", "False")
                m_vgApplyTaxExceptionByOrderType = mvIniFile.GetString("GeneralSettings", "TaxExceptionType", "")

                m_gvintSendCreditCardInformationPOSOnline = mvIniFile.GetString("GeneralSettings", "SendTenderInfoToPOS", "0")
                m_gvintLoadEvviTixWsPOSClient = mvIniFile.GetString("GeneralSettings", "LoadEvviTixWsPOSClient", "0")

                m_gvintEnabledTruncateCallerIDinfo = mvIniFile.GetString("GeneralSettings", "EnabledTruncateCallerIDinfo", "0")
                m_gvintLenghtTruncateCallerIDinfo = mvIniFile.GetString("GeneralSettings", "LengthCallerIDinfoToBeTruncated", "0")
                m_gvintTruncateTypeCallerIDinfo = mvIniFile.GetString("GeneralSettings", "CallerIDTypeToBeTruncated", "0")
                m_gvintUpdateAnswerDurationCallStation = mvIniFile.GetString("GeneralSettings", "UpdateAnswerDurationCallStation", "0")

                m_gvstrItemIntegrationMenuPriceFromListorMenu = mvIniFile.GetString("GeneralSettings", "SelectItemPriceFromMenu", "0")
                varUseServer = 7
                m_gvstrCategoryTypeItemsToAdd = mvIniFile.GetString("GeneralSettings", "CategoryTypeToBeAdded", "0")

                m_gvintPOSOnlineInterfaceInUse = mvIniFile.GetString("GlobalSettings", "IDPOSInterfaceInUse", "2")

                m_gvintPixelPointPOSCashPaymentMethod = mvIniFile.GetString("GeneralSettings", "IDPOSCashPaymentMethod", "0")
                m_gvintPixelPointPOSAuthorizationTypePreSales = mvIniFile.GetString("GeneralSettings", "IDPOSPreAuthorization", "0")
                m_gvintPixelPointPOSAuthorizationTypeSales = mvIniFile.GetString("GeneralSettings", "IDPOSSalesAuthorization", "0")

                m_gvintPixelPointPOSPaymentAuthorizationTimeOut = mvIniFile.GetString("GeneralSettings", "IDPOSAuthorizationTimeOut", "0")

                ' If the key is missing, both queue timers default to 800.
                m_gvlngTimerCounterToExpireRegister = mvIniFile.GetString("QueueSettings", "TimerCounterToExpireRegister", "800")
                m_gvlngTimerCounterToKeepAlive = mvIniFile.GetString("QueueSettings", "TimerCounterToKeepAlive", "800")

                ' The authorization type in use starts as the sales type. The pre-sales type is
                ' read but not selected here.
                m_gvintPixelPointPOSSelectedAuthorizationType = m_gvintPixelPointPOSAuthorizationTypeSales

                vgboolPDTransferToRemoteTypeFromWebBrowserLoadDialogBox = 0

                ' From here each setting has its own Try, so a bad value falls back to its default
                ' instead of aborting the block. For example, DefaultCompanyID=abc gives -1.
                Try
                    m_vboolEnabledCompanyID = mvIniFile.GetString("GeneralSettings", "EnabledCompanyID", "False")
                Catch ex As Exception
                    m_vboolEnabledCompanyID = False
                End Try

                Try
                    vintSelectedDefaultCpnyID = mvIniFile.GetString("GeneralSettings", "DefaultCompanyID", "-1")
                Catch ex As Exception
                    vintSelectedDefaultCpnyID = -1
                End Try

                Try
                    m_vboolEnabledSQLAzureDbLocal = mvIniFile.GetString("GeneralSettings", "EnabledSQLAzureDbLocal", "False")
                Catch ex As Exception
                    m_vboolEnabledSQLAzureDbLocal = False
                End Try

                Try
                    m_vboolEnabledSQLAzureDbCloud = mvIniFile.GetString("GeneralSettings", "EnabledSQLAzureDbCloud", "False")
                Catch ex As Exception
                    m_vboolEnabledSQLAzureDbCloud = False
                End Try

                Try
                    m_vboolEnabledSQLAzureDbCloudImport = mvIniFile.GetString("EvviTixIMPORT", "EnabledSQLAzureDbCloudImport", "False")
                Catch ex As Exception
                    m_vboolEnabledSQLAzureDbCloudImport = False
                End Try

                Try
                    m_vboolEnabledShowAllACD = mvIniFile.GetString("C2KPolicy", "EnabledShowAllACD", "False")
                Catch ex As Exception
                    m_vboolEnabledShowAllACD = False
                End Try

                Try
                    m_vboolEnabledShowACDInsteadOfNameMonitoring = mvIniFile.GetString("C2KPolicy", "EnabledShowACDInsteadOfNameMonitoring", "False")
                Catch ex As Exception
                    m_vboolEnabledShowACDInsteadOfNameMonitoring = False
                End Try

                Try
                    m_gboolEnabledUseLocalSIPCustomAccount = mvIniFile.GetString("CustomSIPAccount", "EnabledUseLocalSIPCustomAccount", "False")
                Catch ex As Exception
                    m_gboolEnabledUseLocalSIPCustomAccount = False
                End Try

                Try
                    m_gstrLocalCustomVoIpSipLoginUserId = mvIniFile.GetString("CustomSIPAccount", "CustomVoIpSipLoginUserId", "")
                Catch ex As Exception
                    m_gstrLocalCustomVoIpSipLoginUserId = ""
                End Try

                Try
                    m_gstrLocalCustomVoIpSipPassword = mvIniFile.GetString("CustomSIPAccount", "CustomVoIpSipPassword", "")
                Catch ex As Exception
                    m_gstrLocalCustomVoIpSipPassword = ""
                End Try
                Try
                    m_gstrLocalCustomVoIpSipAuthorizedUserId = mvIniFile.GetString("CustomSIPAccount", "CustomVoIpSipAuthorizedUserId", "")
                Catch ex As Exception
                    m_gstrLocalCustomVoIpSipAuthorizedUserId = ""
                End Try


                Try
                    m_gstrLocalCustomVoIpSipDisplayName = mvIniFile.GetString("CustomSIPAccount", "CustomVoIpSipDisplayName", "")
                Catch ex As Exception
                    m_gstrLocalCustomVoIpSipDisplayName = ""
                End Try

                Try
                    m_vboolEnabledVoidPOSOrderOnCancellation = mvIniFile.GetString("C2KPolicy", "EnabledVoidPOSOrder", "False")
                Catch ex As Exception
                    m_vboolEnabledVoidPOSOrderOnCancellation = False
                End Try

                ' If any of the three reads fails, all three are cleared together, so a partial
                ' set of credentials never reaches the connection check below.
                Try
                    mstrSQLODBCDSN = mvIniFile.GetString("EvviTixIMPORT", "DsnImport", "")
                    mstrSQLODBCDSNUid = mvIniFile.GetString("EvviTixIMPORT", "UidImport", "")
                    mstrSQLODBCDSNPwd = mvIniFile.GetString("EvviTixIMPORT", "PwdImport", "")
                Catch ex As Exception
                    mstrSQLODBCDSN = ""
                    mstrSQLODBCDSNUid = ""
                    mstrSQLODBCDSNPwd = ""
                End Try

                ' Same all-or-nothing clearing for the local import credentials.
                Try
                    mstrSQLODBCDSNLocal = mvIniFile.GetString("EvviTixIMPORT", "DsnLocal", "")
                    mstrSQLODBCDSNUidLocal = mvIniFile.GetString("EvviTixIMPORT", "UidLocal", "")
                    mstrSQLODBCDSNPwdLocal = mvIniFile.GetString("EvviTixIMPORT", "PwdLocal", "")
                Catch ex As Exception
                    mstrSQLODBCDSNLocal = ""
                    mstrSQLODBCDSNUidLocal = ""
                    mstrSQLODBCDSNPwdLocal = ""
                End Try


                ' Only reached when every earlier read in this block succeeded.
                mintposoutgoingTimer = 5

            Catch ex As Exception
                MsgBox("Error: #001290 " & Err.Description & ".Please contact your system manager." & varUseServer, MsgBoxStyle.OkOnly)
            End Try

            ' The import connection opens only when DSN, user and password are all non-blank after
            ' trimming. For example, a user of " " leaves m_vboolEnabledImportFromDB False, and no
            ' connection is attempted.
            If Not mstrSQLODBCDSN.Trim = "" And Not mstrSQLODBCDSNUid.Trim = "" And Not mstrSQLODBCDSNPwd.Trim = "" Then
                StartConEvviTixOnlineImport(mstrSQLODBCDSN.Trim, mstrSQLODBCDSNUid.Trim, mstrSQLODBCDSNPwd.Trim)
                m_vboolEnabledImportFromDB = True
            Else
                m_vboolEnabledImportFromDB = False
            End If


            ' Same rule for the local detail import. Its flag is independent of the one above, so
            ' either import can be on without the other.
            If Not mstrSQLODBCDSNLocal.Trim = "" And Not mstrSQLODBCDSNUidLocal.Trim = "" And Not mstrSQLODBCDSNPwdLocal.Trim = "" Then
                StartConEvviTixLocalImport(mstrSQLODBCDSNLocal.Trim, mstrSQLODBCDSNUidLocal.Trim, mstrSQLODBCDSNPwdLocal.Trim)
                m_vboolEnabledImportDtlFromDB = True
            Else
                m_vboolEnabledImportDtlFromDB = False
            End If

            WriteLogFilesCallCenter("Finding Id Language ")
            ' Needs the working connection opened above.
            EvviTixVariables.vgstrLanguageIdDefault = FindIdFieldValue("IdLngge")

            varUseServer = 6

            WriteLogFilesCallCenter("Validating Authorization")

            varUseServer = 8

            varUseServer = 9

            varUseServer = 10

            ' Takes the first two characters of the data path. For example, D:\Data\ gives "D:".
            varDrivePathServer = Strings.Left(varRutaDatos, 2)
            'CHECK SECURITY

            WriteLogFilesCallCenter("Validating Security ")

            Dim varTimer3 As Integer
            Dim varCtrlSecurityAcdApp As Boolean


            varTimer3 = 0

            varCtrlSecurityAcdApp = False
            Dim varCtrlServerSecurity As String

            varCtrlServerSecurity = ""
            varCtrlServerSecurity = FindIdFieldValue("srvlse")


            ' The key file path is simply the key directory joined to the looked-up value, with no
            ' separator added. Only its existence is checked.
            varFileSecurityServer3 = varRutaDatosKey.Trim & varCtrlServerSecurity.Trim

            If Not File.Exists(varFileSecurityServer3.Trim) Then
                varCtrlSecurityAcdApp = False
            Else
                varCtrlSecurityAcdApp = True
            End If
            varUseServer = 11
            ' For database type 3 a missing key file is only logged; startup continues either way.
            If m_gvintWorkingDatabaseType_SQLServer_Access = 3 Then

                If varCtrlSecurityAcdApp = False Then
                    WriteLogFailedRunCallCenter("Security Key Server File not found.")
                    If File.Exists("c:\windows\system32\evvitix.dil") Then

                    ElseIf File.Exists("c:\winnt\system32\evvitix.dil") Then

                    End If

                End If
            End If

            Dim varMacAddress As String
            varMacAddress = ""

            ' The MAC address is fetched for every database type, but only type 1 uses it.
            varMacAddress = GetMacAddress()

            If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
                ' VERIFY MAC ADDRESS

                Dim bolMacAddressFoundOrValid As Boolean = VerifyMacAddress(varMacAddress, sqlConncnConEvviTix)

                ' The authorization key is checked only when the MAC address was found. Either
                ' failure leads to the activation form.
                If bolMacAddressFoundOrValid = True Then
                    If VerifyAuthorizationKey(varMacAddress, sqlConncnConEvviTix) = False Then
                        vboolShowAuthorizationKeyForm = True
                    Else
                        vboolShowAuthorizationKeyForm = False
                    End If
                Else
                    vboolShowAuthorizationKeyForm = True
                End If


                If vboolShowAuthorizationKeyForm = True Then

                    ' The flag is cleared before the dialog. Unless something during the modal
                    ' dialog sets it back to True, End terminates the application right after.
                    m_gvBoolAutorizationKeyAllreadyActivated = False

                    ' The activation key is prepared for this MAC address before the form opens,
                    ' and the selected MAC is stored in a global for the form to use.
                    SetActivationKey(varMacAddress, sqlConncnConEvviTix)
                    m_vgstrActivationKeyMacAddressSelected = varMacAddress


                    Dim vactivationkeyform As New FrmActivationKey
                    vactivationkeyform.ShowDialog()

                    If m_gvBoolAutorizationKeyAllreadyActivated = False Then
                        End
                    End If
                End If

                ' Runs on the type 1 path whether or not the dialog was shown.
                m_lstrActivationKeyMacAddressSelectedPreview = vgstrActivationKeyMacAddressSelected

            End If

        Catch ex As Exception
            ' Any exception in the connection, settings or security steps is written to
            ' Logfile.txt in the current directory. Loading then carries on, so later steps may
            ' run without open connections.
            UpdateLog("Error 120001 " & ex.Message, CurDir.Trim & "\" & "Logfile.txt")
        End Try
        WriteLogFilesCallCenter("Security Validation Done. ")
        ' Runs after the security checks on every path that did not end the process.
        InitVariables()

        vboolPDIncomingcallWebBrowserLoadDialogBox = False
        vstrPDIncomingcallCallerIdWebBrowserLoadDialogBox = ""
        vboolPDIncomingcallDetectedDialogBoxLoaded = False

        vintTimerCounterSalesmanBilling = 0
        ' The billing counter starts at 0 of a 120 total.
        vintTimerTotalCountSalesmanBilling = 120

        vboolExitAuxPhoneRemoteFromDialogBox = False

        varTimeCountForLogoffTimer = 0

        ' One folder per day, named ddMMyyyy under CallingNow. The name is joined straight onto
        ' varRutaDatos, so that path must already end in a backslash.
        vstrPathOnDialPhone = varRutaDatos & "CallingNow\" & Now.ToString("ddMMyyyy")

        If Not Directory.Exists(vstrPathOnDialPhone) Then
            Try
                ' If the folder cannot be created the error is ignored and loading continues.
                Directory.CreateDirectory(vstrPathOnDialPhone)
            Catch ex As Exception

            End Try
        End If

        ' The stored-procedure path needs both flags. Every other combination loads through OleDb
        ' with inline SQL against OledbConnEvviTix3. The complaint lists and break options are
        ' filled only on the stored-procedure path.
        If m_gvintWorkingStoreProc_SQLServer_Enabled = 1 And m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
            ' On this path user and queue data come from stored procedures called through ODBC
            ' escape syntax on sqlConncnConEvviTix.
            FillComboSqlSpUsersInfLocal("{call spGetSQLAgentAgSctylst}", 2, "", sqlConncnConEvviTix, 0)

            ' The name and ID combos are filled together so their positions line up.
            clsClassData.Fill2ComboSqlSp(Me.cmbOrderBranch, Me.cmbcmbOrderBranchID, "rxnm", "rxcd", _
                    "ALL", "ALL", "spGetSQLSpdtIvWhse15111Lst", 2, "", sqlConncnConEvviTix, 0)

            ' Selecting the same index in the ID combo keeps the two in step. The count check
            ' avoids setting an index on an empty combo.
            If cmbOrderBranch.Items.Count > 0 Then
                cmbOrderBranch.SelectedIndex = 0
                cmbcmbOrderBranchID.SelectedIndex = cmbOrderBranch.SelectedIndex
            End If

            clsClassData.FillComboSqlSp(Me.cmbDisposition, "sttus", _
           "select prfle,sttus from dtCfstts35108", 1, "", sqlConncnConEvviTix, 0)

            ' The same queue procedure feeds the local queue list and both combos below, so all
            ' three show the same queues.
            FillComboSqlSpQueueInfLocal("{call spGetSQLAllACDMnu55101}", 2, "", sqlConncnConEvviTix, 0)

            clsClassData.FillComboSqlSp(Me.cmbQueueStatistics, "MnuNm", _
            "spGetSQLAllACDMnu55101", 2, "", sqlConncnConEvviTix, 0)

            clsClassData.FillComboSqlSp(Me.cmbSecondQueue, "MnuNm", _
           "spGetSQLAllACDMnu55101", 2, "", sqlConncnConEvviTix, 0)

            clsClassData.FillComboSqlSp(Me.cmbCPInf11CustomerComplian, "dsc", _
           "spGetSQLSpdtSoCmpl20510Lst", 2, "", sqlConncnConEvviTix, 0)

            ' The description list and the ID list below come from the same procedure and are
            ' matched by position. This relies on the procedure returning rows in the same order
            ' on both calls.
            clsClassData.FillListSqlSp(Me.lstComplainList, "dsc", _
           "spGetSQLSpdtSoCmpl20510Lst", 2, sqlConncnConEvviTix, 0)

            clsClassData.FillListSqlSp(Me.lstComplainIDList, "id", _
           "spGetSQLSpdtSoCmpl20510Lst", 2, sqlConncnConEvviTix, 0)

            ' A failure while loading companies is swallowed, leaving the company combos as they
            ' are.
            Try

                clsClassData.Fill2ComboSqlSp(Me.cmbCompanySelected, Me.cmbCompanySelectedID, "CpnyNm", "cpnyid", _
                        "ALL", "ALL", "spGetSQLTabledtLCfgQu70215srcLst", 2, "", sqlConncnConEvviTix, 0)

                If cmbCompanySelected.Items.Count > 0 Then

                    ' The default company ID is looked up as text in the ID combo, then the name
                    ' combo follows that index. When DefaultCompanyID was missing or bad, -1 is
                    ' searched for.
                    Me.cmbCompanySelected.SelectedIndex = BuscarIndiceCombo(cmbCompanySelectedID, _
                                    vintSelectedDefaultCpnyID.ToString.Trim)

                    cmbCompanySelectedID.SelectedIndex = cmbCompanySelected.SelectedIndex
                End If

            Catch ex2 As Exception

            End Try

            ' Break options are only loaded on the stored-procedure path.
            clsClassData.FillListSqlSp(Me.lstBreakOptions, "acde", _
           "spGetSQLSpdtCfAcde35144Lst", 2, sqlConncnConEvviTix, 0)

        Else

            ' The OleDb path runs inline SQL on OledbConnEvviTix3. It builds the same users,
            ' branches, dispositions and queue combos as the other path.
            FillComboSqlOledbUsersInfLocal("select SlsmId,SlsmN,Nm from dtAgScty25100", 1, OledbConnEvviTix3, 0)


            ' Branches are ordered by code here. On the other path, order is whatever the stored
            ' procedure returns.
            clsClassData.Fill2ComboSqlOledb(Me.cmbOrderBranch, Me.cmbcmbOrderBranchID, "rxnm", "rxcd", _
            "ALL", "ALL", "select rxcd,rxnm,locno,liccde,pwdcde,ph,id from dtIvWhse15111 order by rxcd", 2, OledbConnEvviTix3, 0)

            ' Same paired-index sync as the stored-procedure branch.
            If cmbOrderBranch.Items.Count > 0 Then
                cmbOrderBranch.SelectedIndex = 0
                cmbcmbOrderBranchID.SelectedIndex = cmbOrderBranch.SelectedIndex
            End If

            clsClassData.FillComboSqlOledb(Me.cmbDisposition, "sttus", _
           "select prfle,sttus from dtCfstts35108", 1, OledbConnEvviTix3, 0)


            FillComboSqlOledbQueueInfLocal("select * from dtAcaMnu55101 order by MnuNm", 1, OledbConnEvviTix3, 0)


            clsClassData.FillComboSqlOledb(Me.cmbQueueStatistics, "MnuNm", _
            "select * from dtAcaMnu55101 order by MnuNm", 1, OledbConnEvviTix3, 0)

            clsClassData.FillComboSqlOledb(Me.cmbSecondQueue, "MnuNm", _
            "select * from dtAcaMnu55101 order by MnuNm", 1, OledbConnEvviTix3, 0)

            clsClassData.FillComboSqlOledb(Me.cmbCPInf11CustomerComplian, "dsc", _
           "select * from dtSoCmpl20510 ", 1, OledbConnEvviTix3, 0)

        End If

        ' Items.Add appends, so "ALL" comes after any rows already loaded. Its index is therefore
        ' found by text rather than assumed to be zero.
        Me.cmbUserFilter.Items.Add("ALL")
        Me.cmbUserIDFilter.Items.Add("ALL")

        Me.cmbUserFilter.SelectedIndex = BuscarIndiceCombo(Me.cmbUserFilter, "ALL")

        Me.cmbQueueQV.Items.Add("ALL")
        Me.cmbQueueQV.SelectedIndex = BuscarIndiceCombo(Me.cmbQueueQV, "ALL")

        ' The ID filter combos get an "ALL" entry but no selection. Only the name combos are
        ' positioned.
        Me.cmbUserIDFilterQV.Items.Add("ALL")
        Me.cmbSupervIDFilterQV.Items.Add("ALL")
        Me.cmbUserFilterQV.Items.Add("ALL")
        Me.cmbSupervFilterQV.Items.Add("ALL")

        Me.cmbUserFilterQV.SelectedIndex = BuscarIndiceCombo(Me.cmbUserFilterQV, "ALL")
        Me.cmbSupervFilterQV.SelectedIndex = BuscarIndiceCombo(Me.cmbSupervFilterQV, "ALL")

        Me.cmbUserIDFilterQO.Items.Add("ALL")
        Me.cmbUserFilterQO.Items.Add("ALL")
        Me.cmbUserFilterQO.SelectedIndex = BuscarIndiceCombo(Me.cmbUserFilterQO, "ALL")

        ' These fixed dispositions are appended after any loaded from dtCfstts35108, so both sets
        ' appear in the list.
        Me.cmbDisposition.Items.Add("HANG UP")
        Me.cmbDisposition.Items.Add("CUSTOMER HANG UP")
        Me.cmbDisposition.Items.Add("CONNECTED")
        Me.cmbDisposition.Items.Add("REJECTED")
        Me.cmbDisposition.Items.Add("MISSED CALL")
        Me.cmbDisposition.SelectedIndex = BuscarIndiceCombo(Me.cmbDisposition, "ALL")

        Me.cmbQueueList.Items.Add("ALL")
        Me.cmbQueueList.SelectedIndex = BuscarIndiceCombo(Me.cmbQueueList, "ALL")

        Me.cmbUserFilterQ.Items.Add("ALL")
        Me.cmbUserIDFilterQ.Items.Add("ALL")

        Me.cmbUserFilterQ.SelectedIndex = BuscarIndiceCombo(Me.cmbUserFilterQ, "ALL")
        ' Index 0 is selected only when the queue list loaded at least one row, since on an
        ' empty combo it would throw and this code is outside any Try.
        If Me.cmbQueueStatistics.Items.Count > 0 Then Me.cmbQueueStatistics.SelectedIndex = 0

        ' The SIP diagnostic log gets one file per day, named logsip plus yyyyMMdd plus .log.
        gvstrTextMsgDiagnosticFileName = "logsip" & Now.ToString("yyyyMMdd") & ".log"

        varUseServer = 14

        varDialNumber = ""
        Dim bolFindlineopened As Boolean
        Dim longfirstlineopenedTochange As Long

        bolFindlineopened = False

        longfirstlineopenedTochange = -1

        ' Dialing, hang-up, hold, transfer and three-way controls all start disabled, and every
        ' line picture is switched off.
        Me.DialDirect.Enabled = False
        Me.cmdHangupCall.Enabled = False
        Me.cmdHold.Enabled = False
        Me.BnTransferDial.Enabled = False
        Me.BnThreeWay.Enabled = False

        Me.cmbNumberToDial.Enabled = False
        Me.fnSetoffAllPictLines()

        ' Marks program initialization as done in a shared global that other code can check.
        EvviTixVariables.m_vintCallCenterDExProgramInitialized = True

        ' The login timer starts last, so its ticks run only after all connections, settings and
        ' lists above are in place.
        Me.TimerLogin.Enabled = True

    End Sub

End Class
