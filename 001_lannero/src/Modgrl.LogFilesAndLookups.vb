Partial Public Module Modgrl

#Region "Log files"

    ''' <summary>
    ''' Appends msg to the named file in the current directory, in the Log Entry layout of UpdateLog.
    ''' </summary>
    Public Sub WriteLogFilesACD(ByVal vfilename As String, ByVal msg As String)
        UpdateLog(msg, System.IO.Directory.GetCurrentDirectory + "\" + (vfilename.Trim))
    End Sub
    ''' <summary>
    ''' Same as WriteLogFilesACD, for the daily LogEntry file named in gvstrTextMsgLogEntryFileName.
    ''' </summary>
    Public Sub WriteLogFilesEntry(ByVal vfilename As String, ByVal msg As String)
        UpdateLog(msg, System.IO.Directory.GetCurrentDirectory + "\" + (vfilename.Trim))
    End Sub
    Public Sub WriteLogFailedRunCallCenter(ByVal msg As String)
        UpdateLog(msg, System.IO.Directory.GetCurrentDirectory + "\LogFailed.txt")
    End Sub
    Public Sub WriteLogFilesCallCenter(ByVal msg As String)
        UpdateLog(msg, System.IO.Directory.GetCurrentDirectory + "\Logqccdex.txt")
    End Sub
    ''' <summary>
    ''' Appends one dated entry to pFileName, creating the file when it is missing.
    ''' </summary>
    Public Sub UpdateLog(ByVal ptextLog As String, ByVal pFileName As String)
        Using w As System.IO.StreamWriter = System.IO.File.AppendText(pFileName)
            Log(ptextLog, w)
        End Using
    End Sub
    ''' <summary>
    ''' Appends one line holding both values joined by a space, for example "3 Busy" for the queue
    ''' status list.
    ''' </summary>
    Public Sub UpdateLogFileText(ByVal ptextLog1 As String, ByVal ptextLog2 As String, ByVal pFileName As String)
        Using w As System.IO.StreamWriter = System.IO.File.AppendText(pFileName)
            w.WriteLine("{0} {1}", ptextLog1.Trim, ptextLog2.Trim)
        End Using
    End Sub
    ''' <summary>
    ''' Each entry starts with a blank line, then "Log Entry :" with the time and long date, then
    ''' the message on a line prefixed "  :", and ends with a dashed separator line.
    ''' </summary>
    Private Sub Log(ByVal logMessage As String, ByVal w As System.IO.TextWriter)
        w.Write(vbCrLf & "Log Entry : ")
        w.WriteLine("{0} {1}", DateAndTime.Now.ToLongTimeString, DateAndTime.Now.ToLongDateString())
        w.WriteLine("  :")
        w.WriteLine("  :{0}", logMessage)
        w.WriteLine("-------------------------------")
    End Sub

#End Region

#Region "Configuration and host"

    ''' <summary>
    ''' Returns the bpnCampo column of dtCfCfgn35001 from the last row read, trimmed. An empty
    ''' value, a missing column or any failure gives "".
    ''' </summary>
    Public Function FindIdFieldValue(ByVal bpnCampo As String) As String
        Dim vRecordValue As String = ""
        Dim ldrCls As Odbc.OdbcDataReader
        Dim ldrWs As OleDb.OleDbDataReader

        Try
            If m_gvintWorkingStoreProc_SQLServer_Enabled = 1 And m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
                Dim selectCommand As New Odbc.OdbcCommand("{call spGetSQLTablesDetails (?, ?)}", sqlConncnConEvviTix6a)
                selectCommand.CommandType = CommandType.StoredProcedure
                Try
                    ' The table name is fixed; bpnCampo is the order column and the column read.
                    selectCommand.Parameters.Add("@tblName", Odbc.OdbcType.NVarChar, 128).Value = "dtCfCfgn35001"
                    selectCommand.Parameters.Add("@tblOrder", Odbc.OdbcType.NVarChar, 100).Value = bpnCampo.Trim
                Catch vErr As Exception
                    selectCommand.Dispose()
                    Return ""
                End Try
                Try
                    sqlConncnConEvviTix6a.Open()
                    ldrCls = selectCommand.ExecuteReader
                    Do While ldrCls.Read
                        vRecordValue = ldrCls(bpnCampo).ToString
                    Loop
                    sqlConncnConEvviTix6a.Close()
                Catch viewEx_2 As Exception
                    sqlConncnConEvviTix6a.Close()
                End Try
            Else
                OledbConnEvviTix8 = New OleDb.OleDbConnection(gStrConnectionStringDB1)
                Dim strSQLcmd2 As New OleDb.OleDbCommand("Select * from dtCfCfgn35001", OledbConnEvviTix8)
                strSQLcmd2.CommandType = CommandType.Text
                Try
                    OledbConnEvviTix8.Open()
                    ldrWs = strSQLcmd2.ExecuteReader
                    Do While ldrWs.Read
                        vRecordValue = ldrWs(bpnCampo).ToString
                    Loop
                    ldrWs.Close()
                    OledbConnEvviTix8.Close()
                Catch ex_4 As Exception
                    OledbConnEvviTix8.Close()
                End Try
            End If
        Catch ex As Exception
            UpdateLog("Error 640001 " & ex.Message, CurDir().Trim & "\Logfile.txt")
        End Try

        Return vRecordValue.Trim
    End Function

    ''' <summary>
    ''' Returns the bpnCampo column of table bpnTable from the last row whose value is not empty.
    ''' With no value it returns a default chosen by bpnType: 1 and 2 give -1, 3 gives 0, 4 gives
    ''' False, any other type "".
    ''' </summary>
    Public Function FindIdFieldValueCfg(ByVal bpnTable As String, ByVal bpnCampo As String, ByVal bpnType As Integer) As Object
        Dim vRecordValueO As Object
        Dim ldrCls As Odbc.OdbcDataReader
        Dim ldrWs As OleDb.OleDbDataReader

        Select Case bpnType
            Case 1, 2
                vRecordValueO = -1
            Case 3
                vRecordValueO = 0
            Case 4
                vRecordValueO = False
            Case Else
                vRecordValueO = ""
        End Select
        Try
            If m_gvintWorkingStoreProc_SQLServer_Enabled = 1 And m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
                Dim selectCommand As New Odbc.OdbcCommand("{call spGetSQLTablesDetails (?, ?)}", sqlConncnConEvviTix6a)
                selectCommand.CommandType = CommandType.StoredProcedure
                selectCommand.Parameters.Add("@tblName", Odbc.OdbcType.NVarChar, 128).Value = bpnTable.Trim
                selectCommand.Parameters.Add("@tblOrder", Odbc.OdbcType.NVarChar, 100).Value = "id"
                Try
                    sqlConncnConEvviTix6a.Open()
                    ldrCls = selectCommand.ExecuteReader
                    Do While ldrCls.Read
                        If Not String.IsNullOrEmpty(ldrCls(bpnCampo).ToString) Then
                            vRecordValueO = ldrCls(bpnCampo)
                        End If
                    Loop
                    sqlConncnConEvviTix6a.Close()
                Catch viewEx_2 As Exception
                    sqlConncnConEvviTix6a.Close()
                End Try
            Else
                OledbConnEvviTix8 = New OleDb.OleDbConnection(gStrConnectionStringDB1)
                Dim strSQLcmd2 As New OleDb.OleDbCommand("Select * from " & bpnTable.Trim, OledbConnEvviTix8)
                strSQLcmd2.CommandType = CommandType.Text
                Try
                    OledbConnEvviTix8.Open()
                    ldrWs = strSQLcmd2.ExecuteReader
                    Do While ldrWs.Read
                        If Not String.IsNullOrEmpty(ldrWs(bpnCampo).ToString) Then
                            vRecordValueO = ldrWs(bpnCampo)
                        End If
                    Loop
                    ldrWs.Close()
                    OledbConnEvviTix8.Close()
                Catch ex_4 As Exception
                    OledbConnEvviTix8.Close()
                End Try
            End If
        Catch ex As Exception
            UpdateLog("Error 640002 " & ex.Message, CurDir().Trim & "\Logfile.txt")
        End Try

        Return vRecordValueO
    End Function

    ''' <summary>
    ''' Reads the number in column bpnCampo of dtCfCfgn35001, writes it back plus one and returns
    ''' the new number padded with zeros to bpnLen, for example 41 with bpnLen 6 gives "000042". An
    ''' empty column gives 1, which is written back; a failed read gives 0.
    ''' </summary>
    Public Function FindNextIdNumber(ByVal bpnCampo As String, ByVal bpnLen As Integer) As String
        Dim vRecordValue As Long = 0
        Dim vFieldHasvalue As Boolean = False
        Dim ldrCls As Odbc.OdbcDataReader
        Dim ldrWs As OleDb.OleDbDataReader

        Try
            If m_gvintWorkingStoreProc_SQLServer_Enabled = 1 And m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
                Dim selectCommand As New Odbc.OdbcCommand("{call spGetSQLTablesDetails (?, ?)}", sqlConncnConEvviTix6b)
                selectCommand.CommandType = CommandType.StoredProcedure
                selectCommand.Parameters.Add("@tblName", Odbc.OdbcType.NVarChar, 128).Value = "dtCfCfgn35001"
                selectCommand.Parameters.Add("@tblOrder", Odbc.OdbcType.NVarChar, 100).Value = bpnCampo.Trim
                Try
                    sqlConncnConEvviTix6b.Open()
                    ldrCls = selectCommand.ExecuteReader
                    Do While ldrCls.Read
                        If ldrCls(bpnCampo).ToString.Trim <> "" Then
                            vRecordValue = CLng(ldrCls(bpnCampo)) + 1
                            vFieldHasvalue = True
                        Else
                            vRecordValue = 1
                            vFieldHasvalue = True
                        End If
                    Loop
                    sqlConncnConEvviTix6b.Close()
                Catch viewEx_2 As Exception
                    sqlConncnConEvviTix6b.Close()
                End Try
                If vFieldHasvalue Then
                    Dim selectCommand2 As New Odbc.OdbcCommand("{call spUpdateSQLTablesWith0fldParams (?,?,?)}", sqlConncnConEvviTix6c)
                    selectCommand2.CommandType = CommandType.StoredProcedure
                    selectCommand2.Parameters.Add("@tblName", Odbc.OdbcType.NVarChar, 100).Value = "dtCfCfgn35001"
                    selectCommand2.Parameters.Add("@tblFieldset1", Odbc.OdbcType.NVarChar, 100).Value = bpnCampo.Trim
                    selectCommand2.Parameters.Add("@tblValueset1", Odbc.OdbcType.NVarChar, 200).Value = vRecordValue.ToString.Trim
                    Try
                        sqlConncnConEvviTix6c.Open()
                        selectCommand2.ExecuteNonQuery()
                        sqlConncnConEvviTix6c.Close()
                    Catch viewEx_3 As Exception
                        sqlConncnConEvviTix6c.Close()
                        UpdateLog("Error 640003 " & viewEx_3.Message, CurDir().Trim & "\Logfile.txt")
                    End Try
                End If
            Else
                OledbConnEvviTix8 = New OleDb.OleDbConnection(gStrConnectionStringDB1)
                Dim strSQLcmd2 As New OleDb.OleDbCommand("Select * from dtCfCfgn35001", OledbConnEvviTix8)
                strSQLcmd2.CommandType = CommandType.Text
                Try
                    OledbConnEvviTix8.Open()
                    ldrWs = strSQLcmd2.ExecuteReader
                    Do While ldrWs.Read
                        If ldrWs(bpnCampo).ToString.Trim <> "" Then
                            vRecordValue = CLng(ldrWs(bpnCampo)) + 1
                            vFieldHasvalue = True
                        Else
                            vRecordValue = 1
                            vFieldHasvalue = True
                        End If
                    Loop
                    ldrWs.Close()
                    OledbConnEvviTix8.Close()
                Catch ex_4 As Exception
                    OledbConnEvviTix8.Close()
                End Try
                If vFieldHasvalue Then
                    Dim strSQLcmd22 As New OleDb.OleDbCommand("Update dtCfCfgn35001 set " & bpnCampo.Trim & " = ?", OledbConnEvviTix8)
                    strSQLcmd22.CommandType = CommandType.Text
                    strSQLcmd22.Parameters.AddWithValue("@value", vRecordValue.ToString.Trim)
                    Try
                        OledbConnEvviTix8.Open()
                        strSQLcmd22.ExecuteNonQuery()
                        OledbConnEvviTix8.Close()
                    Catch ex_42 As Exception
                        OledbConnEvviTix8.Close()
                        UpdateLog("Error 640003 " & ex_42.Message, CurDir().Trim & "\Logfile.txt")
                    End Try
                End If
            End If
        Catch ex As Exception
            UpdateLog("Error 640003 " & ex.Message, CurDir().Trim & "\Logfile.txt")
        End Try

        Return vRecordValue.ToString.Trim.PadLeft(bpnLen, "0"c)
    End Function

    ''' <summary>
    ''' FindNextIdNumber as a number: the next value of counter column bpnCampo.
    ''' </summary>
    Public Function FindNextIdNumberNumeric(ByVal bpnCampo As String) As Integer
        Return CInt(FindNextIdNumber(bpnCampo, 1))
    End Function

    ''' <summary>
    ''' Asks spGetUpdateSQLTablefldMaxVlueV2Cpny for the next value of field bpnField1 of table
    ''' apTableName and returns it as text: "" when no row comes back, "1" for an empty value. The
    ''' caller's connection must be closed on entry and is left closed.
    ''' </summary>
    Public Function FindNextIdNumberBasedOnMaxCpny(ByVal bpnField1 As String, ByVal bpnLen As Integer, ByVal apTableName As String, ByVal apConnection As Odbc.OdbcConnection) As String
        Dim m_dataReader As Odbc.OdbcDataReader
        Dim NewIdNumberBalue As String = ""
        Try
            Dim sqlCmd1 As New Odbc.OdbcCommand("{call spGetUpdateSQLTablefldMaxVlueV2Cpny (?,?,?)}", apConnection)
            sqlCmd1.CommandType = CommandType.StoredProcedure
            sqlCmd1.Parameters.Add("@tblName", Odbc.OdbcType.NVarChar, 128).Value = apTableName.Trim
            sqlCmd1.Parameters.Add("@tblFieldset1", Odbc.OdbcType.NVarChar, 20).Value = bpnField1.Trim
            sqlCmd1.Parameters.Add("@tblValueLen", Odbc.OdbcType.Int).Value = bpnLen
            Try
                apConnection.Open()
                m_dataReader = sqlCmd1.ExecuteReader()
                While m_dataReader.Read()
                    If Not String.IsNullOrEmpty(m_dataReader(0).ToString) Then
                        NewIdNumberBalue = CStr(m_dataReader(0))
                    Else
                        NewIdNumberBalue = "1"
                    End If
                End While
                apConnection.Close()
            Catch penEx As Exception
                apConnection.Close()
                WriteLogFilesACD("logAcd.log", "Error 1002, Finding next number. Please Contact your system manager." & penEx.Message)
            End Try
        Catch ex As Exception
            UpdateLog("Error 640004 " & ex.Message, CurDir().Trim & "\Logfile.txt")
        End Try
        Return NewIdNumberBalue.Trim
    End Function

    ''' <summary>
    ''' Returns the first network adapter's address as hex digits with no separators, or "" with no
    ''' adapter.
    ''' </summary>
    Public Function GetMacAddress() As String
        Dim sMacAddress As String = ""
        For Each adapter As System.Net.NetworkInformation.NetworkInterface In System.Net.NetworkInformation.NetworkInterface.GetAllNetworkInterfaces()
            sMacAddress = adapter.GetPhysicalAddress.ToString.Trim
            Exit For
        Next
        Return sMacAddress
    End Function

    Public Function FindHostName() As String
        Return System.Net.Dns.GetHostName().Trim
    End Function

    ''' <summary>
    ''' Records the station host name and the time on the activation row of this MAC address
    ''' (keyed, as in VerifyMacAddress, by its encrypted form). No row is created here.
    ''' </summary>
    Public Sub UpdateHostMacAddress(ByVal pMacAddress As String, ByVal pHostName As String, ByVal pConnOdbcParam1 As Odbc.OdbcConnection)
        Dim strMacAddress As String = Crypto.Encrypt(pMacAddress, EvviTixVariables.m_gstrVarCryptSecurityString)

        If EvviTixVariables.m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then 'Sql Server
            Dim myCommand As New Odbc.OdbcCommand("{call SpUpdateHstnmdtSgstky98010 (?,?,?)}", pConnOdbcParam1)
            myCommand.CommandType = CommandType.StoredProcedure
            myCommand.Parameters.Add("@MAddr", Odbc.OdbcType.NVarChar, 150).Value = strMacAddress.Trim
            myCommand.Parameters.Add("@Hstnm", Odbc.OdbcType.NVarChar, 80).Value = pHostName.Trim
            myCommand.Parameters.Add("@Lstdt", Odbc.OdbcType.DateTime).Value = Now
            Try
                pConnOdbcParam1.Open()
                myCommand.ExecuteNonQuery()
                pConnOdbcParam1.Close()
            Catch eUpdate As Exception
                pConnOdbcParam1.Close()
                WriteLogFilesACD("logsec.log", "Error 1003, Updating host name. Please Contact your system manager." & eUpdate.Message)
            End Try
            myCommand.Dispose()
        Else 'Access
            OledbConnEvviTix8 = New OleDb.OleDbConnection(EvviTixVariables.gStrConnectionStringDB1)
            Dim myCommand As New OleDb.OleDbCommand("Update dtSgstky98010 set Hstnm = ?, Lstdt = ? where MAddr = ?", OledbConnEvviTix8)
            myCommand.CommandType = CommandType.Text
            myCommand.Parameters.AddWithValue("@Hstnm", pHostName.Trim)
            myCommand.Parameters.AddWithValue("@Lstdt", Now)
            myCommand.Parameters.AddWithValue("@MAddr", strMacAddress.Trim)
            Try
                OledbConnEvviTix8.Open()
                myCommand.ExecuteNonQuery()
                OledbConnEvviTix8.Close()
            Catch eUpdate As Exception
                OledbConnEvviTix8.Close()
                WriteLogFilesACD("logsec.log", "Error 1003, Updating host name. Please Contact your system manager." & eUpdate.Message)
            End Try
            myCommand.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Keeps the letters, digits and spaces of a caller ID name, so "SMITH, JOHN *" becomes
    ''' "SMITH JOHN".
    ''' </summary>
    Public Function ClearCallerIdName(ByVal ccnName As String) As String
        Dim strName As String = ""
        For Each chrName As Char In ccnName.Trim
            If Char.IsLetterOrDigit(chrName) Or chrName = " "c Then
                strName = strName & chrName
            End If
        Next
        Return strName.Trim
    End Function

#End Region

#Region "Lookups"

    ''' <summary>
    ''' Runs pProcedure through ODBC on pOdbcConnection in SQL Server mode, or pOleDbQuery through
    ''' OLE DB in Access mode, with pParams bound by position (text as NVarChar, numbers as Int). It
    ''' returns the columns of the last row read as trimmed text by column name, or Nothing when no
    ''' row came back or the call failed. The ODBC connection must be closed on entry and is left
    ''' closed.
    ''' </summary>
    Private Function FindLastRowSql(ByVal pProcedure As String, ByVal pOleDbQuery As String, ByVal pOdbcConnection As Odbc.OdbcConnection, ByVal ParamArray pParams() As Object) As Dictionary(Of String, String)
        Dim dctRow As Dictionary(Of String, String) = Nothing
        Dim intParam As Integer
        Dim intField As Integer
        Try
            If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
                Dim sqlCmd As New Odbc.OdbcCommand(pProcedure, pOdbcConnection)
                sqlCmd.CommandType = CommandType.StoredProcedure
                For intParam = 0 To pParams.Length - 1
                    If TypeOf pParams(intParam) Is String Then
                        sqlCmd.Parameters.Add("@p" & intParam, Odbc.OdbcType.NVarChar, 80).Value = CStr(pParams(intParam)).Trim
                    Else
                        sqlCmd.Parameters.Add("@p" & intParam, Odbc.OdbcType.Int).Value = CInt(pParams(intParam))
                    End If
                Next
                Try
                    pOdbcConnection.Open()
                    Dim sqlReader As Odbc.OdbcDataReader = sqlCmd.ExecuteReader()
                    While sqlReader.Read()
                        dctRow = New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
                        For intField = 0 To sqlReader.FieldCount - 1
                            dctRow(sqlReader.GetName(intField)) = sqlReader(intField).ToString.Trim
                        Next
                    End While
                    pOdbcConnection.Close()
                Catch exRead As Exception
                    pOdbcConnection.Close()
                    WriteLogFilesACD("logAcd.log", "Error 1004, Reading " & pProcedure & ". Please Contact your system manager." & exRead.Message)
                End Try
                sqlCmd.Dispose()
            Else
                OledbConnEvviTix8 = New OleDb.OleDbConnection(gStrConnectionStringDB1)
                Dim oleCmd As New OleDb.OleDbCommand(pOleDbQuery, OledbConnEvviTix8)
                oleCmd.CommandType = CommandType.Text
                For intParam = 0 To pParams.Length - 1
                    oleCmd.Parameters.AddWithValue("@p" & intParam, pParams(intParam))
                Next
                Try
                    OledbConnEvviTix8.Open()
                    Dim oleReader As OleDb.OleDbDataReader = oleCmd.ExecuteReader()
                    While oleReader.Read()
                        dctRow = New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
                        For intField = 0 To oleReader.FieldCount - 1
                            dctRow(oleReader.GetName(intField)) = oleReader(intField).ToString.Trim
                        Next
                    End While
                    oleReader.Close()
                    OledbConnEvviTix8.Close()
                Catch exRead As Exception
                    OledbConnEvviTix8.Close()
                    WriteLogFilesACD("logAcd.log", "Error 1004, Reading " & pOleDbQuery & ". Please Contact your system manager." & exRead.Message)
                End Try
                oleCmd.Dispose()
            End If
        Catch ex As Exception
            UpdateLog("Error 640005 " & ex.Message, CurDir().Trim & "\Logfile.txt")
        End Try
        Return dctRow
    End Function

    ''' <summary>
    ''' The named column of a row from FindLastRowSql, or "" when there is no row or no such column.
    ''' </summary>
    Private Function RowValue(ByVal pRow As Dictionary(Of String, String), ByVal pField As String) As String
        If pRow IsNot Nothing AndAlso pRow.ContainsKey(pField) Then
            Return pRow(pField)
        End If
        Return ""
    End Function

    ''' <summary>
    ''' Returns the id of the station whose dsc equals the name: 0 when no row matches, -1 when the
    ''' row has no id.
    ''' </summary>
    Public Function GetStationUniqueID(ByVal apiStationNm As String) As Long
        Dim dctRow As Dictionary(Of String, String) = FindLastRowSql("{call spGetSQLSpdtCfcabn35115(?)}", "select id from dtCfcabn35115 Where dsc = ? order by id", sqlConncnConEvviTix6d, apiStationNm.Trim)
        If dctRow Is Nothing Then Return 0
        If RowValue(dctRow, "id") = "" Then Return -1
        Return CLng(RowValue(dctRow, "id"))
    End Function

    ''' <summary>
    ''' Same contract as GetStationUniqueID, for a campaign name.
    ''' </summary>
    Public Function GetCampaignUniqueID(ByVal apiCampaign As String) As Long
        Dim dctRow As Dictionary(Of String, String) = FindLastRowSql("{call spGetcmpgninfdtcfCmpg35100(?)}", "select id from dtcfCmpg35100 Where Cmpng = ? order by id", sqlConncnConEvviTix7a, apiCampaign.Trim)
        If dctRow Is Nothing Then Return 0
        If RowValue(dctRow, "id") = "" Then Return -1
        Return CLng(RowValue(dctRow, "id"))
    End Function

    ''' <summary>
    ''' Returns the CodeID stored for a delivery zone, or "-1" when the zone has none yet.
    ''' </summary>
    Public Function GetDeliveryZoneUniqueCodeID(ByVal pDeliveryZone As String, ByVal pMultiCpny As Boolean, ByVal pCpnyID As Integer, ByVal pOdbcConnection As Odbc.OdbcConnection) As String
        Dim dctRow As Dictionary(Of String, String)
        If pMultiCpny Then
            dctRow = FindLastRowSql("{call spGetSQLSpdtIvDlzn15112srcdznCpny(?,?)}", "select CodeID from dtIvDlzn15112 where dzne = ? and CpnyID = ?", pOdbcConnection, pDeliveryZone.Trim, pCpnyID)
        Else
            dctRow = FindLastRowSql("{call spGetSQLSpdtIvDlzn15112srcdzn(?)}", "select CodeID from dtIvDlzn15112 where dzne = ?", pOdbcConnection, pDeliveryZone.Trim)
        End If
        If RowValue(dctRow, "CodeID") = "" Then Return "-1"
        Return RowValue(dctRow, "CodeID")
    End Function

    ''' <summary>
    ''' True when the product exists in dtRtLitm75101 on the given connection, for the company when
    ''' apiEnabledCompany is set.
    ''' </summary>
    Public Function FindIfProductIDExist(ByVal itmcd As String, ByVal apiEnabledCompany As Boolean, ByVal apiCompanyID As Integer, ByVal apiOdbcConnection As Odbc.OdbcConnection) As Boolean
        If apiEnabledCompany Then
            Return FindLastRowSql("{call spGetSQLdtRtlitm75101srcInf2Cpny(?,?)}", "select itmcd from dtRtLitm75101 where itmcd = ? and CpnyID = ?", apiOdbcConnection, itmcd.Trim, apiCompanyID) IsNot Nothing
        End If
        Return FindLastRowSql("{call spGetSQLdtRtlitm75101srcInf2(?)}", "select itmcd from dtRtLitm75101 where itmcd = ?", apiOdbcConnection, itmcd.Trim) IsNot Nothing
    End Function

    ''' <summary>
    ''' Returns the description (itmds) of an item code, or "" when the item is not found.
    ''' </summary>
    Public Function FindItemNameInfo(ByVal apiItemId As String) As String
        Return RowValue(FindLastRowSql("{call spGetSQLdtRtlitm75101srcInf2(?)}", "select itmcd,itmds from dtRtLitm75101 Where itmcd = ? order by itmcd", sqlConncnConEvviTix8b, apiItemId.Trim), "itmds")
    End Function

    ''' <summary>
    ''' Returns the price method set for a POS station, or -1 when the station has no record.
    ''' pTypeMultiCpny = 1 looks the station up within company pCpnyID.
    ''' </summary>
    Public Function FindItemPriceMethodByStationNo(ByVal pStationNo As Integer, ByVal pTypeMultiCpny As Integer, ByVal pCpnyID As Integer) As Integer
        Dim dctRow As Dictionary(Of String, String)
        If pTypeMultiCpny = 1 Then
            dctRow = FindLastRowSql("{call spGetSQLPrcMddtCfStPx35062SrcCpny(?,?)}", "select PrcMd from dtCfStPx35062 where StnNo = ? and CpnyID = ?", sqlConncnConEvviTix8c, pStationNo, pCpnyID)
        Else
            dctRow = FindLastRowSql("{call spGetSQLPrcMddtCfStPx35062Src(?)}", "select PrcMd from dtCfStPx35062 where StnNo = ?", sqlConncnConEvviTix8c, pStationNo)
        End If
        If RowValue(dctRow, "PrcMd") = "" Then Return -1
        Return CInt(RowValue(dctRow, "PrcMd"))
    End Function

    ''' <summary>
    ''' True when the item belongs to modifier group pGroupId in dtRtModf75105.
    ''' </summary>
    Public Function ValidateItemModRequirement(ByVal pGroupId As String, ByVal pItemCode As String) As Boolean
        Return FindLastRowSql("{call spGetSQLSpdtRtModf75105srcItm(?,?)}", "select MdId,ItmCd from dtRtModf75105 where MdId = ? and ItmCd = ?", sqlConncnConEvviTix8d, pGroupId.Trim, pItemCode.Trim) IsNot Nothing
    End Function

    ''' <summary>
    ''' Returns 1 when modifier group pMdId has at least one item in dtRtModf75105, otherwise 0.
    ''' </summary>
    Public Function CheckIfReqModifierHasItems(ByVal pMdId As String) As Integer
        If FindLastRowSql("{call spGetSQLSpdtRtModf75105srcExt2(?)}", "select MdId,ItmCd from dtRtModf75105 where MdId = ?", sqlConncnConEvviTix8d, pMdId.Trim) IsNot Nothing Then
            Return 1
        End If
        Return 0
    End Function

    ''' <summary>
    ''' Returns the id (MdId) of the modifier group with short name pModifierOpt that holds the
    ''' item, or "" when there is none.
    ''' </summary>
    Public Function fFindModifierGroupCodeID(ByVal pItemCode As String, ByVal pModifierOpt As String) As String
        Return RowValue(FindLastRowSql("{call spGetSQLSpdtRtModf75105srcGrpCd(?,?)}", "select f.MdId from dtRtModf75105 f, dtRtModL75106 l where f.MdId = l.MdId and f.ItmCd = ? and l.mdshnm = ?", sqlConncnConEvviTix14, pItemCode.Trim, pModifierOpt.Trim), "MdId")
    End Function

    ''' <summary>
    ''' Returns the id (MdId) of the modifier whose short name is pModName, or "". pTypeMultiCpny =
    ''' 1 looks within company pCpnyID.
    ''' </summary>
    Public Function fFindModifierCodeID(ByVal pModName As String, ByVal pTypeMultiCpny As Integer, ByVal pCpnyID As Integer) As String
        If pTypeMultiCpny = 1 Then
            Return RowValue(FindLastRowSql("{call spGetSQLSpdtRtModL75106srcShNmCpny(?,?)}", "select MdId from dtRtModL75106 where mdshnm = ? and CpnyID = ?", sqlConncnConEvviTix14, pModName.Trim, pCpnyID), "MdId")
        End If
        Return RowValue(FindLastRowSql("{call spGetSQLSpdtRtModL75106srcShNm(?)}", "select MdId from dtRtModL75106 where mdshnm = ?", sqlConncnConEvviTix14, pModName.Trim), "MdId")
    End Function

    ''' <summary>
    ''' The answer row of item pItemCode for forced question pQuestionId (dtRtFcCh75208: id, PrcMd,
    ''' FxPrc), within company pCpnyID when pEnabledCpny = 1.
    ''' </summary>
    Private Function FindForceQuestionAnswerRow(ByVal pItemCode As String, ByVal pQuestionId As String, ByVal pEnabledCpny As Integer, ByVal pCpnyID As Integer) As Dictionary(Of String, String)
        If pEnabledCpny = 1 Then
            Return FindLastRowSql("{call spGetSQLItmFChdtRtFcCh75208SrcCpny(?,?,?)}", "select id,itmcd,QstnId,PrcMd,FxPrc from dtRtFcCh75208 where itmcd = ? and QstnId = ? and CpnyID = ?", sqlConncnConEvviTix15, pItemCode.Trim, pQuestionId.Trim, pCpnyID)
        End If
        Return FindLastRowSql("{call spGetSQLItmFChdtRtFcCh75208Src(?,?)}", "select id,itmcd,QstnId,PrcMd,FxPrc from dtRtFcCh75208 where itmcd = ? and QstnId = ?", sqlConncnConEvviTix15, pItemCode.Trim, pQuestionId.Trim)
    End Function

    ''' <summary>
    ''' Price method of the forced-question answer, or -1 when the answer has none.
    ''' </summary>
    Public Function FindItemHasForceQuestionPriceMethod(ByVal pItemCode As String, ByVal pQuestionId As String, ByVal pEnabledCpny As Integer, ByVal pCpnyID As Integer) As Long
        Dim strValue As String = RowValue(FindForceQuestionAnswerRow(pItemCode, pQuestionId, pEnabledCpny, pCpnyID), "PrcMd")
        If strValue = "" Then Return -1
        Return CLng(strValue)
    End Function

    ''' <summary>
    ''' Unique id of the forced-question answer, or 0 when there is none.
    ''' </summary>
    Public Function FindItemHasForceQuestionUniqId(ByVal pItemCode As String, ByVal pQuestionId As String, ByVal pEnabledCpny As Integer, ByVal pCpnyID As Integer) As Long
        Dim strValue As String = RowValue(FindForceQuestionAnswerRow(pItemCode, pQuestionId, pEnabledCpny, pCpnyID), "id")
        If strValue = "" Then Return 0
        Return CLng(strValue)
    End Function

    ''' <summary>
    ''' Fixed price of the forced-question answer, or 0 when there is none.
    ''' </summary>
    Public Function FindItmHasForceQuestionFixedPrice(ByVal pItemCode As String, ByVal pQuestionId As String, ByVal pEnabledCpny As Integer, ByVal pCpnyID As Integer) As Double
        Dim strValue As String = RowValue(FindForceQuestionAnswerRow(pItemCode, pQuestionId, pEnabledCpny, pCpnyID), "FxPrc")
        If strValue = "" Then Return 0
        Return CDbl(strValue)
    End Function

    ''' <summary>
    ''' The row of item pItemCode in combo pProdCboID of dtRtPxCb75805 (PrcMd, FxPrc), within
    ''' company pCpnyID when pEnabledCpny = 1.
    ''' </summary>
    Private Function FindPixelComboItemRow(ByVal pItemCode As String, ByVal pProdCboID As String, ByVal pEnabledCpny As Integer, ByVal pCpnyID As Integer) As Dictionary(Of String, String)
        If pEnabledCpny = 1 Then
            Return FindLastRowSql("{call spGetItmCatdtRtPxCb75805SrcCboCpny(?,?,?)}", "select ItmCd,PrdCboID,PrcMd,FxPrc from dtRtPxCb75805 where ItmCd = ? and PrdCboID = ? and CpnyID = ?", sqlConncnConEvviTix15, pItemCode.Trim, pProdCboID.Trim, pCpnyID)
        End If
        Return FindLastRowSql("{call spGetItmCatdtRtPxCb75805SrcCbo(?,?)}", "select ItmCd,PrdCboID,PrcMd,FxPrc from dtRtPxCb75805 where ItmCd = ? and PrdCboID = ?", sqlConncnConEvviTix15, pItemCode.Trim, pProdCboID.Trim)
    End Function

    ''' <summary>
    ''' Price method of the item within the combo, or -1 when it has none.
    ''' </summary>
    Public Function FindItemHasPixelComboPriceMethod(ByVal pItemCode As String, ByVal pProdCboID As String, ByVal pEnabledCpny As Integer, ByVal pCpnyID As Integer) As Long
        Dim strValue As String = RowValue(FindPixelComboItemRow(pItemCode, pProdCboID, pEnabledCpny, pCpnyID), "PrcMd")
        If strValue = "" Then Return -1
        Return CLng(strValue)
    End Function

    ''' <summary>
    ''' Fixed price of the item within the combo, or 0 when it has none.
    ''' </summary>
    Public Function FindItmHasPixelComboFixedPrice(ByVal pItemCode As String, ByVal pProdCboID As String, ByVal pEnabledCpny As Integer, ByVal pCpnyID As Integer) As Double
        Dim strValue As String = RowValue(FindPixelComboItemRow(pItemCode, pProdCboID, pEnabledCpny, pCpnyID), "FxPrc")
        If strValue = "" Then Return 0
        Return CDbl(strValue)
    End Function

    ''' <summary>
    ''' True when the item has related items that are sold with it automatically (dtRtRlAs75212),
    ''' within company pCpnyID when pTypeMultiCpny is set.
    ''' </summary>
    Public Function fnValidateIfExistItemsRelatedAutoSales(ByVal pItemCode As String, ByVal pTypeMultiCpny As Boolean, ByVal pCpnyID As Integer) As Boolean
        If pTypeMultiCpny Then
            Return FindLastRowSql("{call spGetSQLdtRtRlAs75212SrcCpny(?,?)}", "select itmcd from dtRtRlAs75212 where itmcd = ? and CpnyID = ?", sqlConncnConEvviTix5_6, pItemCode.Trim, pCpnyID) IsNot Nothing
        End If
        Return FindLastRowSql("{call spGetSQLdtRtRlAs75212Src(?)}", "select itmcd from dtRtRlAs75212 where itmcd = ?", sqlConncnConEvviTix5_6, pItemCode.Trim) IsNot Nothing
    End Function

    ''' <summary>
    ''' Returns the ready time in minutes (rdyTm) of the store with code pStoreId, or "0" when the
    ''' store has none.
    ''' </summary>
    Public Function FindStoresReadyTimeInformations(ByVal pStoreId As String) As String
        Dim strValue As String = RowValue(FindLastRowSql("{call spGetSQLSpdtIvWhse15111src4(?)}", "select * from dtIvWhse15111 where rxcd = ? order by rxcd", sqlConncnConEvviTix6d, pStoreId.Trim), "rdyTm")
        If strValue = "" Then Return "0"
        Return strValue
    End Function

    ''' <summary>
    ''' Returns the address of the customer with phone pPhone as seven pipe-terminated fields: zpcd,
    ''' addr, addr2, addr3, cty, st, AddrNo. With no customer every field is empty ("|||||||").
    ''' </summary>
    Public Function FindCustomerAddressInfoByPh(ByVal pPhone As String) As String
        Dim dctRow As Dictionary(Of String, String) = FindLastRowSql("{call spGetSQLTablesOrderCustomerDetailsv2 (?)}", "SELECT * FROM dtCtMstr10101 Where ph = ?", sqlConncnConEvviTix8c, pPhone.Trim)
        Dim strAddress As String = ""
        For Each strField As String In New String() {"zpcd", "addr", "addr2", "addr3", "cty", "st", "AddrNo"}
            strAddress = strAddress & RowValue(dctRow, strField) & "|"
        Next
        Return strAddress
    End Function

#End Region

    Public Function VerificaUsuarioClaveAutoriza(ByVal fbvUsuario As String, ByVal fbvPassword As String) As Boolean
        Dim lSQLString As String = ""
        Dim iFuncReturn As Boolean
        Dim x As Integer
        Dim _OdbcDataReader As System.Data.Odbc.OdbcDataReader
        Dim _OledbDataReader As System.Data.OleDb.OleDbDataReader
        Dim sDatasplit As String = ""
        Dim vExtTemp As String = ""
        Dim vPhoneLenght As String = ""
        iFuncReturn = False
        x = 0
        Dim vStoredProcedure As String = ""
        Dim vIntNivel As Integer = 0
        Dim vBoolNivelValido As Boolean = False

        Try
            ' defining the global variable that will hold the name of the user who made the any action that require autorization for level above 12
            EvviTixVariables.g_vstrUserWhoAutorizedTheAction = fbvUsuario.Trim
            '++++++=========>Inicio
            '++++++===========>SQL Server Transaction
            If (EvviTixVariables.m_gvintWorkingDatabaseType_SQLServer_Access = 1) Then
                vStoredProcedure = "{call spGetvalidateusrnmpwddtAgScty25100 (?,?)}"
                Dim codbCmd25100 As New Odbc.OdbcCommand(vStoredProcedure, ModuloConexion.sqlConncnConEvviTixStatus)
                codbCmd25100.CommandType = CommandType.StoredProcedure
                Try
                    Dim codbParm As Odbc.OdbcParameter
                    codbParm = codbCmd25100.Parameters.Add("@usr", Odbc.OdbcType.NVarChar, 60)
                    codbParm.Value = fbvUsuario.Trim.ToUpper
                    codbParm = codbCmd25100.Parameters.Add("@pass", Odbc.OdbcType.NVarChar, 60)
                    codbParm.Value = fbvPassword.Trim.ToUpper
                Catch ex As Exception

                End Try
                Try
                    ModuloConexion.sqlConncnConEvviTixStatus.Open()
                    _OdbcDataReader = codbCmd25100.ExecuteReader()

                    x = 4

                    If _OdbcDataReader.HasRows Then


                        x = 9

                        While _OdbcDataReader.Read()
                            If Not String.IsNullOrEmpty(_OdbcDataReader.Item("Levl").ToString) Then
                                vIntNivel = _OdbcDataReader.Item("Levl")
                            Else
                                vIntNivel = 0
                            End If
                            If vIntNivel >= EvviTixVariables.boolVarLoginNivel Then '------------------------------------- Ok user was valid - begin
                                EvviTixVariables.boolLoginNivelAutorizado = True
                                iFuncReturn = True

                            Else '------------------------------------- but NOT level to enter the Dialer
                                MsgBox("User not authorized, Level not enougth", MsgBoxStyle.OkOnly, "Login")
                                EvviTixVariables.boolLoginNivelAutorizado = False
                                iFuncReturn = False
                            End If
                        End While
                    Else
                        EvviTixVariables.varUserIdLogin = ""
                        EvviTixVariables.varUserNameLogin = ""
                        EvviTixVariables.m_varStrUserTypeLoginccd = ""
                        MsgBox("Invalid user name or password, try again!", MsgBoxStyle.OkOnly, "Login")
                        iFuncReturn = False
                    End If
                    ModuloConexion.sqlConncnConEvviTixStatus.Close()
                    Return iFuncReturn
                Catch ex As Exception
                    ModuloConexion.sqlConncnConEvviTixStatus.Close()
                    Return iFuncReturn
                End Try
            End If
            x = 7
            lSQLString = "Select * from dtAgScty25100 where usr = ? and pass = ? order by usr,pass "

            Try
                ModuloConexion.OledbConnEvviTix4 = New OleDb.OleDbConnection(EvviTixVariables.gStrConnectionStringDB1)
            Catch ex As Exception

            End Try
            Dim oCmd As New OleDb.OleDbCommand(lSQLString, ModuloConexion.OledbConnEvviTix4)
            oCmd.CommandType = CommandType.Text
            oCmd.Parameters.AddWithValue("@usr", fbvUsuario.Trim.ToUpper)
            oCmd.Parameters.AddWithValue("@pass", fbvPassword.Trim.ToUpper)
            Try
                ModuloConexion.OledbConnEvviTix4.Open()
                _OledbDataReader = oCmd.ExecuteReader()

                x = 4
                If _OledbDataReader.HasRows Then
                    x = 9
                    While _OledbDataReader.Read()
                        If Not String.IsNullOrEmpty(_OledbDataReader.Item("Levl").ToString) Then
                            vIntNivel = _OledbDataReader.Item("Levl")
                        Else
                            vIntNivel = 0
                        End If
                        If vIntNivel >= EvviTixVariables.boolVarLoginNivel Then '------------------------------------- Ok user was valid - begin
                            EvviTixVariables.boolLoginNivelAutorizado = True

                            iFuncReturn = True
                        Else '------------------------------------- but NOT level to enter the Dialer
                            MsgBox("User not authorized, Level not enougth", MsgBoxStyle.OkOnly, "Login")
                            EvviTixVariables.boolLoginNivelAutorizado = False
                            iFuncReturn = False
                        End If
                    End While
                Else
                    EvviTixVariables.varUserIdLogin = ""
                    EvviTixVariables.varUserNameLogin = ""
                    EvviTixVariables.m_varStrUserTypeLoginccd = ""
                    MsgBox("Invalid user name or password, try again!", MsgBoxStyle.OkOnly, "Login")
                    iFuncReturn = False
                End If
                ModuloConexion.OledbConnEvviTix4.Close()
                _OledbDataReader.Close()
            Catch ex As Exception
                ModuloConexion.OledbConnEvviTix4.Close()
            End Try
        Catch ex As Exception
            UpdateLog("Error 61110 " & ex.Message, CurDir.Trim & "\Logfile.txt")
        End Try
        Return iFuncReturn

    End Function

    ''' <summary>
    ''' Returns today's remaining break time for the agent, or 0 when there is no row, a NULL value,
    ''' or any error. Errors are shown in a message box, not logged.
    ''' </summary>
    Public Function FindAgentBreakTimeValue(ByVal apiAgentId As String) As Long
        Dim OK As Integer = 0
        Dim strsql As String = ""
        Dim rs As Odbc.OdbcDataReader
        Dim rs2 As OleDb.OleDbDataReader
        Dim strsql4 As String = ""
        Dim bTimeLeft As Long = 0
        Dim rsExist As Boolean = False
        Dim todayDate As String = ""
        strsql = ""
        strsql4 = ""
        ' Eight digits, year then month then day. This matches the 8-character @dt parameter and
        ' style 112 in the Access query.
        todayDate = Now.ToString("yyyyMMdd")
        Try
            If EvviTixVariables.m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then '1 SQLServer
                OK = 443
                strsql = "{call spGetSQLTablesdtAgTmBk25120(?,?)}"
                Dim command As New System.Data.Odbc.OdbcCommand(strsql, sqlConncnConEvviTix6)
                Dim prm As Odbc.OdbcParameter
                command.CommandType = CommandType.StoredProcedure
                Try
                    ' @slsmid is declared with 6 characters and @dt with 8. Longer agent IDs do
                    ' not fit the declared size.
                    prm = command.Parameters.Add("@slsmid", Odbc.OdbcType.NVarChar, 6)
                    prm.Value = CType(apiAgentId.Trim(), String)
                    prm = command.Parameters.Add("@dt", Odbc.OdbcType.NVarChar, 8)
                    prm.Value = CType(todayDate.Trim(), String)
                Catch ex As Exception
                    ' A failure while binding only shows a message, and the query still runs
                    ' afterwards.
                    MsgBox("Error 4456302, " + Err.Description + ". Please contact your system manager. " + CStr(OK))
                End Try
                Try
                    sqlConncnConEvviTix6.Open()
                    rs = command.ExecuteReader()
                    OK = 4
                    If rs.HasRows Then
                        ' OK records how far the call got and appears in every error message: 443
                        ' before the call, 4 after execute, 9 when rows were found, 450 at the
                        ' end.
                        OK = 9
                        ' Only the last row read is kept, so with several rows for today the
                        ' result is that row's tmlft. In the Access branch that is the row with
                        ' the highest itmcd.
                        While rs.Read
                            ' A NULL tmlft comes back as DBNull, whose ToString is empty, so it
                            ' counts as 0 rather than failing the cast.
                            If (Not String.IsNullOrEmpty(rs.Item("tmlft").ToString())) Then
                                bTimeLeft = CType(rs.Item("tmlft"), Long)
                            Else
                                bTimeLeft = 0
                            End If

                        End While
                    End If
                    sqlConncnConEvviTix6.Close()
                Catch ex As Exception
                    sqlConncnConEvviTix6.Close()
                    MsgBox("Error 4456303, " + Err.Description + ". Please contact your system manager. " + CStr(OK))
                End Try
                OK = 450
            Else '0 AccessDB
                ' The agent ID is bound as a parameter. The date text comes from Now and holds
                ' only digits.
                strsql4 = "select slsmid,slsmn,dt,tmlft from dtAgTmBk25120 Where slsmid = ? and convert(nvarchar(8),dt,112) = '" + todayDate + "' order by itmcd"
                Try
                    ' The module-level connection is replaced on every call, so each call opens
                    ' and closes its own instance.
                    OledbConnEvviTix6 = New OleDb.OleDbConnection(EvviTixVariables.gStrConnectionStringDB1)
                Catch ex As Exception
                    MsgBox("Error 4456304, " + Err.Description + ". Please contact your system manager. " + CStr(OK))
                End Try
                Dim oleDBcommand1a As OleDb.OleDbCommand = New OleDb.OleDbCommand(strsql4, OledbConnEvviTix6)
                oleDBcommand1a.CommandType = CommandType.Text
                oleDBcommand1a.Parameters.AddWithValue("@slsmid", apiAgentId.Trim())
                Try
                    OledbConnEvviTix6.Open()
                    rs2 = oleDBcommand1a.ExecuteReader()
                    OK = 4
                    If rs2.HasRows Then
                        OK = 9

                        While rs2.Read()
                            If (Not String.IsNullOrEmpty(rs2.Item("tmlft").ToString())) Then
                                bTimeLeft = CType(rs2.Item("tmlft"), Long)
                            Else
                                bTimeLeft = 0
                            End If
                        End While
                    End If
                    OledbConnEvviTix6.Close()
                    rs2.Close()
                Catch ex As Exception
                    OledbConnEvviTix6.Close()
                    MsgBox("Error 4456305, " + Err.Description + ". Please contact your system manager. " + CStr(OK))
                End Try
            End If
        Catch ex As Exception
            MsgBox("Error 4456306, " + Err.Description + ". Please contact your system manager. " + CStr(OK))

        End Try
        Return bTimeLeft
    End Function
    Public Function BuscarNombreCompany() As String

        Dim lwork_String As String
        Dim lwork_rs As Odbc.OdbcDataReader
        Dim lwork_rs1 As OleDb.OleDbDataReader
        Dim StrSQL As String
        Dim m_intActual As Integer

        Dim lwork_ID As String = ""

        lwork_String = ""
        StrSQL = ""

        m_intActual = 0

        Try

            If m_gvintWorkingStoreProc_SQLServer_Enabled = 1 And m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
                ' Open connection.

                lwork_String = "{call spGetSQLTablesDetails (?,?)}"

                Dim lwork_cmd = New Odbc.OdbcCommand(lwork_String, sqlConncnConEvviTix)
                lwork_cmd.CommandType = CommandType.StoredProcedure

                ' Add parameters.
                Dim lwork_Param As Odbc.OdbcParameter

                Try
                    lwork_Param = lwork_cmd.Parameters.Add("@tblName", Odbc.OdbcType.NVarChar, 100)
                    lwork_Param.Value = "dtCfCpny35100"

                    lwork_Param = lwork_cmd.Parameters.Add("@tblOrder", Odbc.OdbcType.NVarChar, 100)
                    lwork_Param.Value = "id"

                Catch ex As Exception
                    lwork_cmd.Dispose()
                    Return ""
                End Try

                Try

                    sqlConncnConEvviTix.Open()

                    lwork_rs = lwork_cmd.ExecuteReader()

                    m_intActual = 4

                    If lwork_rs.HasRows = True Then
                        m_intActual = 9
                        Do While lwork_rs.Read

                            If Not String.IsNullOrEmpty(lwork_rs("nm").ToString) Then
                                lwork_ID = lwork_rs("nm")
                            Else
                                lwork_ID = ""
                            End If

                        Loop
                    End If

                    sqlConncnConEvviTix.Close()

                Catch ex As Exception
                    sqlConncnConEvviTix.Close()
                End Try

                Exit Try
            End If

            StrSQL = "Select * from dtCfCpny35100"

            'Connection DB 1 (EVVITIX)
            Try
                OledbConnEvviTix1 = New OleDb.OleDbConnection(gStrConnectionStringDB1)

            Catch ex As Exception
                WriteLogFilesACD("logAcd.log", "Error 1002, Setting activation key. Please Contact your system manager." + Err.Description.ToString)

            End Try

            Dim lwork As OleDb.OleDbCommand = New OleDb.OleDbCommand(StrSQL, OledbConnEvviTix1)
            lwork.CommandType = CommandType.Text

            Try
                OledbConnEvviTix1.Open()

                lwork_rs1 = lwork.ExecuteReader()

                m_intActual = 4

                If lwork_rs1.HasRows = True Then
                    m_intActual = 9
                    Do While lwork_rs1.Read

                        If Not String.IsNullOrEmpty(lwork_rs1("nm").ToString) Then
                            lwork_ID = lwork_rs1("nm")
                        Else
                            lwork_ID = ""
                        End If

                    Loop
                End If

                OledbConnEvviTix1.Close()

            Catch ex As Exception
                OledbConnEvviTix1.Close()
                WriteLogFilesACD("logAcd.log", "Error 1002, Setting activation key. Please Contact your system manager." + ex.Message.ToString)

            End Try

        Catch ex As Exception
            WriteLogFilesACD("logAcd.log", "Error 1002, Setting activation key. Please Contact your system manager." + ex.Message.ToString)

        End Try

        Return lwork_ID

    End Function
    ''' <summary>
    ''' Id of a queue (ACD menu) by its name; 0 when it is not found.
    ''' </summary>
    Public Function FindSkillMenuQueueID(ByVal pMenuName As String) As Long
        Dim vdrQueues() As DataRow = New DataRow() {}
        Try
            If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
                If Not dtAcaMnu55101QueueList_DT Is Nothing Then
                    vdrQueues = dtAcaMnu55101QueueList_DT.Select("MnuNm = '" & pMenuName.Trim.Replace("'", "''") & "'")
                End If
            Else
                Dim vdtQueues As New DataTable
                OledbConnEvviTix1 = New OleDb.OleDbConnection(gStrConnectionStringDB1)
                Dim cmdQueuesOle As New OleDb.OleDbCommand("select id, MnuNm from dtAcaMnu55101 where MnuNm = ?", OledbConnEvviTix1)
                cmdQueuesOle.Parameters.AddWithValue("@MnuNm", pMenuName.Trim)
                Dim daQueuesOle As New OleDb.OleDbDataAdapter(cmdQueuesOle)
                daQueuesOle.Fill(vdtQueues)
                vdrQueues = vdtQueues.Select()
            End If
            If vdrQueues.Length > 0 Then
                Return CLng(Val(vdrQueues(0)("id").ToString))
            End If
        Catch ex As Exception
            UpdateLog("Error 640012 " & ex.Message, CurDir.Trim & "\Logfile.txt")
        End Try
        Return 0
    End Function

#Region "Lookups over a stored procedure or a file-database query"

    ''' <summary>
    ''' Runs one lookup and returns its rows. Database type 1 runs pSpCall through ODBC (a stored
    ''' procedure when it starts with "{call", otherwise SQL text) on pOdbcConnection or, when that
    ''' is Nothing, on a connection of its own to the working DSN. Any other type runs the Access
    ''' query pOleSql through OLE DB. The values bind by position to the ? markers. A failure is
    ''' logged and gives an empty table.
    ''' </summary>
    Public Function FindDataRowsSpOledb(ByVal pOdbcConnection As Odbc.OdbcConnection, ByVal pSpCall As String, ByVal pOleSql As String, ByVal ParamArray pValues() As Object) As DataTable
        Dim dtFoundRows As New DataTable
        Try
            If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
                Dim vboolOwnConnection As Boolean = pOdbcConnection Is Nothing
                If vboolOwnConnection Then
                    pOdbcConnection = New Odbc.OdbcConnection("DSN=" & m_gvSTRWorkingDatabase_SQLServer_DSNname.Trim & ";uid=" & m_gvSTRWorkingDatabase_SQLServer_DSNuid.Trim & ";pwd=" & m_gvSTRWorkingDatabase_SQLServer_DSNpwd.Trim & ";")
                End If
                Dim odbcCmd As New Odbc.OdbcCommand(pSpCall, pOdbcConnection)
                If pSpCall.Trim.StartsWith("{call") Then odbcCmd.CommandType = CommandType.StoredProcedure
                For Each vValue As Object In pValues
                    odbcCmd.Parameters.AddWithValue("@p" & odbcCmd.Parameters.Count, vValue)
                Next
                Try
                    pOdbcConnection.Open()
                    dtFoundRows.Load(odbcCmd.ExecuteReader())
                    pOdbcConnection.Close()
                Catch ex As Exception
                    pOdbcConnection.Close()
                    UpdateLog("Error 3601001 " & ex.Message & " " & pSpCall, CurDir.Trim & "\Logfile.txt")
                End Try
                If vboolOwnConnection Then pOdbcConnection.Dispose()
            Else
                Using oleConn As New OleDb.OleDbConnection(gStrConnectionStringDB1)
                    Dim oleCmd As New OleDb.OleDbCommand(pOleSql, oleConn)
                    For Each vValue As Object In pValues
                        oleCmd.Parameters.AddWithValue("@p" & oleCmd.Parameters.Count, vValue)
                    Next
                    oleConn.Open()
                    dtFoundRows.Load(oleCmd.ExecuteReader())
                End Using
            End If
        Catch ex As Exception
            UpdateLog("Error 3601002 " & ex.Message & " " & pSpCall, CurDir.Trim & "\Logfile.txt")
        End Try
        Return dtFoundRows
    End Function

    ''' <summary>
    ''' Runs a stored procedure or SQL text (ODBC) or an Access statement (OLE DB) that returns no
    ''' rows, on a connection of its own. Returns False when it fails; the failure is logged.
    ''' </summary>
    Public Function ExecuteSpOledb(ByVal pSpCall As String, ByVal pOleSql As String, ByVal ParamArray pValues() As Object) As Boolean
        Try
            If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
                Using odbcConn As New Odbc.OdbcConnection("DSN=" & m_gvSTRWorkingDatabase_SQLServer_DSNname.Trim & ";uid=" & m_gvSTRWorkingDatabase_SQLServer_DSNuid.Trim & ";pwd=" & m_gvSTRWorkingDatabase_SQLServer_DSNpwd.Trim & ";")
                    Dim odbcCmd As New Odbc.OdbcCommand(pSpCall, odbcConn)
                    If pSpCall.Trim.StartsWith("{call") Then odbcCmd.CommandType = CommandType.StoredProcedure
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
            UpdateLog("Error 3601003 " & ex.Message & " " & pSpCall, CurDir.Trim & "\Logfile.txt")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Column pColumn of the row as trimmed text; "" for a null value or a missing column.
    ''' </summary>
    Public Function RowText(ByVal pRow As DataRow, ByVal pColumn As String) As String
        If pRow Is Nothing OrElse Not pRow.Table.Columns.Contains(pColumn) Then Return ""
        Return pRow(pColumn).ToString.Trim
    End Function

    ''' <summary>
    ''' Returns column pField of the last row the lookup gives, trimmed, or "" when there is no
    ''' row or no such column.
    ''' </summary>
    Public Function FindFieldSpOledb(ByVal pField As String, ByVal pSpCall As String, ByVal pOleSql As String, ByVal ParamArray pValues() As Object) As String
        Dim dtFoundRows As DataTable = FindDataRowsSpOledb(Nothing, pSpCall, pOleSql, pValues)
        If dtFoundRows.Rows.Count = 0 Then Return ""
        Return RowText(dtFoundRows.Rows(dtFoundRows.Rows.Count - 1), pField)
    End Function

#End Region

#Region "Station monitoring (dtLmSttn70101, dtLmSttc70103)"

    ''' <summary>
    ''' Shows a new state of this station (sttus) to the supervisors, with the time it changed.
    ''' </summary>
    Public Sub UpdateStatusCallStationMon2(ByVal pStatus As String)
        If varStrStationHostNameMonitoring.Trim = "" Then Exit Sub
        If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
            ExecuteSpOledb("{call spUpdateSQLSttnSttusdtLmSttn70101 (?,?,?)}", "", varStrStationHostNameMonitoring.Trim, pStatus.Trim, Now.ToString("HH:mm:ss"))
        Else
            ExecuteSpOledb("", "Update dtLmSttn70101 set sttus = ?, tM = ? where hstnm = ?", pStatus.Trim, Now.ToString("HH:mm:ss"), varStrStationHostNameMonitoring.Trim)
        End If
    End Sub

    ''' <summary>
    ''' Puts this station on line (oln 1) or off line (oln 0) in the monitor, with its state, agent
    ''' name and station; going off line passes empty agent and station.
    ''' </summary>
    Public Sub SetOffOnLineCallStationMon(ByVal pOnLine As Boolean, ByVal pStatus As String, ByVal pAgentName As String, ByVal pStation As String)
        Dim vintOnLine As Integer = 0
        If pOnLine Then vintOnLine = 1
        If varStrStationHostNameMonitoring.Trim = "" Then Exit Sub
        If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
            ExecuteSpOledb("{call spUpdateSQLSttnOlndtLmSttn70101 (?,?,?,?,?)}", "", varStrStationHostNameMonitoring.Trim, vintOnLine, pStatus.Trim, pAgentName.Trim, pStation.Trim)
        Else
            ExecuteSpOledb("", "Update dtLmSttn70101 set oln = ?, sttus = ?, slsmn = ?, cab = ? where hstnm = ?", vintOnLine, pStatus.Trim, pAgentName.Trim, pStation.Trim, varStrStationHostNameMonitoring.Trim)
        End If
    End Sub

    ''' <summary>
    ''' Today's statistics row of this station (dtLmSttc70103), read as UpdateLoginDurationCallStationMon
    ''' reads it; Nothing when there is none.
    ''' </summary>
    Public Function FindCallStationMonStatisticRow() As DataRow
        Dim dtStatistic As DataTable = FindDataRowsSpOledb(Nothing, "{call spGetlogdurcllsttonMondtLmSttc70103 (?, ?)}", "select * from dtLmSttc70103 where hstnm = ? and dt = ?", _
                                                           varStrStationHostNameMonitoring.Trim, Now.ToString("yyyyMMdd"))
        If dtStatistic.Rows.Count > 0 Then Return dtStatistic.Rows(0)
        Return Nothing
    End Function

    ''' <summary>
    ''' Keeps today's statistics row of this station: with pCreate it is made when missing (login
    ''' start now, no logins yet); its state, agent and station follow the monitor.
    ''' </summary>
    Public Sub SetOffOnLineCallStationMonStatistic(ByVal pCreate As Boolean, ByVal pStatus As String, ByVal pAgentName As String, ByVal pStation As String)
        If varStrStationHostNameMonitoring.Trim = "" Then Exit Sub
        If FindCallStationMonStatisticRow() Is Nothing Then
            If pCreate Then
                ExecuteSpOledb("{call spInsertSQLSttcHstnmdtLmSttc70103 (?,?,?,?,?,?)}", _
                               "Insert into dtLmSttc70103 (hstnm, dt, tmLgSt, sttus, slsmn, cab, ttlg) values (?,?,?,?,?,?,0)", _
                               varStrStationHostNameMonitoring.Trim, Now.ToString("yyyyMMdd"), Now.ToString("HH:mm:ss"), pStatus.Trim, pAgentName.Trim, pStation.Trim)
            End If
        ElseIf m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
            ExecuteSpOledb("{call spUpdateSQLSttcSttusdtLmSttc70103 (?,?,?,?,?)}", "", _
                           varStrStationHostNameMonitoring.Trim, Now.ToString("yyyyMMdd"), pStatus.Trim, pAgentName.Trim, pStation.Trim)
        Else
            ExecuteSpOledb("", "Update dtLmSttc70103 set sttus = ?, slsmn = ?, cab = ? where hstnm = ? and dt = ?", _
                           pStatus.Trim, pAgentName.Trim, pStation.Trim, varStrStationHostNameMonitoring.Trim, Now.ToString("yyyyMMdd"))
        End If
    End Sub

#End Region

End Module
