Imports System.Web.Script.Serialization


Partial Public Class frmLanneRo
    Inherits System.Windows.Forms.Form

#Region "Saving data"

    Public Function SaveImportedOrderHeader(ByVal pstrOrderId As String,
                               ByVal pstrPOSCheckNo As String, ByVal pstrOrderStatus As String,
                               ByVal pIntorderIdClient As Long, ByVal plngIDCustCallOrderNm As Long,
                               ByVal pdteDate As Date, ByVal pdteTime As Date,
                               ByVal ptxtPhoneClient As String, ByVal ptxtAddressID As String,
                               ByVal ptxtCustomerCmpnyRnc As String, ByVal ptxtTaxIDCompanyName As String,
                               ByVal ptxtCustomerAddressGeoCode As String, ByVal ptxtAddressGeoString As String,
                               ByVal ptxtAddressGeoDistance As String, ByVal ptxtAddressGeoDur As String,
                               ByVal ptxtCreditCardName As String, ByVal ptxtPymCreditCardType As String,
                               ByVal ptxtccApprovalNo As String,
                               ByVal plngStationUniqueID As Long, ByVal pStrStationHostName As String,
                               ByVal pstrStoresID As String, ByVal pIntPeymentType As Integer,
                               ByVal pstrSalesmanId As String, ByVal pstrStationOnSales As String,
                               ByVal pstrSOPDeliveryNote As String, ByVal pstrSOPOrderNote As String,
                               ByVal pdbltxtOrderGranSubTotal As Double, ByVal pdbltxtOrderGranTotalTax As Double,
                               ByVal pdbltxtOrderGranTotal As Double, ByVal plngOrderTypeUniqId As Long,
                               ByVal plngLocationUniqID As Long, ByVal plngDeliveryZoneUniqID As Long,
                               ByVal pstrvStoreLocationGeoCode As String, ByVal pdblBranchLocationReadyTime As Double, ByVal pdblDeliveryZoneReadyTime As Double, ByVal pIntPOSOnlineInterfaceInUse As Integer,
                              ByVal pvboolNewCustomer As Boolean, ByVal pboolPlaceOrderOnlineEnabled As Boolean, ByVal pboolPlaceOrderServerOnline As Boolean,
                                               ByVal pTypeMultiCpny As Integer, pCpnyID As Integer) As Boolean
        ' Starts False and is set True only after an ExecuteReader call returns, by either insert;
        ' nothing resets it.
        Dim IsSuccessful As Boolean = False
        Dim StrSqlSentence As String = ""
        Dim vstrInsertOrderDetailSentence As String = ""
        Dim varOrderDate As String
        Dim varOrderTime As String
        Dim vlngStationUniqueID As Long = 0

        Dim vstrStoresID As String
        Dim vstrOrderTypeUniqId As String
        Dim vstrDeliveryFoodItems As Boolean = False
        Dim vstrCarryoutFoodItems As Boolean = False
        Dim vstrOrderOriginalId As Integer


        Dim vsqlConncnX As Odbc.OdbcConnection
        Dim vOdbccmdInsertHeader As Odbc.OdbcCommand
        Dim vstrCallCenterID As String
        Dim vintOrderStatusId As Integer
        Dim vstrOrderStatusDescription As String = ""

        Dim vintPaymetCreditCardInfo As Integer = 1

        Dim vintStoreFulFillment As Integer
        Dim varStoreFullFillment As String
        Dim vintRestaurantNotificationMethodId As Integer = 0

        ' Always sent as @idtrxTp with the value 1.
        Dim vlngOrderTypeId As Long = 1

        vlngOrderTypeId = 1

        Try
            ' A station id of 0 means look it up by station name. Any exception, including a
            ' Nothing name failing on Trim, is swallowed, and the id then stays 0.
            If plngStationUniqueID = 0 Then
                plngStationUniqueID = Modgrl.GetStationUniqueID(pstrStationOnSales.Trim)
            End If
        Catch ex As Exception

        End Try

        'Find Ready time for Store
        Dim vintReadyTime As Integer = 0
        Dim vintBranchReadyTime As Integer = 0
        Dim vintZoneReadyTime As Integer = 0

        ' A negative zone ready time is clamped to 0, so it can only add to the branch time. For
        ' example, branch 25 and zone -5 give 25.
        If pdblDeliveryZoneReadyTime < 0 Then
            pdblDeliveryZoneReadyTime = 0
        End If

        ' A branch ready time of 0 means fetch it by store id. This call is outside any Try, so an
        ' exception here reaches the caller.
        If pdblBranchLocationReadyTime = 0 Then
            pdblBranchLocationReadyTime = Modgrl.FindStoresReadyTimeInformations(pstrStoresID.Trim())
        End If

        ' CInt rounds half to even, so 20 + 10.5 gives 30 and 25 + 12.5 gives 38. A sum outside
        ' the Integer range throws OverflowException, which also reaches the caller.
        vintReadyTime = CInt(pdblBranchLocationReadyTime + pdblDeliveryZoneReadyTime)

        Try

            ' These form-level fields are both formatted from pdteDate; pdteTime is not used here.
            m_gvstrTodayDate = pdteDate.ToString("yyyyMMdd")
            m_gvstrTodayTime = pdteDate.ToString("HH:mm:ss")
            'Insert the header of the call first
            If pTypeMultiCpny = 1 Then
                StrSqlSentence = "{call SpInsertCSoRtOh20109dtShRtrp20108BothNv1Cpny(?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?)}"
            Else
                StrSqlSentence = "{call SpInsertCSoRtOh20109dtShRtrp20108BothNv1(?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?)}"
            End If


            ' The ODBC provider binds "?" markers by position, not by the "@" names. The Add calls
            ' below must therefore follow the procedure's parameter order exactly.
            vOdbccmdInsertHeader = New Odbc.OdbcCommand(StrSqlSentence, sqlConncnConEvviTix7)
            vOdbccmdInsertHeader.CommandType = CommandType.StoredProcedure

            ' Any exception while building the parameters returns False at once, before either
            ' insert is attempted. This covers a Nothing string reaching Trim and a non-numeric
            ' distance reaching CDbl.
            Try
                vOdbccmdInsertHeader.Parameters.Add("@IdOrd", Odbc.OdbcType.NVarChar, 20).Value = pstrOrderId.Trim()
                vOdbccmdInsertHeader.Parameters.Add("@sttus", Odbc.OdbcType.NVarChar, 60).Value = pstrOrderStatus.Trim()
                vOdbccmdInsertHeader.Parameters.Add("@slsmId", Odbc.OdbcType.NVarChar, 6).Value = pstrSalesmanId.Trim
                vOdbccmdInsertHeader.Parameters.Add("@dt", Odbc.OdbcType.DateTime).Value = pdteDate
                vOdbccmdInsertHeader.Parameters.Add("@tm", Odbc.OdbcType.DateTime).Value = pdteTime
                vOdbccmdInsertHeader.Parameters.Add("@IdClt", Odbc.OdbcType.Double).Value = pIntorderIdClient
                vOdbccmdInsertHeader.Parameters.Add("@Ph", Odbc.OdbcType.NVarChar, 30).Value = ptxtPhoneClient.Trim()
                vOdbccmdInsertHeader.Parameters.Add("@IdAddr", Odbc.OdbcType.NVarChar, 6).Value = ptxtAddressID.Trim()
                ' Strings.Left keeps at most the given number of characters. A shorter string,
                ' including an empty one, passes through unchanged.
                vOdbccmdInsertHeader.Parameters.Add("@CrdHlder", Odbc.OdbcType.NVarChar, 140).Value = Strings.Left(ptxtCreditCardName.Trim(), 140)
                vOdbccmdInsertHeader.Parameters.Add("@crdTp", Odbc.OdbcType.NVarChar, 120).Value = Strings.Left(ptxtPymCreditCardType.Trim(), 120)
                ' The expiration and cvv parameters are always sent as empty strings.
                vOdbccmdInsertHeader.Parameters.Add("@Exprtion", Odbc.OdbcType.NVarChar, 120).Value = "" 'ExpDate
                vOdbccmdInsertHeader.Parameters.Add("@cvv", Odbc.OdbcType.NVarChar, 20).Value = "" 'cvv
                vOdbccmdInsertHeader.Parameters.Add("@GSt", Odbc.OdbcType.Double).Value = pdbltxtOrderGranSubTotal
                vOdbccmdInsertHeader.Parameters.Add("@Gtt", Odbc.OdbcType.Double).Value = pdbltxtOrderGranTotal
                vOdbccmdInsertHeader.Parameters.Add("@Gtx", Odbc.OdbcType.Double).Value = pdbltxtOrderGranTotalTax
                vOdbccmdInsertHeader.Parameters.Add("@PymtTp", Odbc.OdbcType.Int).Value = pIntPeymentType
                vOdbccmdInsertHeader.Parameters.Add("@CrdOrdCfrmNo", Odbc.OdbcType.NVarChar, 30).Value = ptxtccApprovalNo.Trim()
                ' The Long identifiers below are passed into Numeric parameters.
                vOdbccmdInsertHeader.Parameters.Add("@idCstNm", Odbc.OdbcType.Numeric).Value = plngIDCustCallOrderNm
                vOdbccmdInsertHeader.Parameters.Add("@idLcton", Odbc.OdbcType.Numeric).Value = plngLocationUniqID
                vOdbccmdInsertHeader.Parameters.Add("@idDlzn", Odbc.OdbcType.Numeric).Value = plngDeliveryZoneUniqID
                vOdbccmdInsertHeader.Parameters.Add("@idSoTp", Odbc.OdbcType.Numeric).Value = plngOrderTypeUniqId
                vOdbccmdInsertHeader.Parameters.Add("@idtrxTp", Odbc.OdbcType.Numeric).Value = vlngOrderTypeId
                vOdbccmdInsertHeader.Parameters.Add("@idSttn", Odbc.OdbcType.Numeric).Value = plngStationUniqueID
                vOdbccmdInsertHeader.Parameters.Add("@hstnm", Odbc.OdbcType.NVarChar, 80).Value = pStrStationHostName.Trim()
                vOdbccmdInsertHeader.Parameters.Add("@RdyTm", Odbc.OdbcType.Int).Value = vintReadyTime
                ' The delivery note is cut to 40 characters even though the parameter size is 60.
                ' A 55-character note sends only its first 40 characters.
                vOdbccmdInsertHeader.Parameters.Add("@DlvryNte", Odbc.OdbcType.NVarChar, 60).Value = Strings.Left(pstrSOPDeliveryNote.Trim(), 40)
                vOdbccmdInsertHeader.Parameters.Add("@OrdrNte", Odbc.OdbcType.NVarChar, 80).Value = Strings.Left(pstrSOPOrderNote.Trim(), 80)
                ' The integer flag is sent as text, so 2 becomes "2".
                vOdbccmdInsertHeader.Parameters.Add("@IdDc", Odbc.OdbcType.NVarChar, 6).Value = pIntPOSOnlineInterfaceInUse.ToString().Trim
                vOdbccmdInsertHeader.Parameters.Add("@geocode", Odbc.OdbcType.NVarChar, 80).Value = ptxtCustomerAddressGeoCode.Trim()
                vOdbccmdInsertHeader.Parameters.Add("@geoStr", Odbc.OdbcType.NVarChar, 80).Value = ptxtAddressGeoString.Trim()
                ' A blank distance becomes "0" so that CDbl can parse it. Text such as "3 km"
                ' still makes CDbl throw, and the catch below then returns False. CDbl parses
                ' using the current culture.
                If ptxtAddressGeoDistance.Trim = "" Then
                    ptxtAddressGeoDistance = "0"
                End If
                vOdbccmdInsertHeader.Parameters.Add("@geoDstnce", Odbc.OdbcType.Double).Value = CDbl(ptxtAddressGeoDistance.Trim())
                vOdbccmdInsertHeader.Parameters.Add("@geoDur", Odbc.OdbcType.NVarChar, 30).Value = ptxtAddressGeoDur.Trim()
                vOdbccmdInsertHeader.Parameters.Add("@TxId", Odbc.OdbcType.NVarChar, 30).Value = ptxtCustomerCmpnyRnc.Trim
                vOdbccmdInsertHeader.Parameters.Add("@txDcTp", Odbc.OdbcType.NVarChar, 5).Value = ""
                vOdbccmdInsertHeader.Parameters.Add("@txCpnyNm", Odbc.OdbcType.NVarChar, 60).Value = ptxtTaxIDCompanyName.Trim
                ' The new-customer flag is sent as a Bit.
                vOdbccmdInsertHeader.Parameters.Add("@nwclt", Odbc.OdbcType.Bit).Value = pvboolNewCustomer
                ' Added last so that it lines up with the extra placeholder of the Cpny procedure.
                If pTypeMultiCpny = 1 Then
                    vOdbccmdInsertHeader.Parameters.Add("@CpnyID", Odbc.OdbcType.Int).Value = pCpnyID
                End If
            Catch ex As Exception
                Return False
            End Try

            ' Indexes 3 and 4 are @dt and @tm, because that is the order of the Add calls.
            ' Reordering those calls would move this Scale setting onto other parameters. A Scale
            ' of 7 keeps seven fractional-second digits.
            If m_vboolEnabledSQLAzureDbLocal Then
                vOdbccmdInsertHeader.Parameters(3).Scale = 7
                vOdbccmdInsertHeader.Parameters(4).Scale = 7
            End If

            'Inserting on Local
            Try
                ' The reader's rows are never read; closing the connection ends them. If Open or
                ' Execute fails, the connection is closed and IsSuccessful stays False. Execution
                ' still continues to the online insert, so an online success can hide a local
                ' failure.
                sqlConncnConEvviTix7.Open()
                vOdbccmdInsertHeader.ExecuteReader()
                sqlConncnConEvviTix7.Close()
                IsSuccessful = True
            Catch ex As Exception
                sqlConncnConEvviTix7.Close()
            End Try

            'Now insert the header for online
            If pboolPlaceOrderOnlineEnabled And pboolPlaceOrderServerOnline Then
                ' This holds a reference to the shared online connection, which is opened and
                ' closed below.
                vsqlConncnX = sqlConncnConEvviTixOnlineMSA10
                If pTypeMultiCpny = 1 Then
                    vstrInsertOrderDetailSentence = "{call SpInsertCSoRtOh20109dtShRtrp20108BothNv1Cpny(?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?)}"
                Else
                    vstrInsertOrderDetailSentence = "{call SpInsertCSoRtOh20109dtShRtrp20108BothNv1(?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?)}"
                End If

                ' The local command is replaced by an identical call bound to the online
                ' connection.
                vOdbccmdInsertHeader = New Odbc.OdbcCommand(vstrInsertOrderDetailSentence, vsqlConncnX)
                vOdbccmdInsertHeader.CommandType = CommandType.StoredProcedure

                ' Reaching this point means the same values were already turned into parameters
                ' once without error. Unlike the local block, a failure here is swallowed, and
                ' execution moves on to the insert.
                Try
                    vOdbccmdInsertHeader.Parameters.Add("@IdOrd", Odbc.OdbcType.NVarChar, 20).Value = pstrOrderId.Trim()
                    vOdbccmdInsertHeader.Parameters.Add("@sttus", Odbc.OdbcType.NVarChar, 60).Value = pstrOrderStatus.Trim()
                    vOdbccmdInsertHeader.Parameters.Add("@slsmId", Odbc.OdbcType.NVarChar, 6).Value = pstrSalesmanId.Trim
                    vOdbccmdInsertHeader.Parameters.Add("@dt", Odbc.OdbcType.DateTime).Value = pdteDate
                    vOdbccmdInsertHeader.Parameters.Add("@tm", Odbc.OdbcType.DateTime).Value = pdteTime
                    vOdbccmdInsertHeader.Parameters.Add("@IdClt", Odbc.OdbcType.Double).Value = pIntorderIdClient
                    vOdbccmdInsertHeader.Parameters.Add("@Ph", Odbc.OdbcType.NVarChar, 30).Value = ptxtPhoneClient.Trim()
                    vOdbccmdInsertHeader.Parameters.Add("@IdAddr", Odbc.OdbcType.NVarChar, 6).Value = ptxtAddressID.Trim()
                    vOdbccmdInsertHeader.Parameters.Add("@CrdHlder", Odbc.OdbcType.NVarChar, 140).Value = Strings.Left(ptxtCreditCardName.Trim(), 140)
                    vOdbccmdInsertHeader.Parameters.Add("@crdTp", Odbc.OdbcType.NVarChar, 120).Value = Strings.Left(ptxtPymCreditCardType.Trim(), 120)
                    vOdbccmdInsertHeader.Parameters.Add("@Exprtion", Odbc.OdbcType.NVarChar, 120).Value = "" 'ExpDate
                    vOdbccmdInsertHeader.Parameters.Add("@cvv", Odbc.OdbcType.NVarChar, 20).Value = "" 'cvv
                    vOdbccmdInsertHeader.Parameters.Add("@GSt", Odbc.OdbcType.Double).Value = pdbltxtOrderGranSubTotal
                    vOdbccmdInsertHeader.Parameters.Add("@Gtt", Odbc.OdbcType.Double).Value = pdbltxtOrderGranTotal
                    vOdbccmdInsertHeader.Parameters.Add("@Gtx", Odbc.OdbcType.Double).Value = pdbltxtOrderGranTotalTax
                    vOdbccmdInsertHeader.Parameters.Add("@PymtTp", Odbc.OdbcType.Int).Value = pIntPeymentType
                    vOdbccmdInsertHeader.Parameters.Add("@CrdOrdCfrmNo", Odbc.OdbcType.NVarChar, 30).Value = ptxtccApprovalNo.Trim()
                    vOdbccmdInsertHeader.Parameters.Add("@idCstNm", Odbc.OdbcType.Numeric).Value = plngIDCustCallOrderNm
                    vOdbccmdInsertHeader.Parameters.Add("@idLcton", Odbc.OdbcType.Numeric).Value = plngLocationUniqID
                    vOdbccmdInsertHeader.Parameters.Add("@idDlzn", Odbc.OdbcType.Numeric).Value = plngDeliveryZoneUniqID
                    vOdbccmdInsertHeader.Parameters.Add("@idSoTp", Odbc.OdbcType.Numeric).Value = plngOrderTypeUniqId
                    vOdbccmdInsertHeader.Parameters.Add("@idtrxTp", Odbc.OdbcType.Numeric).Value = vlngOrderTypeId
                    vOdbccmdInsertHeader.Parameters.Add("@idSttn", Odbc.OdbcType.Numeric).Value = plngStationUniqueID
                    vOdbccmdInsertHeader.Parameters.Add("@hstnm", Odbc.OdbcType.NVarChar, 80).Value = pStrStationHostName.Trim()
                    vOdbccmdInsertHeader.Parameters.Add("@RdyTm", Odbc.OdbcType.Int).Value = vintReadyTime
                    vOdbccmdInsertHeader.Parameters.Add("@DlvryNte", Odbc.OdbcType.NVarChar, 60).Value = Strings.Left(pstrSOPDeliveryNote.Trim(), 40)
                    vOdbccmdInsertHeader.Parameters.Add("@OrdrNte", Odbc.OdbcType.NVarChar, 80).Value = Strings.Left(pstrSOPOrderNote.Trim(), 80)
                    vOdbccmdInsertHeader.Parameters.Add("@IdDc", Odbc.OdbcType.NVarChar, 6).Value = pIntPOSOnlineInterfaceInUse.ToString().Trim
                    vOdbccmdInsertHeader.Parameters.Add("@geocode", Odbc.OdbcType.NVarChar, 80).Value = ptxtCustomerAddressGeoCode.Trim()
                    vOdbccmdInsertHeader.Parameters.Add("@geoStr", Odbc.OdbcType.NVarChar, 80).Value = ptxtAddressGeoString.Trim()
                    ' By this point the blank case was already turned into "0" during the local
                    ' build, so this test repeats that normalisation.
                    If ptxtAddressGeoDistance.Trim = "" Then
                        ptxtAddressGeoDistance = "0"
                    End If
                    vOdbccmdInsertHeader.Parameters.Add("@geoDstnce", Odbc.OdbcType.Double).Value = CDbl(ptxtAddressGeoDistance.Trim())
                    vOdbccmdInsertHeader.Parameters.Add("@geoDur", Odbc.OdbcType.NVarChar, 30).Value = ptxtAddressGeoDur.Trim()
                    vOdbccmdInsertHeader.Parameters.Add("@TxId", Odbc.OdbcType.NVarChar, 30).Value = ptxtCustomerCmpnyRnc.Trim
                    vOdbccmdInsertHeader.Parameters.Add("@txDcTp", Odbc.OdbcType.NVarChar, 5).Value = ""
                    vOdbccmdInsertHeader.Parameters.Add("@txCpnyNm", Odbc.OdbcType.NVarChar, 60).Value = ptxtTaxIDCompanyName.Trim
                    vOdbccmdInsertHeader.Parameters.Add("@nwclt", Odbc.OdbcType.Bit).Value = pvboolNewCustomer
                    If pTypeMultiCpny = 1 Then
                        vOdbccmdInsertHeader.Parameters.Add("@CpnyID", Odbc.OdbcType.Int).Value = pCpnyID
                    End If
                Catch ex As Exception
                End Try

                ' The seven-digit Scale is applied when either the cloud or the local Azure flag
                ' is set. The local insert checked only the local flag.
                If m_vboolEnabledSQLAzureDbCloud Or m_vboolEnabledSQLAzureDbLocal Then
                    vOdbccmdInsertHeader.Parameters(3).Scale = 7
                    vOdbccmdInsertHeader.Parameters(4).Scale = 7
                End If

                'Inserting on azure test server table SORtOh202009dtShRtrp20108BothNv1
                Try
                    ' A successful online insert sets IsSuccessful to True even if the local
                    ' insert failed. A failure closes the connection and leaves the flag as the
                    ' local insert left it.
                    vsqlConncnX.Open()
                    vOdbccmdInsertHeader.ExecuteReader()
                    vsqlConncnX.Close()
                    IsSuccessful = True
                Catch ex As Exception
                    vsqlConncnX.Close()
                End Try
            End If

        Catch ex As Exception

        End Try

        ' Returns False only when both inserts failed, when the online insert was skipped after a
        ' local failure, or when an exception reached the outer Catch before any insert succeeded.
        Return (IsSuccessful)
    End Function

#End Region

End Class
