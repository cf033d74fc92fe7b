' Polls for a card-terminal payment response on a timer and manages a few call-center panels on
' the same form. In file mode each tick looks for a response.xml under the ECRi running folder,
' reads the Result, ApprovalNo, Cardno and Messages values into the payment fields, and deletes
' the file. In BluePay mode a pending-transaction lookup runs every few ticks instead. Polling
' stops when a response parses or when the shared tick counter reaches its timeout.
' SetStoreDeliveryzone maps the typed delivery zone to a store code and moves a family of parallel
' store combo boxes to one shared index, using vboolSelectingOrderBranchNoRefresh as a busy flag
' while it does so.
Imports System.IO
Imports System.Threading
Imports System.Data.Odbc
Imports System.Data.SqlClient
Imports MySql.Data.MySqlClient
Imports System.Xml
Imports System.ComponentModel


Partial Public Class frmLanneRo
    Inherits System.Windows.Forms.Form


    'Agent Wrapup Time

    Friend WithEvents tlpCtListPhones As System.Windows.Forms.TableLayoutPanel

    Private Sub TimerEcri_Tick(sender As System.Object, e As System.EventArgs) Handles TimerEcri.Tick

        ' The timer stays off for the whole tick and is switched back on only at the end of the
        ' method, where each outcome (BluePay mode, response parsed, timeout, still waiting)
        ' decides whether polling goes on.
        TimerEcri.Enabled = False
        Dim varnumPaymentAmount As Double
        Dim varnumPaymentTipAmount As Double

        ' Empty fields become "0" before the String-to-Double conversion. Other non-numeric
        ' text is read as 0.
        If txtPaymentAmount.Text.Trim = "" Then
            txtPaymentAmount.Text = "0"
        End If
        If txtPropinaVoluntaria.Text.Trim = "" Then
            txtPropinaVoluntaria.Text = "0"
        End If

        Double.TryParse(txtPaymentAmount.Text, varnumPaymentAmount)
        Double.TryParse(txtPropinaVoluntaria.Text, varnumPaymentTipAmount)

        ' Counts ticks since polling started or last reset; it is compared with
        ' ECRiCrdCardPaymentTimerTimeout further down, e.g. with a timeout of 30 the 30th tick
        ' without a parsed response ends polling.
        ECRiCrdCardPaymentTimerTimeoutCounter += 1
        lblWaitECRiResponse.Text = "Waiting response...." & ECRiCrdCardPaymentTimerTimeoutCounter.ToString.Trim
        lblWaitECRiResponse.Refresh()
        Dim vboolTimerTimeOutOk As Boolean
        vboolTimerTimeOutOk = False
        Dim myXmlDocument As New XmlDocument
        Dim vboolIsXmlOk As Boolean
        vboolIsXmlOk = False
        Dim varPathoffiles As String
        Dim varPathRequestOffiles As String
        Dim varFileNametoSearchDir As String
        Dim varFileToSearch As String
        Dim strStatusResult As String
        Dim strApprovalNo As String
        Dim strCreditCardNumberCard As String

        Dim strEcrResult As String

        ' Both the response folder and the request file are resolved against the process's current
        ' directory, not the executable's folder, so a change of working directory moves where
        ' files are looked for.
        varPathoffiles = "\" & ECRiCrdCardPaymentPathRunning & "\response"
        varPathRequestOffiles = System.IO.Directory.GetCurrentDirectory & "\" & ECRiCrdCardPaymentPathRunning & "\request\request.xml"
        varFileNametoSearchDir = "*.xml"
        varFileToSearch = "response.xml"
        strStatusResult = ""
        strApprovalNo = ""
        strCreditCardNumberCard = ""

        ' BluePay with interface 4 does no file polling: with a counter limit of 5, ticks 1 to 4
        ' only increment m_vFindingBluePayLinkInfoCount, and tick 5 runs the pending-transaction
        ' lookup, resets both counters and updates the status label.
        If EvviTixVariables.m_gvboolPolicyEnabledBluePayPaymentProccess = True And EvviTixVariables.m_gvintPOSOnlineInterfaceInUse = 4 Then
            If EvviTixVariables.m_gvboolPolicyEnabledBluePayGetPaymentResponse = True Then
                m_vFindingBluePayLinkInfoCount += 1
                If m_vFindingBluePayLinkInfoCount >= m_vFindingBluePayLinkInfoCounter Then
                    m_vFindingBluePayLinkInfoCount = 0
                    GetPendingTransactionFindingBluePayLinkInfo(m_vboolEnabledCompanyID, vintSelectedDefaultCpnyID, sqlConnEvviTixOdbcUpdate15_2)
                    ECRiCrdCardPaymentTimerTimeoutCounter = 0
                    tstLabelPaymentProgress.Text = "Finding payment response..."
                End If
                tlpPanelECRiWaitResponse.Visible = False
            End If
        Else
            Dim theDirectoryFindResponse As String = System.IO.Directory.GetCurrentDirectory & "\" & varPathoffiles.Trim
            Dim thefilesFindResponse As String = System.IO.Directory.GetCurrentDirectory & "\" & varPathoffiles.Trim & "\response.xml"
            Dim d As System.IO.DirectoryInfo
            Dim Filesc As System.IO.FileInfo()

            d = New System.IO.DirectoryInfo(theDirectoryFindResponse)
            ' Only top-level *.xml files are listed, and only one whose name equals response.xml
            ' case-insensitively is processed; other XML files in the folder are left in place.
            Filesc = d.GetFiles(varFileNametoSearchDir, System.IO.SearchOption.TopDirectoryOnly)
            For Each file As System.IO.FileInfo In Filesc
                Try
                    If file.Name.ToString.Trim.ToLower = varFileToSearch.ToLower Then
                        Try
                            ' If the load fails, for example on a half-written or malformed file,
                            ' vboolIsXmlOk stays False, the file is still deleted below and
                            ' polling continues toward the timeout.
                            myXmlDocument.Load(thefilesFindResponse)
                            vboolIsXmlOk = True
                        Catch ex As Exception
                            vboolIsXmlOk = False
                        End Try
                        If vboolIsXmlOk Then
                            ' The payment frame is re-enabled as soon as a response parses,
                            ' whether or not it carries an approval.
                            tlpFramePayment.Enabled = True
                            Dim ResultElemList As XmlNodeList = myXmlDocument.GetElementsByTagName("Result")
                            Dim ApprovalNoElemList As XmlNodeList = myXmlDocument.GetElementsByTagName("ApprovalNo")
                            Dim CardnoElemList As XmlNodeList = myXmlDocument.GetElementsByTagName("Cardno")
                            Dim MessagesElemList As XmlNodeList = myXmlDocument.GetElementsByTagName("Messages")
                            ' Only the first Result, ApprovalNo, Cardno and Messages elements are
                            ' read. If any tag is absent, the throw skips the delete here and lands in
                            ' the outer Catch, which lists the error and deletes the file.
                            ' vboolIsXmlOk is already True by then, so the timer still stops.
                            strStatusResult = ResultElemList.Item(0).InnerText.ToString.Trim
                            strApprovalNo = ApprovalNoElemList.Item(0).InnerText.ToString.Trim
                            strCreditCardNumberCard = CardnoElemList.Item(0).InnerText.ToString.Trim
                            strEcrResult = MessagesElemList.Item(0).InnerText.ToString.Trim
                            lstPaymentProgress.Items.Add(strStatusResult)
                            lstPaymentProgress.SelectedIndex = lstPaymentProgress.Items.Count - 1
                            lstPaymentProgress.SetSelected(lstPaymentProgress.SelectedIndex, True)
                            lstPaymentProgress.TopIndex = lstPaymentProgress.SelectedIndex
                            lstPaymentProgress.Refresh()
                            txtApprovalNo.Text = strApprovalNo
                            txtCreditCardNumberDisplay.Text = strCreditCardNumberCard
                            ' Only a non-empty approval number marks the sale as paid and locks
                            ' the process button; a response with an empty ApprovalNo is shown in
                            ' the list but leaves the payment open.
                            If strApprovalNo.Trim <> "" Then
                                vboolTransactionByCreditCardPayed = True
                                btnProccessPayment.Enabled = False
                                If Not tlpFramePayment.Visible Then
                                    tlpFramePayment.Visible = True
                                End If
                                Dim vstrNewAddress3 As String = ""
                                ' Builds the address line from the approval and the last four card
                                ' characters, e.g. ApprovalNo 123456 and Cardno ending 4321 give
                                ' "APROBACION 123456  CREDITCARD 4321 User " followed by the
                                ' salesman name; Right returns the whole string when it has fewer
                                ' than four characters.
                                vstrNewAddress3 = "APROBACION " & strApprovalNo.Trim & "  CREDITCARD " & Microsoft.VisualBasic.Right(strCreditCardNumberCard.Trim, 4) & " User " & EvviTixVariables.varSalesmanName
                                txtCustomerProfileInf64Addr3.Text = vstrNewAddress3
                            End If
                        End If

                        Try
                            ' The response file is removed after handling, so the next tick does
                            ' not read the same response again.
                            file.Delete()
                        Catch ex As Exception
                        End Try
                    End If
                    ' Stops scanning after the first response that loaded.
                    If vboolIsXmlOk = True Then
                        Exit For
                    End If
                Catch ex As Exception
                    ' Any error while handling a file is listed for the user, and that file is
                    ' deleted so it is not retried on the next tick.
                    lstPaymentProgress.Items.Add(ex.Message)
                    lstPaymentProgress.Refresh()
                    Try
                        file.Delete()
                    Catch ex2 As Exception
                    End Try
                End Try
            Next

        End If
        ' This checks only the BluePay policy flag, so with the policy on the timer always
        ' restarts and no timeout applies, even when the interface in use is not 4 and the file
        ' branch ran above.
        If EvviTixVariables.m_gvboolPolicyEnabledBluePayPaymentProccess = True Then
            TimerEcri.Enabled = True
        Else
            ' A parsed response ends polling even when it carried no approval.
            If vboolIsXmlOk = True Then
                TimerEcri.Enabled = False
                tlpPanelECRiWaitResponse.Visible = False
            Else
                ' On timeout the counter is reset so the next payment attempt starts counting from
                ' zero.
                If ECRiCrdCardPaymentTimerTimeoutCounter >= ECRiCrdCardPaymentTimerTimeout Then
                    vboolTimerTimeOutOk = True
                    ECRiCrdCardPaymentTimerTimeoutCounter = 0
                End If
                If vboolTimerTimeOutOk = True Then
                    ECRiCrdCardPaymentTimerTimeoutCounter = 0
                    TimerEcri.Enabled = False
                    tlpFramePayment.Enabled = True
                    If Not tlpFramePayment.Visible Then
                        tlpFramePayment.Visible = True
                    End If
                    tlpPanelECRiWaitResponse.Visible = False
                    lstPaymentProgress.Items.Add("Timeout...")
                    lstPaymentProgress.Refresh()
                    lstPaymentProgress.Items.Add("No response found...")
                    lstPaymentProgress.Refresh()
                    ' A request file still present at timeout was never taken from the request
                    ' folder; the user is told to start the gateway interface and the request is
                    ' removed.
                    If System.IO.File.Exists(varPathRequestOffiles) Then
                        lstPaymentProgress.Items.Add("Please run the POS payment gateway interface and try again...")
                        lstPaymentProgress.Refresh()
                        lstPaymentProgress.TopIndex = lstPaymentProgress.Items.Count - 1
                        Try
                            System.IO.File.Delete(varPathRequestOffiles)
                        Catch ex As Exception
                        End Try
                    End If
                Else
                    TimerEcri.Enabled = True
                End If
            End If
        End If
        Return

    End Sub


    Private Sub Button2_Click(sender As System.Object, e As System.EventArgs)
        tlpCtListPhones.Visible = False
    End Sub

    ''' <summary>
    ''' Lets through digits, the period and control keys such as Backspace; pasted text and repeated
    ''' periods are not filtered, so "1.2.3" reaches the tick handler and is read as 0.
    ''' </summary>
    Private Sub txtPropinaVoluntaria_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtPropinaVoluntaria.KeyPress
        If (Not Char.IsDigit(e.KeyChar)) And e.KeyChar <> "." And (Not Char.IsControl(e.KeyChar)) Then
            e.Handled = True
        End If

    End Sub

    Private Sub txtPropinaVoluntaria_TextChanged(sender As Object, e As System.EventArgs) Handles txtPropinaVoluntaria.TextChanged

    End Sub


    Private Sub lblimgspk_Click(sender As System.Object, e As System.EventArgs)

    End Sub

    Private Sub TableLayoutPanel18_Paint(sender As System.Object, e As System.Windows.Forms.PaintEventArgs)

    End Sub

    Private Sub btnPlayScript0_Click(sender As System.Object, e As System.EventArgs) Handles btnPlayScript0.Click
        ' Each script button forwards its fixed index (0 to 3) to BtnPlayScript_Click.
        BtnPlayScript_Click(0)
    End Sub

    Private Sub btnPlayScript1_Click(sender As System.Object, e As System.EventArgs) Handles btnPlayScript1.Click
        BtnPlayScript_Click(1)
    End Sub

    Private Sub btnPlayScript2_Click(sender As System.Object, e As System.EventArgs) Handles btnPlayScript2.Click
        BtnPlayScript_Click(2)
    End Sub

    Private Sub TableLayoutPanel2_Paint(sender As System.Object, e As System.Windows.Forms.PaintEventArgs) Handles TableLayoutPanel2.Paint

    End Sub

    Private Sub btnPlayScript3_Click_1(sender As System.Object, e As System.EventArgs) Handles btnPlayScript3.Click
        BtnPlayScript_Click(3)
    End Sub

    ''' <summary>
    ''' Ok: the disposition chosen is kept for the call and saved with its recorded call.
    ''' </summary>
    Private Sub btnCloseDisposition_Click(sender As System.Object, e As System.EventArgs) Handles btnCloseDisposition.Click
        ' With nothing selected the panel closes and the earlier disposition state is left as it
        ' was.
        If lstCallDisposition.SelectedIndex >= 0 Then
            varStrStatusCampaingFromDispositioning = lstCallDisposition.Text.Trim
            vboolStatusCampaingFromDispositioningDone = True
        End If
        tlpCallDispositions.Visible = False
    End Sub

    Private Sub TableLayoutPanel10_Paint(sender As System.Object, e As System.Windows.Forms.PaintEventArgs)

    End Sub

    Private Sub dgvctListActivities1_CellContentClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvctListActivities1.CellContentClick

    End Sub

    Private Sub tlpFN10PaymentMethod_Paint(sender As System.Object, e As System.Windows.Forms.PaintEventArgs) Handles tlpFN10PaymentMethod.Paint

    End Sub

    Private Sub tlpCtListPhones_Paint(sender As System.Object, e As System.Windows.Forms.PaintEventArgs)

    End Sub

    Private Sub chkusedatetimeQ_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkusedatetimeQ.CheckedChanged
        ' One checkbox turns the start and end time pickers on or off together.
        dtpInitTimeQ.Enabled = chkusedatetimeQ.Checked
        dtpEndTimeQ.Enabled = chkusedatetimeQ.Checked
    End Sub
    Private Sub GoBreakToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles GoBreakToolStripMenuItem.Click
        Try
            ' "BREAK" is added only when the list is empty, so opening the panel again does not
            ' add duplicates.
            If lstBreakOptions.Items.Count <= 0 Then
                lstBreakOptions.Items.Add("BREAK")
            End If

            tlpBreakOptionList.BringToFront()
            ' Centers the panel on the form: form height 800 and panel height 200 give Top = 300;
            ' odd sizes produce a .5 Double that is rounded to even on assignment, e.g. 300.5
            ' becomes 300.
            tlpBreakOptionList.Top = Me.Height / 2 - tlpBreakOptionList.Height / 2
            tlpBreakOptionList.Left = Me.Width / 2 - tlpBreakOptionList.Width / 2
            tlpBreakOptionList.Visible = True
        Catch ex As Exception

        End Try

    End Sub
    Private Sub btnRestartWrap_Click(sender As System.Object, e As System.EventArgs) Handles btnRestartWrap.Click
        Try
            ' Acts only while the button reads "restart" (any case); any other caption makes the
            ' click do nothing.
            If btnRestartWrap.Text.Trim.ToLower = "restart" Then

                m_vboolAgentWrapupTimeOn = False
                m_vboolAgentWrapupTimeAllreadyStarted = False
                tlpWrapTime.Visible = False
                ' With wrap-up parameters enabled, wrap-up is reconfigured from Param2 when it is
                ' non-empty; otherwise the status is chosen in this order: offline queue, then
                ' coaching with priority ahead of break ahead of plain coaching, and "Restarting"
                ' when none apply.
                If m_vboolAgentWrapupTimeEnabledParams = True Then
                    If m_vlongAgentWrapupTimeParam2.Trim <> "" Then
                        fSetWrapupTimeOnOffParams(m_vlongAgentWrapupTimeParam2)
                    End If
                Else
                    m_vboolAgentOffLineWrapupTimeOn = False
                    If m_vboolAgentOffLineQueueTimeOn Then
                        UpdateStatusCallStationMon2("Offline Queue")
                    ElseIf m_vboolAgentOffLineQueueCoachingOn Then
                        If m_vboolAgentOffLineQueueCoachingOnPriority Then
                            UpdateStatusCallStationMon2("Priority")
                        ElseIf m_vboolAgentOffLineQueueCoachingOnBreak Then
                            UpdateStatusCallStationMon2("Break Time")
                        Else
                            UpdateStatusCallStationMon2("Coaching")
                        End If
                    Else
                        UpdateStatusCallStationMon2("Restarting")
                    End If
                End If
            End If
        Catch ex As Exception
            ' Errors are written with code 210005 to Logfile.txt in the current directory.
            UpdateLog("Error 210005 " & ex.Message, CurDir.Trim & "\Logfile.txt")
        End Try
    End Sub

    Private Sub ctCmbDeliveryZone_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles ctCmbDeliveryZone.Validating
    End Sub

    ''' <summary>
    ''' Maps the delivery zone text to a store code and moves cmbStores, cmbStoresId and the store
    ''' detail combos to the same index; these combos are parallel lists in which one index refers
    ''' to the same store in every list.
    ''' </summary>
    Sub SetStoreDeliveryzone()
        Dim vintCallCpnyID As Integer
        Dim vintDefaultCpnyID As Integer
        Dim ctClsDataControles As ClassDataControles
        vintCallCpnyID = 0
        vintDefaultCpnyID = 0
        ' In company-aware mode the lookup is told to filter (1) and is given the company selected
        ' for the call; otherwise both values stay 0.
        If m_vboolEnabledCompanyID = True Then
            vintDefaultCpnyID = vintSelectedCallCpnyID
            vintCallCpnyID = 1
        End If
        Dim varintItemSelected As Integer
        ' The order type is saved here so it can be selected again after FillDeliveryOrderType
        ' rebuilds the list.
        varintItemSelected = cmbOrderType.SelectedIndex
        ' Once the cart has rows the store is not changed by the zone; cmbStores is only brought
        ' back in line with cmbStoresId.
        If grdShoppingCar.Rows.Count > 0 Then
            If Not cmbStores.SelectedIndex = cmbStoresId.SelectedIndex Then
                cmbStores.SelectedIndex = cmbStoresId.SelectedIndex
            End If
            Exit Sub
        End If
        Dim vstrStoreCde As String
        Dim vlonStoreIndex As Integer
        vstrStoreCde = FindLocationFromDeliveryZone(ctCmbDeliveryZone.Text.Trim, vintCallCpnyID, vintDefaultCpnyID)
        Dim vintEtpCnm As Integer
        Dim vlonIndex As Integer
        vintEtpCnm = 0
        vlonIndex = 0
        ' A result of "-1" or an empty code means no store matched, and nothing changes.
        If vstrStoreCde.Trim <> "-1" And vstrStoreCde.Trim <> "" Then
            ctClsDataControles = New ClassDataControles
            If vboolSelectingOrderBranchNoRefresh Or cmbStoresId.Items.Count >= 0 Then
                ' vintEtpCnm marks the step reached (15, 3, 4, 7, 8) and is appended to the error
                ' message boxes to show where a failure happened.
                vintEtpCnm = 15
                Try
                    ' The busy flag is raised for the whole selection and lowered both on normal
                    ' completion and in the Catch.
                    vboolSelectingOrderBranchNoRefresh = True
                    ' If cmbStoresId already shows this code, no search is made and only the
                    ' dependent combos below are re-synced to the current index.
                    If cmbStoresId.Text.Trim <> vstrStoreCde.Trim Then
                        If _vboolEnabledFindIndexedStoredDatatable Then
                            Dim vboolIndexFound As Boolean
                            Dim foundRows() As System.Data.DataRow
                            Dim vintfrm As Integer
                            vboolIndexFound = False
                            vintEtpCnm = 3
                            Try
                                ' Single quotes are doubled for the DataTable filter, e.g. code
                                ' O'B becomes rxcd = 'O''B'; the idxIndex column holds the
                                ' cmbStores position for that code.
                                foundRows = EvviTixVariables.dtIvWhse15111StoreList_DT.Select("rxcd = '" & vstrStoreCde.Trim.Replace("'", "''") & "'")
                                vintEtpCnm = 4
                                If Not foundRows Is Nothing Then
                                    Try

                                        For vintfrm = 0 To foundRows.Length - 1
                                            vintEtpCnm = 7
                                            If Not String.IsNullOrEmpty(foundRows(vintfrm).Item("rxcd").ToString) Then
                                                vintEtpCnm = 8
                                                If Not String.IsNullOrEmpty(foundRows(vintfrm).Item("idxIndex").ToString) Then
                                                    vlonStoreIndex = CInt(foundRows(vintfrm).Item("idxIndex"))
                                                Else
                                                    ' An empty idxIndex becomes -1, which fails the
                                                    ' range check, so that row is skipped.
                                                    vlonStoreIndex = -1
                                                End If

                                                ' An index is accepted only when it lies between 0
                                                ' and the last cmbStores item; the first row that
                                                ' passes wins and ends the loop.
                                                If vlonStoreIndex >= 0 And vlonStoreIndex <= cmbStores.Items.Count - 1 Then
                                                    vboolIndexFound = True
                                                End If
                                            End If

                                            If vboolIndexFound And vlonStoreIndex <= cmbStores.Items.Count - 1 Then
                                                cmbStores.SelectedIndex = vlonStoreIndex
                                                Exit For
                                            End If
                                        Next
                                    Catch ex As Exception
                                        MsgBox("Error #855218, " & Err.Description & ". Please contact your system manager. " & vintEtpCnm)
                                    End Try
                                End If
                            Catch ex As Exception
                                MsgBox("Error #855219, " & Err.Description & ". Please contact your system manager. " & vintEtpCnm)
                            End Try
                            If Not vboolIndexFound Then
                                ' With no usable indexed row, the code is looked up among
                                ' cmbStoresId's items and the result is assigned directly to
                                ' cmbStores.
                                vlonStoreIndex = ctClsDataControles.BuscarIndiceCombo(cmbStoresId, vstrStoreCde.Trim)
                                cmbStores.SelectedIndex = vlonStoreIndex
                            End If
                        Else
                            vlonStoreIndex = ctClsDataControles.BuscarIndiceCombo(cmbStoresId, vstrStoreCde.Trim)
                            cmbStores.SelectedIndex = vlonStoreIndex
                        End If
                    End If
                    ' Each dependent combo gets its own Try so that one shorter list throwing on
                    ' the index does not stop the rest; in the grouped Try blocks below, the first
                    ' failure skips the remaining assignments in that group.
                    cmbStoresId.SelectedIndex = cmbStores.SelectedIndex
                    Try
                        cmbctCustomerProfileInf5StoreLocNo.SelectedIndex = cmbStores.SelectedIndex
                    Catch ex As Exception

                    End Try
                    Try
                        cmbctCustomerProfileInf7StoreLicCde.SelectedIndex = cmbStores.SelectedIndex
                    Catch ex As Exception

                    End Try
                    Try
                        cmbctCustomerProfileInf8StorePwdCe.SelectedIndex = cmbStores.SelectedIndex
                    Catch ex As Exception

                    End Try
                    Try
                        cmbctCustomerProfileInf4StorePH.SelectedIndex = cmbStores.SelectedIndex
                    Catch ex As Exception

                    End Try
                    Try
                        cmbStoreReadyTime.SelectedIndex = cmbStores.SelectedIndex
                    Catch ex As Exception

                    End Try
                    Try
                        vComboStoreLocationUniqueID(0).SelectedIndex = cmbStores.SelectedIndex
                    Catch ex As Exception

                    End Try
                    Try
                        cmbStoreMerchantID.SelectedIndex = cmbStores.SelectedIndex
                        cmbStoreMerchantNo.SelectedIndex = cmbStores.SelectedIndex
                        vComboBranchLocationMenuDef(0).SelectedIndex = cmbStores.SelectedIndex
                        vComboBranchLocationMenuPrdID(0).SelectedIndex = cmbStores.SelectedIndex
                        vComboBranchLocationMenuCompanyID(0).SelectedIndex = cmbStores.SelectedIndex
                        vComboStoreLocationGeoCode(0).SelectedIndex = cmbStores.SelectedIndex
                        vComboStoreFutureOrder(0).SelectedIndex = cmbStores.SelectedIndex
                        vComboStoreCustomSettingStoreAsApi(0).SelectedIndex = cmbStores.SelectedIndex
                        vComboStoreCustomTaxPlan(0).SelectedIndex = cmbStores.SelectedIndex
                    Catch ex As Exception

                    End Try
                    Try
                        vComboStoreCustomUserDef(0).SelectedIndex = cmbStores.SelectedIndex
                        vComboStoreCustomUserDef(1).SelectedIndex = cmbStores.SelectedIndex
                        vComboStoreCustomUserDef(2).SelectedIndex = cmbStores.SelectedIndex
                    Catch ex As Exception

                    End Try

                    Try
                        If m_vboolEnabledCompanyID = True Then
                            ' The company ID comes from the text of the aligned company combo and
                            ' is converted to Integer; non-numeric text throws, and the Catch
                            ' skips the connection, order-type and default-company updates.
                            vintDefaultCpnyID = vComboBranchLocationMenuCompanyID(0).Text
                            vintSelectedCallCpnyID = vintDefaultCpnyID
                            vintCallCpnyID = 1

                            ' Database type 1 uses the DataTable variant of the connection lookup;
                            ' any other value uses the other one.
                            If EvviTixVariables.m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
                                FindCompanyConnectionsByCpnyID_DT(vintSelectedCallCpnyID)
                            Else
                                FindCompanyConnectionsByCpnyID(vintSelectedCallCpnyID)
                            End If

                            FillDeliveryOrderType(vintCallCpnyID, vintSelectedCallCpnyID)
                            Try
                                ' Restores the order type captured at entry; if the rebuilt list
                                ' is shorter the assignment throws and the error is ignored.
                                cmbOrderType.SelectedIndex = varintItemSelected
                            Catch ex As Exception

                            End Try
                            ' The default company follows the call's company only when the store
                            ' list is not filtered by company.
                            If Not m_gvboolEnabledStoreFilterByCompany Then
                                vintSelectedDefaultCpnyID = vintSelectedCallCpnyID
                            End If
                        End If
                    Catch ex As Exception

                    End Try

                    If _vboolEnabledMenuFilterByStore = True Then
                        If vComboBranchLocationMenuDef(0).Text.Trim <> "" Then
                            ' The menu is reloaded for the store's menu definition, using the
                            ' company read from the combo in company mode and 0 otherwise.
                            DisplayMenuCompanyBased(vintDefaultCpnyID, vComboBranchLocationMenuDef(0).Text.Trim, False)
                        End If
                        If vComboBranchLocationMenuPrdID(0).Text.Trim <> "" Then
                            ' The global default product ID is replaced only when the store's
                            ' product ID is non-empty and differs from it.
                            If Not vComboBranchLocationMenuPrdID(0).Text.Trim = EvviTixVariables.m_gvstrCompanyDefaultProdID.Trim Then
                                EvviTixVariables.m_gvstrCompanyDefaultProdID = vComboBranchLocationMenuPrdID(0).Text.Trim
                            End If
                        End If
                    End If

                    vboolSelectingOrderBranchNoRefresh = False
                Catch ex As Exception
                    vboolSelectingOrderBranchNoRefresh = False
                End Try
            Else

                If vstrStoreCde.Trim <> "" Then
                    vboolSelectingOrderBranchNoRefresh = True
                    ' The code is added only to cmbStoresId and cmbStores, so the other parallel
                    ' combos have fewer items; the first dependent assignment that throws skips
                    ' the rest of this Try, including the product ID update.
                    cmbStoresId.Items.Add(vstrStoreCde.Trim)
                    cmbStores.Items.Add(vstrStoreCde.Trim)
                    vlonStoreIndex = ctClsDataControles.BuscarIndiceCombo(cmbStoresId, vstrStoreCde.Trim)
                    cmbStores.SelectedIndex = vlonStoreIndex
                    Try
                        cmbStoresId.SelectedIndex = cmbStores.SelectedIndex
                        cmbctCustomerProfileInf5StoreLocNo.SelectedIndex = cmbStores.SelectedIndex
                        cmbctCustomerProfileInf7StoreLicCde.SelectedIndex = cmbStores.SelectedIndex
                        cmbctCustomerProfileInf8StorePwdCe.SelectedIndex = cmbStores.SelectedIndex
                        cmbctCustomerProfileInf4StorePH.SelectedIndex = cmbStores.SelectedIndex
                        cmbStoreReadyTime.SelectedIndex = cmbStores.SelectedIndex
                        vComboStoreLocationUniqueID(0).SelectedIndex = cmbStores.SelectedIndex
                        cmbStoreMerchantID.SelectedIndex = cmbStores.SelectedIndex
                        cmbStoreMerchantNo.SelectedIndex = cmbStores.SelectedIndex
                        vComboBranchLocationMenuDef(0).SelectedIndex = cmbStores.SelectedIndex
                        vComboBranchLocationMenuPrdID(0).SelectedIndex = cmbStores.SelectedIndex
                        vComboBranchLocationMenuCompanyID(0).SelectedIndex = cmbStores.SelectedIndex
                        vComboStoreLocationGeoCode(0).SelectedIndex = cmbStores.SelectedIndex
                        vComboStoreFutureOrder(0).SelectedIndex = cmbStores.SelectedIndex
                        vComboStoreCustomSettingStoreAsApi(0).SelectedIndex = cmbStores.SelectedIndex
                        vComboStoreCustomTaxPlan(0).SelectedIndex = cmbStores.SelectedIndex
                        Try
                            vComboStoreCustomUserDef(0).SelectedIndex = cmbStores.SelectedIndex
                            vComboStoreCustomUserDef(1).SelectedIndex = cmbStores.SelectedIndex
                            vComboStoreCustomUserDef(2).SelectedIndex = cmbStores.SelectedIndex
                        Catch ex As Exception

                        End Try
                        If _vboolEnabledMenuFilterByStore = True Then
                            If vComboBranchLocationMenuPrdID(0).Text.Trim <> "" Then
                                If Not vComboBranchLocationMenuPrdID(0).Text.Trim = EvviTixVariables.m_gvstrCompanyDefaultProdID.Trim Then
                                    EvviTixVariables.m_gvstrCompanyDefaultProdID = vComboBranchLocationMenuPrdID(0).Text.Trim
                                End If
                            End If
                        End If
                    Catch ex As Exception

                    End Try
                    vboolSelectingOrderBranchNoRefresh = False
                End If
            End If

        End If
        Exit Sub
    End Sub
#Region "----->Another Form"

    Private Sub GroupClient_Enter(sender As System.Object, e As System.EventArgs)

    End Sub
#End Region
End Class
