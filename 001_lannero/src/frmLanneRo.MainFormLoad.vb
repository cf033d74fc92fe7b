' Prepares the main form when it first loads: it wires toolbar buttons, reads EvviTix.ini and the
' optional card and TDE INI files from the working directory into shared fields, opens the
' database connections, checks a server security file and an activation key, fills the combo
' boxes, and gives buttons rounded regions. Control runs straight down the method. Many steps sit
' in their own Try, so a failure shows a numbered message or is logged and loading goes on, while
' End stops the whole process. Later steps read what earlier ones set, so the order matters:
' connection strings before connections, settings before the license connection and the button
' captions that use them, key checks before InitVariables, and the login timer last.
Imports System.IO
Imports System.Data
Imports System.Data.SqlClient
Imports MySql
Imports MySql.Data
Imports MySql.Data.MySqlClient
Imports Microsoft.Win32
Imports System.Security.Cryptography
Imports System.Text
Imports Forms = System.Windows.Forms

Imports System.Drawing.Drawing2D

Partial Public Class frmLanneRo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Handles the form's own Load event, so it runs once per form instance, on the UI thread,
    ''' before the form is first shown. Each End below quits the whole process from inside this
    ''' handler.
    ''' </summary>
    Private Sub MainForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim strMacAddress As String
        ' A progress marker set at checkpoints. It is read back only in the #455591 message. Its
        ' values do not rise in order (28 follows 30, and 8 to 11 are each set twice), so it marks
        ' a spot only loosely.
        Dim IntLoadPlace As Integer
        ' The local variable shares its name with the IniFile type. Every EvviTix.ini read in this
        ' method goes through this one instance.
        Dim IniFile As IniFile
        Dim objclassdatacontrol As ClassDataControles

        ' Outside a fixed year and month window the program stops, but only when evvitix.dil exists
        ' in the current directory. Without that file this check never stops anything. End halts
        ' the process at once, without Dispose or Finalize and without the form's closing events.
        If Year(Now) < 2018 Or Year(Now) > 2018 Or (Year(Now) = 2018 And Month(Now) > 4) Then
            If System.IO.File.Exists(System.IO.Directory.GetCurrentDirectory & "\" & "evvitix.dil") Then
                MsgBox("Licensed expired")
                End
            End If
        End If
        ' Logged before any other work, so the failure log shows that Load was entered even if a
        ' later step ends the process.
        WriteLogFailedRunCallCenter("Load started.")
        Try
            ' A failure here only shows error #000201, and loading continues.
            fnCountSoundDevices()
        Catch ex As Exception
            MsgBox("Error #000201 " & Err.Description & ". Please contact your system manager.")
        End Try

        ' Each of the six blocks gives a toolbar button a Name, which ToolStripItemCollection uses
        ' as the key for its string indexer and Find. Each block then attaches the Click handler
        ' and adds the button to its own toolbar. The handlers are attached with AddHandler, so
        ' every further run of this code would attach one more handler to the same button.
        ToolStripButtonGnral.Name = "ToolStripButtonGnral"
        AddHandler ToolStripButtonGnral.Click, AddressOf ToolStripButtonGnral_Click
        ' Items.Add appends, so the button goes after any items the toolbar already holds.
        ctToolBarTelephony.Items.Add(ToolStripButtonGnral)

        ToolStripButtonBarOfertas.Name = "ToolStripButtonBarOfertas"
        AddHandler ToolStripButtonBarOfertas.Click, AddressOf ToolStripButtonBarOfertas_Click
        ctToolBarOfertas.Items.Add(ToolStripButtonBarOfertas)

        ToolStripButtonBarModifiers.Name = "ToolStripButtonBarModifiers"
        AddHandler ToolStripButtonBarModifiers.Click, AddressOf ToolStripButtonBarModifiers_Click
        ctToolBarModifiers.Items.Add(ToolStripButtonBarModifiers)

        ToolStripButtonToolBarGral4.Name = "ToolStripButtonToolBarGral4"
        AddHandler ToolStripButtonToolBarGral4.Click, AddressOf ToolStripButtonToolBarGral4_Click
        ctToolBarGral4.Items.Add(ToolStripButtonToolBarGral4)

        ToolStripButonToolBarGral6AllowedCond.Name = "ToolStripButonToolBarGral6AllowedCond"
        AddHandler ToolStripButonToolBarGral6AllowedCond.Click, AddressOf ToolStripButonToolBarGral6AllowedCond_Click
        ctToolBarGral6AllowedCond.Items.Add(ToolStripButonToolBarGral6AllowedCond)

        ToolStripButtonToolBarGral5.Name = "ToolStripButtonToolBarGral5"
        AddHandler ToolStripButtonToolBarGral5.Click, AddressOf ToolStripButtonToolBarGral5_Click
        ctToolBarGral5.Items.Add(ToolStripButtonToolBarGral5)

        ' Creates element 0 of each combo array, and elements 0 to 2 for the user-defined store
        ' combos. The arrays must already have at least these bounds. These lines are outside any
        ' Try, so an out-of-range index would end Load with an exception. The combos are not added
        ' to any Controls collection here, so they hold items and a selection but are never shown.
        vComboBranchLocationMerchantID(0) = New ComboBox
        vComboBranchLocationMerchantnO(0) = New ComboBox
        vComboBranchLocationMenuDef(0) = New ComboBox
        vComboBranchLocationMenuPrdID(0) = New ComboBox
        vComboDeliveryZoneTimeStart(0) = New ComboBox
        vComboDeliveryZoneTimeEnd(0) = New ComboBox
        vComboDeliveryZoneEnabledTime(0) = New ComboBox
        vComboOrderTypeUniqueID(0) = New ComboBox
        vComboBranchLocationMenuCompanyID(0) = New ComboBox
        vComboDeliveryZoneUniqueID(0) = New ComboBox
        vComboStoreLocationUniqueID(0) = New ComboBox
        vComboStoreLocationGeoCode(0) = New ComboBox
        vComboStoreFutureOrder(0) = New ComboBox
        vComboStoreCustomSettingStoreAsApi(0) = New ComboBox
        vComboStoreCustomTaxPlan(0) = New ComboBox
        vComboStoreCustomUserDef(0) = New ComboBox
        vComboStoreCustomUserDef(1) = New ComboBox
        vComboStoreCustomUserDef(2) = New ComboBox

        ' Two standalone text boxes, created the same way and likewise not placed on the form
        ' here.
        vTextBoxASMemberID = New TextBox
        vTextBoxMemberLastTokenNo = New TextBox

        ' Reset before the INI object exists. Later checkpoints overwrite it as the reads go on.
        IntLoadPlace = 0
        ' The path comes from the process working directory, not from the executable's folder.
        ' Every EvviTix.ini lookup below therefore depends on how the program was started: a
        ' shortcut with another working directory reads another file, or none.
        IniFile = New IniFile(System.IO.Directory.GetCurrentDirectory & "\" & "EvviTix.ini")

        ' Stamped before any database or license work, so it holds the time Load began.
        varFirstTimeLoginDialerStartTime = Now
        Try
            WriteLogFailedRunCallCenter("Init file evvitix started.")
            ' The database type steers later branches. Type 1 requires the server security file,
            ' runs the MAC and key checks, and fills combos through the stored-procedure helper.
            ' Any other value skips those checks and uses the OleDb fills. Non-numeric text makes
            ' CInt throw; that shows #101080 and leaves the field at its previous value.
            EvviTixVariables.m_gvintWorkingDatabaseType_SQLServer_Access = CInt(IniFile.GetString("EvviTixInit", "databaseconnectiontype", "0"))

        Catch ex As Exception
            MsgBox("Error #101080," & Err.Description & ". Please contact your system manager.")
        End Try


        ' A shared helper, used below for the two side INI files and for the OleDb combo fills.
        objclassdatacontrol = New ClassDataControles
        ' Everything from here to the UpdateHostMacAddress call is inside one outer Try. An
        ' exception that no inner block catches goes to Logfile.txt and skips the rest of this
        ' block, including the security and key checks, and loading then resumes at InitVariables.
        ' End is not an exception: it stops the process without reaching the handler.
        Try
            IntLoadPlace = 1


            WriteLogFailedRunCallCenter("Going to load path.")
            ' vLoadRuta supplies the data root. Later the root is cut to its drive prefix and used
            ' as the start of the daily call folder path, with no separator added.
            varRutaDatos = vLoadRuta()


            ' An empty data path ends the process at once, before any connection is opened.
            If varRutaDatos = "" Then

                End

            End If

            Try
                WriteLogFailedRunCallCenter("Load path done.")

                ' Runs before the two connection calls below, which pass the working and cloud DSN
                ' name, user and password fields.
                SetConnectionString()

                WriteLogFailedRunCallCenter("Set connection string done.")

            Catch ex As Exception
                MsgBox("Error #000203 " & Err.Description & ". Please contact your system manager.")
            End Try


            Try
                ' Both connections share one Try. If the first open throws, the second is never
                ' attempted, and #000204 is the only sign of it.
                StartConEvviTixOdbc(m_gvSTRWorkingDatabase_SQLServer_DSNname, m_gvSTRWorkingDatabase_SQLServer_DSNuid, m_gvSTRWorkingDatabase_SQLServer_DSNpwd)
                StartConEvviTixOnlineMSA(m_gvSTRDBCloudDatabase_SQLServer_DSNname, m_gvSTRDBCloudDatabase_SQLServer_DSNuid, m_gvSTRDBCloudDatabase_SQLServer_DSNpwd)

                m_gvSTRCompanyDBCloudDatabase_SQLServer_DSNname = m_gvSTRDBCloudDatabase_SQLServer_DSNname.Trim

                m_gvSTRDBCloudDatabase_SQLServer_DSNuid = m_gvSTRCompanyDBCloudDatabase_SQLServer_DSNuid.Trim

                m_gvSTRDBCloudDatabase_SQLServer_DSNpwd = m_gvSTRCompanyDBCloudDatabase_SQLServer_DSNpwd.Trim

            Catch ex As Exception
                MsgBox("Error #000204 " & Err.Description & ". Please contact your system manager.")
            End Try

            Try
                ' TDE mode depends only on whether the file exists. Windows file names ignore
                ' case, so OBLAVOExtde.ini and ccdextde.ini name the same file. If any of the three
                ' reads fails, the enabled flag is not set in this pass.
                If System.IO.File.Exists(System.IO.Directory.GetCurrentDirectory & "\" & "OBLAVOExtde.ini") = True Then
                    mstrSQLODBCDSNTDE = objclassdatacontrol.GetSeccionINICCDX("CCDEXDSN", CurDir$ & "\" & "ccdextde.ini")
                    mstrDatabaseUIDTDE = objclassdatacontrol.GetSeccionINICCDX("CCDEXDBUID", CurDir$ & "\" & "ccdextde.ini")
                    mstrDatabasePWDTDE = objclassdatacontrol.GetSeccionINICCDX("CCDEXDBPWD", CurDir$ & "\" & "ccdextde.ini")
                    ' Set only after all three reads have returned, so a True flag means the three
                    ' TDE fields were filled in this pass.
                    mvboolTDEEnabled = True
                Else
                    mvboolTDEEnabled = False
                End If
            Catch ex As Exception
                MsgBox("Error #000205 " & Err.Description & ". Please contact your system manager.")
            End Try

            Try
                ' The presence of cardnet.ini switches the card interface. When the file is there,
                ' its five keys are read in order. When it is absent, only the enabled flag is
                ' cleared, and the server, port, path and timeout fields keep their previous
                ' values.
                If System.IO.File.Exists(System.IO.Directory.GetCurrentDirectory.Trim & "\" & "cardnet.ini") = True Then
                    ' The flag is set before the other four reads. If a later conversion throws,
                    ' for example CInt on the port, the interface is left enabled with only the
                    ' earlier fields updated, and #000206 is shown. CBool accepts True or False in
                    ' any letter case, and numeric text, where 0 gives False and any other number
                    ' gives True.
                    mvboolInterfaceTCPIPCreditCardEnabled = CBool(objclassdatacontrol.GetSeccionINICCDX("EnabledTCPIPPayment", System.IO.Directory.GetCurrentDirectory.Trim & "\" & "cardnet.ini"))
                    mvstrInterfaceTCPIPServerCreditCard = CStr(objclassdatacontrol.GetSeccionINICCDX("TCPIPPaymentServer", System.IO.Directory.GetCurrentDirectory.Trim & "\" & "cardnet.ini"))
                    ' CInt rounds fractional text to the nearest integer, with ties going to the
                    ' even one, so 443.5 becomes 444. Text that is not a number throws.
                    mvintInterfaceTCPIPPortCreditCard = CInt(objclassdatacontrol.GetSeccionINICCDX("TCPIPPaymentPort", System.IO.Directory.GetCurrentDirectory.Trim & "\" & "cardnet.ini"))
                    ECRiCrdCardPaymentPathRunning = CStr(objclassdatacontrol.GetSeccionINICCDX("ECRIDefaultPath", System.IO.Directory.GetCurrentDirectory.Trim & "\" & "cardnet.ini"))
                    ' The timeout is the last key read. If only this read fails, every other card
                    ' setting has already been updated.
                    ECRiCrdCardPaymentTimerTimeout = CInt(objclassdatacontrol.GetSeccionINICCDX("ECRITimeout", System.IO.Directory.GetCurrentDirectory.Trim & "\" & "cardnet.ini"))
                Else
                    mvboolInterfaceTCPIPCreditCardEnabled = False
                End If
            Catch ex As Exception
                MsgBox("Error #000206 " & Err.Description & ". Please contact your system manager.")
            End Try

            Try
                WriteLogFailedRunCallCenter("Odbc Connection started.")

                ' Columns.Add takes the header text and a width in pixels. The line number column
                ' comes first, then the status.
                ListViewLineStatus.Columns.Add("Line No.", 76)
                ListViewLineStatus.Columns.Add("Status", 140)

                WriteLogFailedRunCallCenter("List view initialized.")
            Catch ex As Exception
                MsgBox("Error #000207 " & Err.Description & ". Please contact your system manager.")
            End Try

            ' Set unconditionally; no INI key controls it.
            m_vboolAcdRoutingActive = True

            IntLoadPlace = 8

            ' This block reads the EvviTix.ini settings. Up to the DuplicaPizzaFree read,
            ' conversions are not guarded one by one. A value that CBool or CInt rejects,
            ' including an empty string, jumps to the #000208 handler. Every later setting in the
            ' block is then left unread and keeps whatever value it held before Load.
            Try
                IntLoadPlace = 9
                ' The third argument is the default passed to GetString. CBool turns the text True
                ' or False, in any case, into the flag.
                m_vboolInitParameterVariableUpdateCustomerAddress = CBool(IniFile.GetString("MapSettings", "UpdateAddress", "False"))
                m_vboolInitParameterVariableNavigateCustomerAddress = CBool(IniFile.GetString("MapSettings", "MapCustomerAddress", "False"))
                m_vboolInitParameterVariableNavigateDeliveryZoneAddress = CBool(IniFile.GetString("MapSettings", "MapDeliveryZoneAddress", ""))

                IntLoadPlace = 10
                ' The queue login flag and the POS interface settings that follow come from the
                ' GlobalSettings section. The URL and path values are kept as text without any
                ' check.
                m_vboolInitParameterVariableEnabledQueueLogin = CBool(IniFile.GetString("GlobalSettings", "EnabledQueueLogin", "False"))
                ' The default passed here is True, unlike the neighbouring flags.
                m_gvBoolAlohaPOSSyreRioOnlineInterface = CBool(IniFile.GetString("GlobalSettings", "EnabledPOSOnlineInterface", "True"))
                m_gvBoolAlohaPOSSyreRioOnlineInterfaceSendByWebservices = CBool(IniFile.GetString("GlobalSettings", "EnabledPOSWebServicesConnection", "False"))
                m_gvstrAlohaPOSSyreRioOnlineInterfaceUrlWebServices = CStr(IniFile.GetString("GlobalSettings", "APOSWebServicesAddress", ""))

                IntLoadPlace = 11
                m_gvstrAlohaPOSSyreRioOnlineInterfaceXmlPath = CStr(IniFile.GetString("GlobalSettings", "APOSInterfaceXmlPath", ""))
                m_gvstrAlohaPOSSyreRioOnlineInterfaceWsOrderPath = CStr(IniFile.GetString("GlobalSettings", "POSInterfaceWsOrderPath", ""))
                m_gvboolEnabledUpdatedAgentStatusLiveMonitoring = CBool(IniFile.GetString("GlobalSettings", "UpdatedAgentStatusLive", "False"))
                m_vboolInitParameterVariableNavigateLocationAddress = CBool(IniFile.GetString("GlobalSettings", "MapBranchAddress", "False"))

                IntLoadPlace = 12
                ' Forced off; no key is read for it.
                m_gvboolEnabledUpdatedAgentIdleStatusLiveMonitoring = False

                m_vboolInitParameterVariableNavigateLocationCustomerDisplayAddress = CBool(IniFile.GetString("GlobalSettings", "MapBranchAddressOnDisplay", "False"))

                IntLoadPlace = 13
                ' An integer switch, 0 by default. Non-numeric text makes CInt throw and ends the
                ' block.
                m_gvintWorkingStoreProc_SQLServer_Enabled = CInt(IniFile.GetString("SQLParameters", "StoredProcedures", "0"))

                ' The tax exception switch and the order-type text it refers to. The text is
                ' stored exactly as read.
                m_vgApplyTaxExceptionByOrderTypeEnabled = CBool(IniFile.GetString("GeneralSettings", "ApplyTaxException", "False"))
                m_vgApplyTaxExceptionByOrderType = CStr(IniFile.GetString("GeneralSettings", "TaxExceptionType", ""))
                m_gvintSendCreditCardInformationPOSOnline = CInt(IniFile.GetString("GeneralSettings", "SendTenderInfoToPOS", "0"))

                IntLoadPlace = 14
                m_gvintLoadEvviTixWsPOSClient = CInt(IniFile.GetString("GeneralSettings", "LoadEvviTixWsPOSClient", "0"))


                ' Three integers for caller ID truncation: a switch, a length and a type, each 0
                ' by default.
                m_gvintEnabledTruncateCallerIDinfo = CInt(IniFile.GetString("GeneralSettings", "EnabledTruncateCallerIDinfo", "0"))
                m_gvintLenghtTruncateCallerIDinfo = CInt(IniFile.GetString("GeneralSettings", "LengthCallerIDinfoToBeTruncated", "0"))
                m_gvintTruncateTypeCallerIDinfo = CInt(IniFile.GetString("GeneralSettings", "CallerIDTypeToBeTruncated", "0"))
                m_gvintUpdateAnswerDurationCallStation = CInt(IniFile.GetString("GeneralSettings", "UpdateAnswerDurationCallStation", "0"))

                m_gvstrItemIntegrationMenuPriceFromListorMenu = CInt(IniFile.GetString("GeneralSettings", "SelectItemPriceFromMenu", "0"))

                IntLoadPlace = 17

                m_gvstrCategoryTypeItemsToAdd = CInt(IniFile.GetString("GeneralSettings", "CategoryTypeToBeAdded", "0"))


                ' The interface number read here decides several later steps in this method. With
                ' 4, the web sub-option flag and web interface 9, the MySQL connection opens. 0, 1
                ' and 2 set the two note buttons. 3 can disable the tax-ID check box. 1 labels the
                ' change button Charge. The default is 2.
                m_gvintPOSOnlineInterfaceInUse = CInt(IniFile.GetString("GlobalSettings", "IDPOSInterfaceInUse", "2"))
                ' A second copy of the number as read, kept apart from the working field.
                m_gvintPOSOnlineInterfaceInUse_backup = m_gvintPOSOnlineInterfaceInUse

                m_gvintPixelPointPOSCashPaymentMethod = CInt(IniFile.GetString("GeneralSettings", "IDPOSCashPaymentMethod", "0"))

                ' The pre-sale, sale and timeout authorization values. The sale value also seeds
                ' the selected authorization type a few lines below.
                m_gvintPixelPointPOSAuthorizationTypePreSales = CInt(IniFile.GetString("GeneralSettings", "IDPOSPreAuthorization", "0"))
                m_gvintPixelPointPOSAuthorizationTypeSales = CInt(IniFile.GetString("GeneralSettings", "IDPOSSalesAuthorization", "0"))
                m_gvintPixelPointPOSPaymentAuthorizationTimeOut = CInt(IniFile.GetString("GeneralSettings", "IDPOSAuthorizationTimeOut", "0"))

                IntLoadPlace = 19
                ' Both queue timers are Long values with 800 as the default passed in. CLng
                ' accepts numbers beyond the Integer range.
                m_gvlngTimerCounterToExpireRegister = CLng(IniFile.GetString("QueueSettings", "TimerCounterToExpireRegister", "800"))
                m_gvlngTimerCounterToKeepAlive = CLng(IniFile.GetString("QueueSettings", "TimerCounterToKeepAlive", "800"))
                ' The selected authorization type starts as the sales type read above, so those
                ' reads must stay ahead of this line.
                m_gvintPixelPointPOSSelectedAuthorizationType = m_gvintPixelPointPOSAuthorizationTypeSales

                ' The raw CreditCardLink string, which may hold two links separated by a comma.
                m_gvstrSelectedPaymentMethodCreditCardTypeLinkPOSOnline = IniFile.GetString("PIXELPOINT", "CreditCardLink", "0")

                IntLoadPlace = 20

                ' InStr with binary comparison returns the 1-based position of the first comma, or
                ' 0 when there is none. When a comma is present, Split returns at least two
                ' elements, so both indexes exist: 5,7 gives 5 and 7, and 5, gives 5 and an empty
                ' string. The test trims the text but Split does not, so spaces around the comma
                ' stay in the elements.
                If InStr(m_gvstrSelectedPaymentMethodCreditCardTypeLinkPOSOnline.Trim, ",", CompareMethod.Binary) > 0 Then
                    Try
                        ' A limit of -1 keeps every piece; only the first two are used.
                        m_ArraystrSelectedPaymentMethodCreditCardTypeLinkPOSOnline = Split(m_gvstrSelectedPaymentMethodCreditCardTypeLinkPOSOnline, ",", -1)
                        m_gvstrPixelPaymentMethodCreditCardTypeLinkPOSOnline = m_ArraystrSelectedPaymentMethodCreditCardTypeLinkPOSOnline(0)
                        m_gvstrAmexPaymentMethodCreditCardTypeLinkPOSOnline = m_ArraystrSelectedPaymentMethodCreditCardTypeLinkPOSOnline(1)
                    Catch ex As Exception
                        MsgBox("Error #455591 " & Err.Description & ". Please contact your system manager. " & CStr(IntLoadPlace))
                    End Try
                Else
                    ' Without a comma, the whole string becomes the first link and the second link
                    ' is fixed to the text 4.
                    m_gvstrPixelPaymentMethodCreditCardTypeLinkPOSOnline = m_gvstrSelectedPaymentMethodCreditCardTypeLinkPOSOnline
                    m_gvstrAmexPaymentMethodCreditCardTypeLinkPOSOnline = CStr(4)
                End If

                IntLoadPlace = 21
                vgboolPDTransferToRemoteTypeFromWebBrowserLoadDialogBox = 0

                mintposoutgoingTimer = 5

                m_vstrDefaulCitySelected = IniFile.GetString("GeneralSettings", "CityDefaultSelected", "Doral")

                ' Sales type codes for delivery and take-out, with numeric defaults passed to
                ' GetString. CInt throws on non-numeric text and ends the block.
                v_gintPixelFiscalSalesTypeDelivery = CInt(IniFile.GetString("PIXELPOINT", "SalesTypeDelivery", "1003"))
                v_gintPixelFiscalSalesTypeTakeOut = CInt(IniFile.GetString("PIXELPOINT", "SalesTypeTakeOut", "1005"))


                IntLoadPlace = 24
                ' Reads CreditCardLink again into the first link field. From here on that field
                ' holds the whole string, commas included, not the first element split off above.
                ' The second link keeps the value set above.
                m_gvstrPixelPaymentMethodCreditCardTypeLinkPOSOnline = IniFile.GetString("PIXELPOINT", "CreditCardLink", "0")
                m_gvstrPixelPaymentMethodCashTypeLinkPOSOnline = IniFile.GetString("PIXELPOINT", "CashLink", "1")

                IntLoadPlace = 26
                ' Zeroed first, so if CInt on the next line throws, the field is left at 0 rather
                ' than at an older value.
                m_gvintDisableOutBoundStatusonDialer = 0
                m_gvintDisableOutBoundStatusonDialer = CInt(IniFile.GetString("PIXELPOINT", "DisableOutBound", "0"))
                ' The campaign name is kept as read. The OleDb branch further down trims it and
                ' places it in a query string.
                gvarDialerCampaignSelected = IniFile.GetString("PIXELPOINT", "DialerCampaign", "")
                ' The default passed is 36000. The matching counter, varTimeCountForLogoffTimer,
                ' is reset to 0 after the security checks.
                varTimeTotalForLogoffTimer = CLng(IniFile.GetString("PIXELPOINT", "LogoffTimerTotal", "36000"))

                ' Preset to 0 for the same reason: a CBool failure on the next line jumps out with
                ' the field at 0. True maps to 1, and False maps to 0.
                m_gvintAutoUnholdLineWhenlineclosed = 0
                If CBool(IniFile.GetString("PIXELPOINT", "UnholdLineWhenHangup", "False")) = True Then
                    m_gvintAutoUnholdLineWhenlineclosed = 1
                Else
                    m_gvintAutoUnholdLineWhenlineclosed = 0
                End If

                ' From here most reads have their own Try, so one bad value does not stop the
                ' rest. This read and the NCFCommentId read have an empty Catch, which leaves the
                ' field at its prior value. The other reads reset the field to an empty string or
                ' to their default.
                Try
                    m_gvstrPixelRNCCommentCode = IniFile.GetString("PIXELPOINT", "RncCommentId", "")
                Catch ex As Exception
                End Try

                Try
                    ' GeneralCommentId is read here and read again further down into the hot
                    ' comment field, so both fields get the same text.
                    m_gvstrPixelCustomCommentCode = IniFile.GetString("PIXELPOINT", "GeneralCommentId", "")
                Catch ex As Exception
                    m_gvstrPixelCustomCommentCode = ""
                End Try

                Try
                    ' Eight fixed-amount comment ids, each reset to an empty string if its read
                    ' throws.
                    m_gvstrPixelCustomFixedAmountCommentId1 = IniFile.GetString("PIXELPOINT", "FixedAmountCommentId1", "")
                Catch ex As Exception
                    m_gvstrPixelCustomFixedAmountCommentId1 = ""
                End Try

                Try
                    m_gvstrPixelCustomFixedAmountCommentId2 = IniFile.GetString("PIXELPOINT", "FixedAmountCommentId2", "")
                Catch ex As Exception
                    m_gvstrPixelCustomFixedAmountCommentId2 = ""
                End Try

                Try
                    m_gvstrPixelCustomFixedAmountCommentId3 = IniFile.GetString("PIXELPOINT", "FixedAmountCommentId3", "")
                Catch ex As Exception
                    m_gvstrPixelCustomFixedAmountCommentId3 = ""
                End Try

                Try
                    m_gvstrPixelCustomFixedAmountCommentId4 = IniFile.GetString("PIXELPOINT", "FixedAmountCommentId4", "")
                Catch ex As Exception
                    m_gvstrPixelCustomFixedAmountCommentId4 = ""
                End Try

                Try
                    m_gvstrPixelCustomFixedAmountCommentId5 = IniFile.GetString("PIXELPOINT", "FixedAmountCommentId5", "")
                Catch ex As Exception
                    m_gvstrPixelCustomFixedAmountCommentId5 = ""
                End Try

                Try
                    m_gvstrPixelCustomFixedAmountCommentId6 = IniFile.GetString("PIXELPOINT", "FixedAmountCommentId6", "")
                Catch ex As Exception
                    m_gvstrPixelCustomFixedAmountCommentId6 = ""
                End Try

                Try
                    m_gvstrPixelCustomFixedAmountCommentId7 = IniFile.GetString("PIXELPOINT", "FixedAmountCommentId7", "")
                Catch ex As Exception
                    m_gvstrPixelCustomFixedAmountCommentId7 = ""
                End Try

                Try
                    m_gvstrPixelCustomFixedAmountCommentId8 = IniFile.GetString("PIXELPOINT", "FixedAmountCommentId8", "")
                Catch ex As Exception
                    m_gvstrPixelCustomFixedAmountCommentId8 = ""
                End Try

                Try
                    m_gvstrPixelNCFTypeCommentCode = IniFile.GetString("PIXELPOINT", "NCFCommentId", "")
                Catch ex As Exception
                End Try

                Try
                    m_gvstrGeneralApprovalItemNumber = IniFile.GetString("PIXELPOINT", "AprovalNoItemId", "")
                Catch ex As Exception
                    m_gvstrGeneralApprovalItemNumber = ""
                End Try

                ' This read has no Try of its own. A failure here goes to the #000208 handler and
                ' skips everything after it in the block.
                m_gvstrPixelItemDuplicaPixelFree = IniFile.GetString("PIXELPOINT", "DuplicaPizzaFree", "")

                IntLoadPlace = 30


                ' Four change-for codes. Each becomes the Tag of a change button, and also its
                ' caption, when the change options are shown.
                Try
                    m_gvstrPixelBarCommentChangeForParam1 = IniFile.GetString("POSSettings", "ChangeForParameter1", "")
                Catch ex As Exception
                    m_gvstrPixelBarCommentChangeForParam1 = ""
                End Try

                Try
                    m_gvstrPixelBarCommentChangeForParam2 = IniFile.GetString("POSSettings", "ChangeForParameter2", "")
                Catch ex As Exception
                    m_gvstrPixelBarCommentChangeForParam2 = ""
                End Try

                Try
                    m_gvstrPixelBarCommentChangeForParam3 = IniFile.GetString("POSSettings", "ChangeForParameter3", "")
                Catch ex As Exception
                    m_gvstrPixelBarCommentChangeForParam3 = ""
                End Try

                Try
                    m_gvstrPixelBarCommentChangeForParam4 = IniFile.GetString("POSSettings", "ChangeForParameter4", "")
                Catch ex As Exception
                    m_gvstrPixelBarCommentChangeForParam4 = ""
                End Try




                ' Four kitchen comment codes, applied to the four kitchen menu buttons in the same
                ' way as the change-for codes.
                Try
                    m_gvstrPixelCodeKitchenCommentId1 = IniFile.GetString("POSSettings", "KitchenCommentId1", "")
                Catch ex As Exception
                    m_gvstrPixelCodeKitchenCommentId1 = ""
                End Try

                IntLoadPlace = 28
                Try
                    m_gvstrPixelCodeKitchenCommentId2 = IniFile.GetString("POSSettings", "KitchenCommentId2", "")
                Catch ex As Exception
                    m_gvstrPixelCodeKitchenCommentId2 = ""
                End Try

                Try
                    m_gvstrPixelCodeKitchenCommentId3 = IniFile.GetString("POSSettings", "KitchenCommentId3", "")
                Catch ex As Exception
                    m_gvstrPixelCodeKitchenCommentId3 = ""
                End Try

                Try
                    m_gvstrPixelCodeKitchenCommentId4 = IniFile.GetString("POSSettings", "KitchenCommentId4", "")
                Catch ex As Exception
                    m_gvstrPixelCodeKitchenCommentId4 = ""
                End Try

                ' Category codes that FindItemNameInfo2 later turns into captions for the comment
                ' buttons.
                Try
                    m_gvstrPixelCustomKitchenCommentCode = IniFile.GetString("PIXELPOINT", "KitchenCommentId", "")
                Catch ex As Exception
                    m_gvstrPixelCustomKitchenCommentCode = ""
                End Try

                Try
                    m_gvstrPixelCustomPizzaCommentCode = IniFile.GetString("PIXELPOINT", "PizzaCommentId", "")
                Catch ex As Exception
                    m_gvstrPixelCustomPizzaCommentCode = ""
                End Try

                Try
                    m_gvstrPixelCustomBarCommentCode = IniFile.GetString("PIXELPOINT", "BarCommentId", "")
                Catch ex As Exception
                    m_gvstrPixelCustomBarCommentCode = ""
                End Try

                Try
                    m_gvstrPixelCustomhotCommentCode = IniFile.GetString("PIXELPOINT", "GeneralCommentId", "")
                Catch ex As Exception
                    m_gvstrPixelCustomhotCommentCode = ""
                End Try

                Try
                    m_gvboolEnabledPixelPOSCustomNotes = CBool(IniFile.GetString("PIXELPOINT", "EnabledPixelPOSCustomNotes", "False"))
                Catch ex As Exception
                    m_gvboolEnabledPixelPOSCustomNotes = False
                End Try


                Try
                    m_gvstrPixelCustom5CommentCode = IniFile.GetString("PIXELPOINT", "CustomCommentId5", "")
                Catch ex As Exception
                    m_gvstrPixelCustom5CommentCode = ""
                End Try

                Try
                    m_gvstrPixelCustom6CommentCode = IniFile.GetString("PIXELPOINT", "CustomCommentId6", "")
                Catch ex As Exception
                    m_gvstrPixelCustom6CommentCode = ""
                End Try

                Try
                    m_gvstrPixelCustom7CommentCode = IniFile.GetString("PIXELPOINT", "CustomCommentId7", "")
                Catch ex As Exception
                    m_gvstrPixelCustom7CommentCode = ""
                End Try

                Try
                    m_gvstrPixelCustom8CommentCode = IniFile.GetString("PIXELPOINT", "CustomCommentId8", "")
                Catch ex As Exception
                    m_gvstrPixelCustom8CommentCode = ""
                End Try

                ' Set to 1 unconditionally.
                m_gvintCampaignAgentWrapupTimeForCallType = 1


                Try
                    m_vboolEnabledCompanyID = CBool(IniFile.GetString("GeneralSettings", "EnabledCompanyID", "False"))
                Catch ex As Exception
                    m_vboolEnabledCompanyID = False
                End Try


                Try
                    ' Two separate switches for placing orders, one for the cloud database and one
                    ' for the online server. Each falls back to False on its own.
                    vgboolConnectionPlaceOrderOnlineEnabled = CBool(IniFile.GetString("GeneralSettings", "EnabledPlaceOrderCloudDB", "False"))
                Catch ex As Exception
                    vgboolConnectionPlaceOrderOnlineEnabled = False
                End Try

                Try
                    vgboolConnectionPlaceOrderServerOnline = CBool(IniFile.GetString("GeneralSettings", "EnabledPlaceOrderServerOnline", "False"))
                Catch ex As Exception
                    vgboolConnectionPlaceOrderServerOnline = False
                End Try

                Try
                    ' The default passed is -1, and -1 is also the fallback when the value is not
                    ' an integer.
                    vintSelectedDefaultCpnyID = CInt(IniFile.GetString("GeneralSettings", "DefaultCompanyID", "-1"))
                Catch ex As Exception
                    vintSelectedDefaultCpnyID = -1
                End Try


                ' The call company starts equal to the default company, so this line must follow
                ' the read above.
                vintSelectedCallCpnyID = vintSelectedDefaultCpnyID

                Try
                    ' Price type 2 by default, and 2 again on failure.
                    v_gintPixelProductPriceType = CInt(IniFile.GetString("PIXELPOINT", "ProductDefaultPrice", "2"))
                Catch ex As Exception
                    v_gintPixelProductPriceType = 2
                End Try

                Try
                    _vintEnabledStationDefaultPrice = CInt(IniFile.GetString("PIXELPOINT", "EnabledStationDefaultPrice", "0"))
                Catch ex As Exception
                    _vintEnabledStationDefaultPrice = 0
                End Try

                Try
                    ' Station 7 is both the default passed in and the fallback.
                    _vintPOSStationDefaultInuse = CInt(IniFile.GetString("GeneralSettings", "DefaultPOSStation", "7"))
                Catch ex As Exception
                    _vintPOSStationDefaultInuse = 7
                End Try

                Try
                    ' The menu and store filter switches are read independently, so any mix of
                    ' company and store filtering can be configured.
                    _vboolEnabledMenuFilterByCompany = CBool(IniFile.GetString("GeneralSettings", "EnabledMenuFilterByCompany", "False"))
                Catch ex As Exception
                    _vboolEnabledMenuFilterByCompany = False
                End Try

                Try
                    m_gvboolEnabledStoreFilterByCompany = CBool(IniFile.GetString("GeneralSettings", "EnabledStoreFilterByCompany", "False"))
                Catch ex As Exception
                    m_gvboolEnabledStoreFilterByCompany = False
                End Try

                Try
                    _vboolEnabledMenuFilterByStore = CBool(IniFile.GetString("GeneralSettings", "EnabledMenuFilterByStore", "False"))
                Catch ex As Exception
                    _vboolEnabledMenuFilterByStore = False
                End Try

                Try
                    _vboolEnabledMultiMenuProducts = CBool(IniFile.GetString("GeneralSettings", "EnabledMultiMenuProducts", "False"))
                Catch ex As Exception
                    _vboolEnabledMultiMenuProducts = False
                End Try


                Try
                    ' Kept as text, 109 and 110 by default. No numeric conversion is done, so any
                    ' text is accepted.
                    m_gSalesDefaultGroupNum = IniFile.GetString("PIXELPOINT", "SalesDefaultGroupNum", "109")
                Catch ex As Exception
                    m_gSalesDefaultGroupNum = "109"
                End Try

                Try
                    m_gSalesSpecialGroupNum = IniFile.GetString("PIXELPOINT", "SalesSpecialGroupNum", "110")
                Catch ex As Exception
                    m_gSalesSpecialGroupNum = "110"
                End Try

                Try
                    m_vboolEnabledMemberGroupNumber = CBool(IniFile.GetString("PIXELPOINT", "EnabledMemberGroupNumber", "False"))
                Catch ex As Exception
                    m_vboolEnabledMemberGroupNumber = False
                End Try

                Try
                    ' Separate switches for the local and the cloud database.
                    m_vboolEnabledSQLAzureDbLocal = CBool(IniFile.GetString("GeneralSettings", "EnabledSQLAzureDbLocal", "False"))
                Catch ex As Exception
                    m_vboolEnabledSQLAzureDbLocal = False
                End Try

                Try
                    m_vboolEnabledSQLAzureDbCloud = CBool(IniFile.GetString("GeneralSettings", "EnabledSQLAzureDbCloud", "False"))
                Catch ex As Exception
                    m_vboolEnabledSQLAzureDbCloud = False
                End Try

                Try
                    m_vboolEnabledSendCondimentAsItems = CBool(IniFile.GetString("GeneralSettings", "EnabledSendCondimentAsItems", "False"))
                Catch ex As Exception
                    m_vboolEnabledSendCondimentAsItems = False
                End Try

                Try
                    m_vstrDefaultCashPaymentMethod = CStr(IniFile.GetString("GlobalSettings", "DefaultCashPaymentMethod", "CASH"))
                Catch ex As Exception
                    m_vstrDefaultCashPaymentMethod = "CASH"
                End Try

                Try
                    ' Three label texts, with the defaults With, No and Extra, each of which is
                    ' also its fallback.
                    vstrDefaultLabelWithItem = CStr(IniFile.GetString("PIXELPOINT", "DefaultLabelWithItem", "With"))
                Catch ex As Exception
                    vstrDefaultLabelWithItem = "With"
                End Try

                Try
                    vstrDefaultLabelNoItem = CStr(IniFile.GetString("PIXELPOINT", "DefaultLabelNoItem", "No"))
                Catch ex As Exception
                    vstrDefaultLabelNoItem = "No"
                End Try

                Try
                    vstrDefaultLabelExtraItem = CStr(IniFile.GetString("PIXELPOINT", "DefaultLabelExtraItem", "Extra"))
                Catch ex As Exception
                    vstrDefaultLabelExtraItem = "Extra"
                End Try

                Try
                    ' True is both the default passed in and the fallback.
                    m_vboolDiscountBasedOnNetAmount = CBool(IniFile.GetString("PIXELPOINT", "DiscountBasedOnTotal", "True"))
                Catch ex As Exception
                    m_vboolDiscountBasedOnNetAmount = True
                End Try

                Try
                    vboolShowRelatedContactPhonesOnNew = CBool(IniFile.GetString("PIXELPOINT", "EnabledAskToRelateNewPhone", "True"))
                Catch ex As Exception
                    vboolShowRelatedContactPhonesOnNew = True
                End Try

                Try
                    ' A missing key gives True through the default passed in. A value CBool cannot
                    ' read gives False, because the fallback differs from the default.
                    m_vboolEnabledChildItemsGroup = CBool(IniFile.GetString("POSSETTINGS", "EnabledChildItemsGroup", "True"))
                Catch ex As Exception
                    m_vboolEnabledChildItemsGroup = False
                End Try

                Try
                    ' An integer, 0 by default. CInt rounds text such as 2.5 to 2, with ties going
                    ' to the even number.
                    _vintMonthToAlertCustomerUpdateData = CInt(IniFile.GetString("POSSETTINGS", "MonthToRememberUpdateCustomerData", "0"))
                Catch ex As Exception
                    _vintMonthToAlertCustomerUpdateData = 0
                End Try

                Try
                    M_vboolEnabledGoogleAddressAutoComplete = CBool(IniFile.GetString("GeneralSettings", "EnabledGoogleAddressAutoComplete", "False"))
                Catch ex As Exception
                    M_vboolEnabledGoogleAddressAutoComplete = False
                End Try

                Try
                    ' A culture-style language tag, en-us unless the key sets another.
                    m_vstrGoogleAddressAutoCompleteLanguage = CStr(IniFile.GetString("GeneralSettings", "GoogleAddressAutoCompleteLanguage", "en-us"))
                Catch ex As Exception
                    m_vstrGoogleAddressAutoCompleteLanguage = "en-us"
                End Try

                Try
                    ' The posting addresses and credentials for delivery are plain strings. Each
                    ' falls back to an empty string, and none is checked here.
                    m_vstrDeliveryRDPostUrl = CStr(IniFile.GetString("GeneralSettings", "DeliveryRDCreateOrderPostUrl", ""))
                Catch ex As Exception
                    m_vstrDeliveryRDPostUrl = ""
                End Try

                Try
                    m_vstrDeliveryRDCreateUserCltPostUrl = CStr(IniFile.GetString("GeneralSettings", "DeliveryRDCreateUserCltPostUrl", ""))
                Catch ex As Exception
                    m_vstrDeliveryRDCreateUserCltPostUrl = ""
                End Try

                Try
                    m_vstrDeliveryRDPostDomainURL = CStr(IniFile.GetString("GeneralSettings", "DeliveryRDPostDomainURL", ""))
                Catch ex As Exception
                    m_vstrDeliveryRDPostDomainURL = ""
                End Try

                Try
                    m_vstrDeliveryRDPostDomainQueryURL = CStr(IniFile.GetString("GeneralSettings", "DeliveryRDPostDomainQueryURL", ""))
                Catch ex As Exception
                    m_vstrDeliveryRDPostDomainQueryURL = ""
                End Try

                Try
                    m_vstrDeiveryRDPostCredentialUser = CStr(IniFile.GetString("GeneralSettings", "DeiveryRDPostCredentialUser", ""))
                Catch ex As Exception
                    m_vstrDeiveryRDPostCredentialUser = ""
                End Try

                Try
                    m_vstrDeiveryRDPostCredentialPwd = CStr(IniFile.GetString("GeneralSettings", "DeiveryRDPostCredentialPwd", ""))
                Catch ex As Exception
                    m_vstrDeiveryRDPostCredentialPwd = ""
                End Try


                Try
                    ' The same fixed address is both the default passed in and the fallback.
                    m_vstrWebOrderIntegrationURL = CStr(IniFile.GetString("GeneralSettings", "WebOrderingIntegrationPostUrl", "http://orders.example/api/c2k/members/purchases/orders"))
                Catch ex As Exception
                    m_vstrWebOrderIntegrationURL = "http://orders.example/api/c2k/members/purchases/orders"
                End Try

                Try
                    ' The token, user id and password for web order integration are read as plain
                    ' text from the INI file.
                    m_vstrWebOrderIntegrationUserToken = CStr(IniFile.GetString("GeneralSettings", "WebOrderIntegrationUserToken", ""))
                Catch ex As Exception
                    m_vstrWebOrderIntegrationUserToken = ""
                End Try

                Try
                    m_vstrWebOrderIntegrationUserID = CStr(IniFile.GetString("GeneralSettings", "WebOrderIntegrationUserID", ""))
                Catch ex As Exception
                    m_vstrWebOrderIntegrationUserID = ""
                End Try

                Try
                    m_vstrWebOrderIntegrationUserPWD = CStr(IniFile.GetString("GeneralSettings", "WebOrderIntegrationUserPWD", ""))
                Catch ex As Exception
                    m_vstrWebOrderIntegrationUserPWD = ""
                End Try

                Try
                    ' The port is kept as text; no conversion or range check is done here.
                    m_vstrWebOrderIntegrationPort = CStr(IniFile.GetString("GeneralSettings", "WebOrderIntegrationPort", ""))
                Catch ex As Exception
                    m_vstrWebOrderIntegrationPort = ""
                End Try

                Try
                    m_vboolEnabledOrdersOnHold = CBool(IniFile.GetString("GlobalSettings", "EnabledOrdersOnHold", "False"))
                Catch ex As Exception
                    m_vboolEnabledOrdersOnHold = False
                End Try


                Try
                    vboolEnabledChangeBranchOrdered = CBool(IniFile.GetString("GeneralSettings", "EnabledChangeBranchOrdered", "False"))
                Catch ex As Exception
                    vboolEnabledChangeBranchOrdered = False
                End Try


                Try
                    'Ini File mvboolEnabledPriceMinimunExceptionByOrderType
                    mvboolEnabledPriceMinimunExceptionByOrderType = CBool(IniFile.GetString("GlobalSettings", "EnabledPriceMinimunExceptionByOrderType", "False"))
                Catch ex As Exception
                    mvboolEnabledPriceMinimunExceptionByOrderType = False
                End Try

                Try
                    'Ini File mvStrPriceMinimunExceptionByOrderType
                    mvStrPriceMinimunExceptionByOrderType = CStr(IniFile.GetString("GlobalSettings", "PriceMinimunExceptionByOrderType", ""))
                Catch ex As Exception
                    mvStrPriceMinimunExceptionByOrderType = ""
                End Try

                Try
                    'Ini File mvintDefaultOrderMode
                    mvintDefaultOrderMode = CInt(IniFile.GetString("GlobalSettings", "DefaultOrderMode", "-1"))
                Catch ex As Exception
                    mvintDefaultOrderMode = -1
                End Try

                Try
                    ' These three values open the license connection further down. A failing read
                    ' falls back to the working database DSN name. The blank check below does the
                    ' same for an empty result, which the empty default gives, so a missing key
                    ' ends up with the working DSN name.
                    vstrKeyValodbcDSN = CStr(IniFile.GetString("KODBC", "Dsn", ""))
                Catch ex As Exception
                    vstrKeyValodbcDSN = m_gvSTRWorkingDatabase_SQLServer_DSNname.Trim
                End Try
                ' Trim makes a value made only of spaces count as blank.
                If vstrKeyValodbcDSN.Trim = "" Then
                    vstrKeyValodbcDSN = m_gvSTRWorkingDatabase_SQLServer_DSNname.Trim
                End If

                Try
                    ' The user id gets the same fallback to the working database value.
                    vstrKeyValodbcUID = CStr(IniFile.GetString("KODBC", "Uid", ""))
                Catch ex As Exception
                    vstrKeyValodbcUID = m_gvSTRWorkingDatabase_SQLServer_DSNuid.Trim
                End Try
                If vstrKeyValodbcUID.Trim = "" Then
                    vstrKeyValodbcUID = m_gvSTRWorkingDatabase_SQLServer_DSNuid.Trim
                End If

                Try
                    ' The password gets the same fallback.
                    vstrKeyValodbcPWD = CStr(IniFile.GetString("KODBC", "Pwd", ""))
                Catch ex As Exception
                    vstrKeyValodbcPWD = m_gvSTRWorkingDatabase_SQLServer_DSNpwd.Trim
                End Try
                If vstrKeyValodbcPWD.Trim = "" Then
                    vstrKeyValodbcPWD = m_gvSTRWorkingDatabase_SQLServer_DSNpwd.Trim
                End If

                ' The outer Try only matters if an inner Catch itself throws. Then both
                ' web-printer flags are cleared, and the URL, user, password and port keep
                ' whatever they held.
                Try
                    Try
                        m_vboolEnabledWebOrderPrinter = CBool(IniFile.GetString("WEBPRINTER", "EnabledWebOrderPrinter", "False"))
                    Catch ex As Exception
                        m_vboolEnabledWebOrderPrinter = False
                    End Try

                    Try
                        m_vboolEnabledOnlyWebPrinterResponse = CBool(IniFile.GetString("WEBPRINTER", "EnabledOnlyWebPrinterResponse", "False"))
                    Catch ex As Exception
                        m_vboolEnabledOnlyWebPrinterResponse = False
                    End Try

                    Try
                        ' The web printer address, user, password and port are all text, each
                        ' blank on failure.
                        m_vstrWebPrinterURL = CStr(IniFile.GetString("WEBPRINTER", "WebPrinterURL", ""))
                    Catch ex As Exception
                        m_vstrWebPrinterURL = ""
                    End Try

                    Try
                        m_vstrWebPrinterUserID = CStr(IniFile.GetString("WEBPRINTER", "WebPrinterUserID", ""))
                    Catch ex As Exception
                        m_vstrWebPrinterUserID = ""
                    End Try

                    Try
                        m_vstrWebPrinterUserPWD = CStr(IniFile.GetString("WEBPRINTER", "WebPrinterUserPWD", ""))
                    Catch ex As Exception
                        m_vstrWebPrinterUserPWD = ""
                    End Try

                    Try
                        m_vstrWebPrinterPort = CStr(IniFile.GetString("WEBPRINTER", "WebPrinterPort", ""))
                    Catch ex As Exception
                        m_vstrWebPrinterPort = ""
                    End Try

                Catch ex As Exception
                    m_vboolEnabledOnlyWebPrinterResponse = False
                    m_vboolEnabledWebOrderPrinter = False
                End Try


                Try
                    ' The maps base address has the same fixed value as its default and its
                    ' fallback.
                    m_vstrGoogleMapsDefaultAddress = CStr(IniFile.GetString("MapSettings", "GoogleMapsDefaultAddress", "https://maps.googleapis.com"))
                Catch ex As Exception
                    m_vstrGoogleMapsDefaultAddress = "https://maps.googleapis.com"
                End Try

                Try
                    ' False is the default passed in but True is the fallback, so a missing key
                    ' turns the flag off and an unreadable value turns it on. The next two flags
                    ' behave the same way, while the extended-phone flag falls back to False.
                    vboolPolicyEnabledDisplayClientDeliveryZone = CBooL(IniFile.GetString("C2KPOLICY", "EnabledDisplayClientDeliveryZone", "False"))
                Catch ex As Exception
                    vboolPolicyEnabledDisplayClientDeliveryZone = True
                End Try

                Try
                    vboolPolicyEnabledDisplayClientLastOrderType = CBooL(IniFile.GetString("C2KPOLICY", "EnabledDisplayClientLastOrderType", "False"))
                Catch ex As Exception
                    vboolPolicyEnabledDisplayClientLastOrderType = True
                End Try

                Try
                    vboolPolicyEnabledDisplayClientThirdAddress = CBooL(IniFile.GetString("C2KPOLICY", "EnabledDisplayClientThirdAddress", "False"))
                Catch ex As Exception
                    vboolPolicyEnabledDisplayClientThirdAddress = True
                End Try

                Try
                    vboolPolicyEnabledDisplayExtendedContactPhone = CBooL(IniFile.GetString("C2KPOLICY", "EnabledDisplayExtendedContactPhone", "False"))
                Catch ex As Exception
                    vboolPolicyEnabledDisplayExtendedContactPhone = False
                End Try


                Try
                    ' 2 by default, and 2 again when CInt cannot read the value.
                    m_vintGeneralDecimalRoundingPoint = CInt(IniFile.GetString("C2KPOLICY", "DecimalRoundingPoint", "2"))
                Catch ex As Exception
                    m_vintGeneralDecimalRoundingPoint = 2
                End Try

                Try
                    ' From here to the custom amount reads, each flag in this section passes False
                    ' and falls back to False, so a missing key and an unreadable value give the
                    ' same result.
                    m_vBoolEnabledHalfHalfManualKeyBoard = CBool(IniFile.GetString("C2KPOLICY", "EnabledHalfManualKeyBoard", "False"))
                Catch ex As Exception
                    m_vBoolEnabledHalfHalfManualKeyBoard = False
                End Try

                Try
                    m_vstrHalfHalfDefaultItemKeyBoard = CStr(IniFile.GetString("C2KPOLICY", "DefaultHalfManualKeyBoard", ""))
                Catch ex As Exception
                    m_vstrHalfHalfDefaultItemKeyBoard = ""
                End Try

                Try
                    m_vboolEnabledeCreditCardGateWay = CBooL(IniFile.GetString("C2KPOLICY", "EnabledeCreditCardGateWay", "False"))
                Catch ex As Exception
                    m_vboolEnabledeCreditCardGateWay = False
                End Try

                Try
                    vboolPolicyEnabledUpdateSalesOrder = CBooL(IniFile.GetString("C2KPOLICY", "EnabledUpdateSalesOrder", "False"))
                Catch ex As Exception
                    vboolPolicyEnabledUpdateSalesOrder = False
                End Try

                Try
                    m_vboolPolicyEnabledForcedChoiceList = CBooL(IniFile.GetString("C2KPOLICY", "EnabledForcedChoiceList", "False"))
                Catch ex As Exception
                    m_vboolPolicyEnabledForcedChoiceList = False
                End Try

                Try
                    ' The mode is text, NEW unless the key sets another.
                    m_vstrPolicyDefaultSalesOrderMode = CStr(IniFile.GetString("C2KPOLICY", "DefaultSalesOrderMode", "NEW"))
                Catch ex As Exception
                    m_vstrPolicyDefaultSalesOrderMode = "NEW"
                End Try

                Try
                    m_vboolPolicyEnabledSubPosOptionWebIntegreation = CBooL(IniFile.GetString("C2KPOLICY", "EnabledSubPosOptionWebIntegreation", "False"))
                Catch ex As Exception
                    m_vboolPolicyEnabledSubPosOptionWebIntegreation = False
                End Try

                Try
                    m_vboolPolicyEnabledAlwaysAskForFutureOrderMode = CBooL(IniFile.GetString("C2KPOLICY", "EnabledAlwaysAskForFutureOrderMode", "False"))
                Catch ex As Exception
                    m_vboolPolicyEnabledAlwaysAskForFutureOrderMode = False
                End Try

                Try
                    ' Web interface 9 by default. Together with interface 4 and the sub-option
                    ' flag, it decides whether the MySQL connection opens below.
                    m_gvintPolicyWebIPOSOnlineInterfaceInUse = CInt(IniFile.GetString("C2KPOLICY", "WebIPOSOnlineInterfaceInUse", "9"))
                Catch ex As Exception
                    m_gvintPolicyWebIPOSOnlineInterfaceInUse = 9
                End Try

                Try
                    m_gvboolPolicyEnabledSimplePaymentMode = CBooL(IniFile.GetString("C2KPOLICY", "EnabledSimplePaymentMode", "False"))
                Catch ex As Exception
                    m_gvboolPolicyEnabledSimplePaymentMode = False
                End Try

                Try
                    ' Three separate payment gateway switches, for the process, for reading the
                    ' response and for a local address. Nothing here makes one depend on another.
                    m_gvboolPolicyEnabledBluePayPaymentProccess = CBooL(IniFile.GetString("C2KPOLICY", "EnabledBluePayPaymentProccess", "False"))
                Catch ex As Exception
                    m_gvboolPolicyEnabledBluePayPaymentProccess = False
                End Try

                Try
                    m_gvboolPolicyEnabledBluePayGetPaymentResponse = CBooL(IniFile.GetString("C2KPOLICY", "EnabledBluePayGetPaymentResponse", "False"))
                Catch ex As Exception
                    m_gvboolPolicyEnabledBluePayGetPaymentResponse = False
                End Try

                Try
                    m_vboolPolicyEnabledUseGeneralDiscount = CBooL(IniFile.GetString("C2KPOLICY", "EnabledUseGeneralDiscount", "False"))
                Catch ex As Exception
                    m_vboolPolicyEnabledUseGeneralDiscount = False
                End Try

                Try
                    ' The value passes through CInt, so fractions are rounded to the even
                    ' neighbour on a tie: 30.5 becomes 30 and 31.5 becomes 32. 30 is both the
                    ' default and the fallback.
                    vdblTakeoutReadyTime = CInt(IniFile.GetString("C2KPOLICY", "TakeoutReadyTime", "30"))
                Catch ex As Exception
                    vdblTakeoutReadyTime = 30
                End Try


                Try
                    m_gvboolPolicyDisableCashPayment = CBooL(IniFile.GetString("C2KPOLICY", "DisableCashPayment", "False"))
                Catch ex As Exception
                    m_gvboolPolicyDisableCashPayment = False
                End Try

                Try
                    m_gvboolPolicyEnabledApplyDeliveryChargesByOrderType = CBooL(IniFile.GetString("C2KPOLICY", "EnabledApplyDeliveryChargesByOrderType", "False"))
                Catch ex As Exception
                    m_gvboolPolicyEnabledApplyDeliveryChargesByOrderType = False
                End Try

                Try
                    ' The order types for delivery charges are kept as one string; nothing here
                    ' splits it.
                    m_gvstrPolicyDeliveryChargesOrderTypeToApply = CStr(IniFile.GetString("C2KPOLICY", "DeliveryChargesOrderTypeToApply", ""))
                Catch ex As Exception
                    m_gvstrPolicyDeliveryChargesOrderTypeToApply = ""
                End Try

                Try
                    m_gvboolPolicyEnabledApplyOrderTypeCharges = CBooL(IniFile.GetString("C2KPOLICY", "EnabledApplyOrderTypeCharges", "False"))
                Catch ex As Exception
                    m_gvboolPolicyEnabledApplyOrderTypeCharges = False
                End Try

                Try
                    m_gvboolPolicyEnabledApplyTaxByStore = CBooL(IniFile.GetString("C2KPOLICY", "EnabledApplyTaxByStore", "False"))
                Catch ex As Exception
                    m_gvboolPolicyEnabledApplyTaxByStore = False
                End Try

                Try
                    m_gvboolPolicyEnabledApplyStoreFilterByAgent = CBooL(IniFile.GetString("C2KPOLICY", "EnabledApplyStoreFilterByAgent", "False"))
                Catch ex As Exception
                    m_gvboolPolicyEnabledApplyStoreFilterByAgent = False
                End Try

                Try
                    m_gvboolPolicyEnabledUseBluePayLocalURL = CBooL(IniFile.GetString("C2KPOLICY", "EnabledUseBluePayLocalURL", "False"))
                Catch ex As Exception
                    m_gvboolPolicyEnabledUseBluePayLocalURL = False
                End Try

                Try
                    ' A failing read falls back to the current directory, while a missing key
                    ' gives the empty default. The two cases therefore differ.
                    m_vstrPolicyPromoCategoryPath = CStr(IniFile.GetString("C2KPOLICY", "PromoCategoryPath", ""))
                Catch ex As Exception
                    m_vstrPolicyPromoCategoryPath = System.IO.Directory.GetCurrentDirectory()
                End Try

                Try
                    m_gvboolPolicyEnabledFilterProductsByPages = CBooL(IniFile.GetString("C2KPOLICY", "EnabledFilterProductsByPages", "False"))
                Catch ex As Exception
                    m_gvboolPolicyEnabledFilterProductsByPages = False
                End Try


                Try
                    m_vboolPolicyEnabledDisplayTaxID = CBooL(IniFile.GetString("C2KPOLICY", "EnabledDisplayTaxID", "False"))
                Catch ex As Exception
                    m_vboolPolicyEnabledDisplayTaxID = False
                End Try

                Try
                    m_vboolPolicyEnabledShowPaymentChangeOptions = CBooL(IniFile.GetString("C2KPOLICY", "EnabledShowPaymentChangeOptions", "False"))
                Catch ex As Exception
                    m_vboolPolicyEnabledShowPaymentChangeOptions = False
                End Try

                Try
                    m_vboolPolicyEnabledShowPaymentChangeOptionsAsProduct = CBooL(IniFile.GetString("C2KPOLICY", "EnabledShowPaymentChangeOptionsAsProduct", "False"))
                Catch ex As Exception
                    m_vboolPolicyEnabledShowPaymentChangeOptionsAsProduct = False
                End Try

                Try
                    m_vboolPolicyEnabledShowPaymentCreditCardOptions = CBooL(IniFile.GetString("C2KPOLICY", "EnabledShowPaymentCreditCardOptions", "False"))
                Catch ex As Exception
                    m_vboolPolicyEnabledShowPaymentCreditCardOptions = False
                End Try

                Try
                    m_vboolPolicyEnabledShowPaymentCashOptions = CBooL(IniFile.GetString("C2KPOLICY", "EnabledShowPaymentCashOptions", "False"))
                Catch ex As Exception
                    m_vboolPolicyEnabledShowPaymentCashOptions = False
                End Try

                Try
                    m_vboolPolicyEnabledSendPaymentOptionAsProduct = CBooL(IniFile.GetString("C2KPOLICY", "EnabledSendPaymentOptionAsProduct", "False"))
                Catch ex As Exception
                    m_vboolPolicyEnabledSendPaymentOptionAsProduct = False
                End Try

                Try
                    m_vboolPolicyClientMicrosNewDefault = CBooL(IniFile.GetString("C2KPOLICY", "EnabledClientMicrosNewDefault", "False"))
                Catch ex As Exception
                    m_vboolPolicyClientMicrosNewDefault = False
                End Try

                Try
                    m_gvboolPolicyEnabledFixedPriceOnCustomNotes = CBooL(IniFile.GetString("C2KPOLICY", "EnabledFixedPriceOnCustomNotes", "False"))
                Catch ex As Exception
                    m_gvboolPolicyEnabledFixedPriceOnCustomNotes = False
                End Try


                Try
                    ' Eight integer request types for custom amounts, each 0 by default and 0 on
                    ' failure.
                    m_vintPolicyEnabledRequestTypeCustomAmount1 = CInt(IniFile.GetString("POSSettings", "EnabledRequestCustomAmount1", "0"))
                Catch ex As Exception
                    m_vintPolicyEnabledRequestTypeCustomAmount1 = 0
                End Try

                Try
                    m_vintPolicyEnabledRequestTypeCustomAmount2 = CInt(IniFile.GetString("POSSettings", "EnabledRequestCustomAmount2", "0"))
                Catch ex As Exception
                    m_vintPolicyEnabledRequestTypeCustomAmount2 = 0
                End Try

                Try
                    m_vintPolicyEnabledRequestTypeCustomAmount3 = CInt(IniFile.GetString("POSSettings", "EnabledRequestCustomAmount3", "0"))
                Catch ex As Exception
                    m_vintPolicyEnabledRequestTypeCustomAmount3 = 0
                End Try

                Try
                    m_vintPolicyEnabledRequestTypeCustomAmount4 = CInt(IniFile.GetString("POSSettings", "EnabledRequestCustomAmount4", "0"))
                Catch ex As Exception
                    m_vintPolicyEnabledRequestTypeCustomAmount4 = 0
                End Try

                Try
                    m_vintPolicyEnabledRequestTypeCustomAmount5 = CInt(IniFile.GetString("POSSettings", "EnabledRequestCustomAmount5", "0"))
                Catch ex As Exception
                    m_vintPolicyEnabledRequestTypeCustomAmount5 = 0
                End Try

                Try
                    m_vintPolicyEnabledRequestTypeCustomAmount6 = CInt(IniFile.GetString("POSSettings", "EnabledRequestCustomAmount6", "0"))
                Catch ex As Exception
                    m_vintPolicyEnabledRequestTypeCustomAmount6 = 0
                End Try

                Try
                    m_vintPolicyEnabledRequestTypeCustomAmount7 = CInt(IniFile.GetString("POSSettings", "EnabledRequestCustomAmount7", "0"))
                Catch ex As Exception
                    m_vintPolicyEnabledRequestTypeCustomAmount7 = 0
                End Try
                Try
                    m_vintPolicyEnabledRequestTypeCustomAmount8 = CInt(IniFile.GetString("POSSettings", "EnabledRequestCustomAmount8", "0"))
                Catch ex As Exception
                    m_vintPolicyEnabledRequestTypeCustomAmount8 = 0
                End Try

                Try
                    ' In this stretch each flag in the same section also passes False and falls
                    ' back to False.
                    m_gvboolEnabledMultiItemsCustomFixedNotes = CBooL(IniFile.GetString("C2KPOLICY", "EnabledMultiItemsCustomFixedNotes", "False"))
                Catch ex As Exception
                    m_gvboolEnabledMultiItemsCustomFixedNotes = False
                End Try

                Try
                    m_vboolPolicyEnabledAllowEditOrders = CBooL(IniFile.GetString("C2KPOLICY", "EnabledAllowEditOrders", "False"))
                Catch ex As Exception
                    m_vboolPolicyEnabledAllowEditOrders = False
                End Try

                Try
                    m_vboolPolicyEnabledBlockClosingOpenChoices = CBooL(IniFile.GetString("C2KPOLICY", "EnabledBlockClosingOpenChoices", "False"))
                Catch ex As Exception
                    m_vboolPolicyEnabledBlockClosingOpenChoices = False
                End Try

                Try
                    m_vboolPolicyEnabledFiscalDocuments = CBooL(IniFile.GetString("C2KPOLICY", "EnabledFiscalDocuments", "False"))
                Catch ex As Exception
                    m_vboolPolicyEnabledFiscalDocuments = False
                End Try

                Try
                    m_vboolPolicyDisableeCheckPaymentOption = CBooL(IniFile.GetString("C2KPOLICY", "DisableeCheckPaymentOption", "False"))
                Catch ex As Exception
                    m_vboolPolicyDisableeCheckPaymentOption = False
                End Try

                Try
                    m_vboolPolicyEnabledFiscalTaxFree = CBooL(IniFile.GetString("C2KPOLICY", "EnabledFiscalTaxFree", "False"))
                Catch ex As Exception
                    m_vboolPolicyEnabledFiscalTaxFree = False
                End Try

                Try
                    m_vboolPolicyEnabledSameDayFutureOrder = CBooL(IniFile.GetString("C2KPOLICY", "EnabledSameDayFutureOrder", "False"))
                Catch ex As Exception
                    m_vboolPolicyEnabledSameDayFutureOrder = False
                End Try

                Try
                    m_vboolPolicyEnabledItemDescriptionWordWrap = CBooL(IniFile.GetString("C2KPOLICY", "EnabledItemDescriptionWordWrap", "False"))
                Catch ex As Exception
                    m_vboolPolicyEnabledItemDescriptionWordWrap = False
                End Try

                Try
                    m_vboolPolicyEnabledSendPaymentMethodAsComment = CBooL(IniFile.GetString("C2KPOLICY", "EnabledSendPaymentMethodAsComment", "False"))
                Catch ex As Exception
                    m_vboolPolicyEnabledSendPaymentMethodAsComment = False
                End Try

                Try
                    m_vboolPolicyEnabledUserNameAsComment = CBooL(IniFile.GetString("C2KPOLICY", "EnabledUserNameAsComment", "False"))
                Catch ex As Exception
                    m_vboolPolicyEnabledUserNameAsComment = False
                End Try

                Try
                    m_gvboolPolicyEnabledPlayOutBoundRingTone = CBooL(IniFile.GetString("C2KPOLICY", "EnabledPlayOutBoundRingTone", "False"))
                Catch ex As Exception
                    m_gvboolPolicyEnabledPlayOutBoundRingTone = False
                End Try

                Try
                    ' Eight payment-method comment codes. When the card or cash options are on,
                    ' each non-empty code becomes a button Tag, and its caption through
                    ' FindItemNameInfo2.
                    m_vstrPolicyPaymentMethodComment = CStr(IniFile.GetString("POSSettings", "PaymentMethodComment", ""))
                Catch ex As Exception
                    m_vstrPolicyPaymentMethodComment = ""
                End Try

                Try
                    m_vstrPolicyPaymentMethodComment2 = CStr(IniFile.GetString("POSSettings", "PaymentMethodComment2", ""))
                Catch ex As Exception
                    m_vstrPolicyPaymentMethodComment2 = ""
                End Try

                Try
                    m_vstrPolicyPaymentMethodComment3 = CStr(IniFile.GetString("POSSettings", "PaymentMethodComment3", ""))
                Catch ex As Exception
                    m_vstrPolicyPaymentMethodComment3 = ""
                End Try

                Try
                    m_vstrPolicyPaymentMethodComment4 = CStr(IniFile.GetString("POSSettings", "PaymentMethodComment4", ""))
                Catch ex As Exception
                    m_vstrPolicyPaymentMethodComment4 = ""
                End Try

                Try
                    m_vstrPolicyPaymentMethodComment5 = CStr(IniFile.GetString("POSSettings", "PaymentMethodComment5", ""))
                Catch ex As Exception
                    m_vstrPolicyPaymentMethodComment5 = ""
                End Try

                Try
                    m_vstrPolicyPaymentMethodComment6 = CStr(IniFile.GetString("POSSettings", "PaymentMethodComment6", ""))
                Catch ex As Exception
                    m_vstrPolicyPaymentMethodComment6 = ""
                End Try

                Try
                    m_vstrPolicyPaymentMethodComment7 = CStr(IniFile.GetString("POSSettings", "PaymentMethodComment7", ""))
                Catch ex As Exception
                    m_vstrPolicyPaymentMethodComment7 = ""
                End Try

                Try
                    m_vstrPolicyPaymentMethodComment8 = CStr(IniFile.GetString("POSSettings", "PaymentMethodComment8", ""))
                Catch ex As Exception
                    m_vstrPolicyPaymentMethodComment8 = ""
                End Try

                Try
                    m_vstrPolicyUserDisplayNameComment = CStr(IniFile.GetString("POSSettings", "UserDisplayNameComment", ""))
                Catch ex As Exception
                    m_vstrPolicyUserDisplayNameComment = ""
                End Try

                Try
                    m_vboolPolicyEnabledAutoBringThirdPartyContactLookup = CBooL(IniFile.GetString("C2KPOLICY", "EnabledAutoBringThirdPartyContactLookup", "False"))
                Catch ex As Exception
                    m_vboolPolicyEnabledAutoBringThirdPartyContactLookup = False
                End Try

                Try
                    m_vboolPolicyEnabledBackupLogFileOnServer = CBooL(IniFile.GetString("C2KPOLICY", "EnabledBackupLogFileOnServer", "False"))
                Catch ex As Exception
                    m_vboolPolicyEnabledBackupLogFileOnServer = False
                End Try

                Try
                    ' The log backup count and hour are 90000 and 10 by default, and these are
                    ' also their fallbacks.
                    m_vintPolicyBackupLogFileTimerCount = CInt(IniFile.GetString("C2KPOLICY", "BackupLogFileTimerCount", "90000"))
                Catch ex As Exception
                    m_vintPolicyBackupLogFileTimerCount = 90000
                End Try

                Try
                    m_vintPolicyBackupLogFileTimeExactInHour = CInt(IniFile.GetString("C2KPOLICY", "BackupLogFileTimeExactInHour", "10"))
                Catch ex As Exception
                    m_vintPolicyBackupLogFileTimeExactInHour = 10
                End Try

                Try
                    m_vboolPolicyEnabledSendASOrderStatusEmailNotification = CBooL(IniFile.GetString("C2KPOLICY", "EnabledSendASOrderStatusEmailNotification", "False"))
                Catch ex As Exception
                    m_vboolPolicyEnabledSendASOrderStatusEmailNotification = False
                End Try

                Try
                    m_vboolPolicyEnabledC2kFutureOrderOnPixelPoint = CBooL(IniFile.GetString("C2KPOLICY", "EnabledC2kFutureOrderOnPixelPoint", "False"))
                Catch ex As Exception
                    m_vboolPolicyEnabledC2kFutureOrderOnPixelPoint = False
                End Try

                Try
                    m_vboolPolicyEnabledUseDefaultCityOnGoogleAutoComplete = CBooL(IniFile.GetString("C2KPOLICY", "EnabledUseDefaultCityOnGoogleAutoComplete", "False"))
                Catch ex As Exception
                    m_vboolPolicyEnabledUseDefaultCityOnGoogleAutoComplete = False
                End Try

                Try
                    ' Always empty; no key is read for it, so the Catch cannot change the result.
                    m_gvstrCompanyProfileConceptName = ""
                Catch ex As Exception
                    m_gvstrCompanyProfileConceptName = ""
                End Try

                Try
                    m_gvboolPolicyEnabledLicenseKeyAutoAuthorization = CBooL(IniFile.GetString("C2KPOLICY", "EnabledLicenseKeyAutoAuthorization", "False"))
                Catch ex As Exception
                    m_gvboolPolicyEnabledLicenseKeyAutoAuthorization = False
                End Try

            Catch ex As Exception
                ' Shown once for the whole settings block; the message does not say which key
                ' failed.
                MsgBox("Error #000208 " & Err.Description & ". Please contact your system manager.")

            End Try

            Try
                ' Opens the license connection with the KODBC values, or with the working DSN
                ' values they fell back to. A failure is swallowed without a message, and nothing
                ' here stops the MAC and key checks below from running.
                StartConEvviTixOnlineLicense(vstrKeyValodbcDSN.Trim, vstrKeyValodbcUID.Trim, vstrKeyValodbcPWD.Trim)
            Catch ex As Exception
            End Try

            ' And evaluates all three operands, unlike AndAlso. The MySQL credentials come from
            ' My.Settings, not from the INI file.
            If m_gvintPOSOnlineInterfaceInUse = 4 And m_vboolPolicyEnabledSubPosOptionWebIntegreation And m_gvintPolicyWebIPOSOnlineInterfaceInUse = 9 Then
                Try
                    ' Errors are swallowed, so a failed open leaves no trace here.
                    StartConEvviTixMysql(My.Settings.mySqlServerName.Trim, My.Settings.mySqlUserName.Trim, My.Settings.mySqlPassword.Trim, My.Settings.mySqldbName.Trim)
                Catch ex As Exception
                End Try
            End If


            Try
                WriteLogFilesCallCenter("Finding Id Language ")
                ' Sets the default language id before the security step. A failure shows #000209,
                ' and the field keeps its prior value.
                vgstrLanguageIdDefault = FindIdFieldValue("IdLngge")
                IntLoadPlace = 6
                WriteLogFilesCallCenter("Validating Authorization")

            Catch ex As Exception
                MsgBox("Error #000209 " & Err.Description & ". Please contact your system manager.")
            End Try

            IntLoadPlace = 8


            IntLoadPlace = 9
            Try
                ' The host name found here is stored with the MAC address at the end of the outer
                ' block and is written into the entry log near the end of Load.
                varStrStationHostNameMonitoring = FindHostName()

            Catch ex As Exception
                MsgBox("Error #000211 " & Err.Description & ". Please contact your system manager.")
            End Try


            IntLoadPlace = 10


            Try
                ' Keeps the first two characters of the data path, the drive part, so D:\Data\
                ' gives D:. A shorter path is returned whole.
                varDrivePathServer = Strings.Left(varRutaDatos, 2)
                WriteLogFilesCallCenter("Validating Security ")

            Catch ex As Exception
                MsgBox("Error #000212 " & Err.Description & ". Please contact your system manager.")
            End Try


            ' Starts False, so the check below treats the file as missing when the lookup or the
            ' existence test throws.
            Dim boolFileSecurityServer3 As Boolean
            Dim strSecurityFileName As String

            boolFileSecurityServer3 = False
            strSecurityFileName = ""

            Try
                ' The file name comes from FindIdFieldValue and is joined to the current
                ' directory. A blank name leaves a path ending in a backslash that names the
                ' directory itself, and File.Exists returns False for a directory.
                strSecurityFileName = FindIdFieldValue("srvlse")
                varFileSecurityServer3 = System.IO.Directory.GetCurrentDirectory() & "\" & strSecurityFileName.Trim
            Catch ex As Exception
                MsgBox("Error #000214 " & Err.Description & ". Please contact your system manager.")
            End Try
            Try
                ' File.Exists returns False, rather than throwing, for a missing file or a path it
                ' cannot check. Here only a Nothing path makes Trim throw.
                If Not System.IO.File.Exists(varFileSecurityServer3.Trim) Then
                    boolFileSecurityServer3 = False
                Else
                    boolFileSecurityServer3 = True
                End If
            Catch ex As Exception
                MsgBox("Error #000215 " & Err.Description & ". Please contact your system manager.")

            End Try

            IntLoadPlace = 11


            ' Only database type 1 demands the security file; other types skip this test. With
            ' type 1 and no file, a message is shown and the process ends.
            If m_gvintWorkingDatabaseType_SQLServer_Access = 1 AndAlso boolFileSecurityServer3 = False Then
                Try
                    WriteLogFailedRunCallCenter("Security Key Server File not found.")
                    System.IO.File.Exists("c:\windows\system32\evvitix.dil")
                    System.IO.File.Exists("c:\winnt\system32\evvitix.dil")
                Catch ex As Exception
                    MsgBox("Error #000217 " & Err.Description & ". Please contact your system manager.")
                End Try
                MsgBox("Server Security failed. Please contact your system manager.")
                End
            End If

            strMacAddress = ""
            ' The MAC text is passed to both checks, to SetActivationKey, and finally to
            ' UpdateHostMacAddress.
            strMacAddress = GetMacAddress()

            If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
                ' The activation form is needed when either test fails: the MAC is not verified,
                ' or the MAC is verified but its key is not. Only when both pass is the form
                ' skipped.
                If VerifyMacAddress(strMacAddress, sqlConncnConEvviTixOnlineLicense0) Then
                    If VerifyAuthorizationKey(strMacAddress, sqlConncnConEvviTixOnlineLicense0) Then
                        vboolShowAuthorizationKeyForm = False
                    Else
                        vboolShowAuthorizationKeyForm = True
                    End If
                Else
                    vboolShowAuthorizationKeyForm = True
                End If

                If vboolShowAuthorizationKeyForm Then
                    ' Cleared before the dialog, so Load continues only if the dialog sets it back
                    ' to True; a value left from earlier cannot let it pass.
                    m_gvBoolAutorizationKeyAllreadyActivated = False

                    SetActivationKey(strMacAddress, sqlConncnConEvviTixOnlineLicense0)
                    m_vgstrActivationKeyMacAddressSelected = strMacAddress
                    Dim frmActivationKeyloadingplace As New FrmActivationKey()

                    ' ShowDialog blocks Load and runs its own message loop until the dialog
                    ' closes, while the main form is still unshown.
                    frmActivationKeyloadingplace.ShowDialog()

                    ' If the dialog closed without activating, the process ends here.
                    If Not m_gvBoolAutorizationKeyAllreadyActivated Then
                        End
                    End If

                End If

                m_lstrActivationKeyMacAddressSelectedPreview = vgstrActivationKeyMacAddressSelected

            End If

            ' Runs for every database type, unlike the checks above, and passes the trimmed MAC
            ' and host name.
            UpdateHostMacAddress(strMacAddress.Trim, varStrStationHostNameMonitoring.Trim, sqlConncnConEvviTixOnlineLicense0)

        Catch ex As Exception
            ' Uncaught errors from the outer block go only to Logfile.txt in the current
            ' directory, with no message box, and loading continues.
            UpdateLog("Error 120001 " & ex.Message, CurDir.Trim & "\Logfile.txt")
        End Try

        ' Written even when the outer block failed, so this log line alone does not show that
        ' validation passed.
        WriteLogFilesCallCenter("Security Validation Done. ")


        ' InitVariables runs after the settings and security steps. The lines after it set several
        ' incoming-call, billing and logoff fields to fixed starting values.
        InitVariables()
        vboolPDIncomingcallWebBrowserLoadDialogBox = False
        vstrPDIncomingcallCallerIdWebBrowserLoadDialogBox = ""
        vboolPDIncomingcallDetectedDialogBoxLoaded = False

        vintTimerCounterSalesmanBilling = 0
        ' The billing counter starts at 0 with a total of 120.
        vintTimerTotalCountSalesmanBilling = 120

        vboolExitAuxPhoneRemoteFromDialogBox = False
        varTimeCountForLogoffTimer = 0
        ' The data path is used as a prefix with no separator added, so it must end in a
        ' backslash. D:\Data\ gives D:\Data\CallingNow\ followed by the date as a two-digit day,
        ' two-digit month and four-digit year, with no separators.
        vstrPathOnDialPhone = varRutaDatos & "CallingNow\" & Now.ToString("ddMMyyyy")

        ' The folder is created on the first load of each day. CreateDirectory also creates
        ' missing parent folders, and a failure is ignored without a message.
        If System.IO.Directory.Exists(vstrPathOnDialPhone) = False Then
            Try
                System.IO.Directory.CreateDirectory(vstrPathOnDialPhone)
            Catch ex As Exception
            End Try
        End If


        ' Type 1 fills the combos through one stored-procedure helper on sqlConncnConEvviTix. Any
        ' other type fills them one query at a time through the OleDb connection.
        If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then

            FillMultiplesCombosSqlSpLocal(sqlConncnConEvviTix, 0)


            ' Selects the first branch and moves the ID combo to the same index, which assumes
            ' both lists were filled in the same order. An ID combo with fewer items would throw
            ' here, outside any Try.
            If cmbOrderBranch.Items.Count > 0 Then
                cmbOrderBranch.SelectedIndex = 0
                cmbcmbOrderBranchID.SelectedIndex = cmbOrderBranch.SelectedIndex
            End If

            Try
                ' Same pairing for the company combos, but any error is swallowed.
                If cmbCompanySelected.Items.Count > 0 Then
                    cmbCompanySelected.SelectedIndex = 0
                    cmbCompanySelectedID.SelectedIndex = cmbCompanySelected.SelectedIndex
                End If
            Catch ex As Exception
            End Try

        Else
            ' Each OleDb fill passes the SQL text, a column setting and the OleDb connection. The
            ' branch helper fills both the name combo and the ID combo from one query.
            FillComboSqlOledbUsersInfLocal("select SlsmId,SlsmN,Nm from dtAgScty25100", 1, ModuloConexion.OledbConnEvviTix3, 0)

            objclassdatacontrol.Fill2ComboSqlOledb(cmbOrderBranch, cmbcmbOrderBranchID, "rxnm", "rxcd", "ALL", "ALL", "select rxcd,rxnm,locno,liccde,pwdcde,ph,id from dtIvWhse15111 order by rxcd", 2, ModuloConexion.OledbConnEvviTix3, 0)


            If cmbOrderBranch.Items.Count > 0 Then
                cmbOrderBranch.SelectedIndex = 0
                cmbcmbOrderBranchID.SelectedIndex = cmbOrderBranch.SelectedIndex
            End If

            Dim strSQLst As String

            strSQLst = "select a.prfle,a.sttus,a.sttusClor,b.cmpng from dtCfstts35108 a" & " inner join dtcfCmpg35100 b on a.prfle = b.prfle " & " where b.cmpng = '" & gvarDialerCampaignSelected.Trim & "' order by sttus"

            ' Only rows whose vwslsm column equals -1 fill the address combo.
            objclassdatacontrol.FilltstComboSqlOledb(cboAddress, "Url", "Select * from dtAgUrls25108 where vwslsm = -1 ", 1, ModuloConexion.OledbConnEvviTix3, 0)

            objclassdatacontrol.FillComboSqlOledb(cmbCityClient0, "nm", "select * from dtCrCty060203 ", 1, ModuloConexion.OledbConnEvviTix3, 0)

            objclassdatacontrol.FillComboSqlOledb(cmbCPInf11CustomerComplian, "dsc", "select * from dtSoCmpl20510 ", 1, ModuloConexion.OledbConnEvviTix3, 0)

        End If

        ' ALL is appended after the fills, so it is the last item, and BuscarIndiceCombo selects
        ' it.
        cmbUserFilter.Items.Add("ALL")
        cmbUserIDFilter.Items.Add("ALL")
        cmbUserFilter.SelectedIndex = BuscarIndiceCombo(cmbUserFilter, "ALL")

        ' Appending ALL and selecting it replaces the first branch chosen above. The branch ID
        ' combo gets no ALL item and keeps the index set above.
        cmbOrderBranch.Items.Add("ALL")
        cmbOrderBranch.SelectedIndex = BuscarIndiceCombo(cmbOrderBranch, "ALL")

        cmbUserIDFilterQV.Items.Add("ALL")
        cmbUserFilterQV.Items.Add("ALL")
        cmbUserFilterQV.SelectedIndex = BuscarIndiceCombo(cmbUserFilterQV, "ALL")

        cmbDisposition.Items.Add("REJECTED")
        cmbDisposition.Items.Add("MISSED CALL")
        'Init control monitoring dispositions
        cmbDisposition.SelectedIndex = BuscarIndiceCombo(cmbDisposition, "ALL")

        ' The queue list gets ALL appended here, after any items it already holds.
        cmbQueueList.Items.Add("ALL")
        cmbQueueList.SelectedIndex = BuscarIndiceCombo(cmbQueueList, "ALL")

        cmbUserFilterQ.Items.Add("ALL")
        cmbUserIDFilterQ.Items.Add("ALL")
        cmbUserFilterQ.SelectedIndex = BuscarIndiceCombo(cmbUserFilterQ, "ALL")

        ' Daily log file names: a prefix, then the date as a four-digit year, month and day, then
        ' .log, so each calendar day gets its own file.
        gvstrTextMsgDiagnosticFileName = "logsip" & Now.ToString("yyyyMMdd") & ".log"
        gvstrTextMsgLogEntryFileName = "LogEntry" & Now.ToString("yyyyMMdd") & ".log"

        IntLoadPlace = 14


        ' The call controls start disabled, and fnSetoffAllPictLines then resets the line
        ' pictures.
        DialDirect.Enabled = False

        cmdHangupCall.Enabled = False
        cmdHold.Enabled = False
        BnTransferDial.Enabled = False
        BnThreeWay.Enabled = False
        cmbNumberToDial.Enabled = False
        fnSetoffAllPictLines()

        ' Values other than 0, 1 and 2 leave both note buttons as the designer set them.
        Select Case m_gvintPOSOnlineInterfaceInUse
            Case 0
                tsbtnCustomNote.Visible = False
                tsbtnProductNote.Visible = True
            Case 1
                tsbtnCustomNote.Visible = True
                tsbtnProductNote.Visible = True
            Case 2
                tsbtnCustomNote.Visible = True
                tsbtnProductNote.Visible = False
        End Select


        ' The tax-ID check box is disabled only when the member group number is off and the
        ' interface is 3.
        If m_vboolEnabledMemberGroupNumber Then
            chkUseTaxID.Enabled = True
        Else
            If m_gvintPOSOnlineInterfaceInUse = 3 Then
                'Aloha option
                chkUseTaxID.Enabled = False
            Else
                chkUseTaxID.Enabled = True
            End If
        End If


        ' Only interface 1 labels the button Charge.
        If m_gvintPOSOnlineInterfaceInUse = 1 Then
            btnChangeFor.Text = "Charge"
        Else
            btnChangeFor.Text = "Change"
        End If


        ' Each address, payment and item field starts with gray hint text. Until it is replaced,
        ' Text holds the hint string itself, so code that reads these fields sees the hint, not an
        ' empty string.
        cmbAddressClient.ForeColor = Color.Gray
        cmbAddressClient.Text = TextBoxHintStreetL1

        txtAddressClient2.ForeColor = Color.Gray
        txtAddressClient2.Text = TextBoxHintStreetL2

        txtCustomerProfileInf64Addr3.ForeColor = Color.Gray
        txtCustomerProfileInf64Addr3.Text = TextBoxHintStreetL3

        txtAddressNo.ForeColor = Color.Gray
        txtAddressNo.Text = TextBoxHintStreetLNo

        cmbCityClient0.ForeColor = Color.Gray
        cmbCityClient0.Text = TextBoxHintCity

        txtCustomerProfileInf59State.ForeColor = Color.Gray
        txtCustomerProfileInf59State.Text = TextBoxHintState

        txtCustomerProfileInf58ZpCd.ForeColor = Color.Gray
        txtCustomerProfileInf58ZpCd.Text = TextBoxHintZip

        txtSelAprovalNo.ForeColor = Color.Gray
        txtSelAprovalNo.Text = TextBoxHintAproval

        txtSelCard.ForeColor = Color.Gray
        txtSelCard.Text = TextBoxHintCreditCard

        cmbCustomerType.ForeColor = Color.Gray
        cmbCustomerType.Text = TextBoxHintCustomerType

        txtDepartmentClient.ForeColor = Color.Gray
        txtDepartmentClient.Text = TextBoxHintDepartment

        txtClientExtension.ForeColor = Color.Gray
        txtClientExtension.Text = TextBoxHintExtension

        txtPrice.ForeColor = Color.Gray
        txtPrice.Text = TextBoxHintItemPrice

        txtDescription.ForeColor = Color.Gray
        txtDescription.Text = TextBoxHintItemDescription

        txtProductInfo.ForeColor = Color.Gray
        txtProductInfo.Text = TextBoxHintItemInfo
        ' Set before the grid and button setup below, so it is already True if any of those steps
        ' throws.
        m_vintCallCenterDExProgramInitialized = True

        Try
            ' Fixes the column order and turns off sorting, so rows stay in the order they were
            ' added. Rows alternate white and beige, and a click selects the whole row.
            grdShoppingCar.AllowUserToOrderColumns = False
            For Each column As DataGridViewColumn In grdShoppingCar.Columns
                column.SortMode = DataGridViewColumnSortMode.NotSortable
            Next
            grdShoppingCar.RowsDefaultCellStyle.BackColor = Color.White
            grdShoppingCar.AlternatingRowsDefaultCellStyle.BackColor = Color.Beige
            grdShoppingCar.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        Catch ex As Exception
        End Try

        ' Runs only when the change options are shown. With the as-product flag, each caption is
        ' looked up from its code through FindItemNameInfo2; without it, the caption is the code
        ' itself. In both cases the Tag holds the trimmed code, and an empty code blanks both the
        ' text and the Tag.
        If m_vboolPolicyEnabledShowPaymentChangeOptions Then
            If m_vboolPolicyEnabledShowPaymentChangeOptionsAsProduct Then
                If m_gvstrPixelBarCommentChangeForParam1.Trim <> "" Then
                    btnMenu45Cambio0PNotes.Text = FindItemNameInfo2(m_gvstrPixelBarCommentChangeForParam1.Trim)
                    btnMenu45Cambio0PNotes.Tag = m_gvstrPixelBarCommentChangeForParam1.Trim

                Else
                    btnMenu45Cambio0PNotes.Text = ""
                    btnMenu45Cambio0PNotes.Tag = ""
                End If

                If m_gvstrPixelBarCommentChangeForParam2.Trim <> "" Then
                    btnMenu45Cambio1PNotes.Text = FindItemNameInfo2(m_gvstrPixelBarCommentChangeForParam2.Trim)

                    btnMenu45Cambio1PNotes.Tag = m_gvstrPixelBarCommentChangeForParam2.Trim

                Else
                    btnMenu45Cambio1PNotes.Text = ""
                    btnMenu45Cambio1PNotes.Tag = ""
                End If

                If m_gvstrPixelBarCommentChangeForParam3.Trim <> "" Then
                    btnMenu46Cambio2PNotes.Text = FindItemNameInfo2(m_gvstrPixelBarCommentChangeForParam3.Trim)

                    btnMenu46Cambio2PNotes.Tag = m_gvstrPixelBarCommentChangeForParam3.Trim
                Else
                    btnMenu46Cambio2PNotes.Text = ""
                    btnMenu46Cambio2PNotes.Tag = ""
                End If

                If m_gvstrPixelBarCommentChangeForParam4.Trim <> "" Then
                    btnMenu47Cambio3PNotes.Text = FindItemNameInfo2(m_gvstrPixelBarCommentChangeForParam4.Trim)

                    btnMenu47Cambio3PNotes.Tag = m_gvstrPixelBarCommentChangeForParam4.Trim
                Else
                    btnMenu47Cambio3PNotes.Text = ""
                    btnMenu47Cambio3PNotes.Tag = ""
                End If


                'menu kitchen 

                If m_gvstrPixelCodeKitchenCommentId1.Trim <> "" Then
                    ' The four kitchen buttons follow the same pattern and are set only inside
                    ' this change-options branch. When that option is off, they keep their
                    ' designer captions.
                    btnMenu40KitchenPNotes.Text = FindItemNameInfo2(m_gvstrPixelCodeKitchenCommentId1.Trim)

                    btnMenu40KitchenPNotes.Tag = m_gvstrPixelCodeKitchenCommentId1.Trim
                Else
                    btnMenu40KitchenPNotes.Text = ""
                    btnMenu40KitchenPNotes.Tag = ""
                End If

                If m_gvstrPixelCodeKitchenCommentId2.Trim <> "" Then
                    btnMenu41BarPNotes.Text = FindItemNameInfo2(m_gvstrPixelCodeKitchenCommentId2.Trim)

                    btnMenu41BarPNotes.Tag = m_gvstrPixelCodeKitchenCommentId2.Trim
                Else
                    btnMenu41BarPNotes.Text = ""
                    btnMenu41BarPNotes.Tag = ""
                End If

                If m_gvstrPixelCodeKitchenCommentId3.Trim <> "" Then
                    btnMenu42PizzaPNotes.Text = FindItemNameInfo2(m_gvstrPixelCodeKitchenCommentId3.Trim)

                    btnMenu42PizzaPNotes.Tag = m_gvstrPixelCodeKitchenCommentId3.Trim

                Else
                    btnMenu42PizzaPNotes.Text = ""
                    btnMenu42PizzaPNotes.Tag = ""
                End If

                If m_gvstrPixelCodeKitchenCommentId4.Trim <> "" Then
                    btnMenu42PizzaPNotes4.Text = FindItemNameInfo2(m_gvstrPixelCodeKitchenCommentId4.Trim)

                    btnMenu42PizzaPNotes4.Tag = m_gvstrPixelCodeKitchenCommentId4.Trim
                Else
                    btnMenu42PizzaPNotes4.Text = ""
                    btnMenu42PizzaPNotes4.Tag = ""
                End If
            Else
                ' The same eight buttons, but each caption is the raw code, so no lookup runs.
                If m_gvstrPixelBarCommentChangeForParam1.Trim <> "" Then
                    btnMenu45Cambio0PNotes.Text = m_gvstrPixelBarCommentChangeForParam1.Trim
                    btnMenu45Cambio0PNotes.Tag = m_gvstrPixelBarCommentChangeForParam1.Trim
                Else
                    btnMenu45Cambio0PNotes.Text = ""
                    btnMenu45Cambio0PNotes.Tag = ""
                End If

                If m_gvstrPixelBarCommentChangeForParam2.Trim <> "" Then
                    btnMenu45Cambio1PNotes.Text = m_gvstrPixelBarCommentChangeForParam2.Trim
                    btnMenu45Cambio1PNotes.Tag = m_gvstrPixelBarCommentChangeForParam2.Trim
                Else
                    btnMenu45Cambio1PNotes.Text = ""
                    btnMenu45Cambio1PNotes.Tag = ""
                End If

                If m_gvstrPixelBarCommentChangeForParam3.Trim <> "" Then
                    btnMenu46Cambio2PNotes.Text = m_gvstrPixelBarCommentChangeForParam3.Trim
                    btnMenu46Cambio2PNotes.Tag = m_gvstrPixelBarCommentChangeForParam3.Trim
                Else
                    btnMenu46Cambio2PNotes.Text = ""
                    btnMenu46Cambio2PNotes.Tag = ""
                End If

                If m_gvstrPixelBarCommentChangeForParam4.Trim <> "" Then
                    btnMenu47Cambio3PNotes.Text = m_gvstrPixelBarCommentChangeForParam4.Trim
                    btnMenu47Cambio3PNotes.Tag = m_gvstrPixelBarCommentChangeForParam4.Trim
                Else
                    btnMenu47Cambio3PNotes.Text = ""
                    btnMenu47Cambio3PNotes.Tag = ""
                End If
                'menu kitchen 

                If m_gvstrPixelCodeKitchenCommentId1.Trim <> "" Then
                    btnMenu40KitchenPNotes.Text = m_gvstrPixelCodeKitchenCommentId1.Trim
                    btnMenu40KitchenPNotes.Tag = m_gvstrPixelCodeKitchenCommentId1.Trim
                Else
                    btnMenu40KitchenPNotes.Text = ""
                    btnMenu40KitchenPNotes.Tag = ""
                End If

                If m_gvstrPixelCodeKitchenCommentId2.Trim <> "" Then
                    btnMenu41BarPNotes.Text = m_gvstrPixelCodeKitchenCommentId2.Trim
                    btnMenu41BarPNotes.Tag = m_gvstrPixelCodeKitchenCommentId2.Trim
                Else
                    btnMenu41BarPNotes.Text = ""
                    btnMenu41BarPNotes.Tag = ""
                End If

                If m_gvstrPixelCodeKitchenCommentId3.Trim <> "" Then
                    btnMenu42PizzaPNotes.Text = m_gvstrPixelCodeKitchenCommentId3.Trim
                    btnMenu42PizzaPNotes.Tag = m_gvstrPixelCodeKitchenCommentId3.Trim
                Else
                    btnMenu42PizzaPNotes.Text = ""
                    btnMenu42PizzaPNotes.Tag = ""
                End If

                If m_gvstrPixelCodeKitchenCommentId4.Trim <> "" Then
                    btnMenu42PizzaPNotes4.Text = m_gvstrPixelCodeKitchenCommentId4.Trim
                    btnMenu42PizzaPNotes4.Tag = m_gvstrPixelCodeKitchenCommentId4.Trim
                Else
                    btnMenu42PizzaPNotes4.Text = ""
                    btnMenu42PizzaPNotes4.Tag = ""
                End If
            End If
        End If

        ' Either the card option or the cash option fills these eight buttons. Each caption comes
        ' from FindItemNameInfo2, and each Tag keeps the trimmed code.
        If m_vboolPolicyEnabledShowPaymentCreditCardOptions Or m_vboolPolicyEnabledShowPaymentCashOptions Then
            If m_vstrPolicyPaymentMethodComment.Trim <> "" Then
                btnCustomComments1.Text = FindItemNameInfo2(m_vstrPolicyPaymentMethodComment.Trim)

                btnCustomComments1.Tag = m_vstrPolicyPaymentMethodComment.Trim
            Else
                btnCustomComments1.Text = ""
                btnCustomComments1.Tag = ""
            End If

            If m_vstrPolicyPaymentMethodComment2.Trim <> "" Then
                btnCustomComments2.Text = FindItemNameInfo2(m_vstrPolicyPaymentMethodComment2.Trim)
                btnCustomComments2.Tag = m_vstrPolicyPaymentMethodComment2.Trim
            Else
                btnCustomComments2.Text = ""
                btnCustomComments2.Tag = ""
            End If

            If m_vstrPolicyPaymentMethodComment3.Trim <> "" Then
                btnCustomComments3.Text = FindItemNameInfo2(m_vstrPolicyPaymentMethodComment3.Trim)
                btnCustomComments3.Tag = m_vstrPolicyPaymentMethodComment3.Trim
            Else
                btnCustomComments3.Text = ""
                btnCustomComments3.Tag = ""
            End If

            If m_vstrPolicyPaymentMethodComment4.Trim <> "" Then
                btnCustomComments4.Text = FindItemNameInfo2(m_vstrPolicyPaymentMethodComment4.Trim)
                btnCustomComments4.Tag = m_vstrPolicyPaymentMethodComment4.Trim
            Else
                btnCustomComments4.Text = ""
                btnCustomComments4.Tag = ""
            End If

            If m_vstrPolicyPaymentMethodComment5.Trim <> "" Then
                btnCustomComments5.Text = FindItemNameInfo2(m_vstrPolicyPaymentMethodComment5.Trim)
                btnCustomComments5.Tag = m_vstrPolicyPaymentMethodComment5.Trim
            Else
                btnCustomComments5.Text = ""
                btnCustomComments5.Tag = ""
            End If

            If m_vstrPolicyPaymentMethodComment6.Trim <> "" Then
                btnCustomComments6.Text = FindItemNameInfo2(m_vstrPolicyPaymentMethodComment6.Trim)
                btnCustomComments6.Tag = m_vstrPolicyPaymentMethodComment6.Trim
            Else
                btnCustomComments6.Text = ""
                btnCustomComments6.Tag = ""
            End If

            If m_vstrPolicyPaymentMethodComment7.Trim <> "" Then
                btnCustomComments7.Text = FindItemNameInfo2(m_vstrPolicyPaymentMethodComment7.Trim)
                btnCustomComments7.Tag = m_vstrPolicyPaymentMethodComment7.Trim
            Else
                btnCustomComments7.Text = ""
                btnCustomComments7.Tag = ""
            End If

            If m_vstrPolicyPaymentMethodComment8.Trim <> "" Then
                btnCustomComments8.Text = FindItemNameInfo2(m_vstrPolicyPaymentMethodComment8.Trim)
                btnCustomComments8.Tag = m_vstrPolicyPaymentMethodComment8.Trim
            Else
                btnCustomComments8.Text = ""
                btnCustomComments8.Tag = ""
            End If

        End If

        Try
            ' A comment button keeps its designer text unless the lookup returns a non-empty name.
            ' All eight lookups share one Try, so an exception silently stops the rest.
            Dim strCategoryNameInfoDisplay As String = ""

            strCategoryNameInfoDisplay = FindItemNameInfo2(m_gvstrPixelCustomKitchenCommentCode.Trim)

            If strCategoryNameInfoDisplay.Trim <> "" Then
                btnKitchenComment.Text = strCategoryNameInfoDisplay.Trim
            End If

            strCategoryNameInfoDisplay = FindItemNameInfo2(m_gvstrPixelCustomPizzaCommentCode.Trim)

            If strCategoryNameInfoDisplay.Trim <> "" Then
                btnBarComment.Text = strCategoryNameInfoDisplay.Trim
            End If


            strCategoryNameInfoDisplay = FindItemNameInfo2(m_gvstrPixelCustomBarCommentCode.Trim)

            If strCategoryNameInfoDisplay.Trim <> "" Then
                btnPizzaComment.Text = strCategoryNameInfoDisplay.Trim
            End If


            strCategoryNameInfoDisplay = FindItemNameInfo2(m_gvstrPixelCustomhotCommentCode.Trim)

            If strCategoryNameInfoDisplay.Trim <> "" Then
                btnHotComment.Text = strCategoryNameInfoDisplay.Trim
            End If


            strCategoryNameInfoDisplay = FindItemNameInfo2(m_gvstrPixelCustom5CommentCode.Trim)

            If strCategoryNameInfoDisplay.Trim <> "" Then
                btnKitchenCustomNote5.Text = strCategoryNameInfoDisplay.Trim
            End If


            strCategoryNameInfoDisplay = FindItemNameInfo2(m_gvstrPixelCustom6CommentCode.Trim)

            If strCategoryNameInfoDisplay.Trim <> "" Then
                btnKitchenCustomNote6.Text = strCategoryNameInfoDisplay.Trim
            End If


            strCategoryNameInfoDisplay = FindItemNameInfo2(m_gvstrPixelCustom7CommentCode.Trim)

            If strCategoryNameInfoDisplay.Trim <> "" Then
                btnKitchenCustomNote7.Text = strCategoryNameInfoDisplay.Trim
            End If


            strCategoryNameInfoDisplay = FindItemNameInfo2(m_gvstrPixelCustom8CommentCode.Trim)

            If strCategoryNameInfoDisplay.Trim <> "" Then
                btnKitchenCustomNote8.Text = strCategoryNameInfoDisplay.Trim
            End If

        Catch ex As Exception
        End Try

        ' Word wrap switches the status column between wrapped and single-line cells. RowTemplate
        ' sizes apply only to rows added afterwards: a minimum of 125 and a height of 160 when
        ' wrapping, 22 otherwise. A grid without a status column throws here, outside any Try.
        If m_vboolPolicyEnabledItemDescriptionWordWrap Then
            grdShoppingCar.Columns("status").DefaultCellStyle.WrapMode = DataGridViewTriState.True
            grdShoppingCar.RowTemplate.Resizable = DataGridViewTriState.True
            grdShoppingCar.RowTemplate.MinimumHeight = 125
            grdShoppingCar.RowTemplate.Height = 160
        Else
            grdShoppingCar.Columns("status").DefaultCellStyle.WrapMode = DataGridViewTriState.False
            grdShoppingCar.RowTemplate.Height = 22
        End If

        ' One entry per load, tagged with the host, agent, time and the order note text.
        WriteLogFilesEntry(gvstrTextMsgLogEntryFileName, "Host: " & varStrStationHostNameMonitoring.Trim & " Agent: " & varSalesmanId.Trim & " Date:" & Now.ToString.Trim & vbCrLf & " Adding System loaded  : " & txtOrderNote1Delivery.Text.Trim)

        'Round Corners for the dial pad buttons
        Dim gpDialPad As New System.Drawing.Drawing2D.GraphicsPath()
        ' Traces a rounded rectangle clockwise from the top-left, sized from BtnDialPad1: four
        ' quarter arcs in 10 by 10 boxes, so a corner radius of 5, joined by straight edges. For a
        ' 60 by 40 button the corner boxes start at (0,0), (50,0), (50,30) and (0,30).
        gpDialPad.StartFigure()
        ' Start angle 180 with a sweep of 90 draws the top-left quarter. The later arcs start at
        ' -90, 0 and 90 for the top-right, bottom-right and bottom-left corners.
        gpDialPad.AddArc(New Rectangle(0, 0, 10, 10), 180, 90)
        gpDialPad.AddLine(10, 0, BtnDialPad1.Width - 20, 0)
        gpDialPad.AddArc(New Rectangle(BtnDialPad1.Width - 10, 0, 10, 10), -90, 90)
        gpDialPad.AddLine(BtnDialPad1.Width, 20, BtnDialPad1.Width, BtnDialPad1.Height - 10)
        gpDialPad.AddArc(New Rectangle(BtnDialPad1.Width - 10, BtnDialPad1.Height - 10, 10, 10), 0, 90)
        gpDialPad.AddLine(BtnDialPad1.Width - 10, BtnDialPad1.Height, 20, BtnDialPad1.Height)
        gpDialPad.AddArc(New Rectangle(0, BtnDialPad1.Height - 10, 10, 10), 90, 90)
        gpDialPad.CloseFigure()


        Dim gpBackTop As New System.Drawing.Drawing2D.GraphicsPath()
        ' The same shape, sized from btnBackProd.
        gpBackTop.StartFigure()
        gpBackTop.AddArc(New Rectangle(0, 0, 10, 10), 180, 90)
        gpBackTop.AddLine(10, 0, btnBackProd.Width - 20, 0)
        gpBackTop.AddArc(New Rectangle(btnBackProd.Width - 10, 0, 10, 10), -90, 90)
        gpBackTop.AddLine(btnBackProd.Width, 20, btnBackProd.Width, btnBackProd.Height - 10)
        gpBackTop.AddArc(New Rectangle(btnBackProd.Width - 10, btnBackProd.Height - 10, 10, 10), 0, 90)
        gpBackTop.AddLine(btnBackProd.Width - 10, btnBackProd.Height, 20, btnBackProd.Height)
        gpBackTop.AddArc(New Rectangle(0, btnBackProd.Height - 10, 10, 10), 90, 90)
        gpBackTop.CloseFigure()

        Dim gpProductbut As New System.Drawing.Drawing2D.GraphicsPath()
        ' The product button shape uses 20 by 20 corner boxes, so the radius is 10, and is sized
        ' from btnPrd61. Every button given this path is clipped to btnPrd61's size: a larger
        ' button loses its right and lower parts, and a smaller one shows square corners wherever
        ' the arcs fall outside it.
        gpProductbut.StartFigure()
        gpProductbut.AddArc(New Rectangle(0, 0, 20, 20), 180, 90)
        gpProductbut.AddLine(20, 0, btnPrd61.Width - 40, 0)
        gpProductbut.AddArc(New Rectangle(btnPrd61.Width - 20, 0, 20, 20), -90, 90)
        gpProductbut.AddLine(btnPrd61.Width, 40, btnPrd61.Width, btnPrd61.Height - 20)
        gpProductbut.AddArc(New Rectangle(btnPrd61.Width - 20, btnPrd61.Height - 20, 20, 20), 0, 90)
        gpProductbut.AddLine(btnPrd61.Width - 20, btnPrd61.Height, 40, btnPrd61.Height)
        gpProductbut.AddArc(New Rectangle(0, btnPrd61.Height - 20, 20, 20), 90, 90)
        gpProductbut.CloseFigure()

        ' A Region clips both painting and mouse hits to the path. Each of the 64 product buttons
        ' gets its own Region built from the one shared path.
        btnPrd01.Region = New Drawing.Region(gpProductbut)
        btnPrd02.Region = New Drawing.Region(gpProductbut)
        btnPrd03.Region = New Drawing.Region(gpProductbut)
        btnPrd04.Region = New Drawing.Region(gpProductbut)
        btnPrd05.Region = New Drawing.Region(gpProductbut)
        btnPrd06.Region = New Drawing.Region(gpProductbut)
        btnPrd07.Region = New Drawing.Region(gpProductbut)
        btnPrd08.Region = New Drawing.Region(gpProductbut)
        btnPrd09.Region = New Drawing.Region(gpProductbut)
        btnPrd10.Region = New Drawing.Region(gpProductbut)
        btnPrd11.Region = New Drawing.Region(gpProductbut)
        btnPrd12.Region = New Drawing.Region(gpProductbut)
        btnPrd13.Region = New Drawing.Region(gpProductbut)
        btnPrd14.Region = New Drawing.Region(gpProductbut)
        btnPrd15.Region = New Drawing.Region(gpProductbut)
        btnPrd16.Region = New Drawing.Region(gpProductbut)
        btnPrd17.Region = New Drawing.Region(gpProductbut)
        btnPrd18.Region = New Drawing.Region(gpProductbut)
        btnPrd19.Region = New Drawing.Region(gpProductbut)
        btnPrd20.Region = New Drawing.Region(gpProductbut)
        btnPrd21.Region = New Drawing.Region(gpProductbut)
        btnPrd22.Region = New Drawing.Region(gpProductbut)
        btnPrd23.Region = New Drawing.Region(gpProductbut)
        btnPrd24.Region = New Drawing.Region(gpProductbut)
        btnPrd25.Region = New Drawing.Region(gpProductbut)
        btnPrd26.Region = New Drawing.Region(gpProductbut)
        btnPrd27.Region = New Drawing.Region(gpProductbut)
        btnPrd28.Region = New Drawing.Region(gpProductbut)
        btnPrd29.Region = New Drawing.Region(gpProductbut)
        btnPrd30.Region = New Drawing.Region(gpProductbut)
        btnPrd31.Region = New Drawing.Region(gpProductbut)
        btnPrd32.Region = New Drawing.Region(gpProductbut)
        btnPrd33.Region = New Drawing.Region(gpProductbut)
        btnPrd34.Region = New Drawing.Region(gpProductbut)
        btnPrd35.Region = New Drawing.Region(gpProductbut)
        btnPrd36.Region = New Drawing.Region(gpProductbut)
        btnPrd37.Region = New Drawing.Region(gpProductbut)
        btnPrd38.Region = New Drawing.Region(gpProductbut)
        btnPrd39.Region = New Drawing.Region(gpProductbut)
        btnPrd40.Region = New Drawing.Region(gpProductbut)
        btnPrd41.Region = New Drawing.Region(gpProductbut)
        btnPrd42.Region = New Drawing.Region(gpProductbut)
        btnPrd43.Region = New Drawing.Region(gpProductbut)
        btnPrd44.Region = New Drawing.Region(gpProductbut)
        btnPrd45.Region = New Drawing.Region(gpProductbut)
        btnPrd46.Region = New Drawing.Region(gpProductbut)
        btnPrd47.Region = New Drawing.Region(gpProductbut)
        btnPrd48.Region = New Drawing.Region(gpProductbut)
        btnPrd49.Region = New Drawing.Region(gpProductbut)
        btnPrd50.Region = New Drawing.Region(gpProductbut)
        btnPrd51.Region = New Drawing.Region(gpProductbut)
        btnPrd52.Region = New Drawing.Region(gpProductbut)
        btnPrd53.Region = New Drawing.Region(gpProductbut)
        btnPrd54.Region = New Drawing.Region(gpProductbut)
        btnPrd55.Region = New Drawing.Region(gpProductbut)
        btnPrd56.Region = New Drawing.Region(gpProductbut)
        btnPrd57.Region = New Drawing.Region(gpProductbut)
        btnPrd58.Region = New Drawing.Region(gpProductbut)
        btnPrd59.Region = New Drawing.Region(gpProductbut)
        btnPrd60.Region = New Drawing.Region(gpProductbut)
        btnPrd61.Region = New Drawing.Region(gpProductbut)
        btnPrd62.Region = New Drawing.Region(gpProductbut)
        btnPrd63.Region = New Drawing.Region(gpProductbut)
        btnPrd64.Region = New Drawing.Region(gpProductbut)


        ' The 32 forced-choice buttons reuse the same product path, so they must match btnPrd61's
        ' size too.
        btnPrdFC01.Region = New Drawing.Region(gpProductbut)
        btnPrdFC02.Region = New Drawing.Region(gpProductbut)
        btnPrdFC03.Region = New Drawing.Region(gpProductbut)
        btnPrdFC04.Region = New Drawing.Region(gpProductbut)
        btnPrdFC05.Region = New Drawing.Region(gpProductbut)
        btnPrdFC06.Region = New Drawing.Region(gpProductbut)
        btnPrdFC07.Region = New Drawing.Region(gpProductbut)
        btnPrdFC08.Region = New Drawing.Region(gpProductbut)
        btnPrdFC09.Region = New Drawing.Region(gpProductbut)
        btnPrdFC10.Region = New Drawing.Region(gpProductbut)
        btnPrdFC11.Region = New Drawing.Region(gpProductbut)
        btnPrdFC12.Region = New Drawing.Region(gpProductbut)
        btnPrdFC13.Region = New Drawing.Region(gpProductbut)
        btnPrdFC14.Region = New Drawing.Region(gpProductbut)
        btnPrdFC15.Region = New Drawing.Region(gpProductbut)
        btnPrdFC16.Region = New Drawing.Region(gpProductbut)
        btnPrdFC17.Region = New Drawing.Region(gpProductbut)
        btnPrdFC18.Region = New Drawing.Region(gpProductbut)
        btnPrdFC19.Region = New Drawing.Region(gpProductbut)
        btnPrdFC20.Region = New Drawing.Region(gpProductbut)
        btnPrdFC21.Region = New Drawing.Region(gpProductbut)
        btnPrdFC22.Region = New Drawing.Region(gpProductbut)
        btnPrdFC23.Region = New Drawing.Region(gpProductbut)
        btnPrdFC24.Region = New Drawing.Region(gpProductbut)
        btnPrdFC25.Region = New Drawing.Region(gpProductbut)
        btnPrdFC26.Region = New Drawing.Region(gpProductbut)
        btnPrdFC27.Region = New Drawing.Region(gpProductbut)
        btnPrdFC28.Region = New Drawing.Region(gpProductbut)
        btnPrdFC29.Region = New Drawing.Region(gpProductbut)
        btnPrdFC30.Region = New Drawing.Region(gpProductbut)
        btnPrdFC31.Region = New Drawing.Region(gpProductbut)
        btnPrdFC32.Region = New Drawing.Region(gpProductbut)

        'Menu Round corner
        btnMenu40KitchenPNotes.Region = New Drawing.Region(gpProductbut)
        ' The menu note buttons also take the product shape.
        btnMenu41BarPNotes.Region = New Drawing.Region(gpProductbut)
        btnMenu42PizzaPNotes.Region = New Drawing.Region(gpProductbut)
        btnMenu42PizzaPNotes4.Region = New Drawing.Region(gpProductbut)
        btnMenu45Cambio0PNotes.Region = New Drawing.Region(gpProductbut)
        btnMenu45Cambio1PNotes.Region = New Drawing.Region(gpProductbut)
        btnMenu46Cambio2PNotes.Region = New Drawing.Region(gpProductbut)
        btnMenu47Cambio3PNotes.Region = New Drawing.Region(gpProductbut)


        ' Both buttons share the btnBackProd path, so btnMoreProd must match btnBackProd's size
        ' for its corners to line up.
        btnBackProd.Region = New Drawing.Region(gpBackTop)
        btnMoreProd.Region = New Drawing.Region(gpBackTop)

        ' Enabled last. A Windows Forms timer ticks on the UI thread, so its first Tick cannot run
        ' until Load returns and the message loop resumes, by which point all the setup above has
        ' run.
        TimerLogin.Enabled = True

    End Sub


End Class
