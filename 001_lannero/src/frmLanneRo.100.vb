Partial Public Class frmLanneRo
    Inherits System.Windows.Forms.Form

#Region "Data lookups"

    ''' <summary>
    ''' Runs one lookup and returns its rows. Database type 1 calls the stored procedure pSpCall
    ''' through ODBC, on pOdbcConnection or, when that is Nothing, on a connection of its own to
    ''' the working DSN. Any other type runs the Access query pOleSql through OLE DB. The values
    ''' bind by position to the ? markers. A failure is logged and gives an empty table.
    ''' </summary>
    Private Function FindDataRowsSpOledb(ByVal pOdbcConnection As Odbc.OdbcConnection, ByVal pSpCall As String, ByVal pOleSql As String, ByVal ParamArray pValues() As Object) As DataTable
        Dim dtFoundRows As New DataTable
        Try
            If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
                Dim vboolOwnConnection As Boolean = pOdbcConnection Is Nothing
                If vboolOwnConnection Then
                    pOdbcConnection = New Odbc.OdbcConnection("DSN=" & m_gvSTRWorkingDatabase_SQLServer_DSNname.Trim & ";uid=" & m_gvSTRWorkingDatabase_SQLServer_DSNuid.Trim & ";pwd=" & m_gvSTRWorkingDatabase_SQLServer_DSNpwd.Trim & ";")
                End If
                Dim odbcCmd As New Odbc.OdbcCommand(pSpCall, pOdbcConnection)
                odbcCmd.CommandType = CommandType.StoredProcedure
                For Each vValue As Object In pValues
                    odbcCmd.Parameters.AddWithValue("@p" & odbcCmd.Parameters.Count, vValue)
                Next
                Try
                    pOdbcConnection.Open()
                    dtFoundRows.Load(odbcCmd.ExecuteReader())
                    pOdbcConnection.Close()
                Catch ex As Exception
                    pOdbcConnection.Close()
                    UpdateLog("Error #1000101 " & ex.Message & " " & pSpCall, CurDir.Trim & "\Logfile.txt")
                End Try
                If vboolOwnConnection Then pOdbcConnection.Dispose()
            Else
                Using oleConn As New OleDb.OleDbConnection(gStrConnectionStringDB1)
                    Dim oleCmd As New OleDb.OleDbCommand(pOleSql, oleConn)
                    oleCmd.CommandType = CommandType.Text
                    For Each vValue As Object In pValues
                        oleCmd.Parameters.AddWithValue("@p" & oleCmd.Parameters.Count, vValue)
                    Next
                    oleConn.Open()
                    dtFoundRows.Load(oleCmd.ExecuteReader())
                End Using
            End If
        Catch ex As Exception
            UpdateLog("Error #1000102 " & ex.Message & " " & pSpCall, CurDir.Trim & "\Logfile.txt")
        End Try
        Return dtFoundRows
    End Function

    ''' <summary>
    ''' Returns column pField of the last row the lookup gives, trimmed, or "" when there is no
    ''' row or no such column.
    ''' </summary>
    Private Function FindFieldSpOledb(ByVal pField As String, ByVal pSpCall As String, ByVal pOleSql As String, ByVal ParamArray pValues() As Object) As String
        Dim dtFoundRows As DataTable = FindDataRowsSpOledb(Nothing, pSpCall, pOleSql, pValues)
        If dtFoundRows.Rows.Count = 0 OrElse Not dtFoundRows.Columns.Contains(pField) Then Return ""
        Return dtFoundRows.Rows(dtFoundRows.Rows.Count - 1)(pField).ToString.Trim
    End Function

    ''' <summary>
    ''' Runs a stored procedure (ODBC) or an Access statement (OLE DB) that returns no rows.
    ''' Returns False when it fails; the failure is logged.
    ''' </summary>
    Private Function ExecuteSpOledb(ByVal pSpCall As String, ByVal pOleSql As String, ByVal ParamArray pValues() As Object) As Boolean
        Try
            If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
                Using odbcConn As New Odbc.OdbcConnection("DSN=" & m_gvSTRWorkingDatabase_SQLServer_DSNname.Trim & ";uid=" & m_gvSTRWorkingDatabase_SQLServer_DSNuid.Trim & ";pwd=" & m_gvSTRWorkingDatabase_SQLServer_DSNpwd.Trim & ";")
                    Dim odbcCmd As New Odbc.OdbcCommand(pSpCall, odbcConn)
                    odbcCmd.CommandType = CommandType.StoredProcedure
                    For Each vValue As Object In pValues
                        odbcCmd.Parameters.AddWithValue("@p" & odbcCmd.Parameters.Count, vValue)
                    Next
                    odbcConn.Open()
                    odbcCmd.ExecuteNonQuery()
                End Using
            Else
                Using oleConn As New OleDb.OleDbConnection(gStrConnectionStringDB1)
                    Dim oleCmd As New OleDb.OleDbCommand(pOleSql, oleConn)
                    For Each vValue As Object In pValues
                        oleCmd.Parameters.AddWithValue("@p" & oleCmd.Parameters.Count, vValue)
                    Next
                    oleConn.Open()
                    oleCmd.ExecuteNonQuery()
                End Using
            End If
            Return True
        Catch ex As Exception
            UpdateLog("Error #1000103 " & ex.Message & " " & pSpCall, CurDir.Trim & "\Logfile.txt")
            Return False
        End Try
    End Function

