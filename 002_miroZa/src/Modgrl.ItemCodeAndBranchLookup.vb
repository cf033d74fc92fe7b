' Looks up single values by a code and writes suggestion rows, running each operation against
' either an ODBC stored procedure on SQL Server or a parameterized OLE DB text query, chosen by
' the module-level flags. The two item lookups take the stored-procedure path only when both
' m_gvintWorkingStoreProc_SQLServer_Enabled and m_gvintWorkingDatabaseType_SQLServer_Access equal
' 1; the other operations check only the database-type flag. Each lookup binds one trimmed
' argument, opens a shared connection field, reads every returned row keeping the last row's
' value, closes the connection and returns that value. When no row is found or an error occurs,
' the caller gets an empty string or 0 rather than an exception. Errors are swallowed, shown in a
' message box or logged, depending on the method.
Partial Module Modgrl

    ''' <summary>
    ''' Returns the itmcd for a reference code, or an empty string when nothing matches or anything
    ''' fails. When several rows match, the last row read wins. If that last row has an empty itmcd,
    ''' the result is empty even if earlier rows had values.
    ''' </summary>
    Public Function FindItemsCodeId(ByVal apiRefCode As String) As String
        Dim intId As Integer = 0
        Dim strSQl As String
        Dim objReader As Odbc.OdbcDataReader
        Dim oOleDbDataReader As OleDb.OleDbDataReader

        Dim strReturnFinalValue As String = ""
        Dim strOleDBQuery As String = ""
        strSQl = ""

        Dim strItemCd As String = ""
        Try

            ' Both flags must be 1 to use the stored procedure. For example, with the database
            ' type set to 1 and stored procedures set to 0, the OLE DB query below runs instead.
            If m_gvintWorkingStoreProc_SQLServer_Enabled = 1 And m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
                intId = 443
                ' ODBC call escape syntax. Each ? is bound by position in the order parameters are
                ' added, so the "@rfcde" name is not used for matching.
                strSQl = "{call spGetSQLdtRtlitm75101srcInf4rf(?)}"
                Dim cmd As New Data.Odbc.OdbcCommand(strSQl, sqlConncnConEvviTix6)
                cmd.CommandType = CommandType.StoredProcedure

                ' A failure while binding is swallowed, and the call then runs with whatever was
                ' bound.
                Try
                    Dim objParameter As Odbc.OdbcParameter = cmd.Parameters.Add("@rfcde", Odbc.OdbcType.NVarChar, 20)
                    objParameter.Value = apiRefCode.Trim
                Catch ex As Exception
                End Try

                Try
                    'retrieve item code
                    sqlConncnConEvviTix6.Open()
                    objReader = cmd.ExecuteReader()
                    intId = 4
                    If objReader.HasRows = True Then
                        intId = 9
                        While objReader.Read
                            ' DBNull.Value.ToString() is an empty string, so this test also turns
                            ' NULL itmcd values into "".
                            If Not String.IsNullOrEmpty(objReader.Item("itmcd").ToString) Then
                                strItemCd = objReader.Item("itmcd").ToString.Trim 'code
                            Else
                                strItemCd = ""
                            End If
                        End While
                    End If
                    sqlConncnConEvviTix6.Close()
                Catch ex As Exception
                    sqlConncnConEvviTix6.Close()
                End Try
                ' intId only marks progress here and is never reported by this function. GoTo
                ' skips straight to the return.
                intId = 450
                GoTo GetVal
            Else

                ' OLE DB also binds ? by position, so the single AddWithValue call supplies the
                ' rfcde filter. With ORDER BY itmcd, the greatest matching itmcd is read last and
                ' returned. For example, matches "A1" and "B2" return "B2".
                strOleDBQuery = "select itmcd,rfcde from dtRtLitm75101 Where rfcde = ? order by itmcd"
                Try
                    ' Each call replaces the shared OledbConnEvviTix6 field with a new connection
                    ' built from gStrConnectionStringDB1. A construction error is shown as 90180
                    ' and execution continues.
                    OledbConnEvviTix6 = New OleDb.OleDbConnection(gStrConnectionStringDB1)
                Catch ex As Exception
                    MessageBox.Show("Error 90180,:" & vbCrLf & ex.Message)
                End Try

                Dim oOleDbCommand As New OleDb.OleDbCommand(strOleDBQuery, OledbConnEvviTix6)
                oOleDbCommand.CommandType = CommandType.Text
                oOleDbCommand.Parameters.AddWithValue("@rfcde", apiRefCode.Trim)
                Try
                    OledbConnEvviTix6.Open()
                    oOleDbDataReader = oOleDbCommand.ExecuteReader
                    intId = 4
                    If oOleDbDataReader.HasRows = True Then
                        intId = 9
                        While oOleDbDataReader.Read
                            If Not String.IsNullOrEmpty(oOleDbDataReader.Item("itmcd").ToString) Then
                                strItemCd = oOleDbDataReader.Item("itmcd").ToString.Trim 'code
                            Else
                                strItemCd = ""
                            End If
                        End While
                    End If
                    ' Closing the connection before the reader still ends the read, and any
                    ' exception in this block is swallowed after closing.
                    OledbConnEvviTix6.Close()
                    oOleDbDataReader.Close()
                Catch ex As Exception
                    OledbConnEvviTix6.Close()
                End Try
            End If

        Catch ex As Exception

        End Try
GetVal:
        ' strItemCd is already trimmed or empty; Trim here only guarantees the returned form.
        Return strItemCd.Trim

    End Function


    ''' <summary>
    ''' The inverse of FindItemsCodeId: returns the rfcde stored for an item code from the same
    ''' table on the OLE DB path, with the same flag test, last-row-wins rule and empty-string
    ''' result on no match or error.
    ''' </summary>
    Public Function FindItemsRefCode(ByVal apiItemId As String) As String

        Dim intId As Integer = 0
        Dim strSql As String
        Dim objReader As Odbc.OdbcDataReader
        Dim oOleDbDataReader As OleDb.OleDbDataReader
        Dim strReturnFinalValue As String = ""
        Dim strOleDBQuery As String = ""
        Dim strItemCd As String = ""
        strSql = ""

        Try

            If m_gvintWorkingStoreProc_SQLServer_Enabled = 1 And m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
                intId = 443
                ' A different stored procedure from the one FindItemsCodeId calls. Its result set
                ' must contain an rfcde column, or the read fails and the result stays empty.
                strSql = "{call spGetSQLdtRtlitm75101srcInf2(?)}"
                Dim cmd As New Data.Odbc.OdbcCommand(strSql, sqlConncnConEvviTix6)
                cmd.CommandType = CommandType.StoredProcedure

                Try
                    Dim objParameter As Odbc.OdbcParameter = cmd.Parameters.Add("@itmcd", Odbc.OdbcType.NVarChar, 20)
                    objParameter.Value = apiItemId.Trim
                Catch ex As Exception
                End Try

                Try
                    'retrieve reference code
                    sqlConncnConEvviTix6.Open()
                    objReader = cmd.ExecuteReader()
                    intId = 4
                    If objReader.HasRows = True Then
                        intId = 9
                        While objReader.Read
                            If Not String.IsNullOrEmpty(objReader.Item("rfcde").ToString) Then
                                strReturnFinalValue = objReader.Item("rfcde").ToString.Trim 'code
                            Else
                                strReturnFinalValue = ""
                            End If
                        End While
                    End If
                    sqlConncnConEvviTix6.Close()
                Catch ex As Exception
                    sqlConncnConEvviTix6.Close()
                End Try
                intId = 450
                GoTo GetVal
            Else
                ' Every row here shares the filtered itmcd, so ORDER BY itmcd does not fix their
                ' relative order. If an item code has several rows, which rfcde comes last depends
                ' on the database.
                strOleDBQuery = "select itmcd,rfcde from dtRtLitm75101 Where itmcd = ? order by itmcd"
                Try
                    ' Shares the OledbConnEvviTix6 field with FindItemsCodeId and the branch
                    ' lookups, so these calls must not overlap.
                    OledbConnEvviTix6 = New OleDb.OleDbConnection(gStrConnectionStringDB1)
                Catch ex As Exception
                    MessageBox.Show("Error 90180,:" & vbCrLf & ex.Message)
                End Try

                Dim oOleDbCommand As New OleDb.OleDbCommand(strOleDBQuery, OledbConnEvviTix6)
                oOleDbCommand.CommandType = CommandType.Text
                oOleDbCommand.Parameters.AddWithValue("@itmcd", apiItemId.Trim)
                Try
                    OledbConnEvviTix6.Open()
                    oOleDbDataReader = oOleDbCommand.ExecuteReader
                    intId = 4
                    If oOleDbDataReader.HasRows = True Then
                        intId = 9
                        While oOleDbDataReader.Read
                            If Not String.IsNullOrEmpty(oOleDbDataReader.Item("rfcde").ToString) Then
                                strReturnFinalValue = oOleDbDataReader.Item("rfcde").ToString.Trim 'code
                            Else
                                strReturnFinalValue = ""
                            End If
                        End While
                    End If
                    OledbConnEvviTix6.Close()
                    oOleDbDataReader.Close()

                Catch ex As Exception
                    OledbConnEvviTix6.Close()
                End Try

            End If

        Catch ex As Exception

        End Try
