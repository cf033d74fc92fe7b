' Saves one sales order's header to a report store and reports whether any write succeeded. It
' gathers values from the method's parameters, shared variables and this form's controls. It first
' decides whether the order header may already exist and so may need an update rather than an
' insert. When the working database type is 1, it runs an insert or update stored procedure over
' ODBC, and may repeat it against an online connection. Otherwise it builds a parameterised INSERT
' for an OLE DB database. Along the way it writes defaults back into empty text boxes and moves
' companion combos to match the visible selections.
Imports System.IO.File

Imports lannero.ModuloConexion
Imports lannero.ConnModule
Imports lannero.EvviTixVariables
Imports lannero.ModuloVariables
Imports lannero.Modgrl
Imports lannero.frmSelectProductDrink

Partial Public Class frmLanneRo


    ''' <summary>
    ''' Returns True when at least one execute succeeded. Errors are shown in message boxes and
    ''' never thrown to the caller. plngTrxTp drives the existence decision, and pTypeMultiCpny = 1
    ''' selects the company-aware procedures and adds the company ID. sohintorderIdClient,
    ''' sohlngIDCustCallOrderNm, pPosSalesType, pPOSPaymentMethod and pCpnyID are only sent on the
    ''' ODBC path. The OLE DB path takes the client ID from vstrOrderIdClient instead.
    ''' </summary>
    Function SaveOrderHeaderReport(ByVal SohOrderId As String, ByVal sohOrderStatus As String, ByVal sohintorderIdClient As Long, ByVal sohlngIDCustCallOrderNm As Long, ByVal plngTrxTp As Integer, ByVal pstrTrxTp As String, ByVal pPosSalesType As Integer, ByVal pPOSPaymentMethod As Integer, ByVal pTypeMultiCpny As Integer, ByVal pCpnyID As Integer) As Boolean

        Dim strSqlInsertInAccess As String
        Dim strSqlInsertSqlServer As String
        Dim strSqlUpdateSqlServer As String
        Dim strSqlUpdateInAccess As String
        Dim strMainInsertOrder As String
        Dim strSecondInsertOrder As String
        Dim strMainUpdateOrder As String
        Dim strSecondUpdateOrder As String
        ' Becomes True after any successful execute and is never reset to False. If the local
        ' write succeeds and the online write fails, the method still returns True.
        Dim logSaveReportOK As Boolean = False
        Dim vldblTotalValueOrder As Double = 0
        Dim vldblTotalValueSubOrder As Double = 0
        Dim vldblTotalTaxOrder As Double = 0
        Dim strTrxType As String = ""
        Dim intTrxTp As Integer = 0
        ' OrdReprtAlreadyExists means "an existence check was made, so an update is possible".
        ' bolExistsOrdreprt holds the result of that check. Only the ODBC path reads either one.
        Dim OrdReprtAlreadyExists As Boolean = False
        Dim bolExistsOrdreprt As Boolean = False
        Dim vlngTrxTypOrigSrvr As Long = 0

        Dim vldblOtherCharge1 As Double = 0
        Dim vldblOtherCharge2 As Double = 0
        Dim vldblVoluntaryTip As Double = 0
        Dim strMainUpdateOrderSlsMn As String = ""
        Dim strSecondUpdateOrderSlsMn As String = ""
        Dim strIpAddress As String = ""

        strMainInsertOrder = ""
        strSecondInsertOrder = ""
        strMainUpdateOrderSlsMn = ""

        ' strTrxType is only written on the OLE DB path, as the text column trxTp. intTrxTp feeds
        ' @idtrxTp on the ODBC path.
        strTrxType = pstrTrxTp.Trim
        intTrxTp = plngTrxTp

        OrdReprtAlreadyExists = False

        '============================================================
        'Validate if order already exist
        bolExistsOrdreprt = False
        vlngTrxTypOrigSrvr = 0

        ' Uses the shared station ID when it is positive. Otherwise it looks the ID up from the
        ' trimmed station name.
        Dim vlngStationUniqueID As Long = m_gvlngStationUniqueID
        If vlngStationUniqueID <= 0 Then
            vlngStationUniqueID = GetStationUniqueID(varStationOnSales.Trim)
        End If

        ' Any transaction type other than 1 always checks whether the header row already exists,
        ' on the sqlConncnConEvviTix4Src connection.
        If intTrxTp <> 1 Then
            OrdReprtAlreadyExists = True
            'Modgrl or DbMsAccess
            bolExistsOrdreprt = fnValidateIfOrderReprtExists(SohOrderId.Trim, False, 0, ModuloConexion.sqlConncnConEvviTix4Src)
        Else
            'sohtrxsaleorder 
            'validate if update     -- vboolPolicyEnabledUpdateSalesOrder = True and is enabled.
            If vboolPolicyEnabledUpdateSalesOrder = True Then
                ' With the update policy on, type 1 orders are also checked, so saving one again
                ' can update its row instead of adding a second one.
                OrdReprtAlreadyExists = True
                'Modgrl or DbMsAccess
                bolExistsOrdreprt = fnValidateIfOrderReprtExists(SohOrderId.Trim, False, 0, ModuloConexion.sqlConncnConEvviTix4Src)
            Else
                ' Original order is from server.
                vlngTrxTypOrigSrvr = FindOrderTrnsactTypeReprtDataInfo(SohOrderId.Trim, False, 0, ModuloConexion.sqlConncnConEvviTix4Src)
                ' Inside this Else, intTrxTp is already 1, so only the comparison with the stored
                ' type decides the branch. For example, a stored type of 2 (or 0) differs from 1
                ' and leads to an existence check. A stored type of 1 leads to a plain insert.
                If (intTrxTp <> vlngTrxTypOrigSrvr) = True And (intTrxTp = 1) Then
                    OrdReprtAlreadyExists = True
                    'Modgrl or DbMsAccess
                    bolExistsOrdreprt = fnValidateIfOrderReprtExists(SohOrderId.Trim, False, 0, ModuloConexion.sqlConncnConEvviTix4Src)
                Else
                    ' No check is made here, so the procedure chosen below is an insert.
                    OrdReprtAlreadyExists = False
                End If

            End If

        End If

        ' Both IDs stay 0 when the companion combo lookup below fails.
        Dim vlngComboOrderTypeUniqueID As Long = 0
        Dim vlngComboStoreLocationUniqueID As Long = 0

        ' vComboOrderTypeUniqueID(0) is a companion combo kept in step with cmbOrderType by index.
        ' Its text at that index is parsed as the order type ID. An empty selection or non-numeric
        ' text throws, the exception is swallowed, and the ID stays 0.
        Try
            vComboOrderTypeUniqueID(0).SelectedIndex = cmbOrderType.SelectedIndex
            vlngComboOrderTypeUniqueID = CLng(vComboOrderTypeUniqueID(0).Text.ToString)
        Catch ex As Exception

        End Try

        ' Same index-matching lookup for the store location ID, with the same fallback to 0.
        Try
            vComboStoreLocationUniqueID(0).SelectedIndex = cmbStores.SelectedIndex
            vlngComboStoreLocationUniqueID = CLng(vComboStoreLocationUniqueID(0).Text.ToString)
        Catch ex As Exception

        End Try

        Dim vlngComboDeliveryZoneUniqueID As Long
        ' The zone ID is read from the zone companion combo, and ctCmbDeliveryZoneID is moved to
        ' the same index. If any of these steps fails, even the last one after the ID was parsed,
        ' the ID is reset to 0.
        Try
            vComboDeliveryZoneUniqueID(0).SelectedIndex = ctCmbDeliveryZone.SelectedIndex
            vlngComboDeliveryZoneUniqueID = CLng(vComboDeliveryZoneUniqueID(0).Text.ToString)
            ctCmbDeliveryZoneID.SelectedIndex = ctCmbDeliveryZone.SelectedIndex

        Catch ex As Exception
            vlngComboDeliveryZoneUniqueID = 0
        End Try

        ' The geocode, future-order, API-setting, tax-plan and user-defined companion combos are
        ' moved to the selected store's index. This only changes their state; this method does not
        ' read them, and each failure is ignored.
        Try
            vComboStoreLocationGeoCode(0).SelectedIndex = cmbStores.SelectedIndex
        Catch ex As Exception

        End Try

        Try
            vComboStoreFutureOrder(0).SelectedIndex = cmbStores.SelectedIndex
        Catch ex As Exception

        End Try

        Try
            vComboStoreCustomSettingStoreAsApi(0).SelectedIndex = cmbStores.SelectedIndex
        Catch ex As Exception

        End Try

        Try
            vComboStoreCustomTaxPlan(0).SelectedIndex = cmbStores.SelectedIndex
        Catch ex As Exception

        End Try

        ' If one of these assignments throws, for example because an index 1 or 2 combo is
        ' missing, the remaining ones in this block are skipped silently.
        Try
            vComboStoreCustomUserDef(0).SelectedIndex = cmbStores.SelectedIndex
            vComboStoreCustomUserDef(1).SelectedIndex = cmbStores.SelectedIndex
            vComboStoreCustomUserDef(2).SelectedIndex = cmbStores.SelectedIndex
        Catch ex As Exception

        End Try

        ' An empty total is written back into the text box as 0, so the form and the saved value
        ' agree. The cleaned text then becomes the Double that is sent as @Gtt or Gtt.
        If txtOrderGranTotal.Text.Trim = "" Then
            txtOrderGranTotal.Text = 0
        End If
        vldblTotalValueOrder = ClearTexboxCommaValue(txtOrderGranTotal.Text.Trim)

        ' Same empty-to-zero rule for the subtotal, which is saved as @GSt or GSt.
        If txtOrderGranSubTotal.Text.Trim = "" Then
            txtOrderGranSubTotal.Text = 0
        End If
        vldblTotalValueSubOrder = ClearTexboxCommaValue(txtOrderGranSubTotal.Text.Trim)

        ' Same rule for the tax total, which is saved as @Gtx or Gtx.
        If txtOrderGranTotalTax.Text.Trim = "" Then
            txtOrderGranTotalTax.Text = 0
        End If
        vldblTotalTaxOrder = ClearTexboxCommaValue(txtOrderGranTotalTax.Text.Trim)

        vldblOtherCharge1 = 0
        vldblOtherCharge2 = 0
        vldblVoluntaryTip = 0


        ' The two other charges and the voluntary tip default to "0" in their text boxes. They are
        ' only sent on the ODBC path: charge 1 as @GttBen, charge 2 as @GttSh, and the tip as
        ' @GttPBen.
        If txtOtherCharges1.Text.Trim = "" Then
            txtOtherCharges1.Text = "0"
        End If
        vldblOtherCharge1 = ClearTexboxCommaValue(txtOtherCharges1.Text.Trim)

        If txtOtherCharges2.Text.Trim = "" Then
            txtOtherCharges2.Text = "0"
        End If
        vldblOtherCharge2 = ClearTexboxCommaValue(txtOtherCharges2.Text.Trim)

        If txtPropinaVoluntaria.Text.Trim = "" Then
            txtPropinaVoluntaria.Text = "0"
        End If
        vldblVoluntaryTip = ClearTexboxCommaValue(txtPropinaVoluntaria.Text.Trim)

        Dim vdblReadyTimeDelivery As Integer = 0
        Dim vintReadyTimeBranch As Integer = 0

        ' The ready-time companion combo follows the delivery zone combo by index. An empty value
        ' becomes "0".
        cmbDeliveryZoneReadyTime.SelectedIndex = ctCmbDeliveryZone.SelectedIndex

        If cmbDeliveryZoneReadyTime.Text.Trim = "" Then
            cmbDeliveryZoneReadyTime.Text = "0"
        End If
        ' The text is implicitly converted into the shared zone ready time, and a negative value
        ' is clamped to 0. Non-numeric text throws, and this statement has no enclosing Try, so
        ' the exception leaves the method.
        vdblDeliveryZoneReadyTime = cmbDeliveryZoneReadyTime.Text.Trim
        If vdblDeliveryZoneReadyTime < 0 Then
            vdblDeliveryZoneReadyTime = 0
        End If

        ctCmbDeliveryZoneID.SelectedIndex = ctCmbDeliveryZone.SelectedIndex

        ' The store ready time follows cmbStores by index. When it is empty, it is filled from
        ' FindStoresReadyTimeInformations using the store ID text.
        cmbStoreReadyTime.SelectedIndex = cmbStores.SelectedIndex
        If cmbStoreReadyTime.Text.Trim = "" Then
        cmbStoreReadyTime.Text = FindStoresReadyTimeInformations(cmbStoresId.Text.Trim)
        End If


        vdblBranchLocationReadyTime = cmbStoreReadyTime.Text.Trim
        ' The ready time sent as @RdyTm is the store time plus the zone time, for example 25 + 15
        ' = 40. CInt rounds half to even, so 12.5 + 0 gives 12.
        vintReadyTimeBranch = CInt(vdblBranchLocationReadyTime + vdblDeliveryZoneReadyTime)

        ' Any error not caught by an inner handler, such as a non-numeric payment Tag or client
        ' ID, shows 704001. The method then returns the flag as it stands at that point.
        Try
            '-------
            If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then

                ' These shared date and time strings are updated for other code. The command
                ' itself takes its timestamps from Now through fnProccessDateFormatCulture.
                m_gvstrTodayDate = Now.ToString("yyyyMMdd")
                m_gvstrTodayTime = Now.ToString("HH:mm:ss")

                ' The payment type is the Tag of the checked ToolStripButton, and the last checked
                ' one wins. If none is checked, vPeymentType keeps its previous value.
                For Each item As ToolStripItem In tstoptPeymentType.Items
                    If TypeOf item Is ToolStripButton Then
                        Dim menuItem As ToolStripButton = DirectCast(item, ToolStripButton)
                        If menuItem.Checked = True Then
                            vPeymentType = CInt(menuItem.Tag)
                        End If
                    End If
                Next

                ' An update procedure is chosen only when an existence check ran and found the
                ' row. Every other case inserts. The Cpny variants carry one extra placeholder for
                ' @CpnyID, which is added last.
                If Not (OrdReprtAlreadyExists) Then
                    If (pTypeMultiCpny = 1) Then
                        strSqlInsertSqlServer = "{call SpInsertdtShRtrp20108ReportHdrR4Nv5Cpny(?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?)}"
                    Else
                        strSqlInsertSqlServer = "{call SpInsertdtShRtrp20108ReportHdrR4Nv5(?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?)}"
                    End If
                ElseIf (bolExistsOrdreprt = True) Then
                    If (pTypeMultiCpny = 1) Then
                        strSqlInsertSqlServer = "{call SpUpdatedtShRtrp20108ReportHdrR4Nv5Cpny(?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?)}"
                    Else
                        strSqlInsertSqlServer = "{call SpUpdatedtShRtrp20108ReportHdrR4Nv5(?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?)}"
                    End If
                Else
                    If (pTypeMultiCpny = 1) Then
                        strSqlInsertSqlServer = "{call SpInsertdtShRtrp20108ReportHdrR4Nv5Cpny(?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?)}"
                    Else
                        strSqlInsertSqlServer = "{call SpInsertdtShRtrp20108ReportHdrR4Nv5(?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?)}"
                    End If
                End If

                ' This runs on sqlConncnConEvviTix7, while the existence check used
                ' sqlConncnConEvviTix4Src.
                Dim sqlSaveOrderCmd As New Odbc.OdbcCommand(strSqlInsertSqlServer, ModuloConexion.sqlConncnConEvviTix7)

                sqlSaveOrderCmd.CommandType = CommandType.StoredProcedure

                ' ODBC binds parameters by position, not by the @ names. The Add order below must
                ' therefore match the procedure's argument order and the placeholder count, which
                ' is 41, or 42 with @CpnyID. If adding a parameter throws, error 716003 is shown
                ' and execution still goes ahead with the parameters added so far.
                Try
                    sqlSaveOrderCmd.Parameters.Add("@IdOrd", Odbc.OdbcType.NVarChar, 20).Value = SohOrderId.Trim
                    sqlSaveOrderCmd.Parameters.Add("@sttus", Odbc.OdbcType.NVarChar, 60).Value = sohOrderStatus.Trim
                    sqlSaveOrderCmd.Parameters.Add("@slsmId", Odbc.OdbcType.NVarChar, 6).Value = varSalesmanId.Trim
                    ' @dt and @tm both receive the same current moment, passed through
                    ' fnProccessDateFormatCulture.
                    sqlSaveOrderCmd.Parameters.Add("@dt", Odbc.OdbcType.DateTime).Value = fnProccessDateFormatCulture(Now)
                    sqlSaveOrderCmd.Parameters.Add("@tm", Odbc.OdbcType.DateTime).Value = fnProccessDateFormatCulture(Now)
                    ' The client ID arrives as a Long but is bound as a Double.
                    sqlSaveOrderCmd.Parameters.Add("@IdClt", Odbc.OdbcType.Double).Value = sohintorderIdClient
                    sqlSaveOrderCmd.Parameters.Add("@Ph", Odbc.OdbcType.NVarChar, 30).Value = txtPhoneClient.Text.Trim
                    sqlSaveOrderCmd.Parameters.Add("@IdAddr", Odbc.OdbcType.NVarChar, 6).Value = cmbIdAddress.Text.Trim
                    sqlSaveOrderCmd.Parameters.Add("@GSt", Odbc.OdbcType.Double).Value = vldblTotalValueSubOrder
                    sqlSaveOrderCmd.Parameters.Add("@Gtt", Odbc.OdbcType.Double).Value = vldblTotalValueOrder
                    sqlSaveOrderCmd.Parameters.Add("@Gtx", Odbc.OdbcType.Double).Value = vldblTotalTaxOrder
                    sqlSaveOrderCmd.Parameters.Add("@PymtTp", Odbc.OdbcType.Int).Value = vPeymentType
                    sqlSaveOrderCmd.Parameters.Add("@CrdOrdCfrmNo", Odbc.OdbcType.NVarChar, 30).Value = txtApprovalNo.Text.Trim

                    sqlSaveOrderCmd.Parameters.Add("@idCstNm", Odbc.OdbcType.Numeric).Value = sohlngIDCustCallOrderNm
                    sqlSaveOrderCmd.Parameters.Add("@idLcton", Odbc.OdbcType.Numeric).Value = vlngComboStoreLocationUniqueID
                    sqlSaveOrderCmd.Parameters.Add("@idDlzn", Odbc.OdbcType.Numeric).Value = vlngComboDeliveryZoneUniqueID
                    sqlSaveOrderCmd.Parameters.Add("@idSoTp", Odbc.OdbcType.Numeric).Value = vlngComboOrderTypeUniqueID
                    sqlSaveOrderCmd.Parameters.Add("@idtrxTp", Odbc.OdbcType.Numeric).Value = intTrxTp
                    sqlSaveOrderCmd.Parameters.Add("@idSttn", Odbc.OdbcType.Numeric).Value = vlngStationUniqueID
                    sqlSaveOrderCmd.Parameters.Add("@hstnm", Odbc.OdbcType.NVarChar, 80).Value = varStrStationHostNameMonitoring.Trim

                    sqlSaveOrderCmd.Parameters.Add("@RdyTm", Odbc.OdbcType.Int).Value = vintReadyTimeBranch
                    ' The delivery note is cut to 40 characters even though the parameter allows
                    ' 60. A 55-character note is saved as its first 40. The order note is cut to
                    ' 80.
                    sqlSaveOrderCmd.Parameters.Add("@DlvryNte", Odbc.OdbcType.NVarChar, 60).Value = Microsoft.VisualBasic.Left(vstrSOPDeliveryNote.Trim, 40)
                    sqlSaveOrderCmd.Parameters.Add("@OrdrNte", Odbc.OdbcType.NVarChar, 80).Value = Microsoft.VisualBasic.Left(vstrSOPOrderNote.Trim, 80)
                    sqlSaveOrderCmd.Parameters.Add("@geocode", Odbc.OdbcType.NVarChar, 80).Value = txtAddressGeoCode.Text.Trim
                    sqlSaveOrderCmd.Parameters.Add("@geoStr", Odbc.OdbcType.NVarChar, 80).Value = txtAddressGeoString.Text.Trim
                    ' An empty distance is written back as "0" so CDbl succeeds. Non-numeric text
                    ' throws and is reported as 716003.
                    If txtAddressGeoDistance.Text.Trim = "" Then
                        txtAddressGeoDistance.Text = "0"
                    End If
                    sqlSaveOrderCmd.Parameters.Add("@geoDstnce", Odbc.OdbcType.Double).Value = CDbl(txtAddressGeoDistance.Text.Trim)
                    sqlSaveOrderCmd.Parameters.Add("@geoDur", Odbc.OdbcType.NVarChar, 30).Value = txtAddressGeoDur.Text.Trim

                    sqlSaveOrderCmd.Parameters.Add("@TxId", Odbc.OdbcType.NVarChar, 30).Value = txtCustomerProfileInf57CmpnyRnc.Text.Trim
                    ' The tax document type is always sent as an empty string.
                    sqlSaveOrderCmd.Parameters.Add("@txDcTp", Odbc.OdbcType.NVarChar, 5).Value = ""
                    sqlSaveOrderCmd.Parameters.Add("@txCpnyNm", Odbc.OdbcType.NVarChar, 60).Value = txtTaxIDCompanyName.Text.Trim

                    sqlSaveOrderCmd.Parameters.Add("@nwclt", Odbc.OdbcType.Bit).Value = m_vboolNewCustomerOrdering
                    sqlSaveOrderCmd.Parameters.Add("@dtftrd", Odbc.OdbcType.DateTime).Value = fnProccessDateFormatCulture(dtpFutureOrderDate.Value)
                    sqlSaveOrderCmd.Parameters.Add("@cllph", Odbc.OdbcType.NVarChar, 30).Value = cmbNumberToDial.Text.Trim


                    ' The business batch date is sent as eight-character yyyyMMdd text, matching
                    ' the declared size of 8.
                    sqlSaveOrderCmd.Parameters.Add("@dtebtch", Odbc.OdbcType.NVarChar, 8).Value = m_dteBusinessDateBatch.ToString("yyyyMMdd")
                    sqlSaveOrderCmd.Parameters.Add("@STPN", Odbc.OdbcType.Int).Value = pPosSalesType
                    sqlSaveOrderCmd.Parameters.Add("@pymmthdno", Odbc.OdbcType.Int).Value = pPOSPaymentMethod

                    sqlSaveOrderCmd.Parameters.Add("@GttSh", Odbc.OdbcType.Double).Value = vldblOtherCharge2 'shipping
                    ' Cost and salesman benefit are fixed at 0. The charges and tip parsed above
                    ' fill the other three amount slots.
                    sqlSaveOrderCmd.Parameters.Add("@GttCst", Odbc.OdbcType.Double).Value = 0 'Cost, estamos en 0
                    sqlSaveOrderCmd.Parameters.Add("@GttBen", Odbc.OdbcType.Double).Value = vldblOtherCharge1 'Beneficio
                    sqlSaveOrderCmd.Parameters.Add("@GttPBen", Odbc.OdbcType.Double).Value = vldblVoluntaryTip 'Propina Beneficio
                    sqlSaveOrderCmd.Parameters.Add("@GttBenSlsm", Odbc.OdbcType.Double).Value = 0 'Beneficio Vendedores

                    ' Only in multi-company mode, filling the 42nd placeholder of the Cpny
                    ' procedures.
                    If (pTypeMultiCpny = 1) Then
                        sqlSaveOrderCmd.Parameters.Add("@CpnyID", Odbc.OdbcType.Int).Value = pCpnyID
                    End If


                Catch ex As Exception
                    MsgBox("Error 716003, " & Err.Description & ". Please contact your system manager.")
                End Try

                If m_vboolEnabledSQLAzureDbLocal = True Then
                    ' These indexes are positions in the Add order above, with 3 and 4 being @dt
                    ' and @tm. Scale 7 gives the seven fractional-second digits of a datetime2
                    ' value. Adding or moving a parameter shifts which ones get it. If fewer than
                    ' 32 parameters were added, Parameters(31) throws into the outer handler.
                    sqlSaveOrderCmd.Parameters(3).Scale = 7
                    sqlSaveOrderCmd.Parameters(4).Scale = 7
                    sqlSaveOrderCmd.Parameters(31).Scale = 7
                End If

                ' The connection is opened just for this call and closed right after. The returned
                ' reader is never read. On failure, 706009 is shown and Close is still called.
                Try
                    ModuloConexion.sqlConncnConEvviTix7.Open()
                    sqlSaveOrderCmd.ExecuteReader()
                    ModuloConexion.sqlConncnConEvviTix7.Close()
                    logSaveReportOK = True
                Catch ex As Exception
                    MsgBox("Error 706009, " & Err.Description & ". Please contact your system manager.")
                    ModuloConexion.sqlConncnConEvviTix7.Close()
                End Try

                ' The order is mirrored to the online server only when both online flags are set.
                ' It uses its own connection, sqlConncnConEvviTixOnlineMSA11.
                If vgboolConnectionPlaceOrderOnlineEnabled = True And vgboolConnectionPlaceOrderServerOnline = True Then
                    Dim sqlConnectionLocal As Odbc.OdbcConnection
                    sqlConnectionLocal = ModuloConexion.sqlConncnConEvviTixOnlineMSA11

                    ' For a new order the online copy is also inserted. For a possibly existing
                    ' order, existence is checked again against the online database via
                    ' sqlConncnConEvviTixOnlineMSA10b. That way the online side gets an insert
                    ' when it lacks the row, even if the local side had it.
                    If Not (OrdReprtAlreadyExists) Then
                        If (pTypeMultiCpny = 1) Then
                            strSqlInsertSqlServer = "{call SpInsertdtShRtrp20108ReportHdrR4Nv5Cpny(?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?)}"
                        Else
                            strSqlInsertSqlServer = "{call SpInsertdtShRtrp20108ReportHdrR4Nv5(?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?)}"
                        End If
                    Else
                        bolExistsOrdreprt = fnValidateIfOrderReprtExists(SohOrderId.Trim, False, 0, ModuloConexion.sqlConncnConEvviTixOnlineMSA10b)
                        If (bolExistsOrdreprt = True) Then
                            If (pTypeMultiCpny = 1) Then
                                strSqlInsertSqlServer = "{call SpUpdatedtShRtrp20108ReportHdrR4Nv5Cpny(?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?)}"
                            Else
                                strSqlInsertSqlServer = "{call SpUpdatedtShRtrp20108ReportHdrR4Nv5(?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?)}"
                            End If
                        Else
                            If (pTypeMultiCpny = 1) Then
                                strSqlInsertSqlServer = "{call SpInsertdtShRtrp20108ReportHdrR4Nv5Cpny(?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?)}"
                            Else
                                strSqlInsertSqlServer = "{call SpInsertdtShRtrp20108ReportHdrR4Nv5(?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?)}"
                            End If
                        End If
                    End If

                    ' This parameter list repeats the local one. Both must change together and
                    ' keep the same order.
                    Dim sqlCommand As New Odbc.OdbcCommand(strSqlInsertSqlServer, sqlConnectionLocal)

                    sqlCommand.CommandType = CommandType.StoredProcedure

                    Try
                        sqlCommand.Parameters.Add("@IdOrd", Odbc.OdbcType.NVarChar, 20).Value = SohOrderId.Trim
                        sqlCommand.Parameters.Add("@sttus", Odbc.OdbcType.NVarChar, 60).Value = sohOrderStatus.Trim
                        sqlCommand.Parameters.Add("@slsmId", Odbc.OdbcType.NVarChar, 6).Value = varSalesmanId.Trim
                        sqlCommand.Parameters.Add("@dt", Odbc.OdbcType.DateTime).Value = fnProccessDateFormatCulture(Now)
                        sqlCommand.Parameters.Add("@tm", Odbc.OdbcType.DateTime).Value = fnProccessDateFormatCulture(Now)
                        sqlCommand.Parameters.Add("@IdClt", Odbc.OdbcType.Double).Value = sohintorderIdClient
                        sqlCommand.Parameters.Add("@Ph", Odbc.OdbcType.NVarChar, 30).Value = txtPhoneClient.Text.Trim
                        sqlCommand.Parameters.Add("@IdAddr", Odbc.OdbcType.NVarChar, 6).Value = cmbIdAddress.Text.Trim
                        sqlCommand.Parameters.Add("@GSt", Odbc.OdbcType.Double).Value = vldblTotalValueSubOrder
                        sqlCommand.Parameters.Add("@Gtt", Odbc.OdbcType.Double).Value = vldblTotalValueOrder
                        sqlCommand.Parameters.Add("@Gtx", Odbc.OdbcType.Double).Value = vldblTotalTaxOrder
                        sqlCommand.Parameters.Add("@PymtTp", Odbc.OdbcType.Int).Value = vPeymentType
                        sqlCommand.Parameters.Add("@CrdOrdCfrmNo", Odbc.OdbcType.NVarChar, 30).Value = txtApprovalNo.Text.Trim

                        sqlCommand.Parameters.Add("@idCstNm", Odbc.OdbcType.Numeric).Value = sohlngIDCustCallOrderNm
                        sqlCommand.Parameters.Add("@idLcton", Odbc.OdbcType.Numeric).Value = vlngComboStoreLocationUniqueID
                        sqlCommand.Parameters.Add("@idDlzn", Odbc.OdbcType.Numeric).Value = vlngComboDeliveryZoneUniqueID
                        sqlCommand.Parameters.Add("@idSoTp", Odbc.OdbcType.Numeric).Value = vlngComboOrderTypeUniqueID
                        sqlCommand.Parameters.Add("@idtrxTp", Odbc.OdbcType.Numeric).Value = intTrxTp
                        sqlCommand.Parameters.Add("@idSttn", Odbc.OdbcType.Numeric).Value = vlngStationUniqueID
                        sqlCommand.Parameters.Add("@hstnm", Odbc.OdbcType.NVarChar, 80).Value = varStrStationHostNameMonitoring.Trim

                        sqlCommand.Parameters.Add("@RdyTm", Odbc.OdbcType.Int).Value = vintReadyTimeBranch
                        sqlCommand.Parameters.Add("@DlvryNte", Odbc.OdbcType.NVarChar, 60).Value = Microsoft.VisualBasic.Left(vstrSOPDeliveryNote.Trim, 40)
                        sqlCommand.Parameters.Add("@OrdrNte", Odbc.OdbcType.NVarChar, 80).Value = Microsoft.VisualBasic.Left(vstrSOPOrderNote.Trim, 80)
                        sqlCommand.Parameters.Add("@geocode", Odbc.OdbcType.NVarChar, 80).Value = txtAddressGeoCode.Text.Trim
                        sqlCommand.Parameters.Add("@geoStr", Odbc.OdbcType.NVarChar, 80).Value = txtAddressGeoString.Text.Trim
                        If txtAddressGeoDistance.Text.Trim = "" Then
                            txtAddressGeoDistance.Text = "0"
                        End If
                        sqlCommand.Parameters.Add("@geoDstnce", Odbc.OdbcType.Double).Value = CDbl(txtAddressGeoDistance.Text.Trim)
                        sqlCommand.Parameters.Add("@geoDur", Odbc.OdbcType.NVarChar, 30).Value = txtAddressGeoDur.Text.Trim

                        sqlCommand.Parameters.Add("@TxId", Odbc.OdbcType.NVarChar, 30).Value = txtCustomerProfileInf57CmpnyRnc.Text.Trim
                        sqlCommand.Parameters.Add("@txDcTp", Odbc.OdbcType.NVarChar, 5).Value = ""
                        sqlCommand.Parameters.Add("@txCpnyNm", Odbc.OdbcType.NVarChar, 60).Value = txtTaxIDCompanyName.Text.Trim

                        sqlCommand.Parameters.Add("@nwclt", Odbc.OdbcType.Bit).Value = m_vboolNewCustomerOrdering
                        sqlCommand.Parameters.Add("@dtftrd", Odbc.OdbcType.DateTime).Value = fnProccessDateFormatCulture(dtpFutureOrderDate.Value)
                        sqlCommand.Parameters.Add("@cllph", Odbc.OdbcType.NVarChar, 30).Value = cmbNumberToDial.Text.Trim


                        sqlCommand.Parameters.Add("@dtebtch", Odbc.OdbcType.NVarChar, 8).Value = m_dteBusinessDateBatch.ToString("yyyyMMdd")
                        sqlCommand.Parameters.Add("@STPN", Odbc.OdbcType.Int).Value = pPosSalesType
                        sqlCommand.Parameters.Add("@pymmthdno", Odbc.OdbcType.Int).Value = pPOSPaymentMethod

                        sqlCommand.Parameters.Add("@GttSh", Odbc.OdbcType.Double).Value = vldblOtherCharge2 'shipping
                        sqlCommand.Parameters.Add("@GttCst", Odbc.OdbcType.Double).Value = 0 'Cost, estamos en 0
                        sqlCommand.Parameters.Add("@GttBen", Odbc.OdbcType.Double).Value = vldblOtherCharge1 'Beneficio
                        sqlCommand.Parameters.Add("@GttPBen", Odbc.OdbcType.Double).Value = vldblVoluntaryTip 'Propina Beneficio
                        sqlCommand.Parameters.Add("@GttBenSlsm", Odbc.OdbcType.Double).Value = 0 'Beneficio Vendedores


                        If (pTypeMultiCpny = 1) Then
                            sqlCommand.Parameters.Add("@CpnyID", Odbc.OdbcType.Int).Value = pCpnyID
                        End If


                    Catch ex As Exception
                        MsgBox("Error 716003, " & Err.Description & ". Please contact your system manager.")
                    End Try

                    ' Here either the cloud or the local Azure flag sets the scale. Index 31 is
                    ' @dtftrd, the future-order date.
                    If m_vboolEnabledSQLAzureDbCloud = True Or m_vboolEnabledSQLAzureDbLocal = True Then
                        sqlCommand.Parameters(3).Scale = 7
                        sqlCommand.Parameters(4).Scale = 7
                        sqlCommand.Parameters(31).Scale = 7
                    End If

                    ' A failure here shows 706009 but leaves a True flag from the local write
                    ' unchanged.
                    Try
                        sqlConnectionLocal.Open()
                        sqlCommand.ExecuteReader()
                        sqlConnectionLocal.Close()
                        logSaveReportOK = True
                    Catch ex As Exception
                        MsgBox("Error 706009, " & Err.Description & ". Please contact your system manager.")
                        sqlConnectionLocal.Close()
                    End Try
                End If

            Else

                ' Non-ODBC path: it always inserts into dtShRtrp20108 and ignores the existence
                ' decision made above. strSecondUpdateOrder collects column names and
                ' strSecondInsertOrder collects the matching values. Text values become "?"
                ' placeholders, and their values go into lstInsertValues in the same order.
                ' Numbers and the date are inlined as literals and add nothing to the list.
                ' strMainUpdateOrder collects "column = value" pairs alongside.
                Dim lstInsertValues As New List(Of String)

                ' Each field starts with a comma. The leading one is stripped once all fields are
                ' appended.
                strMainUpdateOrder = ", IdOrd = '" + SohOrderId.Trim + "'"
                strSecondUpdateOrder = ",IdOrd"
                strSecondInsertOrder = strSecondInsertOrder + ",?"
                lstInsertValues.Add(SohOrderId.Trim)


                strMainUpdateOrder = strMainUpdateOrder & ", sttus = '" & sohOrderStatus.Trim & "'"
                strSecondUpdateOrder = strSecondUpdateOrder & ",sttus"
                strSecondInsertOrder = strSecondInsertOrder & ",?"
                lstInsertValues.Add(sohOrderStatus.Trim)

                strMainUpdateOrder = strMainUpdateOrder & ", SlsmId = '" & varSalesmanId.Trim & "'"
                strSecondUpdateOrder = strSecondUpdateOrder & ",SlsmId"
                strSecondInsertOrder = strSecondInsertOrder & ",?"
                lstInsertValues.Add(varSalesmanId.Trim)

                strMainUpdateOrder = strMainUpdateOrder & ", slsmn = '" & varSalesmanName.Trim & "'"
                strSecondUpdateOrder = strSecondUpdateOrder & ",slsmn"
                strSecondInsertOrder = strSecondInsertOrder & ",?"
                lstInsertValues.Add(varSalesmanName.Trim)

                strMainUpdateOrder = strMainUpdateOrder & ", cab = '" & lblStationInf.Text.Trim & "'"
                strSecondUpdateOrder = strSecondUpdateOrder & ",cab"
                strSecondInsertOrder = strSecondInsertOrder & ",?"
                lstInsertValues.Add(lblStationInf.Text.Trim)

                ' The date literal is inserted as is, with no quotes, so any delimiters the SQL
                ' needs must come from FormatDateInUse.
                m_gvstrTodayDate = FormatDateInUse(Now)
                strMainUpdateOrder = strMainUpdateOrder & ", dt = " & m_gvstrTodayDate
                strSecondUpdateOrder = strSecondUpdateOrder & ",dt"
                strSecondInsertOrder = strSecondInsertOrder & "," & m_gvstrTodayDate

                ' IdClt is included only when vstrOrderIdClient is non-empty. Non-numeric text
                ' makes CLng throw into the outer handler, so nothing is saved.
                If vstrOrderIdClient <> "" Then
                    strMainUpdateOrder = strMainUpdateOrder & ", IdClt = " & CLng(vstrOrderIdClient)
                    strSecondUpdateOrder = strSecondUpdateOrder & ",IdClt"
                    strSecondInsertOrder = strSecondInsertOrder & "," & CLng(vstrOrderIdClient)
                End If


                strMainUpdateOrder = strMainUpdateOrder & ", ph = '" & txtPhoneClient.Text.Trim & "'"
                strSecondUpdateOrder = strSecondUpdateOrder & ",ph"
                strSecondInsertOrder = strSecondInsertOrder & ",?"
                lstInsertValues.Add(txtPhoneClient.Text.Trim)

                strMainUpdateOrder = strMainUpdateOrder & ", nm = '" & txtClientName.Text.Trim & "'"
                strSecondUpdateOrder = strSecondUpdateOrder & ",nm"
                strSecondInsertOrder = strSecondInsertOrder & ",?"
                lstInsertValues.Add(txtClientName.Text.Trim)

                strMainUpdateOrder = strMainUpdateOrder & ", zpcd = '" & txtCustomerProfileInf58ZpCd.Text.Trim & "'"
                strSecondUpdateOrder = strSecondUpdateOrder & ",zpcd"
                strSecondInsertOrder = strSecondInsertOrder & ",?"
                lstInsertValues.Add(txtCustomerProfileInf58ZpCd.Text.Trim)

                strMainUpdateOrder = strMainUpdateOrder & ", addr = '" & cmbAddressClient.Text.Trim & "'"
                strSecondUpdateOrder = strSecondUpdateOrder & ",addr"
                strSecondInsertOrder = strSecondInsertOrder & ",?"
                lstInsertValues.Add(cmbAddressClient.Text.Trim)

                ' addr2 is cut to 40 characters and addr3 to 250, and both are trimmed after the
                ' cut.
                strMainUpdateOrder = strMainUpdateOrder & ", addr2 = '" & Microsoft.VisualBasic.Left(txtAddressClient2.Text, 40).Trim & "'"
                strSecondUpdateOrder = strSecondUpdateOrder & ",addr2"
                strSecondInsertOrder = strSecondInsertOrder & ",?"
                lstInsertValues.Add(Microsoft.VisualBasic.Left(txtAddressClient2.Text, 40).Trim)

                strMainUpdateOrder = strMainUpdateOrder & ", addr3 = '" & Microsoft.VisualBasic.Left(txtCustomerProfileInf64Addr3.Text, 250).Trim & "'"
                strSecondUpdateOrder = strSecondUpdateOrder & ",addr3"
                strSecondInsertOrder = strSecondInsertOrder & ",?"
                lstInsertValues.Add(Microsoft.VisualBasic.Left(txtCustomerProfileInf64Addr3.Text, 250).Trim)

                ' mpaddr receives the same text as addr.
                strMainUpdateOrder = strMainUpdateOrder & ", mpaddr = '" & cmbAddressClient.Text.Trim & "'"
                strSecondUpdateOrder = strSecondUpdateOrder & ",mpaddr"
                strSecondInsertOrder = strSecondInsertOrder & ",?"
                lstInsertValues.Add(cmbAddressClient.Text.Trim)

                strMainUpdateOrder = strMainUpdateOrder & ", cty = '" & cmbCityClient0.Text.Trim & "'"
                strSecondUpdateOrder = strSecondUpdateOrder & ",cty"
                strSecondInsertOrder = strSecondInsertOrder & ",?"
                lstInsertValues.Add(cmbCityClient0.Text.Trim)

                strMainUpdateOrder = strMainUpdateOrder & ", st = '" & txtCustomerProfileInf59State.Text.Trim & "'"
                strSecondUpdateOrder = strSecondUpdateOrder & ",st"
                strSecondInsertOrder = strSecondInsertOrder & ",?"
                lstInsertValues.Add(txtCustomerProfileInf59State.Text.Trim)

                strMainUpdateOrder = strMainUpdateOrder & ", eml = '" & txtEmailClient.Text.Trim & "'"
                strSecondUpdateOrder = strSecondUpdateOrder & ",eml"
                strSecondInsertOrder = strSecondInsertOrder & ",?"
                lstInsertValues.Add(txtEmailClient.Text.Trim)

                strMainUpdateOrder = strMainUpdateOrder & ", CrdHlder = '" & txtCreditCardName.Text.Trim & "'"
                strSecondUpdateOrder = strSecondUpdateOrder & ",CrdHlder"
                strSecondInsertOrder = strSecondInsertOrder & ",?"
                lstInsertValues.Add(txtCreditCardName.Text.Trim)

                strMainUpdateOrder = strMainUpdateOrder & ", CrdTp = '" & vstrOrderCreditCardType.Trim & "'"
                strSecondUpdateOrder = strSecondUpdateOrder & ",CrdTp"
                strSecondInsertOrder = strSecondInsertOrder & ",?"
                lstInsertValues.Add(vstrOrderCreditCardType.Trim)

                strMainUpdateOrder = strMainUpdateOrder & ", CrdTpNm = '" & cmbPymCreditCardType.Text.Trim & "'"
                strSecondUpdateOrder = strSecondUpdateOrder & ",CrdTpNm"
                strSecondInsertOrder = strSecondInsertOrder & ",?"
                lstInsertValues.Add(cmbPymCreditCardType.Text.Trim)

                ' The totals are inlined as number text, not bound, so they take no slot in
                ' lstInsertValues.
                strMainUpdateOrder = strMainUpdateOrder & ", GSt = " & vldblTotalValueSubOrder
                strSecondUpdateOrder = strSecondUpdateOrder & ",GSt"
                strSecondInsertOrder = strSecondInsertOrder & "," & vldblTotalValueSubOrder

                strMainUpdateOrder = strMainUpdateOrder & ", Gtt = " & vldblTotalValueOrder
                strSecondUpdateOrder = strSecondUpdateOrder & ",Gtt"
                strSecondInsertOrder = strSecondInsertOrder & "," & vldblTotalValueOrder

                strMainUpdateOrder = strMainUpdateOrder & ", Gtx = " & vldblTotalTaxOrder
                strSecondUpdateOrder = strSecondUpdateOrder & ",Gtx"
                strSecondInsertOrder = strSecondInsertOrder & "," & vldblTotalTaxOrder

                '--peiment 2
                For Each item As ToolStripItem In tstoptPeymentType.Items
                    ' The payment type is recomputed the same way as on the ODBC path and then
                    ' inlined as PymtTp.
                    If TypeOf item Is ToolStripButton Then
                        Dim menuItem As ToolStripButton = DirectCast(item, ToolStripButton)
                        If menuItem.Checked = True Then
                            vPeymentType = CInt(menuItem.Tag)
                        End If
                    End If
                Next

                strMainUpdateOrder = strMainUpdateOrder & ", PymtTp = " & vPeymentType
                strSecondUpdateOrder = strSecondUpdateOrder & ",PymtTp"
                strSecondInsertOrder = strSecondInsertOrder & "," & vPeymentType


                ' The transaction type is stored here as text, using the trimmed string parameter
                ' rather than the numeric one.
                strMainUpdateOrder = strMainUpdateOrder & ", trxTp = '" & strTrxType.Trim & "'"
                strSecondUpdateOrder = strSecondUpdateOrder & ",trxTp"
                strSecondInsertOrder = strSecondInsertOrder & ",?"
                lstInsertValues.Add(strTrxType.Trim)


                ' The payment type is stored a second time as text in tppym, as a bound value.
                strMainUpdateOrder = strMainUpdateOrder & ", tppym = '" & vPeymentType.ToString.Trim & "'"
                strSecondUpdateOrder = strSecondUpdateOrder & ",tppym"
                strSecondInsertOrder = strSecondInsertOrder & ",?"
                lstInsertValues.Add(vPeymentType.ToString.Trim)

                strMainUpdateOrder = strMainUpdateOrder & ", SoTp = '" & cmbOrderType.Text.Trim & "'"
                strSecondUpdateOrder = strSecondUpdateOrder & ",SoTp"
                strSecondInsertOrder = strSecondInsertOrder & ",?"
                lstInsertValues.Add(cmbOrderType.Text.Trim)


                'The dtShRtrp20108, for the moment its empty so we are just going to storage values from combo order type

                strMainUpdateOrder = strMainUpdateOrder & ", usrdf2 = '" & cmbStoresId.Text.Trim & "'"
                ' usrdf2 takes the store ID text and usrdf3 takes the delivery zone's displayed
                ' text.
                strSecondUpdateOrder = strSecondUpdateOrder & ",usrdf2"
                strSecondInsertOrder = strSecondInsertOrder & ",?"
                lstInsertValues.Add(cmbStoresId.Text.Trim)

                strMainUpdateOrder = strMainUpdateOrder & ", usrdf3 = '" & ctCmbDeliveryZone.Text.Trim & "'"
                strSecondUpdateOrder = strSecondUpdateOrder & ",usrdf3"
                strSecondInsertOrder = strSecondInsertOrder & ",?"
                lstInsertValues.Add(ctCmbDeliveryZone.Text.Trim)


                ' This drops the leading comma, for example ",IdOrd,sttus" becomes "IdOrd,sttus".
                ' The values list gets the same treatment below.
                If Microsoft.VisualBasic.Left(strSecondUpdateOrder.Trim, 1) = "," Then
                    strSecondUpdateOrder = Microsoft.VisualBasic.Right(strSecondUpdateOrder.Trim, strSecondUpdateOrder.Length - 1)
                End If

                If Microsoft.VisualBasic.Left(strSecondInsertOrder.Trim, 1) = "," Then
                    strSecondInsertOrder = Microsoft.VisualBasic.Right(strSecondInsertOrder.Trim, strSecondInsertOrder.Length - 1)
                End If

                ' The result looks like "Insert into dtShRtrp20108 ( IdOrd,sttus,... ) values
                ' (?,?,...)", with the date and numeric literals sitting between the placeholders.
                strSqlInsertInAccess = "Insert into dtShRtrp20108 ( " + strSecondUpdateOrder + " )  values (" + strSecondInsertOrder + ")"

                Try
                    ' A new OleDbConnection replaces the shared one on each call. If building it
                    ' fails, 90180 is shown and the command below uses whatever the shared field
                    ' held before.
                    ModuloConexion.OledbConnEvviTix7 = New OleDb.OleDbConnection(gStrConnectionStringDB1)
                Catch exdbh As Exception
                    MessageBox.Show("Error 90180,:" & ControlChars.NewLine & exdbh.Message)
                End Try

                Dim sqlInsertLineCmd As New OleDb.OleDbCommand(strSqlInsertInAccess, ModuloConexion.OledbConnEvviTix7)

                sqlInsertLineCmd.CommandType = CommandType.Text
                ' OLE DB binds "?" by position, so each string is bound in the order it was
                ' appended. All of them are passed as strings.
                For Each vstrInsertValue As String In lstInsertValues
                    sqlInsertLineCmd.Parameters.AddWithValue("?", vstrInsertValue)
                Next
                Try
                    ModuloConexion.OledbConnEvviTix7.Open()
                    ' ExecuteNonQuery runs the insert. The connection is opened and closed around
                    ' it, and on failure 706009 is shown.
                    sqlInsertLineCmd.ExecuteNonQuery()
                    ModuloConexion.OledbConnEvviTix7.Close()
                    logSaveReportOK = True
                Catch ex As Exception
                    MsgBox("Error 706009, " & Err.Description & ". Please contact your system manager.")
                    ModuloConexion.OledbConnEvviTix7.Close()
                End Try
            End If
        Catch ex As Exception
            MsgBox("Error 704001," & Err.Description & ". Please contact your system manager.")
        End Try


        ' False only when no execute succeeded, or when an error was caught before the first
        ' successful execute.
        Return logSaveReportOK




    End Function


End Class
