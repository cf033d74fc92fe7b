' Appends timestamped or bare entries to log files, overwrites single-value files and reads back
' the last line of a file. It also holds database routines that update or delete rows and that
' read or increment values in a configuration table. Each database routine picks its path from two
' module flags: when both equal 1 it calls a stored procedure through ODBC on a shared connection
' field; otherwise it runs SQL text through an OLE DB connection built from
' gStrConnectionStringDB1. Connections are opened just before each execute and closed right after.
' Most failures go through UpdateLog to Logfile.txt in the current directory instead of being
' raised.
Imports System.Net.NetworkInformation
Imports System.IO
Imports System.Data.Odbc
Imports System.Data.OleDb

Partial Module Modgrl


    ''' <summary>
    ''' The trimmed name is passed through without the current-directory prefix the other wrappers
    ''' add, so a relative name resolves against the working directory and an absolute one is used
    ''' as is. The arguments are reordered to UpdateLogAuthoriza's (text, file) order.
    ''' </summary>
    Public Sub WriteLogFilesAutho(ByVal vfilename As String, ByVal msg As String)
        UpdateLogAuthoriza(msg, (vfilename.Trim))
    End Sub
    Public Sub UpdateLogAuthoriza(ByVal ptextLog As String, ByVal pFileName As String)
        ' File.AppendText creates the file if it is absent and appends otherwise; the Using block
        ' closes the writer even if Log2 throws, and the exception still reaches the caller.
        Using w As StreamWriter = File.AppendText(pFileName)
            Log2(ptextLog, w)
            ' Close the stream:
        End Using
    End Sub
    ''' <summary>
    ''' Each entry is a blank line, "Log Entry : " with the current culture's long time and long
    ''' date, an empty "  :" line, the message after "  :", and a dashed separator; the layout
    ''' matches Log.
    ''' </summary>
    Private Sub Log2(ByVal logMessage As String, ByVal w As TextWriter)
        ' Write a line of text to the file
        w.Write(vbCrLf & "Log Entry : ")
        ' Write the date and time to the file:
        w.WriteLine("{0} {1}", DateAndTime.Now.ToLongTimeString, _
            DateAndTime.Now.ToLongDateString())
        ' Write the log entry to the underlying file:
        w.WriteLine("  :")
        w.WriteLine("  :{0}", logMessage)

        ' Write a separator to the underlying file:
        w.WriteLine("-------------------------------")
    End Sub

    ''' <summary>
    ''' Joins the current directory and the trimmed name with a backslash. These three wrappers
    ''' differ only in the writer they reach: timestamped append, overwrite through
    ''' UpdateLogCallerId, or overwrite with one bare value.
    ''' </summary>
    Public Sub WriteLogFilesACD(ByVal vfilename As String, ByVal msg As String)
        UpdateLog(msg, System.IO.Directory.GetCurrentDirectory + "\" + (vfilename.Trim))
    End Sub
    Public Sub WriteLogFilesCallerId(ByVal vfilename As String, ByVal msg As String)
        UpdateLogCallerId(msg, System.IO.Directory.GetCurrentDirectory + "\" + (vfilename.Trim))
    End Sub
    Public Sub WriteLogLastValue(ByVal vfilename As String, ByVal msg As String)
        UpdateLogLastValue(msg, System.IO.Directory.GetCurrentDirectory + "\" + (vfilename.Trim))
    End Sub
    ''' <summary>
    ''' Returns the trimmed last line of the file, or "" when the file is missing, empty or
    ''' unreadable; read errors are swallowed. For example, a file holding the lines "A" and "B "
    ''' yields "B". A relative name resolves against the working directory, the same folder
    ''' WriteLogLastValue writes to.
    ''' </summary>
    Public Function ReadLogLastValue(ByVal vfilename As String) As String

        Dim vAgentAuthValue As String
        vAgentAuthValue = ""
        If System.IO.File.Exists((vfilename.Trim)) = True Then
            Try
                Dim sr As New StreamReader((vfilename.Trim))

                ' Read to last line
                Do While sr.Peek >= 0
                    ' Each pass overwrites the value, so after the loop it holds the final line;
                    ' Peek returns -1 once the stream is at its end.
                    vAgentAuthValue = sr.ReadLine()
                Loop
                ' Close the file
                sr.Close()

            Catch ex As Exception

            End Try
        End If

        ' The value starts as "" and ReadLine only runs while Peek is non-negative, so Trim always
        ' has a string to work on.
        Return vAgentAuthValue.Trim

    End Function


    ''' <summary>
    ''' Both wrappers write timestamped entries to fixed file names in the current directory.
    ''' </summary>
    Public Sub WriteLogFailedRunCallCenter(ByVal msg As String)
        UpdateLog(msg, System.IO.Directory.GetCurrentDirectory + "\LogFailed.txt")
    End Sub
    Public Sub WriteLogFilesCallCenter(ByVal msg As String)
        UpdateLog(msg, System.IO.Directory.GetCurrentDirectory + "\Logqccdex.txt")
    End Sub
    ''' <summary>
    ''' Every error path in this module calls this routine with "Error 640001 " followed by the
    ''' exception message and Logfile.txt under CurDir.
    ''' </summary>
    Public Sub UpdateLog(ByVal ptextLog As String, ByVal pFileName As String)
        Using w As StreamWriter = File.AppendText(pFileName)
            Log(ptextLog, w)
            ' Close the stream:
        End Using
    End Sub
    ''' <summary>
    ''' Deleting first leaves only the newest message in the file. If the delete fails, the
    ''' exception is swallowed, and the message is appended to the old content, or AppendText throws
    ''' if the file is still unavailable.
    ''' </summary>
    Public Sub UpdateLogCallerId(ByVal ptextLog As String, ByVal pFileName As String)
        If System.IO.File.Exists(pFileName) = True Then
            Try
                System.IO.File.Delete(pFileName)
            Catch ex As Exception
            End Try
        End If
        Using w As StreamWriter = File.AppendText(pFileName)
            LogCallerId(ptextLog, w)
            ' Close the stream:
        End Using
    End Sub
    ''' <summary>
    ''' Uses the same delete-then-append pattern as UpdateLogCallerId and writes the text as a
    ''' single line, which ReadLogLastValue later returns as the last line.
    ''' </summary>
    Public Sub UpdateLogLastValue(ByVal ptextLog As String, ByVal pFileName As String)

        If System.IO.File.Exists(pFileName) = True Then
            Try
                System.IO.File.Delete(pFileName)
            Catch ex As Exception
            End Try
        End If

        Using w As StreamWriter = File.AppendText(pFileName)
            w.WriteLine("{0}", ptextLog)
        End Using
    End Sub

    Private Sub Log(ByVal logMessage As String, ByVal w As TextWriter)
        ' Write a line of text to the file
        w.Write(vbCrLf & "Log Entry : ")
        ' Write the date and time to the file:
        w.WriteLine("{0} {1}", DateAndTime.Now.ToLongTimeString, _
            DateAndTime.Now.ToLongDateString())
        ' Write the log entry to the underlying file:
        w.WriteLine("  :")
        w.WriteLine("  :{0}", logMessage)

        ' Write a separator to the underlying file:
        w.WriteLine("-------------------------------")
    End Sub
    ''' <summary>
    ''' Writes the message bare, one line per call, with no timestamp or separator.
    ''' </summary>
    Private Sub LogCallerId(ByVal logMessage As String, ByVal w As TextWriter)
        ' Write the log entry to the underlying file:
        w.WriteLine("{0}", logMessage)
    End Sub


    ''' <summary>
    ''' Appends one line per call through LogOrder, which adds a trailing space after the message.
    ''' </summary>
    Private Sub UpdateLogInfo(ByVal ptextLog As String, ByVal pFileName As String)
        Using w As StreamWriter = File.AppendText(pFileName)
            LogOrder(ptextLog, w)
            ' Close the stream:
        End Using
    End Sub

    Public Sub LogOrder(ByVal logMessage As String, ByVal w As TextWriter)
        ' Write the log entry to the underlying file:
        w.WriteLine("{0} ", logMessage)
    End Sub
    ''' <summary>
    ''' Writes both values trimmed on one line, separated by a single space, appending to the file.
    ''' </summary>
    Private Sub UpdateLogFileIni(ByVal ptextLogPath1 As String, ByVal ptextLogPath2 As String, ByVal pFileName As String)
        Using w As StreamWriter = File.AppendText(pFileName)
            LogPath(ptextLogPath1, ptextLogPath2, w)
            ' Close the stream:
        End Using
    End Sub

    Public Sub LogPath(ByVal logMessage1 As String, ByVal logMessage2 As String, ByVal w As TextWriter)
        ' Write the log entry to the underlying file:
        w.WriteLine("{0} {1}", logMessage1.Trim, logMessage2.Trim)
    End Sub


    ''' <summary>
    ''' Sets the call-ID column on the station row matched by host name, extension and agent ID. All
    ''' four arguments are trimmed, so none may be Nothing; a Nothing argument throws and is logged
    ''' by the outer Catch.
    ''' </summary>
    Public Sub UpdateCallIdCallQueueonCallStationAgent(ByVal srchostname As String, ByVal srcExtension As String, ByVal srcAgentId As String, ByVal srcCallID As String)
        Dim nErrorNumSource As Integer = 0
        Dim StrSqlWS As String = ""
        Dim StrSql As String = ""

        Try
            'function for storeProc
            If m_gvintWorkingStoreProc_SQLServer_Enabled = 1 And m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
                nErrorNumSource = 443
                StrSqlWS = "{call spUpdate70101CllIDFromCllQueue (?, ?, ?, ?)}"
                ' Uses the shared field sqlConncnConCallCenterDEx, which must be closed on entry
                ' because Open throws on a connection that is already open. It is closed again
                ' both after the execute and in the Catch.
                Dim selectCommand As OdbcCommand = New OdbcCommand(StrSqlWS, sqlConncnConCallCenterDEx)
                Dim Parm As OdbcParameter
                selectCommand.CommandType = CommandType.StoredProcedure
                Try
                    ' The stored procedure takes host, extension, agent and call ID in that order,
                    ' matching the four ? markers.
                    Parm = selectCommand.Parameters.Add("@hstnm", OdbcType.NVarChar, 80)
                    Parm.Value = srchostname.Trim

                    Parm = selectCommand.Parameters.Add("@usrExt", OdbcType.NVarChar, 30)
                    Parm.Value = srcExtension.Trim

                    Parm = selectCommand.Parameters.Add("@slsmId", OdbcType.NVarChar, 6)
                    Parm.Value = srcAgentId.Trim

                    Parm = selectCommand.Parameters.Add("@inbcllid", OdbcType.NVarChar, 160)
                    Parm.Value = srcCallID.Trim

                Catch vErr As Exception
                    ' If a parameter cannot be added, the command is disposed and the sub returns
                    ' without writing any log entry.
                    selectCommand.Dispose()
                    Exit Sub
                End Try
                'open and execute the update task
                Try
                    sqlConncnConCallCenterDEx.Open()
                    selectCommand.ExecuteNonQuery()
                    sqlConncnConCallCenterDEx.Close()
                Catch viewEx_2 As Exception
                    ' Execution errors are logged after the connection is closed; the caller
                    ' gets no other sign that the update failed.
                    sqlConncnConCallCenterDEx.Close()
                    UpdateLog("Error 640001 " & viewEx_2.Message, CurDir().Trim & "\Logfile.txt")
                Finally
                End Try

                nErrorNumSource = 450
            Else 'direct query
                StrSql = "update dtLmSttn70101 set inbcllid = ? WHERE hstnm = ? and usrExt = ? and slsmId = ?"

                Try
                    ' A new connection object replaces OledbConnEvviTix3 on every call; if the
                    ' connection string is rejected, the constructor throws and the sub exits
                    ' silently.
                    OledbConnEvviTix3 = New OleDb.OleDbConnection(gStrConnectionStringDB1)
                Catch ex As Exception
                    Exit Sub
                End Try

                Dim strSQLcmd2 As OleDb.OleDbCommand = New OleDb.OleDbCommand(StrSql, OledbConnEvviTix3)
                strSQLcmd2.CommandType = CommandType.Text
                ' OLE DB binds ? markers by position, not by name, so the call ID is added first
                ' to match the SET clause, followed by the three WHERE keys in their textual
                ' order.
                strSQLcmd2.Parameters.AddWithValue("@inbcllid", srcCallID.Trim)
                strSQLcmd2.Parameters.AddWithValue("@hstnm", srchostname.Trim)
                strSQLcmd2.Parameters.AddWithValue("@usrExt", srcExtension.Trim)
                strSQLcmd2.Parameters.AddWithValue("@slsmId", srcAgentId.Trim)
                Try
                    OledbConnEvviTix3.Open()
                    strSQLcmd2.ExecuteNonQuery()
                    OledbConnEvviTix3.Close()
                Catch ex_4 As Exception
                    ' Close does not throw on a connection that never opened, so the Catch can
                    ' close unconditionally before logging.
                    OledbConnEvviTix3.Close()
                    UpdateLog("Error 640001 " & ex_4.Message, CurDir().Trim & "\Logfile.txt")
                Finally
                End Try
            End If

        Catch ex As Exception
            ' Catches anything the inner blocks do not handle, such as a Nothing argument failing
            ' at Trim.
            UpdateLog("Error 640001 " & ex.Message, CurDir().Trim & "\Logfile.txt")
        End Try

    End Sub
    ''' <summary>
    ''' Deletes rows whose url equals the trimmed argument. Unlike the call-ID update, execute
    ''' failures on both paths are caught without logging; only exceptions outside the inner blocks
    ''' reach Logfile.txt.
    ''' </summary>
    Public Sub DeleteUrlWebSite(ByVal pUrlSrc As String)
        Dim nErrorNumSource As Integer = 0
        Dim StrSqlWS As String = ""
        Dim StrSql As String = ""

        Try
            'function for storeProc
            If m_gvintWorkingStoreProc_SQLServer_Enabled = 1 And m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
                nErrorNumSource = 443
                StrSqlWS = "{call spDeleteUrldtAgUrls25108 (?)}"
                Dim selectCommand As OdbcCommand = New OdbcCommand(StrSqlWS, sqlConncnConCallCenterDEx)
                Dim Parm As OdbcParameter
                selectCommand.CommandType = CommandType.StoredProcedure
                Try
                    Parm = selectCommand.Parameters.Add("@url", OdbcType.NVarChar, 250)
                    Parm.Value = pUrlSrc.Trim

                Catch vErr As Exception
                    selectCommand.Dispose()
                    Exit Sub
                End Try
                'open and execute the delete task
                Try
                    sqlConncnConCallCenterDEx.Open()
                    selectCommand.ExecuteNonQuery()
                    sqlConncnConCallCenterDEx.Close()
                Catch viewEx_2 As Exception
                    ' The connection is closed and the failure dropped, so the caller cannot tell
                    ' a failed delete from a successful one.
                    sqlConncnConCallCenterDEx.Close()
                Finally
                End Try

                nErrorNumSource = 450
            Else 'direct query
                ' When no row matches, ExecuteNonQuery affects zero rows and nothing is reported.
                StrSql = "Delete from dtAgUrls25108 where url = ?"
                Try
                    OledbConnEvviTix3 = New OleDb.OleDbConnection(gStrConnectionStringDB1)
                Catch ex As Exception
                    Exit Sub
                End Try

                Dim strSQLcmd2 As OleDb.OleDbCommand = New OleDb.OleDbCommand(StrSql, OledbConnEvviTix3)
                strSQLcmd2.CommandType = CommandType.Text
                strSQLcmd2.Parameters.AddWithValue("@url", pUrlSrc.Trim)
                Try
                    OledbConnEvviTix3.Open()
                    strSQLcmd2.ExecuteNonQuery()
                    OledbConnEvviTix3.Close()
                Catch ex_4 As Exception
                    OledbConnEvviTix3.Close()
                Finally
                End Try
            End If

        Catch ex As Exception
            UpdateLog("Error 640001 " & ex.Message, CurDir().Trim & "\Logfile.txt")
        End Try

    End Sub
    ''' <summary>
    ''' Reads the column named by bpnCampo from the configuration table and returns its trimmed
    ''' text. With several rows the last row read wins, and a null or empty value in that row resets
    ''' the result to "". It returns "" when there are no rows or the read fails.
    ''' </summary>
    Public Function FindIdFieldValue(ByVal bpnCampo As String) As String
        Dim vRecordValue As String = ""
        Dim vRecordNumber As Integer = 0
        Dim StrSqlWS As String
        Dim StrSql As String
        Dim ldrCls As OdbcDataReader
        Dim ldrWs As OleDbDataReader

        Try
            StrSql = ""
            StrSqlWS = ""

            If m_gvintWorkingStoreProc_SQLServer_Enabled = 1 And m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
                vRecordNumber = 443
                ' The stored procedure receives the fixed table name and the column name as its
                ' order argument. The result set must expose a column called bpnCampo; a missing
                ' name throws during indexing, and the inner Catch closes the connection so the
                ' function returns "".
                StrSqlWS = "{call spGetSQLTablesDetails (?, ?)}"
                Dim selectCommand As OdbcCommand = New OdbcCommand(StrSqlWS, sqlConncnConEvviTix)
                Dim Parm As OdbcParameter
                selectCommand.CommandType = CommandType.StoredProcedure
                Try
                    Parm = selectCommand.Parameters.Add("@tblName", OdbcType.NVarChar, 128)
                    Parm.Value = "dtCfCfgn35001"

                    Parm = selectCommand.Parameters.Add("@tblOrder", OdbcType.NVarChar, 100)
                    Parm.Value = bpnCampo.Trim

                Catch vErr As Exception
                    selectCommand.Dispose()
                    Return ""
                End Try
                'open and execute the query
                Try
                    sqlConncnConEvviTix.Open()
                    ldrCls = selectCommand.ExecuteReader
                    vRecordNumber = 4
                    If ldrCls.HasRows Then
                        vRecordNumber = 9
                        Do While (ldrCls.Read = True)
                            ' DBNull.ToString gives "", so this test treats a null column the same
                            ' as an empty one.
                            If Not String.IsNullOrEmpty(ldrCls(bpnCampo).ToString) Then
                                ' The Object value is converted implicitly to String, so a numeric
                                ' column is returned as its text form.
                                vRecordValue = ldrCls(bpnCampo)
                            Else
                                vRecordValue = ""
                            End If
                        Loop
                    End If
                    sqlConncnConEvviTix.Close()

                Catch viewEx_2 As Exception
                    sqlConncnConEvviTix.Close()
                Finally
                End Try

                vRecordNumber = 450
            Else
                'execute query
                StrSql = "Select * from dtCfCfgn35001"
                Try
                    ' The text path uses the field OledbConnEvviTix1, while the update routines
                    ' use OledbConnEvviTix3.
                    OledbConnEvviTix1 = New OleDb.OleDbConnection(gStrConnectionStringDB1)
                Catch ex As Exception

                End Try

                Dim strSQLcmd2 As OleDb.OleDbCommand = New OleDb.OleDbCommand(StrSql, OledbConnEvviTix1)
                strSQLcmd2.CommandType = CommandType.Text
                Try
                    OledbConnEvviTix1.Open()
                    ldrWs = strSQLcmd2.ExecuteReader
                    vRecordNumber = 4
                    If ldrWs.HasRows Then
                        vRecordNumber = 9
                        Do While (ldrWs.Read = True)
                            If Not String.IsNullOrEmpty(ldrWs(bpnCampo).ToString) Then
                                vRecordValue = ldrWs(bpnCampo)
                            Else
                                vRecordValue = ""
                            End If
                        Loop
                    End If
                    OledbConnEvviTix1.Close()
                    ldrWs.Close()
                Catch ex_4 As Exception
                    OledbConnEvviTix1.Close()
                Finally
                End Try
            End If


        Catch ex As Exception
            UpdateLog("Error 640001 " & ex.Message, CurDir().Trim & "\Logfile.txt")
        End Try


        ' The trim also applies to the value read on the text path.
        Return (vRecordValue.Trim)


    End Function
    ''' <summary>
    ''' Increments a counter column and returns the new value, left-padded with zeros to bpnLen. For
    ''' example, a stored 41 with bpnLen 6 writes 42 and returns "000042". A value wider than bpnLen
    ''' is not cut: 1234567 with bpnLen 6 returns "1234567". If no row is read, nothing is written
    ''' and the result is zeros, such as "000000". Setup or write failures return "" instead.
    ''' </summary>
    Public Function FindNextIdNumber(ByVal bpnCampo As String, ByVal bpnLen As Integer) As String
        Dim vRecordValue As Long
        Dim vRecordNumber As Integer = 0
        Dim StrSqlWS, StrSql, StrSql2 As String
        Dim ldrCls As OdbcDataReader
        Dim ldrWs As OleDbDataReader
        Dim vFieldHasvalue As Boolean
        Dim vRecordString As String = ""
        vFieldHasvalue = False
        StrSql = ""
        StrSqlWS = ""
        StrSql2 = ""
        vRecordValue = 0
        Try
            If m_gvintWorkingStoreProc_SQLServer_Enabled = 1 And m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
                vRecordNumber = 443
                StrSqlWS = "{call spGetSQLTablesDetails (?, ?)}"
                Dim selectCommand As OdbcCommand = New OdbcCommand(StrSqlWS, sqlConncnConEvviTix)
                Dim Parm As OdbcParameter
                selectCommand.CommandType = CommandType.StoredProcedure
                Try
                    Parm = selectCommand.Parameters.Add("@tblName", OdbcType.NVarChar, 128)
                    Parm.Value = "dtCfCfgn35001"

                    Parm = selectCommand.Parameters.Add("@tblOrder", OdbcType.NVarChar, 100)
                    Parm.Value = bpnCampo.Trim

                Catch vErr As Exception
                    selectCommand.Dispose()
                    Return ""
                End Try
                'open and execute the query
                Try
                    sqlConncnConEvviTix.Open()
                    ldrCls = selectCommand.ExecuteReader
                    vRecordNumber = 4
                    If ldrCls.HasRows Then
                        vRecordNumber = 9
                        Do While (ldrCls.Read = True)
                            ' A value that is empty or only blanks yields 1 and sets
                            ' vFieldHasvalue, so 1 is written back and later calls go on from it.
                            If Not String.IsNullOrEmpty(ldrCls(bpnCampo).ToString) And ldrCls(bpnCampo).ToString.Trim <> "" Then
                                ' The column value is converted to Long. Non-numeric text throws
                                ' and is caught by the inner Catch. If this happens on the first
                                ' row, vFieldHasvalue stays False and the result is padded zeros
                                ' with no write-back.
                                vRecordValue = ldrCls(bpnCampo)
                                vRecordValue = vRecordValue + 1
                                vFieldHasvalue = True
                            Else
                                vRecordValue = 1
                                vFieldHasvalue = True
                            End If
                        Loop
                    End If
                    sqlConncnConEvviTix.Close()

                Catch viewEx_2 As Exception
                    sqlConncnConEvviTix.Close()
                Finally
                End Try
                ' The new value is written back only when a row was read and a value was
                ' set; the read and the write are separate calls on different connections.
                If vFieldHasvalue = True Then
                    ' The write-back goes through a separate procedure on
                    ' sqlConncnConCallCenterDEx. It passes the table name, the column name and the
                    ' new number as text.
                    StrSql2 = "{call spUpdateSQLTablesWith0fldParams (?,?,?)}"
                    Dim selectCommand2 As OdbcCommand = New OdbcCommand(StrSql2, sqlConncnConCallCenterDEx)
                    Dim Parm2 As OdbcParameter
                    selectCommand2.CommandType = CommandType.StoredProcedure
                    '@tblName , @tblFieldset , @tblValueset
                    Try
                        Parm2 = selectCommand2.Parameters.Add("@tblName", OdbcType.NVarChar, 100)
                        Parm2.Value = "dtCfCfgn35001"

                        Parm2 = selectCommand2.Parameters.Add("@tblFieldset1", OdbcType.NVarChar, 100)
                        Parm2.Value = bpnCampo.Trim

                        Parm2 = selectCommand2.Parameters.Add("@tblValueset1", OdbcType.NVarChar, 200)
                        Parm2.Value = vRecordValue.ToString.Trim

                    Catch vErr As Exception
                        selectCommand2.Dispose()
                        Return ""
                    End Try
                    'open and execute the update task
                    Try
                        sqlConncnConCallCenterDEx.Open()
                        selectCommand2.ExecuteNonQuery()
                        sqlConncnConCallCenterDEx.Close()
                    Catch viewEx_2 As Exception
                        sqlConncnConCallCenterDEx.Close()
                        UpdateLog("Error 640001 " & viewEx_2.Message, CurDir().Trim & "\Logfile.txt")
                        ' A failed write returns "" rather than the padded number, so the caller
                        ' can tell that the increment was not stored.
                        Return ""
                    Finally
                    End Try
                End If

                vRecordNumber = 450
            Else
                'execute query
                StrSql = "Select * from dtCfCfgn35001"
                Try
                    OledbConnEvviTix1 = New OleDb.OleDbConnection(gStrConnectionStringDB1)
                Catch ex As Exception

                End Try

                Dim strSQLcmd2 As OleDb.OleDbCommand = New OleDb.OleDbCommand(StrSql, OledbConnEvviTix1)
                strSQLcmd2.CommandType = CommandType.Text
                Try
                    OledbConnEvviTix1.Open()
                    ldrWs = strSQLcmd2.ExecuteReader
                    vRecordNumber = 4
                    If ldrWs.HasRows Then
                        vRecordNumber = 9
                        Do While (ldrWs.Read = True)
                            ' Unlike the ODBC path, this test has no extra Trim check, so a value
                            ' of blanks goes to the Long conversion instead of yielding 1.
                            If Not String.IsNullOrEmpty(ldrWs(bpnCampo).ToString) Then
                                vRecordValue = ldrWs(bpnCampo)
                                vRecordValue = vRecordValue + 1
                                vFieldHasvalue = True
                            Else
                                vRecordValue = 1
                                vFieldHasvalue = True
                            End If
                        Loop
                    End If
                    OledbConnEvviTix1.Close()
                    ldrWs.Close()
                Catch ex_4 As Exception
                    OledbConnEvviTix1.Close()
                Finally
                End Try
                If vFieldHasvalue = True Then

                    ' The column name is joined into the SQL text because identifiers cannot be
                    ' bound as parameters. With no WHERE clause, every row of the table receives
                    ' the new value.
                    StrSql = "Update dtCfCfgn35001 set " & bpnCampo.Trim & " = ?"
                    Try
                        OledbConnEvviTix3 = New OleDb.OleDbConnection(gStrConnectionStringDB1)
                    Catch ex As Exception
                        Return ""
                    End Try


                    Dim strSQLcmd22 As OleDb.OleDbCommand = New OleDb.OleDbCommand(StrSql, OledbConnEvviTix3)
                    strSQLcmd22.CommandType = CommandType.Text
                    ' The single ? takes the new number as text; a numeric column then relies on
                    ' the provider's conversion.
                    strSQLcmd22.Parameters.AddWithValue("@value", vRecordValue.ToString.Trim)
                    Try
                        OledbConnEvviTix3.Open()
                        strSQLcmd22.ExecuteNonQuery()
                        OledbConnEvviTix3.Close()

                    Catch ex_42 As Exception
                        OledbConnEvviTix3.Close()
                        UpdateLog("Error 640001 " & ex_42.Message, CurDir().Trim & "\Logfile.txt")
                        Return ""

                    Finally
                    End Try
                End If


            End If


        Catch ex As Exception
            UpdateLog("Error 640001 " & ex.Message, CurDir().Trim & "\Logfile.txt")
        End Try

        ' vRecordValue starts at 0, so paths that read nothing return bpnLen zeros; PadLeft never
        ' shortens the string.
        Return (vRecordValue.ToString.Trim.PadLeft(bpnLen, "0"c))

    End Function
    ''' <summary>
    ''' Returns the raw value of column bpnCampo from table bpnTable as an Object. The default
    ''' depends on bpnType: 0 or unknown gives "", 1 or 2 gives -1, 3 gives 0 and 4 gives False. The
    ''' last non-empty value wins, and rows with a null or empty value keep the earlier result
    ''' instead of resetting it.
    ''' </summary>
    Public Function FindIdFieldValueCfg(ByVal bpnTable As String, ByVal bpnCampo As String, ByVal bpnType As Integer) As Object
        Dim vRecordValue As String = ""
        Dim vRecordNumber As Integer = 0
        Dim StrSqlWS As String
        Dim StrSql As String
        Dim ldrCls As OdbcDataReader
        Dim ldrWs As OleDbDataReader
        Dim vRecordValueO As Object

        StrSql = ""
        StrSqlWS = ""
        Select Case bpnType
            Case 0
                vRecordValueO = ""
            Case 1
                vRecordValueO = -1
            Case 2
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
                vRecordNumber = 443
                StrSqlWS = "{call spGetSQLTablesDetails (?, ?)}"
                Dim selectCommand As OdbcCommand = New OdbcCommand(StrSqlWS, sqlConncnConEvviTix)
                Dim Parm As OdbcParameter
                selectCommand.CommandType = CommandType.StoredProcedure
                Try
                    Parm = selectCommand.Parameters.Add("@tblName", OdbcType.NVarChar, 128)
                    Parm.Value = bpnTable.Trim

                    Parm = selectCommand.Parameters.Add("@tblOrder", OdbcType.NVarChar, 100)
                    ' The ODBC path passes the table name and "id" as the order argument; bpnCampo
                    ' is used only to index the returned columns.
                    Parm.Value = "id"

                Catch vErr As Exception
                    selectCommand.Dispose()
                    ' A parameter failure returns "" whatever bpnType asks for, so a caller
                    ' expecting -1, 0 or False gets a string.
                    Return ""
                End Try
                'open and execute the query
                Try
                    sqlConncnConEvviTix.Open()
                    ldrCls = selectCommand.ExecuteReader
                    vRecordNumber = 4
                    If ldrCls.HasRows Then
                        vRecordNumber = 9
                        Do While (ldrCls.Read = True)
                            If Not String.IsNullOrEmpty(ldrCls(bpnCampo).ToString) Then
                                vRecordValueO = ldrCls(bpnCampo)
                            End If
                        Loop
                    End If
                    sqlConncnConEvviTix.Close()

                Catch viewEx_2 As Exception
                    sqlConncnConEvviTix.Close()
                Finally
                End Try

                vRecordNumber = 450
            Else
                'execute query
                StrSql = "Select * from " & bpnTable.Trim
                Try
                    OledbConnEvviTix1 = New OleDb.OleDbConnection(gStrConnectionStringDB1)
                Catch ex As Exception

                End Try

                Dim strSQLcmd2 As OleDb.OleDbCommand = New OleDb.OleDbCommand(StrSql, OledbConnEvviTix1)
                strSQLcmd2.CommandType = CommandType.Text
                Try
                    OledbConnEvviTix1.Open()
                    ldrWs = strSQLcmd2.ExecuteReader
                    vRecordNumber = 4
                    If ldrWs.HasRows Then
                        vRecordNumber = 9
                        Do While (ldrWs.Read = True)
                            If Not String.IsNullOrEmpty(ldrWs(bpnCampo).ToString) Then
                                vRecordValueO = ldrWs(bpnCampo)
                            End If
                        Loop
                    End If
                    OledbConnEvviTix1.Close()
                    ldrWs.Close()
                Catch ex_4 As Exception
                    OledbConnEvviTix1.Close()
                Finally
                End Try
            End If


        Catch ex As Exception
        End Try

        ' Failures are not logged here; the caller receives the type default or the last value
        ' read before the error.
        Return (vRecordValueO)

    End Function
    ''' <summary>
    ''' Returns the physical address of whichever interface GetAllNetworkInterfaces lists first, as
    ''' hex digits without separators, or "" when there are no interfaces. The loop always exits
    ''' after the first entry, so the adapter's type and status are never checked, and an adapter
    ''' without an address yields "".
    ''' </summary>
    Public Function GetMacAddress() As String
        Dim sMacAddress As String = ""
        Dim adapter As NetworkInterface
        Dim i As Integer

        Dim nics As NetworkInterface() = NetworkInterface.GetAllNetworkInterfaces()

        For i = 0 To nics.Length - 1
            adapter = nics(i)
            sMacAddress = adapter.GetPhysicalAddress.ToString.Trim
            Exit For
        Next
        Return sMacAddress
    End Function
End Module