GetVal:

        ' An empty string means no row, an empty rfcde in the last row, or a swallowed error;
        ' callers cannot tell these apart.
        Return strReturnFinalValue.Trim


    End Function

    ''' <summary>
    ''' Writes one suggestion row. The SQL Server path depends only on the database-type flag, not
    ''' on the stored-procedure flag. pLocId is stored in the itmcd column and pOrderId in the sze
    ''' column. Errors on the SQL Server path are shown with the intId stage reached. Insert errors
    ''' on the Access path are shown by the outer handler.
    ''' </summary>
    Public Sub AddCustomerSuggestions(ByVal pCustPhone As String, _
                                      ByVal pCustName As String, _
                                      ByVal pNote As String, _
                                      ByVal pLocId As String, _
                                      ByVal pLocname As String, _
                                      ByVal pOrderId As String, _
                                      ByVal pAgentId As String, _
                                      ByVal pAgentName As String)


        Dim intId As Integer = 0
        Dim strSql, strCurrentDateFormatted As String
        Dim lngId As Long
        Dim strReturnFinalValue As String = ""
        lngId = 0

        ' strddt holds the Access insert text; strdtSgstn holds the ODBC call text.
        Dim strdtSgstn As String = ""
        Dim strddt As String = ""
        Dim strItmCode As String = ""
        strSql = ""
        ' Formatted once and concatenated into the Access insert text rather than bound, so
        ' FormatDateInUse must yield a date literal the Access SQL accepts.
        strCurrentDateFormatted = FormatDateInUse(Now)
        Try

            If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
                intId = 443
                ' Seven ? markers, bound by position in the order the seven parameters are added
                ' below.
                strdtSgstn = "{call SpInsertspContactOrderdtCtSgtn10106N (?, ?, ?, ?, ?, ?, ?)}"

                Dim cmd As New Data.Odbc.OdbcCommand(strdtSgstn, sqlConncnConCallCenterDEx)
                cmd.CommandType = CommandType.StoredProcedure
                ' intId marks the last binding stage reached and appears at the end of the error
                ' messages. For example, a failure while binding pNote reports 13, because intId
                ' was last set before @nm.
                intId = 12

                ' A Nothing argument makes its .Trim throw here, which shows 450327, disposes the
                ' command and leaves without touching the database.
                Try
                    Dim objparameter As Odbc.OdbcParameter = cmd.Parameters.Add("@ph", Odbc.OdbcType.NVarChar, 30)
                    objparameter.Value = pCustPhone.Trim

                    intId = 13
                    objparameter = cmd.Parameters.Add("@nm", Odbc.OdbcType.NVarChar, 60)
                    objparameter.Value = pCustName.Trim

                    objparameter = cmd.Parameters.Add("@nte", Odbc.OdbcType.NVarChar, 254)
                    objparameter.Value = pNote.Trim

                    objparameter = cmd.Parameters.Add("@itmcd", Odbc.OdbcType.NVarChar, 20)
                    objparameter.Value = pLocId.Trim
                    intId = 15
                    objparameter = cmd.Parameters.Add("@sze", Odbc.OdbcType.NVarChar, 20)
                    objparameter.Value = pOrderId.Trim

                    ' The declared parameter sizes are 30, 60, 254, 20, 20, 6 and 8 characters, so
                    ' callers should keep values within them.
                    objparameter = cmd.Parameters.Add("@SlsmId", Odbc.OdbcType.NVarChar, 6)
                    objparameter.Value = pAgentId.Trim

                    objparameter = cmd.Parameters.Add("@dt", Odbc.OdbcType.NVarChar, 8)
                    ' The date goes to the procedure as an eight-character yyyyMMdd string,
                    ' matching the parameter size of 8.
                    objparameter.Value = Now.ToString("yyyyMMdd")
                Catch ex As Exception
                    MsgBox("Error #450327, " & Err.Description & ". Please contact your system manager. " & CStr(intId))
                    cmd.Dispose()
                    Exit Sub
                End Try


                Try
                    intId = 22
                    ' Uses sqlConncnConCallCenterDEx, not the connections used by the lookups. A
                    ' failed insert is reported with stage 22 and is not retried.
                    sqlConncnConCallCenterDEx.Open()
                    cmd.ExecuteNonQuery()

                    sqlConncnConCallCenterDEx.Close()
                Catch ex As Exception
                    sqlConncnConCallCenterDEx.Close()
                    MsgBox("Error #450328, " & Err.Description & ". Please contact your system manager. " & CStr(intId))
                End Try
                ' Exit Sub keeps control out of the outer handler's message after the SQL Server
                ' path finishes.
                intId = 450
                Exit Sub
            Else

                ' Only six values are bound; dt comes from the formatted date text. The
                ' AddWithValue calls below must stay in the ph, nm, nte, itmcd, sze, SlsmId order,
                ' because OLE DB matches ? by position.
                strddt = "Insert into dtCtSgtn10106 (ph , nm, nte,itmcd,sze,SlsmId, dt ) " & _
                        "values (?, ?, ?, ?, ?, ?, " & strCurrentDateFormatted & ")"

                Try
                    ' If the connection cannot be built, the sub returns silently with nothing
                    ' written.
                    OledbConnEvviTix3 = New OleDb.OleDbConnection(gStrConnectionStringDB1)

                Catch ex As Exception
                    Exit Sub
                End Try

                Dim oOleDbCommand As New OleDb.OleDbCommand(strddt, OledbConnEvviTix3)
                oOleDbCommand.CommandType = CommandType.Text
                oOleDbCommand.Parameters.AddWithValue("@ph", pCustPhone.Trim)
                oOleDbCommand.Parameters.AddWithValue("@nm", pCustName.Trim)
                oOleDbCommand.Parameters.AddWithValue("@nte", pNote.Trim)
                oOleDbCommand.Parameters.AddWithValue("@itmcd", pLocId.Trim)
                oOleDbCommand.Parameters.AddWithValue("@sze", pOrderId.Trim)
                oOleDbCommand.Parameters.AddWithValue("@SlsmId", pAgentId.Trim)
                Try
                    OledbConnEvviTix3.Open()
                    oOleDbCommand.ExecuteNonQuery()
                    OledbConnEvviTix3.Close()
                Catch ex As Exception
                    OledbConnEvviTix3.Close()
                    ' Rethrowing sends the error to the outer catch, which shows 450329. intId is
                    ' never set on this path, so that message ends in 0.
                    Throw
                End Try
            End If


        Catch ex As Exception
            MsgBox("Error #450329, " & Err.Description & ". Please contact your system manager. " & CStr(intId))
        End Try
    End Sub


    ''' <summary>
    ''' Returns the slsmn value for a salesman id, or an empty string. Only the database-type flag
    ''' selects the stored procedure, and it uses the sqlConncnConEvviTixStatus connection.
    ''' </summary>
    Public Function FindAgentName(ByVal fsIdSalesman As String) As String

        Dim strOleDBQuery As String = ""
        Dim objReader As Odbc.OdbcDataReader
        Dim oOleDbDataReader As OleDb.OleDbDataReader
        Dim strSQl As String
        Dim strReturnFinalValue As String = ""
        Dim strAgntName As String = ""
        Dim strFirstName As String = ""
        Dim strLastName As String = ""
        Dim intId As Integer = 0
        strSQl = ""
        Try

            If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
                strSQl = "{call spGetSQLTablesAgntAgSctyFldsdtAgScty25100 (?)}"

                Dim cmd As New Data.Odbc.OdbcCommand(strSQl, sqlConncnConEvviTixStatus)
                cmd.CommandType = CommandType.StoredProcedure

                ' A binding failure is swallowed, and the procedure is then called without a
                ' value.
                Try
                    Dim objParameter As Odbc.OdbcParameter = cmd.Parameters.Add("@slsmid", Odbc.OdbcType.NVarChar, 6)
                    objParameter.Value = fsIdSalesman.Trim

                Catch ex As Exception
                End Try


                Try
                    'retrieve agent info
                    sqlConncnConEvviTixStatus.Open()
                    objReader = cmd.ExecuteReader()
                    intId = 4
                    If objReader.HasRows = True Then
                        intId = 9
                        While objReader.Read
                            If Not String.IsNullOrEmpty(objReader.Item("slsmn").ToString) Then
                                strReturnFinalValue = objReader.Item("slsmn").ToString.Trim 'code
                            Else
                                strReturnFinalValue = ""
                            End If
                        End While
                    End If
                    sqlConncnConEvviTixStatus.Close()
                Catch ex As Exception
                    sqlConncnConEvviTixStatus.Close()
                End Try
                GoTo GetVal
            Else
                ' intId is set but not reported by this function's handlers.
                intId = 7

                ' select * returns every column; only slsmn is read. Among several matching rows,
                ' the last one read wins.
                strOleDBQuery = "select * from dtAgScty25100 where slsmid = ?"

                Try
                    ' A construction failure is swallowed here, and execution continues to the
                    ' command below.
                    OledbConnEvviTix4 = New OleDb.OleDbConnection(gStrConnectionStringDB1)

                Catch ex As Exception

                End Try

                Dim oOleDbCommand As New OleDb.OleDbCommand(strOleDBQuery, OledbConnEvviTix4)
                oOleDbCommand.CommandType = CommandType.Text
                oOleDbCommand.Parameters.AddWithValue("@slsmid", fsIdSalesman.Trim)
                Try
                    'retrieve agent info
                    OledbConnEvviTix4.Open()
                    oOleDbDataReader = oOleDbCommand.ExecuteReader
                    intId = 4
                    If oOleDbDataReader.HasRows = True Then
                        intId = 9
                        While oOleDbDataReader.Read
                            If Not String.IsNullOrEmpty(oOleDbDataReader.Item("slsmn").ToString) Then
                                ' Item returns an Object that is converted implicitly to String
                                ' without trimming; the Trim at the return handles surrounding
                                ' spaces.
                                strReturnFinalValue = oOleDbDataReader.Item("slsmn") 'code
                            Else
                                strReturnFinalValue = ""
                            End If
                        End While
                    End If
                    OledbConnEvviTix4.Close()
                    oOleDbDataReader.Close()
                Catch ex As Exception
                    OledbConnEvviTix4.Close()
                End Try
            End If

        Catch ex As Exception
            ' CurDir() is the process's current directory at the time of the error, not
            ' necessarily the application's folder.
            UpdateLog("Error 92116 " & ex.Message, CurDir().Trim & "\Logfile.txt")
        End Try
