' Keeps a delivery-zone table in step with the zones entered for a store, and answers yes-or-no
' questions about whether order records exist. UpdateDeliveryZoneParams looks the zone up on one
' ODBC connection and can geocode it through getGeocodeParams. It then calls an insert or update
' stored procedure on a second connection, choosing single- or multi-company procedures from a
' flag. The three fnValidateIf functions each run one lookup procedure and return whether it
' produced rows, and the two date helpers normalise values to the "yyyyMMdd HHmmss" pattern under
' the invariant culture. Every method that takes a connection closes it again before returning,
' even if it was open on entry.
Imports System.Xml
Imports System.Data.Odbc

Imports System.IO.Ports
Imports System.Drawing.Printing
Imports System.Runtime.InteropServices

Partial Module Modgrl

    ''' <summary>
    ''' Adds or refreshes one delivery-zone row only when vboolInsert is True; with False it returns
    ''' without touching either connection. pOdbcConnection1 serves the existence check and
    ''' pOdbcConnection2 the write. Every failure is swallowed, so the caller gets no signal whether
    ''' a row was written. pTypeMultiCpny = 1 selects the company-scoped procedures, which also
    ''' carry pCpnyID.
    ''' </summary>
    Public Sub UpdateDeliveryZoneParams(ByVal pstrStoreID As String, ByVal pstrDeliveryZone As String, ByVal pstrCustomerCity As String, ByVal vboolInsert As Boolean, ByVal pTypeMultiCpny As Integer, ByVal pCpnyID As Integer, ByVal pCloud As Integer, ByVal pvstrGoogleApiKey As String, ByVal pOdbcConnection1 As System.Data.Odbc.OdbcConnection, ByVal pOdbcConnection2 As System.Data.Odbc.OdbcConnection)

        Dim strSQL As String = ""

        If vboolInsert Then

            Dim vboolNewRecord As Boolean = False
            ' The CodeID is held as text until CInt converts it for the write.
            Dim pnextnumberIdBatch As String = ""
            Dim vBoolMultiCpny As Boolean = False
            If pTypeMultiCpny = 1 Then
                vBoolMultiCpny = True
            End If

            Dim vStrGeoCode As String = ""
            ' Geocoding is skipped when the key is blank. Zone and city are joined with a space,
            ' and the outer Trim drops that space when the city is blank, e.g. zone "Centro" with
            ' city "" sends "Centro". An empty geocode is still passed on as the @geocode value.
            If pvstrGoogleApiKey.Trim <> "" Then
                vStrGeoCode = getGeocodeParams((pstrDeliveryZone.Trim & " " & pstrCustomerCity.Trim).Trim, pvstrGoogleApiKey.Trim)
            Else
                vStrGeoCode = ""
            End If

            Try
                If pTypeMultiCpny = 1 Then
                    strSQL = "{call spGetSQLSpdtIvDlzn15112srcdznCpny(?,?)}"
                Else
                    strSQL = "{call spGetSQLSpdtIvDlzn15112srcdzn(?)}"
                End If

                ' ODBC binds parameters by position against the ? markers, not by name, so the
                ' order of the Parameters.Add calls must match the procedure signature: zone
                ' first, then the company ID in the multi-company variant.
                Dim mySqlCmd = New OdbcCommand(strSQL, pOdbcConnection1)
                mySqlCmd.CommandType = CommandType.StoredProcedure

                Try
                    mySqlCmd.Parameters.Add("@dzne", OdbcType.NVarChar, 60).Value = pstrDeliveryZone.Trim
                    If pTypeMultiCpny = 1 Then
                        mySqlCmd.Parameters.Add("@CpnyID", OdbcType.Int).Value = pCpnyID
                    End If
                Catch ex As Exception

                End Try
                Try
                    ' Open is only called when the connection is not already open.
                    If pOdbcConnection1.State <> ConnectionState.Open Then
                        pOdbcConnection1.Open()
                    End If
                    ' No column is read; only whether the procedure returns any row matters.
                    Dim anotherOdbcDatareader As System.Data.Odbc.OdbcDataReader = mySqlCmd.ExecuteReader

                    ' A failed open or query writes nothing, so an error here never sends the
                    ' zone down the update path.
                    If anotherOdbcDatareader.HasRows Then
                        vboolNewRecord = False
                    Else
                        vboolNewRecord = True
                    End If

                    ' pOdbcConnection1 is closed on both success and failure, so it is free again
                    ' before the second connection is used.
                    pOdbcConnection1.Close()
                Catch ex As Exception
                    pOdbcConnection1.Close()
                    Exit Sub
                End Try

                ' Both write paths run only when m_gvintWorkingDatabaseType_SQLServer_Access is 1;
                ' for any other value the lookup still runs but nothing is written.
                If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
                    If vboolNewRecord = False Then
                        ' The code lookup uses ModuloConexion.sqlConncnConEvviTix5b, not either
                        ' connection passed in.
                        pnextnumberIdBatch = GetDeliveryZoneUniqueCodeID(pstrDeliveryZone.Trim, vBoolMultiCpny, pCpnyID, ModuloConexion.sqlConncnConEvviTix5b)

                        ' A result of "-1" from the code lookup makes the update fall back to a
                        ' newly computed number, and a blank from that calculation becomes "1", so
                        ' the procedure still gets a CodeID when the zone has no stored code.
                        If pnextnumberIdBatch.Trim = "-1" Then
                            pnextnumberIdBatch = FindNextIdNumberBasedOnMaxCpny("CodeID", 5, "dtIvDlzn15112", sqlConncnConEvviTix5b)
                            If pnextnumberIdBatch.Trim = "" Then
                                pnextnumberIdBatch = "1"
                            End If
                        End If

                        If pTypeMultiCpny = 1 Then
                            ' The multi-company update takes eleven parameters and the
                            ' single-company one six; the placeholder count in each call string
                            ' must equal the number of Parameters.Add calls in the matching branch
                            ' below.
                            strSQL = "{call SpUpdateSQLTablesDnyIvDlzn15112FromFrmR6v3 (?,?,?,?,?,?,?,?,?,?,?)}"
                        Else
                            strSQL = "{call spUpdateSQLTable15112DlznTableParamsR2Nv3 (?,?,?,?,?,?)}"
                        End If

                        Dim mySqlCmd2 = New OdbcCommand(strSQL, pOdbcConnection2)
                        mySqlCmd2.CommandType = CommandType.StoredProcedure

                        Try
                            If pTypeMultiCpny = 1 Then
                                mySqlCmd2.Parameters.Add("@dzne", OdbcType.NVarChar, 60).Value = pstrDeliveryZone.Trim
                                mySqlCmd2.Parameters.Add("@rxcd", OdbcType.NVarChar, 20).Value = pstrStoreID.Trim
                                ' Ready time is fixed at 0, both time-window bounds at the current
                                ' moment and the window flag at False. @dzneID is the zone cut to
                                ' 20 characters to fit its parameter size, e.g. "North Hills
                                ' Extension Area" (26 characters) is sent as "North Hills
                                ' Extensio".
                                mySqlCmd2.Parameters.Add("@rdyTm", OdbcType.Int).Value = 0
                                mySqlCmd2.Parameters.Add("@dzneID", OdbcType.NVarChar, 20).Value = Left(pstrDeliveryZone.Trim, 20)
                                mySqlCmd2.Parameters.Add("@tmStr", OdbcType.DateTime).Value = Now
                                mySqlCmd2.Parameters.Add("@tmEnd", OdbcType.DateTime).Value = Now
                                mySqlCmd2.Parameters.Add("@EnbldTm", OdbcType.Bit).Value = False
                                mySqlCmd2.Parameters.Add("@cty", OdbcType.NVarChar, 60).Value = pstrCustomerCity.Trim
                                mySqlCmd2.Parameters.Add("@geocode", OdbcType.NVarChar, 80).Value = vStrGeoCode.Trim
                                If pnextnumberIdBatch.Trim = "" Then
                                    pnextnumberIdBatch = "1"
                                End If
                                ' CInt throws on a non-numeric code; the catch below then disposes
                                ' the command and leaves without writing.
                                mySqlCmd2.Parameters.Add("@CodeID", OdbcType.Int).Value = CInt(pnextnumberIdBatch)
                                mySqlCmd2.Parameters.Add("@CpnyID", OdbcType.Int).Value = pCpnyID
                                ' For cloud runs with either Azure flag on, the parameters at
                                ' positions 4 and 5 (@tmStr and @tmEnd) get a scale of 7, the
                                ' fractional-second precision sent with the two timestamps.
                                If pCloud = 1 AndAlso (m_vboolEnabledSQLAzureDbCloud = True Or m_vboolEnabledSQLAzureDbLocal = True) Then
                                    mySqlCmd2.Parameters.Item(4).Scale = 7
                                    mySqlCmd2.Parameters.Item(5).Scale = 7
                                End If
                            Else

                                ' The single-company procedure receives the target table name as
                                ' its first argument, followed by store, zone, truncated zone ID,
                                ' code and geocode, in that order.
                                mySqlCmd2.Parameters.Add("@tblName", OdbcType.NVarChar, 30).Value = "dtIvDlzn15112"
                                mySqlCmd2.Parameters.Add("@rxcd", OdbcType.NVarChar, 20).Value = pstrStoreID.Trim
                                mySqlCmd2.Parameters.Add("@dzne", OdbcType.NVarChar, 60).Value = pstrDeliveryZone.Trim
                                mySqlCmd2.Parameters.Add("@dzneID", OdbcType.NVarChar, 20).Value = Left(pstrDeliveryZone.Trim, 20)
                                mySqlCmd2.Parameters.Add("@CodeID", OdbcType.Int).Value = CInt(pnextnumberIdBatch)
                                mySqlCmd2.Parameters.Add("@geocode", OdbcType.NVarChar, 80).Value = vStrGeoCode.Trim
                                If pTypeMultiCpny = 1 Then
                                    mySqlCmd2.Parameters.Add("@CpnyID", OdbcType.Int).Value = pCpnyID
                                End If
                            End If
                        Catch ex As Exception
                            ' A failure while building parameters abandons the call, so nothing is
                            ' written and pOdbcConnection2 is never opened.
                            mySqlCmd2.Dispose()
                            Exit Sub
                        End Try
                        Try
                            ' Unlike the lookup, Open is called here without a state check, so
                            ' pOdbcConnection2 has to be closed on entry; if Open or the procedure
                            ' throws, the catch closes the connection and the zone is left
                            ' unwritten.
                            pOdbcConnection2.Open()
                            mySqlCmd2.ExecuteNonQuery()
                            pOdbcConnection2.Close()
                        Catch ex As Exception
                            pOdbcConnection2.Close()
                        End Try

                    Else

                        ' New zones get a freshly computed number from the same table and
                        ' connection as the update fallback, but with 10 instead of 5 as the
                        ' second argument. A blank result becomes "1".
                        pnextnumberIdBatch = FindNextIdNumberBasedOnMaxCpny("CodeID", 10, "dtIvDlzn15112", sqlConncnConEvviTix5b)

                        If pnextnumberIdBatch.Trim = "" Then
                            pnextnumberIdBatch = "1"
                        End If

                        If pTypeMultiCpny = 1 Then
                            ' The insert branch builds the same parameter lists in the same order
                            ' as the update branch; only the procedure names and the source of the
                            ' CodeID differ.
                            strSQL = "{call SpInsertSQLTablesDnyIvDlzn15112FromFrmR6v1 (?,?,?,?,?,?,?,?,?,?,?)}"
                        Else
                            strSQL = "{call spInsertSQLTable15112DlznTableParamsR3Nv2 (?,?,?,?,?,?)}"

                        End If

                        Dim mySqlCmd2 = New OdbcCommand(strSQL, pOdbcConnection2)
                        mySqlCmd2.CommandType = CommandType.StoredProcedure

                        Try
                            If pTypeMultiCpny = 1 Then
                                mySqlCmd2.Parameters.Add("@dzne", OdbcType.NVarChar, 60).Value = pstrDeliveryZone.Trim
                                mySqlCmd2.Parameters.Add("@rxcd", OdbcType.NVarChar, 20).Value = pstrStoreID.Trim
                                mySqlCmd2.Parameters.Add("@rdyTm", OdbcType.Int).Value = 0
                                mySqlCmd2.Parameters.Add("@dzneID", OdbcType.NVarChar, 20).Value = Left(pstrDeliveryZone.Trim, 20)
                                mySqlCmd2.Parameters.Add("@tmStr", OdbcType.DateTime).Value = Now
                                mySqlCmd2.Parameters.Add("@tmEnd", OdbcType.DateTime).Value = Now
                                mySqlCmd2.Parameters.Add("@EnbldTm", OdbcType.Bit).Value = False
                                mySqlCmd2.Parameters.Add("@cty", OdbcType.NVarChar, 60).Value = pstrCustomerCity.Trim
                                mySqlCmd2.Parameters.Add("@geocode", OdbcType.NVarChar, 80).Value = vStrGeoCode.Trim

                                mySqlCmd2.Parameters.Add("@CodeID", OdbcType.Int).Value = CInt(pnextnumberIdBatch)
                                mySqlCmd2.Parameters.Add("@CpnyID", OdbcType.Int).Value = pCpnyID
                                If pCloud = 1 AndAlso (m_vboolEnabledSQLAzureDbCloud = True Or m_vboolEnabledSQLAzureDbLocal = True) Then
                                    mySqlCmd2.Parameters.Item(4).Scale = 7
                                    mySqlCmd2.Parameters.Item(5).Scale = 7
                                End If
                            Else
                                mySqlCmd2.Parameters.Add("@tblName", OdbcType.NVarChar, 30).Value = "dtIvDlzn15112"
                                mySqlCmd2.Parameters.Add("@rxcd", OdbcType.NVarChar, 20).Value = pstrStoreID.Trim
                                mySqlCmd2.Parameters.Add("@dzne", OdbcType.NVarChar, 60).Value = pstrDeliveryZone.Trim
                                mySqlCmd2.Parameters.Add("@dzneID", OdbcType.NVarChar, 20).Value = Left(pstrDeliveryZone.Trim, 20)
                                mySqlCmd2.Parameters.Add("@CodeID", OdbcType.Int).Value = CInt(pnextnumberIdBatch)
                                mySqlCmd2.Parameters.Add("@geocode", OdbcType.NVarChar, 80).Value = vStrGeoCode.Trim
                                If pTypeMultiCpny = 1 Then
                                    mySqlCmd2.Parameters.Add("@CpnyID", OdbcType.Int).Value = pCpnyID
                                End If
                            End If
                        Catch ex As Exception
                            mySqlCmd2.Dispose()
                            Exit Sub
                        End Try

                        Try
                            pOdbcConnection2.Open()
                            mySqlCmd2.ExecuteNonQuery()
                            pOdbcConnection2.Close()
                        Catch ex As Exception
                            pOdbcConnection2.Close()
                        End Try

                    End If

                End If

            Catch ex As Exception
            End Try

        End If

    End Sub

    ''' <summary>
    ''' Sends the address to the Google Geocoding XML endpoint and returns a location as
    ''' "latitude,longitude", e.g. child values 19.43 and -99.13 give "19.43,-99.13". No results, a
    ''' network error or malformed XML all return an empty string, so callers cannot tell a failed
    ''' request from an address with no match.
    ''' </summary>
    Public Function getGeocodeParams(ByVal paddress As String, ByVal pGApiKey As String) As String
        Dim vGeoString As String = ""
        Try


            Dim ReqString As String = "https://maps.googleapis.com/maps/api/geocode/xml?address="
            ' sensor=false is sent along with the key, and the key is appended as given, without
            ' escaping.
            Dim sensor As String = "&sensor=false&key=" & pGApiKey
            Dim address As String = paddress.Trim
            ' The address is percent-encoded so reserved and non-ASCII characters are escaped. A "+"
            ' stays a space, as callers join the parts with ",+".
            address = Uri.EscapeDataString(address).Replace("%2B", "+")

            ReqString = ReqString + address + sensor

            Dim document As XmlDocument = New XmlDocument()
            document.XmlResolver = Nothing
            ' Load performs the HTTP request and parses the XML reply in one step; an unreachable
            ' host or an HTTP error throws and falls to the catch.
            document.Load(ReqString)
            Dim xnList As XmlNodeList = document.SelectNodes("/GeocodeResponse/result/geometry/location")
            Dim latitude As String = ""
            Dim longitude As String = ""
            ' Each matched location overwrites the previous one, so with several results the last
            ' one wins. Children are read by position, so the first child is taken as latitude and
            ' the second as longitude.
            For Each xn As XmlNode In xnList
                latitude = xn.ChildNodes.Item(0).InnerText
                longitude = xn.ChildNodes.Item(1).InnerText
                vGeoString = latitude + "," + longitude

            Next
        Catch ex As Exception

        End Try
        Return vGeoString

    End Function

    ''' <summary>
    ''' Round-trips the value through the "yyyyMMdd HHmmss" text pattern, which drops everything
    ''' below whole seconds: a value at 10:15:30.750 comes back as 10:15:30, with an unspecified
    ''' DateTimeKind. The string is formatted with the current culture but parsed with the invariant
    ''' one. If that round trip throws, the input is returned unchanged.
    ''' </summary>
    Public Function fnProccessDateFormatCulture(ByVal pDateParam As Date) As Date
        Dim vdateReturn As DateTime = Date.Now

        Try
            Dim vFormatDateCulture As String = ""

            vFormatDateCulture = "yyyyMMdd HHmmss"

            Dim invC As System.Globalization.CultureInfo = System.Globalization.CultureInfo.InvariantCulture

            Try
                vdateReturn = DateTime.ParseExact(pDateParam.ToString("yyyyMMdd HHmmss"), vFormatDateCulture, invC)
            Catch ex As Exception
                vdateReturn = pDateParam
            End Try

        Catch ex As Exception

        End Try

        Return vdateReturn

    End Function

    ''' <summary>
    ''' Parses text in the fixed "yyyyMMdd HHmmss" pattern (eight digits, a space, six digits) under
    ''' the invariant culture, and hands anything else to CDate, which reads it by the current
    ''' culture's rules. When CDate also fails, its exception leaves the inner catch for the outer
    ''' one, and the initial Date.Now is returned. Unparseable text therefore yields the current
    ''' time rather than an error.
    ''' </summary>
    Public Function fnProccessDateFormatCultureFromText(ByVal pDateParam As String) As Date
        Dim vdateReturn As DateTime = Date.Now

        Try
            Dim vFormatDateCulture As String = ""
            vFormatDateCulture = "yyyyMMdd HHmmss"
            Dim invC As System.Globalization.CultureInfo = System.Globalization.CultureInfo.InvariantCulture
            Try
                vdateReturn = DateTime.ParseExact(pDateParam, vFormatDateCulture, invC)
            Catch ex As Exception
                vdateReturn = CDate(pDateParam)
            End Try

        Catch ex As Exception

        End Try

        Return vdateReturn

    End Function

    ''' <summary>
    ''' Returns True when the lookup procedure yields at least one row for the trimmed order number,
    ''' scoped to apiCompanyID when apiEnabledCompany is True. Any failure shows a message box and
    ''' leaves the result False, so False covers both "not found" and "lookup failed".
    ''' </summary>
    Public Function fnValidateIfOrderExists(ByVal pOrderNo As String, ByVal apiEnabledCompany As Boolean, ByVal apiCompanyID As Integer, ByVal apiOdbcConnection As System.Data.Odbc.OdbcConnection) As Boolean
        ' vstrSource is appended to every error message: 0 means the failure came before the
        ' reader was obtained, and 4 means after.
        Dim vstrSource As Integer = 0
        Dim strSQL As String = ""

        Dim vBoolResult As Boolean = False

        Try
            Try

                If apiEnabledCompany = True Then
                    strSQL = "{call spGetSQLTablesQrydtSoRtOh20109SttusSrcCpny(?,?)}"
                Else
                    strSQL = "{call spGetSQLTablesQrydtSoRtOh20109SttusSrc(?)}"
                End If

                Dim mySqlCmd = New OdbcCommand(strSQL, apiOdbcConnection)
                mySqlCmd.CommandType = CommandType.StoredProcedure

                Try
                    ' The order number is trimmed and sized at 20. Binding is positional, so
                    ' @IdOrd must stay ahead of @CpnyID.
                    mySqlCmd.Parameters.Add("@IdOrd", OdbcType.NVarChar, 20).Value = pOrderNo.Trim

                    If apiEnabledCompany = True Then
                        mySqlCmd.Parameters.Add("@CpnyID", OdbcType.Int).Value = apiCompanyID
                    End If
                Catch ex As Exception
                    MsgBox("Error #445860 " & Err.Description & ". Please contact your system manager. " & vstrSource)
                End Try


                Try
                    ' Open is unconditional, so the connection must be closed on entry. An
                    ' already-open connection throws here; the catch closes it and shows error
                    ' 445862, and the function returns False.
                    apiOdbcConnection.Open()

                    Dim anotherOdbcDatareader As System.Data.Odbc.OdbcDataReader = mySqlCmd.ExecuteReader
                    vstrSource = 4
                    If anotherOdbcDatareader.HasRows Then

                        vBoolResult = True
                    Else
                        vBoolResult = False
                    End If

                    apiOdbcConnection.Close()

                Catch ex As Exception
                    apiOdbcConnection.Close()
                    MsgBox("Error #445862 " & Err.Description & ". Please contact your system manager. " & vstrSource)
                End Try

            Catch ex As Exception
                ' Only this catch also writes to logcall.log. It is reached by failures outside
                ' the inner try blocks, such as building the command.
                WriteLogFilesACD("logcall.log", "Error 1002, Finding if order exists. Please Contact your system manager." & ex.Message.ToString)
                MsgBox("Error #445865 " & Err.Description & ". Please contact your system manager. " & vstrSource)
            End Try
        Catch ex As Exception
            MsgBox("Error #445867 " & Err.Description & ". Please contact your system manager. " & vstrSource)
        End Try

        Return vBoolResult

    End Function

    ''' <summary>
    ''' Follows fnValidateIfOrderExists step for step against a different lookup procedure,
    ''' returning True when it yields a row for the order. It uses the same message-box handling and
    ''' error numbers, so a message alone does not say which check failed.
    ''' </summary>
    Public Function fnValidateIfOrderReprtExists(ByVal pOrderNo As String, ByVal apiEnabledCompany As Boolean, ByVal apiCompanyID As Integer, ByVal apiOdbcConnection As System.Data.Odbc.OdbcConnection) As Boolean
        Dim vstrSource As Integer = 0
        Dim strSQL As String = ""

        Dim vBoolResult As Boolean = False

        Try
            Try

                If apiEnabledCompany = True Then
                    strSQL = "{call spGetSQLdtShRtrp20108srcCpny(?,?)}"
                Else
                    strSQL = "{call spGetSQLdtShRtrp20108src(?)}"
                End If

                Dim mySqlCmd = New OdbcCommand(strSQL, apiOdbcConnection)
                mySqlCmd.CommandType = CommandType.StoredProcedure

                Try
                    mySqlCmd.Parameters.Add("@IdOrd", OdbcType.NVarChar, 20).Value = pOrderNo.Trim

                    If apiEnabledCompany = True Then
                        mySqlCmd.Parameters.Add("@CpnyID", OdbcType.Int).Value = apiCompanyID
                    End If
                Catch ex As Exception
                    MsgBox("Error #445860 " & Err.Description & ". Please contact your system manager. " & vstrSource)
                End Try


                Try
                    ' As in fnValidateIfOrderExists, the connection must be closed on entry, and
                    ' it is closed again whether the query succeeds or throws.
                    apiOdbcConnection.Open()

                    Dim anotherOdbcDatareader As System.Data.Odbc.OdbcDataReader = mySqlCmd.ExecuteReader
                    vstrSource = 4
                    If anotherOdbcDatareader.HasRows Then

                        vBoolResult = True
                    Else
                        vBoolResult = False
                    End If

                    apiOdbcConnection.Close()

                Catch ex As Exception
                    apiOdbcConnection.Close()
                    MsgBox("Error #445862 " & Err.Description & ". Please contact your system manager. " & vstrSource)
                End Try

            Catch ex As Exception
                ' The log text is the same in all three checks, so a log entry does not identify
                ' which lookup failed.
                WriteLogFilesACD("logcall.log", "Error 1002, Finding if order exists. Please Contact your system manager." & ex.Message.ToString)
                MsgBox("Error #445865 " & Err.Description & ". Please contact your system manager. " & vstrSource)
            End Try
        Catch ex As Exception
            MsgBox("Error #445867 " & Err.Description & ". Please contact your system manager. " & vstrSource)
        End Try

        Return vBoolResult

    End Function

    ''' <summary>
    ''' Checks for one item within an order. Order number and item code, each trimmed and sized at
    ''' 20, are bound in that order ahead of the optional company ID, matching the two or three ?
    ''' markers of the chosen procedure. Returns True only when the procedure yields at least one
    ''' row.
    ''' </summary>
    Public Function fnValidateIfOrderItemReprtExists(ByVal pOrderNo As String, ByVal pItemCode As String, ByVal apiEnabledCompany As Boolean, ByVal apiCompanyID As Integer, ByVal apiOdbcConnection As System.Data.Odbc.OdbcConnection) As Boolean
        Dim vstrSource As Integer = 0
        Dim strSQL As String = ""

        Dim vBoolResult As Boolean = False

        Try
            Try

                If apiEnabledCompany = True Then
                    strSQL = "{call spGetSQLTablesQrydtSoRtrp20108ItmSrcCpny(?,?,?)}"
                Else
                    strSQL = "{call spGetSQLTablesQrydtSoRtrp20108ItmSrc(?,?)}"
                End If

                Dim mySqlCmd = New OdbcCommand(strSQL, apiOdbcConnection)
                mySqlCmd.CommandType = CommandType.StoredProcedure

                Try
                    mySqlCmd.Parameters.Add("@IdOrd", OdbcType.NVarChar, 20).Value = pOrderNo.Trim
                    mySqlCmd.Parameters.Add("@Itmcd", OdbcType.NVarChar, 20).Value = pItemCode.Trim

                    If apiEnabledCompany = True Then
                        mySqlCmd.Parameters.Add("@CpnyID", OdbcType.Int).Value = apiCompanyID
                    End If
                Catch ex As Exception
                    MsgBox("Error #445860 " & Err.Description & ". Please contact your system manager. " & vstrSource)
                End Try


                Try
                    ' Open is unconditional here too; a connection already open on entry makes the
                    ' check report False after a message box.
                    apiOdbcConnection.Open()

                    Dim anotherOdbcDatareader As System.Data.Odbc.OdbcDataReader = mySqlCmd.ExecuteReader
                    vstrSource = 4
                    If anotherOdbcDatareader.HasRows Then

                        vBoolResult = True
                    Else
                        vBoolResult = False
                    End If

                    apiOdbcConnection.Close()

                Catch ex As Exception
                    apiOdbcConnection.Close()
                    MsgBox("Error #445862 " & Err.Description & ". Please contact your system manager. " & vstrSource)
                End Try

            Catch ex As Exception
                WriteLogFilesACD("logcall.log", "Error 1002, Finding if order exists. Please Contact your system manager." & ex.Message.ToString)
                MsgBox("Error #445865 " & Err.Description & ". Please contact your system manager. " & vstrSource)
            End Try
        Catch ex As Exception
            MsgBox("Error #445867 " & Err.Description & ". Please contact your system manager. " & vstrSource)
        End Try

        Return vBoolResult

    End Function

End Module
