Imports lannero.Modgrl
Imports System.Data.Odbc
Partial Public Class frmLanneRo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Saves one order header from the form's current controls plus the given arguments and returns
    ''' True only when the primary write succeeds. On the SQL Server path it calls an insert or
    ''' update stored procedure over ODBC and may mirror the call to an online database. On any
    ''' other engine setting it inserts a row through OleDb. plngTrxTp, the stored transaction type
    ''' and a policy flag decide insert versus update. pTypeMultiCpny = 1 selects the company
    ''' variant, which also sends pCpnyID.
    ''' </summary>
    Public Function SaveOrderPizzaHeader(ByVal SohOrderId As String, ByVal sohOrderStatus As String,
                                        ByVal sohintorderIdClient As Long, ByVal sohlngIDCustCallOrderNm As Long,
                                         ByVal plngTrxTp As Integer, ByVal ptrxTp As String, pPosSalesType As Integer, pPOSPaymentMethod As Integer, pTypeMultiCpny As Integer, pCpnyID As Integer) As Boolean
        ' Every failure path leaves this False. Only a completed ExecuteReader or ExecuteNonQuery
        ' on the primary connection sets it to True.
        SaveOrderPizzaHeader = False
        ' Progress marker that is raised before each group of steps and appended to the error
        ' messages. A message ending in 30, for example, means the failure came after the card
        ' fields were added.
        Dim intError As Integer = 0
        Dim strInsert As String = ""
        Dim strInsertOdbc As String = ""
        Dim strInsertOnlineMSA10 As String = ""
        Dim sqlCmm As OdbcCommand
        Dim dblGranTotal As Double = 0
        Dim dblGranSubTotal As Double = 0
        Dim dblGranTotalTax As Double = 0
        Dim strInsertM4N As String = ""
        Dim strValues As String = ""
        Dim strUpdate As String = ""
        ' Used only on the OleDb path, where it is stored as the trxTp text column. The ODBC path
        ' sends the numeric plngTrxTp1 instead.
        Dim strTrxTp As String = ptrxTp.Trim()
        ' Widened copy of plngTrxTp. All insert-or-update decisions and the @idtrxTp parameter use
        ' this copy.
        Dim plngTrxTp1 As Long = plngTrxTp
        Dim pblnthereisPreviousSalesOrder As Boolean = False
        Dim pblnRegisterAlreadyExists As Boolean = False
        Dim pintTrxTp2 As Integer = 0

        intError = 9
        strValues = ""
        strUpdate = ""
        strInsertM4N = ""
        'Obtain the station unique, before any calculation
        Dim lngStationUniqueID As Long = 0
        Try
            ' Takes the station ID from the shared variable first. A lookup by station name
            ' happens only when that value is zero or negative. Any exception leaves the ID at 0,
            ' and 0 is then sent as @idSttn.
            lngStationUniqueID = ModuloVariables.m_gvlngStationUniqueID
            If lngStationUniqueID <= 0 Then
                lngStationUniqueID = Modgrl.GetStationUniqueID(varStationOnSales.Trim())
            End If
        Catch ex As Exception

        End Try
        ' Converts the tip text to Double only to test it, and any conversion error is discarded.
        ' The value actually used is parsed again further down with ClearTexboxCommaValue.
        If txtPropinaVoluntaria.Text <> "" Then
            Try
                Dim dblValidate As Double
                dblValidate = txtPropinaVoluntaria.Text
            Catch ex As Exception

            End Try
        End If
        intError = 10
        '' Validate header information
        Dim plngOrderTypeUniqueID As Long = 0
        Dim plngStoreUniqueID As Long = 0
        Dim plngDeliveryZoneUniqueID As Long = 0
        Try
            ' The hidden combo holds unique IDs in the same order as the visible order-type list.
            ' Selecting the same index and reading its text gives the ID. If the selection or the
            ' Long conversion fails, the ID stays 0.
            vComboOrderTypeUniqueID(0).SelectedIndex = cmbOrderType.SelectedIndex
            plngOrderTypeUniqueID = vComboOrderTypeUniqueID(0).Text.ToString()
        Catch ex As Exception
        End Try
        Try
            ' Same index-alignment technique for the store ID, keyed on cmbStores. A failure
            ' leaves plngStoreUniqueID at 0.
            vComboStoreLocationUniqueID(0).SelectedIndex = cmbStores.SelectedIndex
            plngStoreUniqueID = vComboStoreLocationUniqueID(0).Text.ToString()
        Catch ex As Exception
        End Try
        Try
            ' Delivery-zone ID read through the aligned combo. The catch sets 0 explicitly, so no
            ' zone selected or non-numeric text is sent as zone 0.
            vComboDeliveryZoneUniqueID(0).SelectedIndex = ctCmbDeliveryZone.SelectedIndex
            plngDeliveryZoneUniqueID = vComboDeliveryZoneUniqueID(0).Text.ToString()
        Catch ex As Exception
            plngDeliveryZoneUniqueID = 0
        End Try
        Try
            ' The following blocks only move other store-indexed combos to the selected store's
            ' index. This method does not read their values afterwards, and each failure is
            ' ignored separately.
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

        Try
            vComboStoreCustomUserDef(0).SelectedIndex = cmbStores.SelectedIndex
            ' Three user-defined combos are aligned in sequence. If one throws, the later ones in
            ' this Try are not updated.
            vComboStoreCustomUserDef(1).SelectedIndex = cmbStores.SelectedIndex
            vComboStoreCustomUserDef(2).SelectedIndex = cmbStores.SelectedIndex
        Catch ex As Exception
        End Try
        intError = 11
        ' A blank total is written back as 0 so the form shows what was saved before
        ' ClearTexboxCommaValue converts the text. Subtotal and tax follow the same pattern below.
        If txtOrderGranTotal.Text.Trim() = "" Then
            txtOrderGranTotal.Text = 0
        End If
        dblGranTotal = ClearTexboxCommaValue(txtOrderGranTotal.Text.Trim())
        intError = 12
        If txtOrderGranSubTotal.Text.Trim() = "" Then
            txtOrderGranSubTotal.Text = 0
        End If
        dblGranSubTotal = ClearTexboxCommaValue(txtOrderGranSubTotal.Text.Trim())
        intError = 13
        If txtOrderGranTotalTax.Text.Trim() = "" Then
            txtOrderGranTotalTax.Text = 0
        End If
        dblGranTotalTax = ClearTexboxCommaValue(txtOrderGranTotalTax.Text.Trim())
        intError = 14
        Dim dblOtherCharges1 = 0.0
        Dim dblOtherCharges2 = 0.0
        Dim dblPropinaVoluntaria = 0.0
        ' Other charges and the voluntary tip get the same blank-to-"0" treatment. These three
        ' values go to @GttBen, @GttSh and @GttPBen on the ODBC path and are not sent on the OleDb
        ' path.
        If txtOtherCharges1.Text.Trim() = "" Then
            txtOtherCharges1.Text = "0"
        End If
        dblOtherCharges1 = ClearTexboxCommaValue(txtOtherCharges1.Text.Trim())
        If txtOtherCharges2.Text.Trim() = "" Then
            txtOtherCharges2.Text = "0"
        End If
        dblOtherCharges2 = ClearTexboxCommaValue(txtOtherCharges2.Text.Trim())
        If txtPropinaVoluntaria.Text.Trim() = "" Then
            txtPropinaVoluntaria.Text = "0"
        End If
        dblPropinaVoluntaria = ClearTexboxCommaValue(txtPropinaVoluntaria.Text.Trim())
        Dim lngReadyTimeMinutes As Integer = 0
        ' The condition is constant, so ready time is always computed. The CDbl calls here are
        ' outside any Try, so non-numeric ready-time text raises an exception to the caller
        ' instead of showing a message.
        If True Then
            ' The zone ready-time and zone-ID combos are kept index-aligned with the visible
            ' delivery-zone combo, the same way as the ID lookups above.
            cmbDeliveryZoneReadyTime.SelectedIndex = ctCmbDeliveryZone.SelectedIndex
            ctCmbDeliveryZoneID.SelectedIndex = ctCmbDeliveryZone.SelectedIndex
            If cmbDeliveryZoneReadyTime.Text.Trim() = "" Then
                cmbDeliveryZoneReadyTime.Text = "0"
            End If
            vdblDeliveryZoneReadyTime = CDbl(cmbDeliveryZoneReadyTime.Text.Trim())
            ' Negative zone ready times are clamped to 0 so they cannot shorten the store's own
            ' ready time.
            If (vdblDeliveryZoneReadyTime < 0) Then
                vdblDeliveryZoneReadyTime = 0
            End If
            cmbStoreReadyTime.SelectedIndex = cmbStores.SelectedIndex
            If cmbStoreReadyTime.Text.Trim() = "" Then
                ' If the aligned store ready-time entry is blank, it is filled from
                ' FindStoresReadyTimeInformations using the store ID text. The store time
                ' therefore comes from the list first and from the lookup only as a fallback.
                cmbStoreReadyTime.Text = FindStoresReadyTimeInformations(cmbStoresId.Text.Trim())
            End If
            vdblBranchLocationReadyTime = CDbl(cmbStoreReadyTime.Text.Trim())
            ' Total minutes are store time plus zone time, narrowed to Integer with VB rounding.
            ' For example, 20 + 15 gives 35, and 12.5 + 10 = 22.5 rounds to 22 because halves
            ' round to even.
            lngReadyTimeMinutes = vdblBranchLocationReadyTime + vdblDeliveryZoneReadyTime
        End If

        '' Validate is modify or add
        If plngTrxTp1 <> 1 Then
            ' Any transaction type other than 1 is treated as a possible existing order. Whether
            ' the row exists is checked on the sqlConncnConEvviTix4Src connection, not on the
            ' connection that will write.
            pblnthereisPreviousSalesOrder = True
            pblnRegisterAlreadyExists = Modgrl.fnValidateIfOrderExists(SohOrderId.Trim(), False, 0, sqlConncnConEvviTix4Src)
        Else
            ' With the update policy enabled, type 1 is handled like the other types and the
            ' existence check alone decides between insert and update.
            If vboolPolicyEnabledUpdateSalesOrder Then
                pblnthereisPreviousSalesOrder = True
                pblnRegisterAlreadyExists = Modgrl.fnValidateIfOrderExists(SohOrderId.Trim(), False, 0, sqlConncnConEvviTix4Src)
            Else
                ' Without the policy, the order's stored transaction type is looked up. The "= 1"
                ' test is always true inside this branch, so only a mismatch matters. For example,
                ' stored type 2 gives the update/existence path, while stored type 1 forces an
                ' insert.
                pintTrxTp2 = Modgrl.FindOrderTrnsactTypeDataInfo(SohOrderId.Trim(), False, 0, sqlConncnConEvviTix4Src)
                If plngTrxTp1 <> pintTrxTp2 And plngTrxTp1 = 1 Then
                    pblnthereisPreviousSalesOrder = True
                    pblnRegisterAlreadyExists = Modgrl.fnValidateIfOrderExists(SohOrderId.Trim(), False, 0, sqlConncnConEvviTix4Src)
                Else
                    ' No previous order means the insert procedure is chosen below without any
                    ' existence check.
                    pblnthereisPreviousSalesOrder = False
                End If
            End If
        End If


        Try
            ' Selects between the parameterized ODBC stored-procedure path and the OleDb text
            ' insert used for any other engine setting.
            If m_gvintWorkingDatabaseType_SQLServer_Access = DatabaseEngineSource.SQLServer Then
                ' Set the variables that will be used
                ' Date and time in string format
                m_gvstrTodayDate = Now.ToString("yyyyMMdd")
                ' These shared date and time strings are refreshed for other users of the globals.
                ' The parameters below take Now separately through fnProccessDateFormatCulture.
                m_gvstrTodayTime = Now.ToString("HH:mm:ss")

                Dim item As ToolStripItem
                ' The payment type is the Tag of the checked button in the payment toolstrip. If
                ' several buttons are checked, the last one wins. If none is checked, vPeymentType
                ' keeps whatever value it held before.
                For Each item In tstoptPeymentType.Items
                    If TypeOf item Is ToolStripButton Then
                        Dim btn As ToolStripButton = DirectCast(item, ToolStripButton)
                        If (btn.Checked = True) Then
                            vPeymentType = btn.Tag
                        End If
                    End If
                Next
                intError = 15
                ' Procedure choice: insert when there is no previous order or the existence check
                ' found nothing, update only when the row exists. The Cpny variants take one extra
                ' trailing placeholder for @CpnyID.
                If pblnthereisPreviousSalesOrder = False Then
                    If pTypeMultiCpny = 1 Then
                        strInsertOdbc = "{call SpInsertCSoRtOh20109R4Nv5Cpny(?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?)}"
                    Else
                        strInsertOdbc = "{call SpInsertCSoRtOh20109R4Nv5(?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?)}"
                    End If
                Else
                    If pblnRegisterAlreadyExists = True Then
                        If pTypeMultiCpny = 1 Then
                            strInsertOdbc = "{call SpUpdateCSoRtOh20109R4Nv5Cpny(?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?)}"
                        Else
                            strInsertOdbc = "{call SpUpdateCSoRtOh20109R4Nv5(?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?)}"
                        End If
                    Else
                        If pTypeMultiCpny = 1 Then
                            strInsertOdbc = "{call SpInsertCSoRtOh20109R4Nv5Cpny(?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?)}"
                        Else
                            strInsertOdbc = "{call SpInsertCSoRtOh20109R4Nv5(?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?)}"
                        End If
                    End If
                End If

                ' The command is bound to sqlConncnConEvviTix7, and that connection is opened only
                ' around the execute call below.
                sqlCmm = New OdbcCommand(strInsertOdbc, sqlConncnConEvviTix7)
                sqlCmm.CommandType = CommandType.StoredProcedure
                intError = 16
                Try
                    ' ODBC binds parameters by position, not by name. Each Add below must stay in
                    ' the same order as the procedure's placeholders. The Scale settings further
                    ' down also depend on these positions.
                    sqlCmm.Parameters.Add("@IdOrd", OdbcType.NVarChar, 20).Value = SohOrderId.Trim()
                    sqlCmm.Parameters.Add("@sttus", OdbcType.NVarChar, 60).Value = sohOrderStatus.Trim()
                    intError = 19
                    sqlCmm.Parameters.Add("@slsmId", OdbcType.NVarChar, 6).Value = varSalesmanId.Trim()
                    ' @dt and @tm both carry the full current timestamp passed through
                    ' fnProccessDateFormatCulture. The mirror command below uses Now() without
                    ' that call.
                    sqlCmm.Parameters.Add("@dt", OdbcType.DateTime).Value = Modgrl.fnProccessDateFormatCulture(Now)
                    intError = 22
                    sqlCmm.Parameters.Add("@tm", OdbcType.DateTime).Value = Modgrl.fnProccessDateFormatCulture(Now)
                    sqlCmm.Parameters.Add("@IdClt", OdbcType.[Double]).Value = sohintorderIdClient
                    intError = 224
                    sqlCmm.Parameters.Add("@Ph", OdbcType.NVarChar, 30).Value = txtPhoneClient.Text.Trim()
                    sqlCmm.Parameters.Add("@IdAddr", OdbcType.NVarChar, 6).Value = cmbIdAddress.Text.Trim()
                    ' The holder name and card type are cut to their declared parameter sizes with
                    ' Strings.Left, so longer input is truncated rather than rejected.
                    sqlCmm.Parameters.Add("@CrdHlder", OdbcType.NVarChar, 140).Value = Strings.Left(txtCreditCardName.Text.Trim(), 140)
                    intError = 26
                    sqlCmm.Parameters.Add("@crdTp", OdbcType.NVarChar, 120).Value = Strings.Left(cmbPymCreditCardType.Text.Trim(), 120)
                    ' Expiration and CVV are always sent as empty strings; the form's content is
                    ' never passed for them.
                    sqlCmm.Parameters.Add("@Exprtion", OdbcType.NVarChar, 120).Value = ""
                    sqlCmm.Parameters.Add("@cvv", OdbcType.NVarChar, 20).Value = ""
                    intError = 30
                    sqlCmm.Parameters.Add("@GSt", OdbcType.[Double]).Value = dblGranSubTotal
                    sqlCmm.Parameters.Add("@Gtt", OdbcType.[Double]).Value = dblGranTotal
                    sqlCmm.Parameters.Add("@Gtx", OdbcType.[Double]).Value = dblGranTotalTax
                    intError = 34
                    ' vPeymentType was set from the toolstrip scan just above and is sent as an
                    ' Int.
                    sqlCmm.Parameters.Add("@PymtTp", OdbcType.Int).Value = vPeymentType
                    sqlCmm.Parameters.Add("@CrdOrdCfrmNo", OdbcType.NVarChar, 30).Value = txtApprovalNo.Text.Trim()

                    sqlCmm.Parameters.Add("@idCstNm", OdbcType.Numeric).Value = sohlngIDCustCallOrderNm
                    sqlCmm.Parameters.Add("@idLcton", OdbcType.Numeric).Value = plngStoreUniqueID
                    sqlCmm.Parameters.Add("@idDlzn", OdbcType.Numeric).Value = plngDeliveryZoneUniqueID
                    sqlCmm.Parameters.Add("@idSoTp", OdbcType.Numeric).Value = plngOrderTypeUniqueID
                    sqlCmm.Parameters.Add("@idtrxTp", OdbcType.Numeric).Value = plngTrxTp1
                    sqlCmm.Parameters.Add("@idSttn", OdbcType.Numeric).Value = lngStationUniqueID
                    sqlCmm.Parameters.Add("@hstnm", OdbcType.NVarChar, 80).Value = varStrStationHostNameMonitoring.Trim()
                    sqlCmm.Parameters.Add("@RdyTm", OdbcType.Int).Value = lngReadyTimeMinutes
                    sqlCmm.Parameters.Add("@DlvryNte", OdbcType.NVarChar, 60).Value = Strings.Left(vstrSOPDeliveryNote.Trim(), 40)
                    sqlCmm.Parameters.Add("@OrdrNte", OdbcType.NVarChar, 80).Value = Strings.Left(vstrSOPOrderNote.Trim(), 80)
                    ' The numeric online-interface setting is sent as text in a six-character
                    ' field.
                    sqlCmm.Parameters.Add("@IdDc", OdbcType.NVarChar, 6).Value = m_gvintPOSOnlineInterfaceInUse.ToString().Trim()
                    sqlCmm.Parameters.Add("@geocode", OdbcType.NVarChar, 80).Value = txtAddressGeoCode.Text.Trim()
                    sqlCmm.Parameters.Add("@geoStr", OdbcType.NVarChar, 80).Value = txtAddressGeoString.Text.Trim()
                    ' A blank distance is written back as "0". Non-numeric text makes CDbl throw,
                    ' which this Try catches, showing error 706003 and leaving the function with
                    ' False.
                    If txtAddressGeoDistance.Text.Trim() = "" Then
                        txtAddressGeoDistance.Text = "0"
                    End If
                    sqlCmm.Parameters.Add("@geoDstnce", OdbcType.[Double]).Value = CDbl(txtAddressGeoDistance.Text.Trim())
                    sqlCmm.Parameters.Add("@geoDur", OdbcType.NVarChar, 30).Value = txtAddressGeoDur.Text.Trim()
                    sqlCmm.Parameters.Add("@TxId", OdbcType.NVarChar, 30).Value = txtCustomerProfileInf57CmpnyRnc.Text.Trim()
                    sqlCmm.Parameters.Add("@txDcTp", OdbcType.NVarChar, 5).Value = ""
                    sqlCmm.Parameters.Add("@txCpnyNm", OdbcType.NVarChar, 60).Value = txtTaxIDCompanyName.Text.Trim()
                    sqlCmm.Parameters.Add("@nwclt", OdbcType.Bit).Value = m_vboolNewCustomerOrdering
                    sqlCmm.Parameters.Add("@dtftrd", OdbcType.DateTime).Value = Modgrl.fnProccessDateFormatCulture(dtpFutureOrderDate.Value)
                    sqlCmm.Parameters.Add("@cllph", OdbcType.NVarChar, 30).Value = cmbNumberToDial.Text.Trim()
                    ' The business batch date goes as eight-digit year-month-day text, which
                    ' matches the parameter size of 8.
                    sqlCmm.Parameters.Add("@dtebtch", OdbcType.NVarChar, 8).Value = m_dteBusinessDateBatch.ToString("yyyyMMdd")
                    sqlCmm.Parameters.Add("@STPN", OdbcType.Int).Value = pPosSalesType
                    sqlCmm.Parameters.Add("@pymmthdno", OdbcType.Int).Value = pPOSPaymentMethod
                    intError = 37
                    ' Mapping of the charge fields: other charges 2 go to @GttSh, other charges 1
                    ' to @GttBen and the tip to @GttPBen. @GttCst and @GttBenSlsm are always 0.
                    sqlCmm.Parameters.Add("@GttSh", OdbcType.[Double]).Value = dblOtherCharges2
                    sqlCmm.Parameters.Add("@GttCst", OdbcType.[Double]).Value = 0
                    intError = 38
                    sqlCmm.Parameters.Add("@GttBen", OdbcType.[Double]).Value = dblOtherCharges1
                    sqlCmm.Parameters.Add("@GttPBen", OdbcType.[Double]).Value = dblPropinaVoluntaria
                    sqlCmm.Parameters.Add("@GttBenSlsm", OdbcType.[Double]).Value = 0
                    ' @CpnyID is added last and only in multi-company mode, which lines up with
                    ' the extra placeholder in the Cpny procedure text.
                    If pTypeMultiCpny = 1 Then
                        sqlCmm.Parameters.Add("@CpnyID", OdbcType.Int).Value = pCpnyID
                    End If
                Catch ex As Exception
                    ' Any failure while building parameters stops the whole save here. Neither the
                    ' local call nor the online mirror runs, and the result stays False.
                    MsgBox("Error 706003, " + Err.Description + ". Please contact your system manager." & intError)
                    Exit Function
                End Try
                If EvviTixVariables.m_vboolEnabledSQLAzureDbLocal = True Then
                    ' Positions 3, 4 and 36 are @dt, @tm and @dtftrd by Add order. Inserting a
                    ' parameter before them would move these Scale settings onto the wrong
                    ' parameters.
                    sqlCmm.Parameters(3).Scale = 7
                    sqlCmm.Parameters(4).Scale = 7
                    sqlCmm.Parameters(36).Scale = 7
                End If
                intError = 40
                Try
                    ' Open, execute and close happen together, and only a completed execute marks
                    ' the save as successful. The returned reader is not read.
                    sqlConncnConEvviTix7.Open()
                    sqlCmm.ExecuteReader()
                    intError = 41
                    sqlConncnConEvviTix7.Close()
                    SaveOrderPizzaHeader = True
                Catch ex As Exception
                    MsgBox("Error 706017, " + Err.Description + ". Please contact your system manager.")
                    ' On failure the connection is closed and the result stays False. Control
                    ' still falls through to the online mirror below.
                    sqlConncnConEvviTix7.Close()
                End Try

                ' The mirror runs only when both online flags are set. Its outcome never changes
                ' the returned value.
                If (vgboolConnectionPlaceOrderOnlineEnabled And vgboolConnectionPlaceOrderServerOnline) Then
                    Dim sqlConncnConEvviTixOnline As OdbcConnection
                    sqlConncnConEvviTixOnline = sqlConncnConEvviTixOnlineMSA10
                    If pblnthereisPreviousSalesOrder = False Then
                        If pTypeMultiCpny = 1 Then
                            strInsertOnlineMSA10 = "{call SpInsertCSoRtOh20109R4Nv5Cpny(?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?)}"
                        Else
                            strInsertOnlineMSA10 = "{call SpInsertCSoRtOh20109R4Nv5(?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?)}"
                        End If
                    Else
                        ' Existence is checked again against the online database's own connection,
                        ' because the row may exist locally but not online, or the reverse.
                        pblnRegisterAlreadyExists = Modgrl.fnValidateIfOrderExists(SohOrderId.Trim(), False, 0, sqlConncnConEvviTixOnlineMSA10b)
                        If pblnRegisterAlreadyExists = True Then
                            If pTypeMultiCpny = 1 Then
                                strInsertOnlineMSA10 = "{call SpUpdateCSoRtOh20109R4Nv5Cpny(?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?)}"
                            Else
                                strInsertOnlineMSA10 = "{call SpUpdateCSoRtOh20109R4Nv5(?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?)}"
                            End If
                        Else
                            If pTypeMultiCpny = 1 Then
                                strInsertOnlineMSA10 = "{call SpInsertCSoRtOh20109R4Nv5Cpny(?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?)}"
                            Else
                                strInsertOnlineMSA10 = "{call SpInsertCSoRtOh20109R4Nv5(?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?)}"
                            End If
                        End If
                    End If
                    Dim sqlCmmv As OdbcCommand
                    ' Same parameter list and positional order as the local command, sent through
                    ' the online connection.
                    sqlCmmv = New OdbcCommand(strInsertOnlineMSA10, sqlConncnConEvviTixOnline)
                    sqlCmmv.CommandType = CommandType.StoredProcedure
                    Try
                        sqlCmmv.Parameters.Add("@IdOrd", OdbcType.NVarChar, 20).Value = SohOrderId.Trim()
                        sqlCmmv.Parameters.Add("@sttus", OdbcType.NVarChar, 60).Value = sohOrderStatus.Trim()
                        intError = 19
                        sqlCmmv.Parameters.Add("@slsmId", OdbcType.NVarChar, 6).Value = varSalesmanId.Trim()
                        ' Unlike the local command, these timestamps are plain Now() values
                        ' without fnProccessDateFormatCulture.
                        sqlCmmv.Parameters.Add("@dt", OdbcType.DateTime).Value = Now()
                        intError = 22
                        sqlCmmv.Parameters.Add("@tm", OdbcType.DateTime).Value = Now()
                        sqlCmmv.Parameters.Add("@IdClt", OdbcType.[Double]).Value = sohintorderIdClient
                        intError = 224
                        sqlCmmv.Parameters.Add("@Ph", OdbcType.NVarChar, 30).Value = txtPhoneClient.Text.Trim()
                        sqlCmmv.Parameters.Add("@IdAddr", OdbcType.NVarChar, 6).Value = cmbIdAddress.Text.Trim()
                        sqlCmmv.Parameters.Add("@CrdHlder", OdbcType.NVarChar, 140).Value = Strings.Left(txtCreditCardName.Text.Trim(), 140)
                        intError = 26
                        sqlCmmv.Parameters.Add("@crdTp", OdbcType.NVarChar, 120).Value = Strings.Left(cmbPymCreditCardType.Text.Trim(), 120)
                        sqlCmmv.Parameters.Add("@Exprtion", OdbcType.NVarChar, 120).Value = ""
                        sqlCmmv.Parameters.Add("@cvv", OdbcType.NVarChar, 20).Value = ""
                        intError = 30
                        sqlCmmv.Parameters.Add("@GSt", OdbcType.[Double]).Value = dblGranSubTotal
                        sqlCmmv.Parameters.Add("@Gtt", OdbcType.[Double]).Value = dblGranTotal
                        sqlCmmv.Parameters.Add("@Gtx", OdbcType.[Double]).Value = dblGranTotalTax
                        intError = 34
                        sqlCmmv.Parameters.Add("@PymtTp", OdbcType.Int).Value = vPeymentType
                        sqlCmmv.Parameters.Add("@CrdOrdCfrmNo", OdbcType.NVarChar, 30).Value = txtApprovalNo.Text.Trim()

                        sqlCmmv.Parameters.Add("@idCstNm", OdbcType.Numeric).Value = sohlngIDCustCallOrderNm
                        sqlCmmv.Parameters.Add("@idLcton", OdbcType.Numeric).Value = plngStoreUniqueID
                        sqlCmmv.Parameters.Add("@idDlzn", OdbcType.Numeric).Value = plngDeliveryZoneUniqueID
                        sqlCmmv.Parameters.Add("@idSoTp", OdbcType.Numeric).Value = plngOrderTypeUniqueID
                        sqlCmmv.Parameters.Add("@idtrxTp", OdbcType.Numeric).Value = plngTrxTp1
                        sqlCmmv.Parameters.Add("@idSttn", OdbcType.Numeric).Value = lngStationUniqueID
                        sqlCmmv.Parameters.Add("@hstnm", OdbcType.NVarChar, 80).Value = varStrStationHostNameMonitoring.Trim()
                        sqlCmmv.Parameters.Add("@RdyTm", OdbcType.Int).Value = lngReadyTimeMinutes
                        sqlCmmv.Parameters.Add("@DlvryNte", OdbcType.NVarChar, 60).Value = Strings.Left(vstrSOPDeliveryNote.Trim(), 40)
                        sqlCmmv.Parameters.Add("@OrdrNte", OdbcType.NVarChar, 80).Value = Strings.Left(vstrSOPOrderNote.Trim(), 80)
                        sqlCmmv.Parameters.Add("@IdDc", OdbcType.NVarChar, 6).Value = m_gvintPOSOnlineInterfaceInUse.ToString().Trim()
                        sqlCmmv.Parameters.Add("@geocode", OdbcType.NVarChar, 80).Value = txtAddressGeoCode.Text.Trim()
                        sqlCmmv.Parameters.Add("@geoStr", OdbcType.NVarChar, 80).Value = txtAddressGeoString.Text.Trim()
                        If txtAddressGeoDistance.Text.Trim() = "" Then
                            txtAddressGeoDistance.Text = "0"
                        End If
                        sqlCmmv.Parameters.Add("@geoDstnce", OdbcType.[Double]).Value = CDbl(txtAddressGeoDistance.Text.Trim())
                        sqlCmmv.Parameters.Add("@geoDur", OdbcType.NVarChar, 30).Value = txtAddressGeoDur.Text.Trim()
                        sqlCmmv.Parameters.Add("@TxId", OdbcType.NVarChar, 30).Value = txtCustomerProfileInf57CmpnyRnc.Text.Trim()
                        sqlCmmv.Parameters.Add("@txDcTp", OdbcType.NVarChar, 5).Value = ""
                        sqlCmmv.Parameters.Add("@txCpnyNm", OdbcType.NVarChar, 60).Value = txtTaxIDCompanyName.Text.Trim()
                        sqlCmmv.Parameters.Add("@nwclt", OdbcType.Bit).Value = m_vboolNewCustomerOrdering
                        sqlCmmv.Parameters.Add("@dtftrd", OdbcType.DateTime).Value = Modgrl.fnProccessDateFormatCulture(dtpFutureOrderDate.Value)
                        sqlCmmv.Parameters.Add("@cllph", OdbcType.NVarChar, 30).Value = cmbNumberToDial.Text.Trim()
                        sqlCmmv.Parameters.Add("@dtebtch", OdbcType.NVarChar, 8).Value = m_dteBusinessDateBatch.ToString("yyyyMMdd")
                        sqlCmmv.Parameters.Add("@STPN", OdbcType.Int).Value = pPosSalesType
                        sqlCmmv.Parameters.Add("@pymmthdno", OdbcType.Int).Value = pPOSPaymentMethod
                        sqlCmmv.Parameters.Add("@GttSh", OdbcType.[Double]).Value = dblOtherCharges2
                        sqlCmmv.Parameters.Add("@GttCst", OdbcType.[Double]).Value = 0
                        intError = 38
                        sqlCmmv.Parameters.Add("@GttBen", OdbcType.[Double]).Value = dblOtherCharges1
                        sqlCmmv.Parameters.Add("@GttPBen", OdbcType.[Double]).Value = dblPropinaVoluntaria
                        sqlCmmv.Parameters.Add("@GttBenSlsm", OdbcType.[Double]).Value = 0
                        If pTypeMultiCpny = 1 Then
                            sqlCmmv.Parameters.Add("@CpnyID", OdbcType.Int).Value = pCpnyID
                        End If
                    Catch ex As Exception
                        ' A parameter failure here only shows a message. Execution continues to
                        ' the Scale settings and the execute call, and the returned value is
                        ' unaffected.
                        MsgBox("Error 706003, " + Err.Description + ". Please contact your system manager." & intError)
                    End Try
                    ' On this connection the three date parameters get the scale when either the
                    ' cloud or the local Azure flag is set. The local command checks only the
                    ' local flag.
                    If EvviTixVariables.m_vboolEnabledSQLAzureDbCloud = True Or EvviTixVariables.m_vboolEnabledSQLAzureDbLocal = True Then
                        sqlCmmv.Parameters(3).Scale = 7
                        sqlCmmv.Parameters(4).Scale = 7
                        sqlCmmv.Parameters(36).Scale = 7
                    End If
                    intError = 40
                    Try
                        ' A failure is reported as 706004 and the connection is closed. An earlier
                        ' True from the local save is kept.
                        sqlConncnConEvviTixOnline.Open()
                        sqlCmmv.ExecuteReader()
                        intError = 41
                        sqlConncnConEvviTixOnline.Close()
                    Catch ex As Exception
                        MsgBox("Error 706004, " + Err.Description + ". Please contact your system manager.")
                        sqlConncnConEvviTixOnline.Close()
                    End Try
                End If
            Else
                ' Fallback path: builds a column list, a values list and an ordered parameter list
                ' side by side for one OleDb INSERT.
                intError = 42

                strInsertOdbc = ""
                strInsertM4N = ""
                strUpdate = ""
                ' OleDb also binds "?" placeholders by position. Each text value added here must
                ' line up with its "?" in strInsertM4N. Columns written as literals, such as
                ' dates, totals and payment type, add no list item.
                Dim lstInsertValues As New List(Of Object)

                ' Every fragment begins with a comma so fields can be appended in any order. The
                ' single leading comma is removed before the INSERT is assembled.
                strInsertOdbc = strInsertOdbc + ",IdOrd"
                strInsertM4N = strInsertM4N + ",?"
                lstInsertValues.Add(SohOrderId.Trim())
                strUpdate = strUpdate + ", IdOrd = '" + SohOrderId.Trim() + "'"

                strInsertOdbc = strInsertOdbc + ",sttus"
                strInsertM4N = strInsertM4N + ",?"
                lstInsertValues.Add(sohOrderStatus.Trim())
                strUpdate = strUpdate + ", sttus = '" + sohOrderStatus.Trim() + "'"

                strInsertOdbc = strInsertOdbc + ",SlsmId"
                strInsertM4N = strInsertM4N + ",?"
                lstInsertValues.Add(varSalesmanId.Trim())
                strUpdate = strUpdate + ", SlsmId = '" + varSalesmanId.Trim() + "'"
                intError = 43

                strInsertOdbc = strInsertOdbc + ",slsmn"
                strInsertM4N = strInsertM4N + ",?"
                lstInsertValues.Add(varSalesmanName.Trim())
                strUpdate = strUpdate + ", slsmn = '" + varSalesmanName.Trim() + "'"

                strInsertOdbc = strInsertOdbc + ",cab"
                strInsertM4N = strInsertM4N + ",?"
                lstInsertValues.Add(lblStationInf.Text.Trim())
                strUpdate = strUpdate + ", cab = '" + lblStationInf.Text.Trim() + "'"

                m_gvstrTodayDate = FormatDateInUse(Now())

                strInsertOdbc = strInsertOdbc + ",dt"
                ' The date text from FormatDateInUse goes directly into the values list as a
                ' literal, so it must be something the target engine accepts without quotes.
                strInsertM4N = strInsertM4N + "," + m_gvstrTodayDate
                strUpdate = strUpdate + ", dt = " + m_gvstrTodayDate

                ' The client ID column is added only when vstrOrderIdClient is non-empty. A
                ' non-numeric value makes CLng throw, which ends up in the outer catch as error
                ' 706008.
                If vstrOrderIdClient <> "" Then
                    strInsertOdbc = strInsertOdbc + ",IdClt"
                    strInsertM4N = strInsertM4N + "," + CStr(CLng(vstrOrderIdClient))
                    strUpdate = strUpdate + ", IdClt = " + CStr(CLng(vstrOrderIdClient))
                End If

                strInsertOdbc = strInsertOdbc + ",ph"
                strInsertM4N = strInsertM4N + ",?"
                lstInsertValues.Add(txtPhoneClient.Text.Trim())
                strUpdate = strUpdate + ", ph = '" + txtPhoneClient.Text.Trim() + "'"

                strInsertOdbc = strInsertOdbc + ",nm"
                strInsertM4N = strInsertM4N + ",?"
                lstInsertValues.Add(txtClientName.Text.Trim())
                strUpdate = strUpdate + ", nm = '" + txtClientName.Text.Trim() + "'"

                intError = 46
                strInsertOdbc = strInsertOdbc + ",zpcd"
                strInsertM4N = strInsertM4N + ",?"
                lstInsertValues.Add(txtCustomerProfileInf58ZpCd.Text.Trim())
                strUpdate = strUpdate + ", zpcd = '" + txtCustomerProfileInf58ZpCd.Text.Trim() + "'"

                strInsertOdbc = strInsertOdbc + ",addr"
                strInsertM4N = strInsertM4N + ",?"
                lstInsertValues.Add(cmbAddressClient.Text.Trim())
                strUpdate = strUpdate + ", addr = '" + cmbAddressClient.Text.Trim() + "'"

                strInsertOdbc = strInsertOdbc + ",addr2"
                strInsertM4N = strInsertM4N + ",?"
                lstInsertValues.Add(Strings.Left(txtAddressClient2.Text, 40).Trim())
                strUpdate = strUpdate + ", addr2 = '" = Strings.Left(txtAddressClient2.Text, 40).Trim() + "'"

                strInsertOdbc = strInsertOdbc + ",addr3"
                strInsertM4N = strInsertM4N + ",?"
                lstInsertValues.Add(Strings.Left(txtCustomerProfileInf64Addr3.Text, 250).Trim())
                strUpdate = strUpdate + ", addr3 = '" = Strings.Left(txtCustomerProfileInf64Addr3.Text, 250).Trim() + "'"

                strInsertOdbc = strInsertOdbc + ",mpaddr"
                strInsertM4N = strInsertM4N + ",?"
                lstInsertValues.Add(cmbAddressClient.Text.Trim())
                strUpdate = strUpdate + ", mpaddr = '" + cmbAddressClient.Text.Trim() + "'"


                intError = 50
                strInsertOdbc = strInsertOdbc + ",cty"
                strInsertM4N = strInsertM4N + ",?"
                lstInsertValues.Add(cmbCityClient0.Text.Trim())
                strUpdate = strUpdate + ", cty = '" + cmbCityClient0.Text.Trim() + "'"

                strInsertOdbc = strInsertOdbc + ",st"
                strInsertM4N = strInsertM4N + ",?"
                lstInsertValues.Add(txtCustomerProfileInf59State.Text.Trim())
                strUpdate = strUpdate + ", st = '" + txtCustomerProfileInf59State.Text.Trim() + "'"

                strInsertOdbc = strInsertOdbc + ",eml"
                strInsertM4N = strInsertM4N + ",?"
                lstInsertValues.Add(txtEmailClient.Text.Trim())
                strUpdate = strUpdate + ", eml = '" + txtEmailClient.Text.Trim() + "'"

                intError = 54
                strInsertOdbc = strInsertOdbc + ",CrdHlder"
                strInsertM4N = strInsertM4N + ",?"
                lstInsertValues.Add(txtCreditCardName.Text.Trim)
                strUpdate = strUpdate + ", CrdHlder = '" + txtCreditCardName.Text.Trim + "'"

                strInsertOdbc = strInsertOdbc + ",CrdTp"
                strInsertM4N = strInsertM4N + ",?"
                lstInsertValues.Add(vstrOrderCreditCardType.Trim())
                strUpdate = strUpdate + ", CrdTp = '" + vstrOrderCreditCardType.Trim() + "'"

                intError = 57
                strInsertOdbc = strInsertOdbc + ",GSt"
                ' The totals are written as literal numbers converted with CType, not bound as
                ' parameters.
                strInsertM4N = strInsertM4N + "," + CType(dblGranSubTotal, String)
                strUpdate = strUpdate + ", GSt = " + CType(dblGranSubTotal, String)

                strInsertOdbc = strInsertOdbc + ",Gtt"
                strInsertM4N = strInsertM4N + "," + CType(dblGranTotal, String)
                strUpdate = strUpdate + ", Gtt = " + CType(dblGranTotal, String)

                intError = 59
                strInsertOdbc = strInsertOdbc + ",Gtx"
                strInsertM4N = strInsertM4N + "," + CType(dblGranTotalTax, String)
                strUpdate = strUpdate + ", Gtx = " + CType(dblGranTotalTax, String)

                intError = 60

                ' The payment type is read from the toolstrip again on this path, with the same
                ' last-checked-wins rule.
                For Each item As ToolStripItem In tstoptPeymentType.Items
                    If TypeOf item Is ToolStripButton Then
                        Dim btn As ToolStripButton = DirectCast(item, ToolStripButton)
                        If btn.Checked = True Then
                            vPeymentType = btn.Tag
                        End If
                    End If
                Next
                strInsertOdbc = strInsertOdbc + ",PymtTp"
                strInsertM4N = strInsertM4N + "," + CType(vPeymentType, String)
                strUpdate = strUpdate + ", PymtTp = " + CType(vPeymentType, String)

                intError = 64
                strInsertOdbc = strInsertOdbc + ",trxTp"
                strInsertM4N = strInsertM4N + ",?"
                lstInsertValues.Add(strTrxTp.Trim())
                strUpdate = strUpdate + ", trxTp = '" + strTrxTp.Trim() + "'"
                strInsertOdbc = strInsertOdbc + ",tppym"
                ' tppym gets the same payment type as PymtTp, but as a quoted literal instead of a
                ' bare number.
                strInsertM4N = strInsertM4N + ",'" + vPeymentType.ToString.Trim + "'"
                strUpdate = strUpdate + ", tppym = '" + vPeymentType.ToString.Trim + "'"

                strInsertOdbc = strInsertOdbc + ",SoTp"
                strInsertM4N = strInsertM4N + ",?"
                lstInsertValues.Add(cmbOrderType.Text.Trim())
                strUpdate = strUpdate + ", SoTp = '" + cmbOrderType.Text.Trim() + "'"

                intError = 68

                strInsertOdbc = strInsertOdbc + ",usrdf2"
                strInsertM4N = strInsertM4N + ",?"
                ' The store ID text and the delivery zone text are stored in the user-defined
                ' columns 2 and 3.
                lstInsertValues.Add(cmbStoresId.Text.Trim())
                strUpdate = strUpdate + ", usrdf2 = '" + cmbStoresId.Text.Trim() + "'"

                strInsertOdbc = strInsertOdbc + ",usrdf3"
                strInsertM4N = strInsertM4N + ",?"
                lstInsertValues.Add(ctCmbDeliveryZone.Text.Trim())
                strUpdate = strUpdate + ", usrdf3 = '" + ctCmbDeliveryZone.Text.Trim() + "'"

                intError = 70
                ' Removes the leading comma. For example, ",IdOrd,sttus" becomes "IdOrd,sttus" and
                ' ",?,?" becomes "?,?".
                If Strings.Left(strInsertOdbc.Trim(), 1) = "," Then
                    strInsertOdbc = Strings.Right(strInsertOdbc.Trim(), strInsertOdbc.Length - 1)
                End If

                If Strings.Left(strInsertM4N.Trim(), 1) = "," Then
                    strInsertM4N = Strings.Right(strInsertM4N.Trim(), strInsertM4N.Length - 1)
                End If
                intError = 72

                ' The table name is fixed, and the column list and values list come from the
                ' builders above.
                strInsert = "Insert into dtSoRtOh20109 ( " + strInsertOdbc + " )  values (" + strInsertM4N + ")"
                Try
                    ' A new OleDb connection is created from gStrConnectionStringDB1 on every
                    ' call. If creation fails, only a message is shown and the steps below run
                    ' against whatever the field then holds.
                    OledbConnEvviTix7 = New OleDb.OleDbConnection(gStrConnectionStringDB1)
                Catch ex As Exception
                    MsgBox("Error 706005, " + Err.Description + ". Please contact your system manager." & intError)
                End Try

                Dim objCommand1 As OleDb.OleDbCommand
                objCommand1 = New OleDb.OleDbCommand(strInsert, OledbConnEvviTix7)
                objCommand1.CommandType = CommandType.Text
                For Each objValue As Object In lstInsertValues
                    ' Each value is added under the name "?". OleDb ignores the name, so the list
                    ' order alone decides which placeholder gets which value.
                    objCommand1.Parameters.AddWithValue("?", objValue)
                Next

                intError = 73
                Try
                    ' Only a completed ExecuteNonQuery sets True. On failure the connection is
                    ' closed and error 706006 carries the progress marker.
                    OledbConnEvviTix7.Open()
                    objCommand1.ExecuteNonQuery()
                    intError = 74
                    OledbConnEvviTix7.Close()
                    SaveOrderPizzaHeader = True
                Catch ex As Exception
                    OledbConnEvviTix7.Close()
                    MsgBox("Error 706006, " + Err.Description + ". Please contact your system manager." & intError)
                End Try
            End If
        Catch ex As Exception
            ' Catches anything the inner Try blocks did not, including the CLng conversion and the
            ' online existence check. A True already set by the local save is kept.
            MsgBox("Error 706008, " + Err.Description + ". Please contact your system manager." & intError)
        End Try
    End Function

End Class