GetVal:
        ' An empty string covers no row, an empty slsmn and any swallowed error alike.
        Return strReturnFinalValue.Trim

    End Function

    ''' <summary>
    ''' Returns the locno for a branch code, with 0 meaning not found, an empty value or failure.
    ''' Unlike the item lookups, each failure stage is shown in a message box with intId.
    ''' </summary>
    Public Function FindBranchLocationValues(ByVal apiBranchId As String) As Integer

        Dim intId As Integer = 0
        Dim strSQl As String
        Dim objReader As Odbc.OdbcDataReader
        Dim oOleDbDataReader As OleDb.OleDbDataReader
        Dim strOleDBQuery As String
        Dim tblFound As Boolean
        Dim intLocNo As Integer = 0
        tblFound = Nothing
        Dim strLocDscrptn As String = ""
        strSQl = ""
        strOleDBQuery = ""
        Try

            If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
                intId = 443
                ' The same procedure FindBranchLocationID calls; this method reads locno from its
                ' result and ignores the other columns.
                strSQl = "{call spGetSQLSpdtIvWhse15111src4(?)}"
                Dim cmd As New Data.Odbc.OdbcCommand(strSQl, sqlConncnConEvviTix6)
                cmd.CommandType = CommandType.StoredProcedure

                Try
                    ' The "@slsmid" name is irrelevant under positional ODBC binding; the branch
                    ' code fills the single ?.
                    Dim objParameter As Odbc.OdbcParameter = cmd.Parameters.Add("@slsmid", Odbc.OdbcType.NVarChar, 60)
                    objParameter.Value = apiBranchId.Trim
                Catch ex As Exception
                    MsgBox("Error 4456302, " & Err.Description & ". Please contact your system manager. " & CStr(intId))
                End Try

                Try
                    'retrieve branch location number
                    sqlConncnConEvviTix6.Open()
                    objReader = cmd.ExecuteReader()
                    intId = 4
                    If objReader.HasRows = True Then
                        intId = 9
                        While objReader.Read
                            If Not String.IsNullOrEmpty(objReader.Item("locno").ToString) Then
                                ' The Object value is converted implicitly to Integer. A value
                                ' that cannot convert throws, which is caught below and shown as
                                ' 4456303, leaving any earlier row's number as the result.
                                intLocNo = objReader.Item("locno") 'code
                            Else
                                intLocNo = 0
                            End If
                        End While
                    End If
                    sqlConncnConEvviTix6.Close()
                Catch ex As Exception
                    sqlConncnConEvviTix6.Close()
                    ' Stage 4 means the reader opened, and stage 9 means rows were being read when
                    ' the error occurred.
                    MsgBox("Error 4456303, " & Err.Description & ". Please contact your system manager. " & CStr(intId))
                End Try

                intId = 450
                GoTo GetVal
            Else

                ' Filters on rxcd, so apiBranchId is a branch code, not a numeric id. When codes
                ' repeat, the last row read supplies the number. For example, locno values 3 then
                ' 7 return 7.
                strOleDBQuery = "select * from dtIvWhse15111  where rxcd = ? order by rxcd"

                Try
                    ' A construction failure reports stage 0 and still goes on to build the
                    ' command.
                    OledbConnEvviTix6 = New OleDb.OleDbConnection(gStrConnectionStringDB1)
                Catch ex As Exception
                    MsgBox("Error 4456304, " & Err.Description & ". Please contact your system manager. " & CStr(intId))
                End Try

                Dim oOleDbCommand As New OleDb.OleDbCommand(strOleDBQuery, OledbConnEvviTix6)
                oOleDbCommand.CommandType = CommandType.Text
                oOleDbCommand.Parameters.AddWithValue("@rxcd", apiBranchId.Trim)
                Try
                    OledbConnEvviTix6.Open()
                    oOleDbDataReader = oOleDbCommand.ExecuteReader
                    intId = 4
                    If oOleDbDataReader.HasRows = True Then
                        intId = 9
                        While oOleDbDataReader.Read
                            If Not String.IsNullOrEmpty(oOleDbDataReader.Item("locno").ToString) Then
                                intLocNo = oOleDbDataReader.Item("locno") 'code
                            Else
                                intLocNo = 0
                            End If
                        End While
                    End If
                    OledbConnEvviTix6.Close()
                    oOleDbDataReader.Close()
                Catch ex As Exception
                    OledbConnEvviTix6.Close()
                    MsgBox("Error 4456305, " & Err.Description & ". Please contact your system manager. " & CStr(intId))
                End Try
            End If

        Catch ex As Exception
            MsgBox("Error 4456306, " & Err.Description & ". Please contact your system manager. " & CStr(intId))
        End Try
