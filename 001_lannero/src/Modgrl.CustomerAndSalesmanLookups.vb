' Looks up one stored value by a key (a skill set for a call ID, a delivery type name for a
' numeric ID, a salesman column, a customer column) and returns it as a string. Each method picks
' its path from m_gvintWorkingDatabaseType_SQLServer_Access: when it equals 1 it calls an ODBC
' stored procedure on a shared module-level connection, and otherwise it builds a fresh OleDb
' connection from gStrConnectionStringDB1 and runs plain SQL. Every shared connection is opened
' and closed inside one call, so it must already be closed when the method starts, because ADO.NET
' throws when Open is called on an open connection. Errors are caught and either logged or
' dropped, so callers get an empty or default value rather than an exception.
Partial Module Modgrl

    Public Function FindSkillSetByCallID(ByVal fuiCallID As String) As String

        Dim sSql As String = ""
        Dim OdbcCmd As System.Data.Odbc.OdbcCommand
        Dim OdbcDr As System.Data.Odbc.OdbcDataReader

        Dim OleDbCmd As System.Data.OleDb.OleDbCommand
        Dim OleDbDr As System.Data.OleDb.OleDbDataReader

        Dim MysqlCmd As MySql.Data.MySqlClient.MySqlCommand
        Dim MysqlDr As MySql.Data.MySqlClient.MySqlDataReader

        Dim sSqlAccess As String = ""
        Dim sTmpSkll55118 As String = ""
        Try

            If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then

                ' The ODBC provider binds parameters by position to the ? marks and ignores their
                ' names, so the two Parameters.Add calls below must stay in this order: call ID
                ' first, then the date.
                sSql = "{call spGetCallIDdtLmSkll55118ExistsCpny (?,?)}"
                OdbcCmd = New System.Data.Odbc.OdbcCommand(sSql, sqlConncnConEvviTix)
                OdbcCmd.CommandType = CommandType.StoredProcedure
                Try
                    OdbcCmd.Parameters.Add("@CllId", Odbc.OdbcType.NVarChar, 160).Value = fuiCallID.Trim
                    ' Today's date as an eight-character yyyyMMdd string, which fits the declared
                    ' size of 8, so the procedure can match the call ID against the current day.
                    OdbcCmd.Parameters.Add("@dt", Odbc.OdbcType.NVarChar, 8).Value = Now.ToString("yyyyMMdd")
                Catch Expi As Exception
                    OdbcCmd.Dispose()
                End Try

                Try
                    ' sqlConncnConEvviTix is shared by other methods in this module. If it is
                    ' already open, Open throws, the Catch below closes it, and the method returns
                    ' an empty string for this call.
                    sqlConncnConEvviTix.Open()
                    OdbcDr = OdbcCmd.ExecuteReader
                    If OdbcDr.HasRows = True Then
                        ' Each row overwrites sTmpSkll55118, so when the procedure returns several
                        ' rows the skst value of the last row read wins. A DBNull column turns
                        ' into "" through ToString and goes to the Else branch.
                        While OdbcDr.Read()
                            ' Errors on a single row, such as a missing skst column, are dropped
                            ' here, so the value from an earlier row stays in place and reading
                            ' moves on.
                            Try
                                If Not String.IsNullOrEmpty(OdbcDr("skst").ToString()) Then
                                    sTmpSkll55118 = OdbcDr("skst").ToString().Trim
                                Else
                                    sTmpSkll55118 = ""
                                End If
                            Catch Exdr As Exception
                            End Try
                        End While
                    End If
                    sqlConncnConEvviTix.Close()
                Catch Ex As Exception
                    sqlConncnConEvviTix.Close()
                End Try

            Else


                sSql = "select * from dtLmSkll55118 where skst = ? order by skst "

                Try
                    ' A new OleDbConnection is created on every call and stored in the module
                    ' field OledbConnEvviTix1, replacing whatever connection it held before.
                    OledbConnEvviTix1 = New System.Data.OleDb.OleDbConnection(gStrConnectionStringDB1)
                Catch ex As Exception
                    WriteLogFilesACD("logAcd.log", "Error 1002, Setting activation key. Please Contact your system manager." & Err.Description)
                End Try
                OleDbCmd = New System.Data.OleDb.OleDbCommand(sSql, OledbConnEvviTix1)
                OleDbCmd.CommandType = CommandType.Text
                ' OleDb also binds by position, so "@skst" is only a label and the trimmed call ID
                ' fills the single ? in the WHERE clause.
                OleDbCmd.Parameters.AddWithValue("@skst", fuiCallID.Trim)
                Try
                    OledbConnEvviTix1.Open()
                    OleDbDr = OleDbCmd.ExecuteReader
                    If OleDbDr.HasRows = True Then
                        While OleDbDr.Read()
                        End While
                    End If
                    OledbConnEvviTix1.Close()
                Catch expr As Exception
                    OledbConnEvviTix1.Close()
                    WriteLogFilesACD("logAcd.log", "Error 1002, Setting activation key. Please Contact your system manager." & expr.Message.ToString)
                End Try

            End If

        Catch ex As Exception
            ' Only failures that escape the inner handlers reach this point; they go to
            ' Logfile.txt in the current working directory instead of logAcd.log.
            UpdateLog("Error 190001 " & ex.Message, CurDir().Trim() & "\Logfile.txt")
        End Try
        ' On any failure the value is still the initial empty string, so callers cannot tell "not
        ' found" apart from "error".
        Return sTmpSkll55118.Trim

    End Function


    Public Function FindDeliveryOrderTypeByIDv2(ByVal pID As Integer) As String
        Dim sSql As String = ""
        Dim sSqlSQL As String = ""
        Dim sTmpPhone As String = ""
        Dim OdbcCmd As System.Data.Odbc.OdbcCommand
        Dim OdbcDr As System.Data.Odbc.OdbcDataReader

        Dim OleDbCmd As System.Data.OleDb.OleDbCommand
        Dim OleDbDr As System.Data.OleDb.OleDbDataReader

        Dim MysqlCmd As MySql.Data.MySqlClient.MySqlCommand
        Dim MysqlDr As MySql.Data.MySqlClient.MySqlDataReader

        Dim sSqlAccess As String = ""
        Dim sTmpDlvryType As String = ""
        Try


            If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then

                ' A single positional ? receives pID as an ODBC Int. This path uses its own shared
                ' connection, sqlConncnConEvviTix6, separate from the one used by
                ' FindSkillSetByCallID.
                sSqlSQL = "{call spGetSQLSpdtCfSdlv35150SrcID (?)}"
                OdbcCmd = New System.Data.Odbc.OdbcCommand(sSqlSQL, sqlConncnConEvviTix6)
                OdbcCmd.CommandType = CommandType.StoredProcedure

                Try
                    OdbcCmd.Parameters.Add("@id", Odbc.OdbcType.Int).Value = pID
                Catch ex As Exception

                End Try

                Try
                    sqlConncnConEvviTix6.Open()
                    OdbcDr = OdbcCmd.ExecuteReader
                    If OdbcDr.HasRows = True Then
                        ' The last row read decides the result. An empty or null DlvryNm resets it
                        ' to "" even if an earlier row had a name.
                        While OdbcDr.Read()
                            If Not String.IsNullOrEmpty(OdbcDr("DlvryNm").ToString()) Then
                                sTmpDlvryType = OdbcDr("DlvryNm").ToString().Trim
                            Else
                                sTmpDlvryType = ""
                            End If
                        End While
                    End If
                    sqlConncnConEvviTix6.Close()
                Catch Ex As Exception
                    sqlConncnConEvviTix6.Close()
                End Try

            Else
                ' pID is an Integer, so the concatenated text is only digits and an optional minus
                ' sign; for example, 42 gives "select * from dtCfSdlv35150 where id = 42".
                sSql = "select * from dtCfSdlv35150 where id = " & pID

                Try
                    OledbConnEvviTix6 = New System.Data.OleDb.OleDbConnection(gStrConnectionStringDB1)
                Catch ex As Exception
                    ' Unlike the other methods, a failure to build this connection is shown to the
                    ' user in a message box, not written to a log file.
                    MessageBox.Show("Error 90180,:" & vbNewLine & ex.Message)
                End Try
                OleDbCmd = New System.Data.OleDb.OleDbCommand(sSql, OledbConnEvviTix6)
                OleDbCmd.CommandType = CommandType.Text
                Try
                    OledbConnEvviTix6.Open()
                    OleDbDr = OleDbCmd.ExecuteReader
                    If OleDbDr.HasRows = True Then
                        ' Same last-row-wins rule as the ODBC branch, reading the DlvryNm column
                        ' by name.
                        While OleDbDr.Read()
                            If Not String.IsNullOrEmpty(OleDbDr("DlvryNm").ToString()) Then
                                sTmpDlvryType = OleDbDr("DlvryNm").ToString().Trim
                            Else
                                sTmpDlvryType = ""
                            End If
                        End While
                    End If
                    OledbConnEvviTix6.Close()
                    OleDbDr.Close()
                Catch Expr As Exception
                    OledbConnEvviTix6.Close()
                End Try

            End If

        Catch ex As Exception

        End Try
        ' The outer Catch is empty, so any unexpected error returns "" silently, with no log
        ' entry.
        Return sTmpDlvryType.Trim
    End Function




    ''' <summary>
    ''' fspIdOrder is the SlsmId key and fspField is the name of the column whose value is returned.
    ''' fspField must name a real column in the result, or the read fails and "" comes back.
    ''' </summary>
    Public Function FindSalesmanData(ByVal fspIdOrder As String, ByVal fspField As String) As String
        ' The OleDb SELECT list is built from this string; for example, fspField "Nm" gives
        ' "select SlsmId,Nm from dtAgScty25100 where SlsmId = ?". Because fspField is pasted into
        ' the SQL text, it must be a bare column name.
        Dim sTmpUserField As String = "SlsmId," & fspField
        Dim sFilter As String = ""
        Dim sSql As String = ""
        Dim sltFilterAnd As String = ""
        Dim sSqlSQL As String = ""

        Dim sTmpFieldAccess As String = ""
        Dim OdbcCmd As System.Data.Odbc.OdbcCommand
        Dim OdbcDr As System.Data.Odbc.OdbcDataReader

        Dim OleDbCmd As System.Data.OleDb.OleDbCommand
        Dim OleDbDr As System.Data.OleDb.OleDbDataReader

        sltFilterAnd = " where SlsmId = '" & fspIdOrder.Trim & "'"

        Dim sTmpUserNameSalesman As String = ""

        Try
            Dim MysqlCmd As MySql.Data.MySqlClient.MySqlCommand
            Dim MysqlDr As MySql.Data.MySqlClient.MySqlDataReader
            Dim sSqlAccess As String = ""


            Try


                If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then

                    ' The ODBC procedure takes the salesman ID as its only positional parameter,
                    ' and its result set is expected to contain the column named by fspField.
                    sSqlSQL = "{call spGetSQLTablesAgntAgSctyFldsdtAgScty25100 (?)}"
                    OdbcCmd = New System.Data.Odbc.OdbcCommand(sSqlSQL, sqlConncnConEvviTix)
                    OdbcCmd.CommandType = CommandType.StoredProcedure
                    Try
                        ' The parameter is declared NVarChar with size 6, and the trimmed ID is
                        ' passed as it is.
                        OdbcCmd.Parameters.Add("@slsmid", Odbc.OdbcType.NVarChar, 6).Value = fspIdOrder.Trim
                    Catch Expi As Exception
                        OdbcCmd.Dispose()
                        ' If the parameter cannot be added, the command is disposed and the method
                        ' returns "" at once, without opening the connection.
                        Return ""
                    End Try
                    Try
                        sqlConncnConEvviTix.Open()
                        OdbcDr = OdbcCmd.ExecuteReader
                        If OdbcDr.HasRows = True Then
                            While OdbcDr.Read()
                                ' Looking up a column that is not in the result set throws; the
                                ' Catch below closes the connection and the result stays "".
                                If Not String.IsNullOrEmpty(OdbcDr(fspField).ToString()) Then
                                    ' An Object is assigned straight to a String here, which
                                    ' depends on implicit late conversion (Option Strict Off).
                                    ' Each row overwrites the value, so the last matching row
                                    ' wins.
                                    sTmpUserNameSalesman = OdbcDr(fspField)
                                Else
                                    sTmpUserNameSalesman = ""
                                End If
                            End While

                        End If
                        sqlConncnConEvviTix.Close()
                    Catch Ex As Exception
                        sqlConncnConEvviTix.Close()
                    End Try

                Else

                    sSql = "select " & sTmpUserField & " from dtAgScty25100 where SlsmId = ?"

                    Try
                        OledbConnEvviTix1 = New System.Data.OleDb.OleDbConnection(gStrConnectionStringDB1)
                    Catch ex As Exception
                        ' The log message is built from Err.Description, the legacy VB error
                        ' object, not from ex.
                        WriteLogFilesACD("logAcd.log", "Error 1002, Setting activation key. Please Contact your system manager." & Err.Description.ToString)
                    End Try
                    OleDbCmd = New System.Data.OleDb.OleDbCommand(sSql, OledbConnEvviTix1)
                    OleDbCmd.CommandType = CommandType.Text
                    ' The trimmed salesman ID binds to the single ? by position; the "@SlsmId"
                    ' name plays no part.
                    OleDbCmd.Parameters.AddWithValue("@SlsmId", fspIdOrder.Trim)
                    Try
                        OledbConnEvviTix1.Open()
                        OleDbDr = OleDbCmd.ExecuteReader
                        If OleDbDr.HasRows = True Then
                            While OleDbDr.Read()
                                If Not String.IsNullOrEmpty(OleDbDr(fspField).ToString()) Then
                                    sTmpUserNameSalesman = OleDbDr(fspField)
                                Else
                                    sTmpUserNameSalesman = ""
                                End If
                            End While

                        End If
                        OledbConnEvviTix1.Close()
                    Catch Expr As Exception
                        OledbConnEvviTix1.Close()
                        ' A bad fspField column name or a failed Open ends up here; the error is
                        ' logged to logAcd.log and "" is returned.
                        WriteLogFilesACD("logAcd.log", "Error 1002, Setting activation key. Please Contact your system manager." & Expr.Message.ToString)
                    End Try
                End If
            Catch expInsert As Exception
                ' The two outer Try blocks log the same text, so the log alone does not show which
                ' level caught the error.
                WriteLogFilesACD("logAcd.log", "Error 1002, Setting activation key. Please Contact your system manager." & expInsert.Message.ToString)
            End Try

        Catch Ex As Exception
            WriteLogFilesACD("logAcd.log", "Error 1002, Setting activation key. Please Contact your system manager." & Ex.Message.ToString)
        End Try
        Return sTmpUserNameSalesman

    End Function


    ''' <summary>
    ''' No As clause is given, so the declared return type is Object.
    ''' </summary>
    Public Function FindCustomerInfo(ByVal fcsPhone As String, ByVal fcsField As String)
        Dim sFilter As String = ""
        Dim sSql As String = ""
        Dim iTmpAcctCustomer As Integer = 0
        Dim sSqlSQL As String = ""

        Dim sTmpFieldsv2Access As String = ""
        Dim OdbcCmd As System.Data.Odbc.OdbcCommand
        Dim OdbcDr As System.Data.Odbc.OdbcDataReader

        Dim OleDbCmd As System.Data.OleDb.OleDbCommand
        Dim OleDbDr As System.Data.OleDb.OleDbDataReader

        Try

            If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then

                sSqlSQL = "{call spGetSQLSContactpdtctMstr10101 (?)}"
                ' Phone lookups use the shared connection sqlConncnConEvviTixSub1, which the
                ' customer-name methods below also use. It must be closed before this call.
                OdbcCmd = New System.Data.Odbc.OdbcCommand(sSqlSQL, sqlConncnConEvviTixSub1)
                OdbcCmd.CommandType = CommandType.StoredProcedure
                Try
                    ' The phone number is trimmed and bound by position as NVarChar with size 30.
                    OdbcCmd.Parameters.Add("@Ph", Odbc.OdbcType.NVarChar, 30).Value = fcsPhone.Trim
                Catch Expi As Exception
                    OdbcCmd.Dispose()
                    Return ""
                End Try
                Try
                    sqlConncnConEvviTixSub1.Open()
                    OdbcDr = OdbcCmd.ExecuteReader
                    If OdbcDr.HasRows = True Then
                        While OdbcDr.Read()
                            If Not String.IsNullOrEmpty(OdbcDr(fcsField).ToString()) Then
                                Dim sData As String = OdbcDr(fcsField)
                            End If
                        End While
                    End If
                    sqlConncnConEvviTixSub1.Close()
                Catch Ex As Exception
                    sqlConncnConEvviTixSub1.Close()
                End Try


            Else
                ' The OleDb path matches on the ph column with one positional parameter and
                ' returns every column, so fcsField can be any column of dtCtMstr10101.
                sSql = "SELECT * FROM dtCtMstr10101  Where ph = ?"

                Try
                    OledbConnEvviTix1 = New System.Data.OleDb.OleDbConnection(gStrConnectionStringDB1)
                Catch ex As Exception
                    WriteLogFilesACD("logAcd.log", "Error 1002, Setting activation key. Please Contact your system manager." & Err.Description.ToString)
                End Try
                OleDbCmd = New System.Data.OleDb.OleDbCommand(sSql, OledbConnEvviTix1)
                OleDbCmd.CommandType = CommandType.Text
                OleDbCmd.Parameters.AddWithValue("@ph", fcsPhone.Trim)
                Try
                    OledbConnEvviTix1.Open()
                    OleDbDr = OleDbCmd.ExecuteReader
                    If OleDbDr.HasRows = True Then
                        While OleDbDr.Read()
                            If Not String.IsNullOrEmpty(OleDbDr(fcsField).ToString()) Then
                                Dim sData As String = OleDbDr(fcsField)
                            End If
                        End While
                    End If
                    OledbConnEvviTix1.Close()
                Catch Expr As Exception
                    OledbConnEvviTix1.Close()
                    ' Errors here, including an fcsField that is not a column, are logged to
                    ' logAcd.log under the same message text as the other lookups.
                    WriteLogFilesACD("logAcd.log", "Error 1002, Setting activation key. Please Contact your system manager." & Expr.Message.ToString)
                End Try

            End If
        Catch Ex As Exception
            WriteLogFilesACD("logAcd.log", "Error 1002, Setting activation key. Please Contact your system manager." & Ex.Message.ToString)
        End Try
        Return iTmpAcctCustomer

    End Function

    ''' <summary>
    ''' Looks up a customer by numeric ID and returns the fcsField column. On the ODBC path it tries
    ''' a second procedure when the first returns no rows.
    ''' </summary>
    Public Function FindCustomerNameInfov2(ByVal fcID As Long, ByVal fcsField As String) As String
        Dim sFilter As String = ""
        Dim sSql As String = ""
        Dim sTmpCustomerName As String = ""
        Dim sSqlSQL As String = ""

        Dim sTmpFieldsv2Access As String = ""
        Dim OdbcCmd As System.Data.Odbc.OdbcCommand
        Dim OdbcDr As System.Data.Odbc.OdbcDataReader

        Dim OleDbCmd As System.Data.OleDb.OleDbCommand
        Dim OleDbDr As System.Data.OleDb.OleDbDataReader

        Dim bFindData As Boolean = False

        Try

            If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then

                sSqlSQL = "{call spGetSQLTablesQuerydtCtMstr10119SrcIDV2 (?)}"
                OdbcCmd = New System.Data.Odbc.OdbcCommand(sSqlSQL, sqlConncnConEvviTixSub1)
                OdbcCmd.CommandType = CommandType.StoredProcedure
                Try
                    ' CInt narrows the Long ID to Integer. A value above 2147483647 (for example
                    ' 3000000000) throws OverflowException, which the Catch handles by disposing
                    ' the command and returning "".
                    OdbcCmd.Parameters.Add("@fCodeID", Odbc.OdbcType.Int).Value = CInt(fcID)
                Catch Expi As Exception
                    OdbcCmd.Dispose()
                    Return ""
                End Try
                Try
                    sqlConncnConEvviTixSub1.Open()
                    OdbcDr = OdbcCmd.ExecuteReader
                    If OdbcDr.HasRows = True Then
                        While OdbcDr.Read()
                            If Not String.IsNullOrEmpty(OdbcDr(fcsField).ToString()) Then
                                sTmpCustomerName = OdbcDr(fcsField)
                            Else
                                sTmpCustomerName = ""
                            End If
                            ' bFindData becomes True for any row read, even when the field itself
                            ' is empty. Any row from the first procedure, blank or not, stops the
                            ' fallback below.
                            bFindData = True
                        End While
                    End If
                    sqlConncnConEvviTixSub1.Close()
                Catch Expr As Exception
                    sqlConncnConEvviTixSub1.Close()
                End Try

                ' The fallback runs only when the first procedure produced no rows or failed. If
                ' the first Open threw because the connection was already open, the Catch closed
                ' it, so this second Open starts from a closed connection.
                If Not bFindData Then
                    sSqlSQL = "{call spGetSQLTablesQuerydtCtMstr10119SrcID (?)}"
                    ' A new command replaces OdbcCmd on the same shared connection. The earlier
                    ' reader is not referenced again, and its connection was closed above.
                    OdbcCmd = New System.Data.Odbc.OdbcCommand(sSqlSQL, sqlConncnConEvviTixSub1)
                    OdbcCmd.CommandType = CommandType.StoredProcedure
                    Try
                        OdbcCmd.Parameters.Add("@fid", Odbc.OdbcType.Int).Value = CInt(fcID)
                    Catch Expi As Exception
                        OdbcCmd.Dispose()
                        Return ""
                    End Try
                    Try
                        sqlConncnConEvviTixSub1.Open()
                        OdbcDr = OdbcCmd.ExecuteReader
                        If OdbcDr.HasRows = True Then
                            While OdbcDr.Read()
                                ' As in the first attempt, the last row read sets the result, and
                                ' an empty or null field resets it to "".
                                If Not String.IsNullOrEmpty(OdbcDr(fcsField).ToString()) Then
                                    sTmpCustomerName = OdbcDr(fcsField)
                                Else
                                    sTmpCustomerName = ""
                                End If
                                bFindData = True
                            End While
                        End If
                        sqlConncnConEvviTixSub1.Close()
                    Catch Expr As Exception
                        sqlConncnConEvviTixSub1.Close()
                    End Try

                End If


            Else


                ' The OleDb path runs one query with no fallback. fcID is a Long, so only digits
                ' and an optional minus sign are concatenated into the SQL, and no Integer
                ' narrowing happens here.
                sSql = "SELECT * FROM dtCtMstr10101  Where id = " & fcID

                Try
                    OledbConnEvviTix1 = New System.Data.OleDb.OleDbConnection(gStrConnectionStringDB1)
                Catch ex As Exception
                    WriteLogFilesACD("logAcd.log", "Error 1002, Setting activation key. Please Contact your system manager." & Err.Description.ToString)
                End Try
                OleDbCmd = New System.Data.OleDb.OleDbCommand(sSql, OledbConnEvviTix1)
                OleDbCmd.CommandType = CommandType.Text
                Try
                    OledbConnEvviTix1.Open()
                    OleDbDr = OleDbCmd.ExecuteReader
                    If OleDbDr.HasRows = True Then
                        While OleDbDr.Read()
                            ' The column is read by name from SELECT *, so fcsField must be a
                            ' column of dtCtMstr10101, or the Catch below logs the error and
                            ' returns the last value set.
                            If Not String.IsNullOrEmpty(OleDbDr(fcsField).ToString()) Then
                                sTmpCustomerName = OleDbDr(fcsField)
                            Else
                                sTmpCustomerName = ""
                            End If
                        End While
                    End If
                    OledbConnEvviTix1.Close()
                Catch Expr As Exception
                    OledbConnEvviTix1.Close()
                    WriteLogFilesACD("logAcd.log", "Error 1002, Setting activation key. Please Contact your system manager." & Expr.Message.ToString)
                End Try

            End If
        Catch Ex As Exception
            WriteLogFilesACD("logAcd.log", "Error 1002, Setting activation key. Please Contact your system manager." & Ex.Message.ToString)
        End Try
        Return sTmpCustomerName
    End Function

    ''' <summary>
    ''' Follows the same two-procedure ODBC lookup as FindCustomerNameInfov2. It has no Else branch,
    ''' so when m_gvintWorkingDatabaseType_SQLServer_Access is not 1 it returns "" without querying.
    ''' </summary>
    Public Function FindCustomerNameInfo(ByVal fcID As Long, ByVal fcsField As String) As String
        Dim sFilter As String = ""
        Dim sSql As String = ""
        Dim sTmpCustomerName As String = ""
        Dim sSqlSQL As String = ""

        Dim sTmpFieldsv2Access As String = ""
        Dim OdbcCmd As System.Data.Odbc.OdbcCommand
        Dim OdbcDr As System.Data.Odbc.OdbcDataReader

        Dim MysqlCmd As MySql.Data.MySqlClient.MySqlCommand
        Dim MysqlDr As MySql.Data.MySqlClient.MySqlDataReader

        Dim bFindData As Boolean = False

        Try

            If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then

                sSqlSQL = "{call spGetSQLTablesQuerydtCtMstr10119SrcIDV2 (?)}"
                OdbcCmd = New System.Data.Odbc.OdbcCommand(sSqlSQL, sqlConncnConEvviTixSub1)
                OdbcCmd.CommandType = CommandType.StoredProcedure
                Try
                    ' The parameter name differs in case from the v2 method, but ODBC binds by
                    ' position, so both calls pass the ID the same way. CInt still throws on
                    ' values outside the Integer range.
                    OdbcCmd.Parameters.Add("@fCodeid", Odbc.OdbcType.Int).Value = CInt(fcID)
                Catch Expi As Exception
                    OdbcCmd.Dispose()
                    Return ""
                End Try
                Try
                    sqlConncnConEvviTixSub1.Open()
                    OdbcDr = OdbcCmd.ExecuteReader
                    If OdbcDr.HasRows = True Then
                        While OdbcDr.Read()
                            If Not String.IsNullOrEmpty(OdbcDr(fcsField).ToString()) Then
                                sTmpCustomerName = OdbcDr(fcsField)
                            Else
                                sTmpCustomerName = ""
                            End If
                            ' Any row read, even one with a blank field, sets bFindData and stops
                            ' the fallback procedure from running.
                            bFindData = True
                        End While
                    End If
                    sqlConncnConEvviTixSub1.Close()
                Catch Expr As Exception
                    sqlConncnConEvviTixSub1.Close()
                End Try


                ' The second procedure is tried only when the first produced no row or its Open or
                ' read failed.
                If Not bFindData Then
                    sSqlSQL = "{call spGetSQLTablesQuerydtCtMstr10119SrcID (?)}"
                    OdbcCmd = New System.Data.Odbc.OdbcCommand(sSqlSQL, sqlConncnConEvviTixSub1)
                    OdbcCmd.CommandType = CommandType.StoredProcedure
                    Try
                        OdbcCmd.Parameters.Add("@fid", Odbc.OdbcType.Int).Value = CInt(fcID)
                    Catch Expi As Exception
                        OdbcCmd.Dispose()
                        Return ""
                    End Try
                    Try
                        sqlConncnConEvviTixSub1.Open()
                        OdbcDr = OdbcCmd.ExecuteReader
                        If OdbcDr.HasRows = True Then
                            While OdbcDr.Read()
                                If Not String.IsNullOrEmpty(OdbcDr(fcsField).ToString()) Then
                                    sTmpCustomerName = OdbcDr(fcsField)
                                Else
                                    sTmpCustomerName = ""
                                End If
                                bFindData = True
                            End While
                        End If
                        sqlConncnConEvviTixSub1.Close()
                    Catch Expr As Exception
                        sqlConncnConEvviTixSub1.Close()
                    End Try

                End If
            End If

        Catch Ex As Exception

        End Try
        ' Errors that reach the outer Catch are dropped without logging, so the caller sees "" or
        ' whatever value was read before the failure.
        Return sTmpCustomerName
    End Function

End Module