#End Region

#Region "Customer and order history"

    ''' <summary>
    ''' Turns a formatted amount such as "1,234.50" into 1234.5. A blank or unreadable text gives 0.
    ''' </summary>
    Public Function ClearTexboxCommaValue(ByVal pValueText As String) As Double
        Dim vdblValue As Double = 0
        Double.TryParse(pValueText.Replace(",", "").Trim, Globalization.NumberStyles.Any, Globalization.CultureInfo.InvariantCulture, vdblValue)
        Return vdblValue
    End Function

    ''' <summary>
    ''' Returns "name|extension|department" of the customer name record, "||" when none is found.
    ''' The V2 procedure is tried first and the older one only when it gives no row.
    ''' </summary>
    Public Function FindCustomerNameInfoFields(ByVal fcID As Long) As String
        Dim dtFoundRows As DataTable = FindDataRowsSpOledb(Nothing, "{call spGetSQLTablesQuerydtCtMstr10119SrcIDV2 (?)}", "SELECT * FROM dtCtMstr10119 WHERE id = ?", CInt(fcID))
        If dtFoundRows.Rows.Count = 0 AndAlso m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
            dtFoundRows = FindDataRowsSpOledb(Nothing, "{call spGetSQLTablesQuerydtCtMstr10119SrcID (?)}", "", CInt(fcID))
        End If
        If dtFoundRows.Rows.Count = 0 Then Return "||"
        Dim rowFound As DataRow = dtFoundRows.Rows(dtFoundRows.Rows.Count - 1)
        Return rowFound("nm").ToString.Trim & "|" & rowFound("ExtNo").ToString.Trim & "|" & rowFound("Dpto").ToString.Trim
    End Function

    ''' <summary>
    ''' Returns seven pipe-terminated address fields: zpcd, addr, addr2, addr3, cty, st, AddrNo.
    ''' With no match every field is empty, so callers can still index 0 to 6.
    ''' </summary>
    Public Function FindCustomerAddressInfo(ByVal fcIDAddr As String) As String
        Dim dtFoundRows As DataTable = FindDataRowsSpOledb(Nothing, "{call spGetSQLSContactpdtCtAddr10105Src3 (?)}", "SELECT * FROM dtCtAddr10105 WHERE IdAddr = ?", fcIDAddr.Trim)
        Dim vstrAddress As String = ""
        If dtFoundRows.Rows.Count = 0 Then Return "|||||||"
        For Each vstrField As String In New String() {"zpcd", "addr", "addr2", "addr3", "cty", "st", "AddrNo"}
            If dtFoundRows.Columns.Contains(vstrField) Then
                vstrAddress = vstrAddress & dtFoundRows.Rows(dtFoundRows.Rows.Count - 1)(vstrField).ToString.Trim & "|"
            Else
                vstrAddress = vstrAddress & "|"
            End If
        Next
        Return vstrAddress
    End Function

    ''' <summary>
    ''' Returns "department|extension|customer type|" of the customer with this phone number.
    ''' </summary>
    Public Function FindCustomerOthersInfo(ByVal fcPhoneNo As String) As String
        Dim dtFoundRows As DataTable = FindDataRowsSpOledb(Nothing, "{call spGetSQLTablesOrderCustomerDetailsv2 (?)}", "SELECT * FROM dtCtMstr10101 WHERE ph = ?", fcPhoneNo.Trim)
        If dtFoundRows.Rows.Count = 0 Then Return "|||"
        Dim rowFound As DataRow = dtFoundRows.Rows(dtFoundRows.Rows.Count - 1)
        Return rowFound("CmpnyDpto").ToString.Trim & "|" & rowFound("ExtNo").ToString.Trim & "|" & rowFound("tpct").ToString.Trim & "|"
    End Function

    ''' <summary>
    ''' Returns column fcsField (rxcd, rxnm, geocode...) of the store (location) with this id.
    ''' </summary>
    Public Function FindCustomerLocationInfo(ByVal idLocation As Long, ByVal fcsField As String, ByVal pTypeMultiCpny As Integer, ByVal pCpnyID As Integer) As String
        If pTypeMultiCpny = 1 Then
            Return FindFieldSpOledb(fcsField, "{call spGetSQLSpdtIvWhse15111src3IDv2Cpny (?,?)}", "SELECT * FROM dtIvWhse15111 WHERE id = ? AND CpnyID = ?", CInt(idLocation), pCpnyID)
        End If
        Return FindFieldSpOledb(fcsField, "{call spGetSQLSpdtIvWhse15111src3IDv2 (?)}", "SELECT * FROM dtIvWhse15111 WHERE id = ?", CInt(idLocation))
    End Function

    ''' <summary>
    ''' Returns the name of the delivery order type with this id.
    ''' </summary>
    Public Function FindDeliveryOrderTypeByID(ByVal pID As Integer, ByVal pTypeMultiCpny As Integer, ByVal pCpnyID As Integer) As String
        If pTypeMultiCpny = 1 Then
            Return FindFieldSpOledb("DlvryNm", "{call spGetSQLSpdtCfSdlv35150SrcIDCpny (?,?)}", "SELECT * FROM dtCfSdlv35150 WHERE id = ? AND CpnyID = ?", pID, pCpnyID)
        End If
        Return FindDeliveryOrderTypeByIDv2(pID)
    End Function

    ''' <summary>
    ''' Returns the name (dzne) of the delivery zone whose unique code id is pZoneID.
    ''' </summary>
    Public Function FindDeliveryZoneByID(ByVal pZoneID As Integer, ByVal pTypeMultiCpny As Integer, ByVal pCpnyID As Integer) As String
        If pTypeMultiCpny = 1 Then
            Return FindFieldSpOledb("dzne", "{call spGetSQLSpdtIvDlzn15112srcCodeIDCpny (?,?)}", "SELECT * FROM dtIvDlzn15112 WHERE CodeID = ? AND CpnyID = ?", pZoneID, pCpnyID)
        End If
        Return FindFieldSpOledb("dzne", "{call spGetSQLSpdtIvDlzn15112srcCodeID (?)}", "SELECT * FROM dtIvDlzn15112 WHERE CodeID = ?", pZoneID)
    End Function

    ''' <summary>
    ''' Returns "driver name|driver geocode" for the driver id.
    ''' </summary>
    Public Function FindDriverNameInfo(ByVal apDriverId As Long, ByVal pEnabledCompany As Boolean, ByVal pCpnyID As Integer) As String
        Dim dtFoundRows As DataTable
        If pEnabledCompany Then
            dtFoundRows = FindDataRowsSpOledb(Nothing, "{call spGetdtcfDrvr25209Cpny(?,?)}", "SELECT * FROM dtcfDrvr25209 WHERE drvrId = ? AND CpnyID = ?", apDriverId, pCpnyID)
        Else
            dtFoundRows = FindDataRowsSpOledb(Nothing, "{call spGetdtcfDrvr25209(?)}", "SELECT * FROM dtcfDrvr25209 WHERE drvrId = ?", apDriverId)
        End If
        If dtFoundRows.Rows.Count = 0 Then Return ""
        Dim rowFound As DataRow = dtFoundRows.Rows(dtFoundRows.Rows.Count - 1)
        Return rowFound("drvrnm").ToString.Trim & "|" & rowFound("geocode").ToString.Trim
    End Function

    ''' <summary>
    ''' Returns the item code of the product whose reference code is apiRefCode.
    ''' </summary>
    Public Function FindItemsCodeId(ByVal apiRefCode As String) As String
        Return FindFieldSpOledb("itmcd", "{call spGetSQLdtRtlitm75101srcInf4rf(?)}", "SELECT itmcd, rfcde FROM dtRtLitm75101 WHERE rfcde = ? ORDER BY itmcd", apiRefCode.Trim)
    End Function

    ''' <summary>
    ''' Returns the reference code of the product with item code apiItemId.
    ''' </summary>
    Public Function FindItemsRefCode(ByVal apiItemId As String) As String
        Return FindFieldSpOledb("rfcde", "{call spGetSQLdtRtlitm75101srcInf2(?)}", "SELECT itmcd, rfcde FROM dtRtLitm75101 WHERE itmcd = ? ORDER BY itmcd", apiItemId.Trim)
    End Function

    ''' <summary>
    ''' Returns column apiField (ItmDs, ItmDsSh...) of the product with item code apiItemId.
    ''' </summary>
    Public Function FindItemsOrderInfo(ByVal apiItemId As String, ByVal apiField As String) As String
        Return FindFieldSpOledb(apiField, "{call spGetSQLdtRtlitm75101srcInfID (?)}", "SELECT * FROM dtRtLitm75101 WHERE itmcd = ?", apiItemId.Trim)
    End Function

    ''' <summary>
    ''' Returns the name of a coupon or discount from the cached coupon/discount list, or from the
    ''' database when the list does not hold it.
    ''' </summary>
    Public Function FindCouponDiscountName(ByVal pCouponCode As String) As String
        Try
            Dim rowsFound() As DataRow = dtCfpxGr35006CouponDiscountList_DT.Select("itmcd = '" & pCouponCode.Trim.Replace("'", "''") & "'")
            If rowsFound.Length > 0 Then Return rowsFound(0)("ItmDs").ToString.Trim
        Catch ex As Exception
        End Try
        Return FindFieldSpOledb("ItmDs", "{call spGetSQLSpdtCfpxGr35006srcItmCd (?)}", "SELECT * FROM dtCfpxGr35006 WHERE itmcd = ?", pCouponCode.Trim)
    End Function

    ''' <summary>
    ''' For a Micros order line, turns the modifier group number stored with the sold modifier into
    ''' the modifier group code the grid keeps in column 19. The group is looked up in the cached
    ''' modifier list by id; when it is not there the number itself is returned.
    ''' </summary>
    Public Function FindModifierUseMinMaxSold(ByVal pModGroupNo As Integer, ByVal pItemCode As String, ByVal pOrderId As String) As String
        Try
            Dim rowsFound() As DataRow = dtRtModL75106ModifierList_DT.Select("id = " & pModGroupNo)
            If rowsFound.Length > 0 Then Return rowsFound(0)("MdId").ToString.Trim
        Catch ex As Exception
        End Try
        Dim vstrGroupCode As String = FindFieldSpOledb("MdId", "{call spGetSQLSpdtRtModL75106srcID (?)}", "SELECT * FROM dtRtModL75106 WHERE id = ?", pModGroupNo)
        If vstrGroupCode.Trim = "" Then vstrGroupCode = pModGroupNo.ToString
        Return vstrGroupCode
    End Function

    ''' <summary>
    ''' Reads the fiscal sales type kept on the customer record (user field 5 holds its number and
    ''' field 6 its name). A customer without one keeps the sales type already selected.
    ''' </summary>
    Public Sub FindCustomerOrderSalesTypeInfo(ByVal pCustomerPhone As String)
        Dim dtFoundRows As DataTable = FindDataRowsSpOledb(Nothing, "{call spGetSQLSContactpdtctMstr10101 (?)}", "SELECT * FROM dtCtMstr10101 WHERE ph = ?", pCustomerPhone.Trim)
        strVarFindSalesType = lblSalesNcfTypePixel.Text.Trim
        If dtFoundRows.Rows.Count = 0 Then Exit Sub
        Dim rowFound As DataRow = dtFoundRows.Rows(dtFoundRows.Rows.Count - 1)
        If IsNumeric(rowFound("usrdfndfld5").ToString.Trim) Then
            intVarFindSalesType = CInt(rowFound("usrdfndfld5").ToString.Trim)
            strVarFindSalesType = rowFound("usrdfndfld6").ToString.Trim
        End If
    End Sub

    ''' <summary>
    ''' Totals the lines of the last-order grid: column 4 is the line total and column 5 its tax.
    ''' Other charges and the tip shown for that order are added to the total.
    ''' </summary>
    Public Sub RecalculateGranTotalLastOrder()
        Dim vdblSubTotal As Double = 0
        Dim vdblTax As Double = 0
        For Each rowLine As DataGridViewRow In grdItemsMod2.Rows
            vdblSubTotal = vdblSubTotal + ClearTexboxCommaValue(rowLine.Cells(4).FormattedValue.ToString)
            vdblTax = vdblTax + ClearTexboxCommaValue(rowLine.Cells(5).FormattedValue.ToString)
        Next
        txtLastSubTotal.Text = vdblSubTotal.ToString("#,##0.00")
        txtLastTax.Text = vdblTax.ToString("#,##0.00")
        txtLastTotal.Text = (vdblSubTotal + vdblTax + ClearTexboxCommaValue(txtLastOtherCharges.Text) + ClearTexboxCommaValue(txtLastOrderTip.Text)).ToString("#,##0.00")
    End Sub

    ''' <summary>
    ''' Saves the caller's name record (phone, name, extension, department and SMS phone) under the
    ''' client id pOrderIdClient.
    ''' </summary>
    Private Sub SaveCustomerOrderName(ByVal pOrderIdClient As String, ByVal pCodeID As Integer, ByVal sqlConnParam1 As Odbc.OdbcConnection, ByVal sqlConnParam2 As Odbc.OdbcConnection)
        SaveCustomerOrderNameParams(txtPhoneClient.Text.Trim, txtClientName.Text.Trim, txtClientExtension.Text.Trim, txtDepartmentClient.Text.Trim, _
                                    txtSMSCelPhone.Text.Trim, chkSendSMS.Checked, pOrderIdClient.Trim, pCodeID, sqlConnParam1, sqlConnParam2)
    End Sub

#End Region

End Class
