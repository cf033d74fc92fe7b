Imports System.IO.File
Imports System.IO.StreamWriter
Imports System.IO.StreamReader
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.Data.Odbc
Imports System.Net.Mail
Imports System.Math
Imports NAudio.Wave
Imports NAudio.FileFormats
Imports NAudio.CoreAudioApi
Partial Module Modgrl
    Function FindBranchIntegrationStatusValues(ByVal apiBranchId As String, ByVal apiOrderNo As String, ByVal apiPOSType As Integer) As String
        Dim rowIdx As Integer = 0
        Dim strSQLCmd As String
        Dim m_dataReader As OdbcDataReader
        Dim m_dataReaderOLEDB As OleDbDataReader
        Dim strSqlQuery As String
        Dim InternalIDNo As Boolean

        Dim updateHeader As Integer = 0
        InternalIDNo = False
        Dim strSqlFldNm As String = ""
        Dim StrSQLPreQuery As String = ""
        Dim StrSqlQuery1 As String = ""
        Dim statusComment As String = ""
        Try
            ' A value of 1 selects the SQL Server path through ODBC stored procedures. Any other
            ' value takes the Access path, with parameterised SELECTs over OleDb.
            If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
                rowIdx = 443
                ' POS type 2 uses the Px20215 procedure and table. Every other value, including 0
                ' and negatives, uses the PO20225 ones.
                If apiPOSType = 2 Then
                    StrSQLPreQuery = "{call spGetSQLSpdtSoRtPx20215src1(?,?)}"
                Else
                    StrSQLPreQuery = "{call spGetSQLSpdtSoRtPO20225src1(?,?)}"
                End If
                Dim sqlCmd1 As New OdbcCommand(StrSQLPreQuery, sqlConncnConEvviTix6)
                sqlCmd1.CommandType = CommandType.StoredProcedure
                Try
                    ' ODBC binds the ? markers by position, so parameters must be added in the
                    ' procedure's argument order: branch id first, then order number. The names
                    ' passed to Add are not used for matching.
                    Dim paramObjectmrktSpdt705010 As OdbcParameter
                    '' Can be referred to by the name of the procedure.
                    '' ===binding to the value of the stored procedure=======
                    paramObjectmrktSpdt705010 = sqlCmd1.Parameters.Add("@lctnid", OdbcType.NVarChar, 60)
                    paramObjectmrktSpdt705010.Value = apiBranchId.Trim
                    paramObjectmrktSpdt705010 = sqlCmd1.Parameters.Add("@sopnmbr", OdbcType.NVarChar, 20)
                    paramObjectmrktSpdt705010.Value = apiOrderNo.Trim
                Catch objException1 As Exception
                    ' The trailing number is rowIdx. 443 means the failure came before the query
                    ' ran, 4 means the reader was opened, and 9 means rows were being read.
                    MsgBox("Error 4456302, " & Err.Description & ". Please contact your system manager. " & rowIdx)
                End Try
                Try
                    ' The shared connection must be closed on entry, because Open on an already
                    ' open connection throws. The success path and the failure path both close it
                    ' again, so the next caller can open it.
                    sqlConncnConEvviTix6.Open()
                    '' Define an OdbcDataReader object to read the returned data.
                    m_dataReader = sqlCmd1.ExecuteReader()
                    rowIdx = 4
                    ''' If the reader has rows, then read the rows and extract necessary data
                    If m_dataReader.HasRows Then
                        rowIdx = 9
                        ' Every row overwrites updateHeader, so with several matches the last row
                        ' read decides the status.
                        While m_dataReader.Read()
                            If Not String.IsNullOrEmpty(m_dataReader("ordy").ToString) Then
                                updateHeader = m_dataReader("ordy")
                            Else
                                updateHeader = 0
                            End If
                        End While
                    End If
                    sqlConncnConEvviTix6.Close()
                Catch objException1 As Exception
                    sqlConncnConEvviTix6.Close()
                    MsgBox("Error 4456303, " & Err.Description & ". Please contact your system manager. " & rowIdx)
                    updateHeader = -1
                End Try
                rowIdx = 450

            Else
                If apiPOSType = 2 Then
                    strSQLCmd = "select * from dtSoRtPx20215 " & " where lctnid = ? and sopnmbr = ?"
                Else
                    strSQLCmd = "select * from dtSoRtPO20225 " & " where lctnid = ? and sopnmbr = ?"
                End If
                Try
                    ' A new OleDbConnection is built on each call and stored in the module-level
                    ' OledbConnEvviTix6, which GetCampaignUniqueID also replaces on its Access path.
                    OledbConnEvviTix6 = New System.Data.OleDb.OleDbConnection(gStrConnectionStringDB1)
                Catch objException1 As Exception
                    MsgBox("Error 4456304, " & Err.Description & ". Please contact your system manager. " & rowIdx)
                End Try
                '' Define an OleDbCommand object and dataReader.
                Dim m_command As New OleDbCommand(strSQLCmd, OledbConnEvviTix6)
                m_command.CommandType = CommandType.Text
                ' OleDb ignores these names and binds by position, so the order must follow the ?
                ' markers in the text: lctnid first, then sopnmbr.
                m_command.Parameters.AddWithValue("@lctnid", apiBranchId.Trim)
                m_command.Parameters.AddWithValue("@sopnmbr", apiOrderNo.Trim)
                Try
                    OledbConnEvviTix6.Open()
                    '' Define an OleDbDataReader object to read the returned data.
                    m_dataReaderOLEDB = m_command.ExecuteReader()
                    rowIdx = 4
                    ''' If the reader has rows, then read the rows and extract necessary data
                    If m_dataReaderOLEDB.HasRows Then
                        rowIdx = 9
                        While m_dataReaderOLEDB.Read()
                            If Not String.IsNullOrEmpty(m_dataReaderOLEDB("ordy").ToString) Then
                                updateHeader = m_dataReaderOLEDB("ordy")
                            Else
                                updateHeader = 0
                            End If
                        End While
                    End If
                    OledbConnEvviTix6.Close()
                    m_dataReaderOLEDB.Close()
                Catch objException1 As Exception
                    OledbConnEvviTix6.Close()
                    MsgBox("Error 4456305, " & Err.Description & ". Please contact your system manager. " & rowIdx)
                    updateHeader = -1
                End Try
            End If
        Catch objException As Exception
            MsgBox("Error 4456306, " & Err.Description & ". Please contact your system manager. " & rowIdx)
            updateHeader = -1
        End Try
        ' Status codes: 0 or an empty ordy gives PROCESSED, 1 gives PENDING and 2 gives VOIDED.
        ' Any other value leaves statusComment empty, so the function returns "". If no row
        ' matched, updateHeader is still 0 and the result is PROCESSED. A query error sets it
        ' to -1, so the result is "".
        Select Case updateHeader
            Case 0
                statusComment = "PROCESSED"
            Case 1
                statusComment = "PENDING"
            Case 2
                statusComment = "VOIDED"
        End Select
        FindBranchIntegrationStatusValues = statusComment
    End Function
    ''' <summary>
    ''' Returns the skill set for a caller ID and copies it into m_vstrSkillSetNameDialedOnIVR.
    ''' Returns "" when nothing matches or an error was caught. The module value is only changed
    ''' when a row is read.
    ''' </summary>
    Function FindSkillSetByCallID(ByVal fuiCallID As String) As String
        Dim rowIdx As Integer = 0
        Dim strSQLCmd As String = ""
        Dim m_dataReader As OdbcDataReader
        Dim m_dataReaderOLEDB As OleDbDataReader
        Dim strSqlQuery As String = ""
        Dim NewSkillID As String = ""
        ''
        ''1) server part
        ''
        Try
            If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
                rowIdx = 2
                strSQLCmd = "{call spGetCallIDdtLmSkll55118ExistsCpny (?,?)}"
                Dim sqlCmd1 As New OdbcCommand(strSQLCmd, sqlConncnConEvviTixCllid)
                sqlCmd1.CommandType = CommandType.StoredProcedure
                Try
                    Dim paramObjectmrktSpdt705010 As OdbcParameter
                    '' Can be referred to by the name of the procedure.
                    '' ===binding to the value of the stored procedure=======
                    paramObjectmrktSpdt705010 = sqlCmd1.Parameters.Add("@CllId", OdbcType.NVarChar, 160)
                    paramObjectmrktSpdt705010.Value = fuiCallID.Trim
                    paramObjectmrktSpdt705010 = sqlCmd1.Parameters.Add("@dt", OdbcType.NVarChar, 8)
                    ' Today's date as eight digits with no separators, matching the 8-character
                    ' parameter. The result therefore depends on the workstation's local clock.
                    paramObjectmrktSpdt705010.Value = Now.ToString("yyyyMMdd")
                Catch objException1 As Exception
                    sqlCmd1.Dispose()
                End Try
                Try
                    sqlConncnConEvviTixCllid.Open()
                    '' Define an OdbcDataReader object to read the returned data.
                    m_dataReader = sqlCmd1.ExecuteReader()
                    rowIdx = 4

                    ''' If the reader has rows, then read the rows and extract necessary data
                    If m_dataReader.HasRows Then
                        rowIdx = 9
                        ' The last row read wins. A row with an empty skst clears both the result
                        ' and the module value, even if an earlier row had one.
                        While m_dataReader.Read()
                            Try
                                If Not String.IsNullOrEmpty(m_dataReader("skst").ToString) Then
                                    NewSkillID = m_dataReader("skst").ToString.Trim
                                    m_vstrSkillSetNameDialedOnIVR = m_dataReader("skst").ToString.Trim
                                Else
                                    NewSkillID = ""
                                    m_vstrSkillSetNameDialedOnIVR = ""
                                End If
                            Catch objException1 As Exception
                                MsgBox("Error #009007 " & Err.Description & ". Please contact your system manager.")
                            End Try
                        End While
                    End If
                    sqlConncnConEvviTixCllid.Close()
                Catch objException1 As Exception
                    sqlConncnConEvviTixCllid.Close()
                    MsgBox("Error #009008 " & Err.Description & ". Please contact your system manager.")
                End Try
            Else
                rowIdx = 3
                strSQLCmd = "select * from dtLmSkll55118 " & "where skst = ? order by skst "
                Try
                    ' OledbConnEvviTix1 is replaced on every call here and in
                    ' UpdateAcceptedSkillSetByCallID, so the two must not use it at the same time.
                    OledbConnEvviTix1 = New System.Data.OleDb.OleDbConnection(gStrConnectionStringDB1)
                Catch objException1 As Exception
                    WriteLogFilesACD("logAcd.log", _
                   "Error 1002, Setting activation key. Please Contact your system manager." & Err.Description)
                End Try
                '' Define an OleDbCommand object and dataReader.
                Dim m_command As New OleDbCommand(strSQLCmd, OledbConnEvviTix1)
                m_command.CommandType = CommandType.Text
                m_command.Parameters.AddWithValue("@skst", fuiCallID.Trim)
                Try
                    OledbConnEvviTix1.Open()
                    '' Define an OleDbDataReader object to read the returned data.
                    m_dataReaderOLEDB = m_command.ExecuteReader()
                    rowIdx = 4
                    ''' If the reader has rows, then read the rows and extract necessary data
                    If m_dataReaderOLEDB.HasRows Then
                        rowIdx = 9
                        While m_dataReaderOLEDB.Read()
                            rowIdx = 5
                            rowIdx = 6
                        End While
                    End If
                    OledbConnEvviTix1.Close()
                Catch objException2 As Exception
                    OledbConnEvviTix1.Close()
                    WriteLogFilesACD("logAcd.log", _
                    "Error 1002, Setting activation key. Please Contact your system manager." & objException2.Message.ToString)
                End Try
            End If
        Catch objException As Exception
            ' CurDir is the process's current directory, which can differ from the application
            ' folder, so Logfile.txt goes wherever that directory points at the time.
            UpdateLog("Error 190001 " & objException.Message, CurDir().Trim & "\Logfile.txt")
            MsgBox("Error #009010 " & Err.Description & ". Please contact your system manager.")
        End Try
        Return NewSkillID.Trim
    End Function
    ''' <summary>
    ''' Same lookup as FindSkillSetByCallID, but through sqlConncnConEvviTix instead of
    ''' sqlConncnConEvviTixCllid. Errors caught by the outer block are only logged, not shown.
    ''' </summary>
    Function UpdateAcceptedSkillSetByCallID(ByVal fuiCallID As String) As String
        Dim rowIdx As Integer = 0
        Dim strSQLCmd As String = ""
        Dim m_dataReader As OdbcDataReader
        Dim m_dataReaderOLEDB As OleDbDataReader
        Dim strSqlQuery As String = ""
        Dim NewSkillID As String = ""
        ''
        ''1) server part
        ''
        Try
            If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
                rowIdx = 2
                strSQLCmd = "{call spGetCallIDdtLmSkll55118ExistsCpny (?,?)}"
                Dim sqlCmd1 As New OdbcCommand(strSQLCmd, sqlConncnConEvviTix)
                sqlCmd1.CommandType = CommandType.StoredProcedure
                Try
                    Dim paramObjectmrktSpdt705010 As OdbcParameter
                    '' Can be referred to by the name of the procedure.
                    '' ===binding to the value of the stored procedure=======
                    paramObjectmrktSpdt705010 = sqlCmd1.Parameters.Add("@CllId", OdbcType.NVarChar, 160)
                    paramObjectmrktSpdt705010.Value = fuiCallID.Trim
                    paramObjectmrktSpdt705010 = sqlCmd1.Parameters.Add("@dt", OdbcType.NVarChar, 8)
                    paramObjectmrktSpdt705010.Value = Now.ToString("yyyyMMdd")
                Catch objException1 As Exception
                    sqlCmd1.Dispose()
                End Try
                Try
                    sqlConncnConEvviTix.Open()
                    '' Define an OdbcDataReader object to read the returned data.
                    m_dataReader = sqlCmd1.ExecuteReader()
                    rowIdx = 4
                    ''' If the reader has rows, then read the rows and extract necessary data
                    If m_dataReader.HasRows Then
                        rowIdx = 9
                        While m_dataReader.Read()
                            Try
                                If Not String.IsNullOrEmpty(m_dataReader("skst").ToString) Then
                                    NewSkillID = m_dataReader("skst").ToString.Trim
                                    m_vstrSkillSetNameDialedOnIVR = m_dataReader("skst").ToString.Trim
                                Else
                                    NewSkillID = ""
                                    m_vstrSkillSetNameDialedOnIVR = ""
                                End If
                            Catch objException1 As Exception
                                MsgBox("Error #440087" & Err.Description & ". Please contact your system manager.")
                            End Try
                        End While
                    End If
                    sqlConncnConEvviTix.Close()
                Catch objException1 As Exception
                    sqlConncnConEvviTix.Close()
                    MsgBox("Error #440088" & Err.Description & ". Please contact your system manager.")
                End Try
            Else
                rowIdx = 3
                strSQLCmd = "select * from dtLmSkll55118 " & "where skst = ? order by skst "
                Try
                    OledbConnEvviTix1 = New System.Data.OleDb.OleDbConnection(gStrConnectionStringDB1)
                Catch objException1 As Exception
                    WriteLogFilesACD("logAcd.log", _
                   "Error 1002, Setting activation key. Please Contact your system manager." & Err.Description)
                End Try
                '' Define an OleDbCommand object and dataReader.
                Dim m_command As New OleDbCommand(strSQLCmd, OledbConnEvviTix1)
                m_command.CommandType = CommandType.Text
                m_command.Parameters.AddWithValue("@skst", fuiCallID.Trim)
                Try
                    OledbConnEvviTix1.Open()
                    '' Define an OleDbDataReader object to read the returned data.
                    m_dataReaderOLEDB = m_command.ExecuteReader()
                    rowIdx = 4
                    ''' If the reader has rows, then read the rows and extract necessary data
                    If m_dataReaderOLEDB.HasRows Then
                        rowIdx = 9
                        While m_dataReaderOLEDB.Read()
                            rowIdx = 5
                            rowIdx = 6
                        End While
                    End If
                    OledbConnEvviTix1.Close()
                Catch objException2 As Exception
                    OledbConnEvviTix1.Close()
                    WriteLogFilesACD("logAcd.log", _
                    "Error 1002, Setting activation key. Please Contact your system manager." & objException2.Message.ToString)
                End Try
            End If
        Catch objException As Exception
            UpdateLog("Error 190001 " & objException.Message, CurDir().Trim & "\Logfile.txt")
        End Try
        Return NewSkillID.Trim
    End Function
    ''' <summary>
    ''' Returns the id whose dsc equals the trimmed station name. 0 means no row matched or an error
    ''' was swallowed. -1 means a row matched but its id was empty. Callers have to tell the two
    ''' apart.
    ''' </summary>
    Function GetStationUniqueID(ByVal apiStationNm As String) As Long
        Dim rowIdx As Integer = 0
        Dim strSQLCmd As String
        Dim m_dataReader As OdbcDataReader
        Dim m_dataReaderOLEDB As OleDbDataReader
        Dim strSqlQuery As String
        Dim NewidCfcabn35115 As Long = 0
        strSqlQuery = ""
        strSQLCmd = ""
        ''
        ''1) server part
        ''
        Try
            If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
                rowIdx = 443
                strSQLCmd = "{call spGetSQLSpdtCfcabn35115(?)}"
                Dim sqlCmd1 As New OdbcCommand(strSQLCmd, sqlConncnConEvviTix3)
                sqlCmd1.CommandType = CommandType.StoredProcedure
                Try
                    Dim paramObjectmrktSpdt705010 As OdbcParameter
                    '' Can be referred to by the name of the procedure.
                    '' ===binding to the value of the stored procedure=======
                    paramObjectmrktSpdt705010 = sqlCmd1.Parameters.Add("@dsc", OdbcType.NVarChar, 80)
                    paramObjectmrktSpdt705010.Value = apiStationNm.Trim
                Catch objException1 As Exception
                End Try
                Try
                    sqlConncnConEvviTix3.Open()
                    '' Define an OdbcDataReader object to read the returned data.
                    m_dataReader = sqlCmd1.ExecuteReader()
                    rowIdx = 4
                    ''' If the reader has rows, then read the rows and extract necessary data
                    If m_dataReader.HasRows Then
                        rowIdx = 9
                        ' Each row overwrites the result. On the Access path rows are ordered by
                        ' id, so matching ids 3 and 7 return 7.
                        While m_dataReader.Read()
                            If Not String.IsNullOrEmpty(m_dataReader("id").ToString) Then
                                ' CLng throws on non-numeric text. The catch below only closes the
                                ' connection, so the function returns the value from the previous
                                ' row, or 0.
                                NewidCfcabn35115 = CLng(m_dataReader("id").ToString.Trim)
                            Else
                                NewidCfcabn35115 = -1
                            End If
                        End While
                    End If
                    sqlConncnConEvviTix3.Close()
                Catch objException1 As Exception
                    sqlConncnConEvviTix3.Close()
                End Try
                rowIdx = 450
            Else
                ' Access lookup by exact dsc, sorted by id so the highest matching id is read
                ' last.
                strSqlQuery = "select id from dtCfcabn35115 " & " Where dsc = ?" & " order by id"
                Try
                    OledbConnEvviTix4 = New System.Data.OleDb.OleDbConnection(gStrConnectionStringDB1)
                Catch objException1 As Exception
                    MessageBox.Show("Error 90180,:" & vbNewLine & objException1.Message)
                End Try
                '' Define an OleDbCommand object and dataReader.
                Dim m_command As New OleDbCommand(strSqlQuery, OledbConnEvviTix4)
                m_command.CommandType = CommandType.Text
                m_command.Parameters.AddWithValue("@dsc", apiStationNm.Trim)
                Try
                    OledbConnEvviTix4.Open()
                    '' Define an OleDbDataReader object to read the returned data.
                    m_dataReaderOLEDB = m_command.ExecuteReader()
                    rowIdx = 4
                    ''' If the reader has rows, then read the rows and extract necessary data
                    If m_dataReaderOLEDB.HasRows Then
                        rowIdx = 9
                        While m_dataReaderOLEDB.Read()
                            If Not String.IsNullOrEmpty(m_dataReaderOLEDB("id").ToString) Then
                                NewidCfcabn35115 = CLng(m_dataReaderOLEDB("id").ToString.Trim)
                            Else
                                NewidCfcabn35115 = -1
                            End If
                        End While
                    End If
                    OledbConnEvviTix4.Close()
                    '' Clean up.
                    m_dataReaderOLEDB.Close()
                Catch objException2 As Exception
                    OledbConnEvviTix4.Close()
                End Try
            End If
        Catch objException As Exception
        End Try
        Return NewidCfcabn35115
    End Function
    ''' <summary>
    ''' Same contract as GetStationUniqueID, for a campaign name: the id of the last matching row, 0
    ''' for none or an error, -1 for an empty id. It shares sqlConncnConEvviTix6 with
    ''' FindBranchIntegrationStatusValues, so that connection must be closed before either one runs.
    ''' </summary>
    Function GetCampaignUniqueID(ByVal apiCampaign As String) As Long
        Dim rowIdx As Integer = 0
        Dim strSQLCmd As String
        Dim m_dataReader As OdbcDataReader
        Dim m_dataReaderOLEDB As OleDbDataReader
        Dim strSqlQuery As String
        Dim NewidCfcabn35115 As Long = 0
        strSqlQuery = ""
        strSQLCmd = ""
        ''
        ''1) server part
        ''
        Try
            If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
                rowIdx = 443
                strSQLCmd = "{call spGetcmpgninfdtcfCmpg35100(?)}"
                Dim sqlCmd1 As New OdbcCommand(strSQLCmd, sqlConncnConEvviTix6)
                sqlCmd1.CommandType = CommandType.StoredProcedure
                Try
                    Dim paramObjectmrktSpdt705010 As OdbcParameter
                    '' Can be referred to by the name of the procedure.
                    '' ===binding to the value of the stored procedure=======
                    paramObjectmrktSpdt705010 = sqlCmd1.Parameters.Add("@Cmpng", OdbcType.NVarChar, 80)
                    paramObjectmrktSpdt705010.Value = apiCampaign.Trim
                Catch objException1 As Exception
                End Try
                Try
                    sqlConncnConEvviTix6.Open()
                    '' Define an OdbcDataReader object to read the returned data.
                    m_dataReader = sqlCmd1.ExecuteReader()
                    rowIdx = 4
                    ''' If the reader has rows, then read the rows and extract necessary data
                    If m_dataReader.HasRows Then
                        rowIdx = 9
                        While m_dataReader.Read()
                            If Not String.IsNullOrEmpty(m_dataReader("id").ToString) Then
                                NewidCfcabn35115 = CLng(m_dataReader("id").ToString.Trim)
                            Else
                                NewidCfcabn35115 = -1
                            End If
                        End While
                    End If
                    sqlConncnConEvviTix6.Close()
                Catch objException1 As Exception
                    sqlConncnConEvviTix6.Close()
                End Try
                rowIdx = 450
            Else
                strSqlQuery = "select id from dtcfCmpg35100 " & " Where Cmpng = ?" & " order by id"
                Try
                    OledbConnEvviTix6 = New System.Data.OleDb.OleDbConnection(gStrConnectionStringDB1)
                Catch objException1 As Exception
                    MessageBox.Show("Error 90180,:" & vbNewLine & objException1.Message)
                End Try
                '' Define an OleDbCommand object and dataReader.
                Dim m_command As New OleDbCommand(strSqlQuery, OledbConnEvviTix6)
                m_command.CommandType = CommandType.Text
                m_command.Parameters.AddWithValue("@Cmpng", apiCampaign.Trim)
                Try
                    OledbConnEvviTix6.Open()
                    '' Define an OleDbDataReader object to read the returned data.
                    m_dataReaderOLEDB = m_command.ExecuteReader()
                    rowIdx = 4
                    ''' If the reader has rows, then read the rows and extract necessary data
                    If m_dataReaderOLEDB.HasRows Then
                        rowIdx = 9
                        While m_dataReaderOLEDB.Read()
                            If Not String.IsNullOrEmpty(m_dataReaderOLEDB("id").ToString) Then
                                NewidCfcabn35115 = CLng(m_dataReaderOLEDB("id").ToString.Trim)
                            Else
                                NewidCfcabn35115 = -1
                            End If
                        End While
                    End If
                    OledbConnEvviTix6.Close()
                    '' Clean up.
                    m_dataReaderOLEDB.Close()
                Catch objException2 As Exception
                    OledbConnEvviTix6.Close()
                End Try
            End If
        Catch objException As Exception
        End Try
        Return NewidCfcabn35115
    End Function
    ''' <summary>
    ''' Asks the server for a value from the named table and field through
    ''' spGetUpdateSQLTablefldMaxVlueV2Cpny and returns it as text. The caller's connection is
    ''' opened and closed here, so it must arrive closed and is left closed.
    ''' </summary>
    Function FindNextIdNumberBasedOnMaxCpny(ByVal bpnField1 As String, ByVal bpnLen As Integer, _
   ByVal apTableName As String, ByVal apConnection As OdbcConnection) As String
        Dim strSQLCmd As String
        Dim m_dataReader As OdbcDataReader
        Dim strSqlQuery As String
        Dim NewId As String = ""
        Dim rowIdx As Integer = 0
        Dim InternalIDNo As Boolean
        strSqlQuery = ""
        InternalIDNo = False
        Dim strSqlFldNm As String = ""
        Dim StrSQLPreQuery As String = ""
        Dim maxIdNumber As Long = 0
        Dim StrSqlQuery1 As String = ""
        Dim NewIdNumberBalue As String = ""
        Try
            StrSQLPreQuery = "{call spGetUpdateSQLTablefldMaxVlueV2Cpny" & " (?,?,?)}"
            Dim sqlCmd1 As New OdbcCommand(StrSQLPreQuery, apConnection)
            sqlCmd1.CommandType = CommandType.StoredProcedure
            Try
                Dim paramObjectmrktSpdt705010 As OdbcParameter
                ' Bound by position: table name (up to 128 characters), then field name (up to
                ' 20), then bpnLen.
                paramObjectmrktSpdt705010 = sqlCmd1.Parameters.Add("@tblName", OdbcType.NVarChar, 128)
                paramObjectmrktSpdt705010.Value = apTableName.Trim
                paramObjectmrktSpdt705010 = sqlCmd1.Parameters.Add("@tblFieldset1", OdbcType.NVarChar, 20)
                paramObjectmrktSpdt705010.Value = bpnField1.Trim
                paramObjectmrktSpdt705010 = sqlCmd1.Parameters.Add("@tblValueLen", OdbcType.Int)
                paramObjectmrktSpdt705010.Value = bpnLen
            Catch objException1 As Exception
                sqlCmd1.Dispose()
                ' If binding fails, the function returns "" at once and never opens the
                ' connection.
                FindNextIdNumberBasedOnMaxCpny = ""
                Exit Function
            End Try
            Try
                apConnection.Open()
                '' Define an OdbcDataReader object to read the returned data.
                m_dataReader = sqlCmd1.ExecuteReader()
                rowIdx = 4
                ''
                ''' If the reader has rows, then read the rows and extract necessary data
                ''
                If m_dataReader.HasRows Then
                    rowIdx = 9
                    While m_dataReader.Read()
                        ' Returns the first column of the last row. An empty value gives "1". No
                        ' rows, or a caught error, gives "", so a caller has to treat "" and "1"
                        ' differently.
                        If Not String.IsNullOrEmpty(m_dataReader(0).ToString) Then
                            NewIdNumberBalue = CStr(m_dataReader(0))
                            InternalIDNo = True
                        Else
                            NewIdNumberBalue = CStr(1)
                        End If
                    End While
                End If
                apConnection.Close()
            Catch penEx As Exception
                MsgBox(Err.Description)
                apConnection.Close()
            End Try
        Catch ex As Exception
            MsgBox(Err.Description)
            UpdateLog("Error 640001 " & ex.Message, CurDir().Trim & "\Logfile.txt")
        End Try
        Return NewIdNumberBalue.Trim
    End Function
End Module