GetVal:
        ' A branch whose stored locno is 0 cannot be told apart from a missing one.
        Return intLocNo '0 = no value

    End Function

    ''' <summary>
    ''' Same lookup as FindBranchLocationValues but returns the idLcton column as a Long, with 0
    ''' meaning not found, empty or failed. It reuses the same error numbers, so a message does not
    ''' show which of the two raised it.
    ''' </summary>
    Public Function FindBranchLocationID(ByVal apiBranchId As String) As Long

        Dim intId As Integer = 0
        Dim strSQl As String
        Dim objReader As Odbc.OdbcDataReader
        Dim oOleDbDataReader As OleDb.OleDbDataReader
        Dim strOleDBQuery As String
        Dim tblFound As Boolean
        Dim lngidLcton As Long = 0
        tblFound = Nothing
        Dim strLocDscrptn As String = ""
        strSQl = ""
        strOleDBQuery = ""
        Try

            If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
                intId = 443
                strSQl = "{call spGetSQLSpdtIvWhse15111src4(?)}"
                Dim cmd As New Data.Odbc.OdbcCommand(strSQl, sqlConncnConEvviTix6)
                cmd.CommandType = CommandType.StoredProcedure

                Try
                    ' The single ? is filled positionally with the trimmed branch code.
                    Dim objParameter As Odbc.OdbcParameter = cmd.Parameters.Add("@rxcd", Odbc.OdbcType.NVarChar, 60)
                    objParameter.Value = apiBranchId.Trim
                Catch ex As Exception
                    MsgBox("Error 4456302, " & Err.Description & ". Please contact your system manager. " & CStr(intId))
                End Try

                Try
                    'retrieve branch location id
                    sqlConncnConEvviTix6.Open()
                    objReader = cmd.ExecuteReader()
                    intId = 4
                    If objReader.HasRows = True Then
                        intId = 9
                        While objReader.Read
                            If Not String.IsNullOrEmpty(objReader.Item("idLcton").ToString) Then
                                ' The Object value is converted implicitly to Long. A conversion
                                ' failure is shown as 4456303, and the last successfully read id,
                                ' or 0, is returned.
                                lngidLcton = objReader.Item("idLcton") 'code
                            Else
                                lngidLcton = 0
                            End If
                        End While
                    End If
                    sqlConncnConEvviTix6.Close()
                Catch ex As Exception
                    sqlConncnConEvviTix6.Close()
                    MsgBox("Error 4456303, " & Err.Description & ". Please contact your system manager. " & CStr(intId))
                End Try

                intId = 450
                GoTo GetVal
            Else

                ' This is the same query text as FindBranchLocationValues; only the column read
                ' afterwards differs.
                strOleDBQuery = "select * from dtIvWhse15111  where rxcd = ? order by rxcd"

                Try
                    OledbConnEvviTix6 = New OleDb.OleDbConnection(gStrConnectionStringDB1)
                Catch ex As Exception
                    MsgBox("Error 4456304, " & Err.Description & ". Please contact your system manager. " & CStr(intId))
                End Try

                Dim oOleDbCommand As New OleDb.OleDbCommand(strOleDBQuery, OledbConnEvviTix6)
                oOleDbCommand.CommandType = CommandType.Text
                oOleDbCommand.Parameters.AddWithValue("@rxcd", apiBranchId.Trim)
                Try
                    OledbConnEvviTix6.Open()
                    oOleDbDataReader = oOleDbCommand.ExecuteReader
                    intId = 4
                    If oOleDbDataReader.HasRows = True Then
                        intId = 9
                        While oOleDbDataReader.Read
                            If Not String.IsNullOrEmpty(oOleDbDataReader.Item("idLcton").ToString) Then
                                lngidLcton = oOleDbDataReader.Item("idLcton") 'code
                            Else
                                lngidLcton = 0
                            End If
                        End While
                    End If
                    OledbConnEvviTix6.Close()
                    oOleDbDataReader.Close()
                Catch ex As Exception
                    OledbConnEvviTix6.Close()
                    MsgBox("Error 4456305, " & Err.Description & ". Please contact your system manager. " & CStr(intId))
                End Try
            End If

        Catch ex As Exception
            MsgBox("Error 4456306, " & Err.Description & ". Please contact your system manager. " & CStr(intId))
        End Try
GetVal:
        ' 0 is returned for no matching row, an empty idLcton and any caught error alike.
        Return lngidLcton '0 = no value

    End Function

End Module
