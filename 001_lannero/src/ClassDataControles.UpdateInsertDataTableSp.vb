' Sends the values shown on a form's controls to a stored procedure over ODBC. It asks
' Getparamssigns for the placeholder list, then reads the procedure's parameter names and types by
' running spGetStoredProcParams on the given connection. For each parameter it looks up a form
' value through ModuloControl.fnAssignDataControlRecursive, or falls back to a default chosen by
' type. The procedure runs on the shared sqlConncnConCallCenterDEx connection, and only when at
' least one parameter found a form value. Most errors are swallowed, and the outer failures are
' appended to Logfile.txt in the current directory with a numbered code.
Imports System.Data.SqlClient
Imports System.Data.Odbc

Partial Public Class ClassDataControles
    ''' <summary>
    ''' Nothing is returned, and failures show up only in the log file, so a caller cannot tell
    ''' whether the procedure actually ran. The parameters are bound in the order their metadata
    ''' rows arrive.
    ''' </summary>
    Public Sub UpdateInsertDataTableSp(ByVal idtFormulario As Form, ByVal idtTabla As String, ByVal idtKeyTabla As String, ByVal idtdsDataSet As DataSet, ByVal idtStoredProc As String, ByVal idtSqlConexion As OdbcConnection)
        Dim strSQLSp As String = ""
        Dim strControlName As String = ""
        Dim drControlParam(100) As String
        Dim drNomParamSpXp(100) As String

        ' If Getparamssigns returns a blank string, the method ends before any connection is
        ' opened, and nothing is run or logged.
        Dim strParamsSp As String = Getparamssigns(idtStoredProc.Trim, idtSqlConexion)
        If strParamsSp.Trim = "" Then
            Exit Sub
        End If
        ' This is ODBC call escape syntax: a procedure named X with placeholders "?,?" gives
        ' "{call X(?,?)}".
        strSQLSp = "{call " & idtStoredProc.Trim & "(" & strParamsSp.Trim & ")}"
        ' The command is bound to the shared sqlConncnConCallCenterDEx, not to idtSqlConexion.
        ' That connection serves only to read the parameter metadata.
        Dim odbcCommandSp As New OdbcCommand(strSQLSp, sqlConncnConCallCenterDEx)
        odbcCommandSp.CommandType = CommandType.StoredProcedure
        Dim strSQLSpParams As String = ""
        Dim drbResults As OdbcDataReader

        Dim strNombreParamSp1 As String = ""
        Dim strTypeNomParam1 As String = ""
        Dim objValParam As Object = Nothing
        Dim objApplyValParam As Object = Nothing
        Dim isObjNull As Boolean = False

        Try
            ' Each row of this result is read as one parameter, with column 0 as its name and
            ' column 1 as its type name.
            strSQLSpParams = "{call spGetStoredProcParams (?)}"
            Dim odbcGetStoredProcParams As New OdbcCommand(strSQLSpParams, idtSqlConexion)
            odbcGetStoredProcParams.CommandType = CommandType.StoredProcedure
            Try
                ' If this Add fails, the error is swallowed and the metadata call is still
                ' attempted, which then fails into the catch below.
                odbcGetStoredProcParams.Parameters.Add("@spnm", OdbcType.NVarChar, 254).Value = idtStoredProc.Trim
            Catch exParameters As Exception

            End Try
            Dim Indice As Integer = 0
            Try
                ' idtSqlConexion must be closed on entry. Open on an open connection throws, and
                ' the catch below only closes it, so no parameters are bound, isObjNull stays
                ' False, and the procedure is not run.
                idtSqlConexion.Open()
                drbResults = odbcGetStoredProcParams.ExecuteReader()
                If drbResults.HasRows Then
                    ' The command's parameter list is emptied so every bound parameter comes from
                    ' this read. OdbcCommand matches parameters to the ? markers by position, so
                    ' the rows must come back in the same order as the placeholders.
                    odbcCommandSp.Parameters.Clear()
                    strParamsSp = ""
                    Try
                        Do While drbResults.Read
                            Try
                                ' Rows whose name is blank are skipped and bind nothing.
                                If Not String.IsNullOrEmpty(drbResults(0).ToString) Then
                                    Try
                                        strNombreParamSp1 = drbResults(0).ToString.Trim
                                        ' A blank type name leaves strTypeNomParam1 empty, so it
                                        ' lands in the Case Else branches: null as the default, or
                                        ' the form value sent as text.
                                        If Not String.IsNullOrEmpty(drbResults(1).ToString) Then
                                            strTypeNomParam1 = drbResults(1).ToString
                                        Else
                                            strTypeNomParam1 = ""
                                        End If
                                        ' Parameters of type sysname get no value bound, and a
                                        ' type not listed below is sent as text, or as null.
                                        If strTypeNomParam1.Trim.ToLower <> "sysname" Then
                                            Try
                                                ' This Select only picks the fallback used when the
                                                ' form supplies nothing. The fallback is an empty
                                                ' string for the text types, 0 for the numeric types
                                                ' and bit, the current time for datetime, and DBNull
                                                ' for any other type.
                                                Select Case strTypeNomParam1.ToLower.Trim
                                                    Case "nvarchar"
                                                        Dim otyp As OdbcType = OdbcType.NVarChar
                                                        objValParam = ""
                                                    Case "varchar"
                                                        Dim otyp As OdbcType = OdbcType.VarChar
                                                        objValParam = ""
                                                    Case "text"
                                                        Dim otyp As OdbcType = OdbcType.Text
                                                        objValParam = ""
                                                    Case "int"
                                                        Dim otyp As OdbcType = OdbcType.Int
                                                        objValParam = 0
                                                    Case "bigint"
                                                        Dim otyp As OdbcType = OdbcType.BigInt
                                                        objValParam = 0
                                                    Case "float"
                                                        Dim otyp As OdbcType = OdbcType.Double
                                                        objValParam = 0
                                                    Case "bit"
                                                        Dim otyp As OdbcType = OdbcType.Bit
                                                        objValParam = 0
                                                    Case "smallint"
                                                        Dim otyp As OdbcType = OdbcType.SmallInt
                                                        objValParam = 0
                                                    Case "char"
                                                        Dim otyp As OdbcType = OdbcType.Char
                                                        objValParam = ""
                                                    Case "datetime"
                                                        Dim otyp As OdbcType = OdbcType.DateTime
                                                        objValParam = Now
                                                    Case Else
                                                        objValParam = DBNull.Value
                                                End Select
                                            Catch ex As Exception

                                            End Try
                                            Try
                                                ' Drops the first character and puts "@" in its
                                                ' place. For example, "@Cliente" stays "@Cliente",
                                                ' and "xCliente" becomes "@Cliente". The result is
                                                ' used both as the lookup name on the form and as
                                                ' the parameter name.
                                                strControlName = Microsoft.VisualBasic.Right(strNombreParamSp1.Trim, strNombreParamSp1.Trim.Length - 1)
                                                strControlName = "@" & strControlName
                                            Catch ex As Exception

                                            End Try
                                            Try
                                                ' Searches the form for a value matching this name
                                                ' for table idtTabla. A result of Nothing means no
                                                ' value was found, and the type default is used
                                                ' instead.
                                                objApplyValParam = ModuloControl.fnAssignDataControlRecursive(idtFormulario, idtTabla, strControlName)
                                            Catch objerImplementa As Exception

                                            End Try
                                            ' A failed CType conversion is caught and that
                                            ' parameter is sent as null, with no log entry.
                                            If objApplyValParam IsNot Nothing Then
                                                ' Each conversion follows VB CType rules. For
                                                ' example, "12" becomes the Integer 12, while "abc"
                                                ' as Integer throws into the catch below.
                                                Try
                                                    Select Case strTypeNomParam1.ToLower.Trim
                                                        Case "nvarchar"
                                                            odbcCommandSp.Parameters.Add(strControlName, OdbcType.NVarChar).Value = CType(objApplyValParam, String)
                                                        Case "varchar"
                                                            odbcCommandSp.Parameters.Add(strControlName, OdbcType.VarChar).Value = CType(objApplyValParam, String)
                                                        Case "text"
                                                            odbcCommandSp.Parameters.Add(strControlName, OdbcType.Text).Value = CType(objApplyValParam, String)
                                                        Case "int"
                                                            odbcCommandSp.Parameters.Add(strControlName, OdbcType.Int).Value = CType(objApplyValParam, Integer)
                                                        Case "bigint"
                                                            odbcCommandSp.Parameters.Add(strControlName, OdbcType.BigInt).Value = CType(objApplyValParam, Long)
                                                        Case "float"
                                                            odbcCommandSp.Parameters.Add(strControlName, OdbcType.Double).Value = CType(objApplyValParam, Double)
                                                        Case "bit"
                                                            odbcCommandSp.Parameters.Add(strControlName, OdbcType.Bit).Value = CType(objApplyValParam, Boolean)
                                                        Case "smallint"
                                                            odbcCommandSp.Parameters.Add(strControlName, OdbcType.SmallInt).Value = CType(objApplyValParam, Int16)
                                                        Case "char"
                                                            ' The value is sent as a string so every
                                                            ' character is kept.
                                                            odbcCommandSp.Parameters.Add(strControlName, OdbcType.Char).Value = CType(objApplyValParam, String)
                                                        Case "datetime"
                                                            odbcCommandSp.Parameters.Add(strControlName, OdbcType.DateTime).Value = CType(objApplyValParam, DateTime)
                                                        Case Else
                                                            odbcCommandSp.Parameters.Add(strControlName, OdbcType.NVarChar).Value = objApplyValParam.ToString
                                                    End Select
                                                    Indice = Indice + 1
                                                Catch ex As Exception
                                                    ' A failed conversion may leave the parameter
                                                    ' already added or not. Either way the parameter
                                                    ' ends up holding null, so the positional slot for
                                                    ' this placeholder is still filled.
                                                    If odbcCommandSp.Parameters.Contains(strControlName) Then
                                                        odbcCommandSp.Parameters(strControlName).Value = DBNull.Value
                                                    Else
                                                        odbcCommandSp.Parameters.AddWithValue(strControlName, DBNull.Value)
                                                    End If
                                                End Try
                                                ' This flag records that the form supplied at least
                                                ' one value, even one whose conversion failed. It
                                                ' alone decides whether the procedure is executed.
                                                isObjNull = True
                                            Else
                                                ' Parameters with no matching form value get the
                                                ' type default chosen above. Only these are counted
                                                ' here; they never set isObjNull on their own.
                                                Try
                                                    Select Case strTypeNomParam1.ToLower.Trim
                                                        Case "nvarchar"
                                                            odbcCommandSp.Parameters.Add(strControlName, OdbcType.NVarChar).Value = CType(objValParam, String)
                                                        Case "varchar"
                                                            odbcCommandSp.Parameters.Add(strControlName, OdbcType.VarChar).Value = CType(objValParam, String)
                                                        Case "text"
                                                            odbcCommandSp.Parameters.Add(strControlName, OdbcType.Text).Value = CType(objValParam, String)
                                                        Case "int"
                                                            odbcCommandSp.Parameters.Add(strControlName, OdbcType.Int).Value = CType(objValParam, Integer)
                                                        Case "bigint"
                                                            odbcCommandSp.Parameters.Add(strControlName, OdbcType.BigInt).Value = CType(objValParam, Long)
                                                        Case "float"
                                                            odbcCommandSp.Parameters.Add(strControlName, OdbcType.Double).Value = CType(objValParam, Double)
                                                        Case "bit"
                                                            odbcCommandSp.Parameters.Add(strControlName, OdbcType.Bit).Value = CType(objValParam, Boolean)
                                                        Case "smallint"
                                                            odbcCommandSp.Parameters.Add(strControlName, OdbcType.SmallInt).Value = CType(objValParam, Int16)
                                                        Case "char"
                                                            odbcCommandSp.Parameters.Add(strControlName, OdbcType.Char).Value = CType(objValParam, Char)
                                                        Case "datetime"
                                                            odbcCommandSp.Parameters.Add(strControlName, OdbcType.DateTime).Value = CType(objValParam, DateTime)
                                                        Case Else
                                                            odbcCommandSp.Parameters.Add(strControlName, OdbcType.NVarChar).Value = objValParam
                                                    End Select
                                                Catch ex As Exception

                                                End Try
                                                Indice = Indice + 1
                                            End If
                                        End If
                                        ' Jumps to the label past the blank-name branch, so the
                                        ' loop goes straight on to the next row.
                                        GoTo siguiente
                                    Catch excepPrep As Exception

                                    End Try
                                Else
                                    strNombreParamSp1 = ""
                                End If
siguiente:
                            Catch ex As Exception

                            End Try
                        Loop
                    Catch ex As Exception

                    End Try
                End If
                ' Closing the connection also ends the reader opened on it. This must happen
                ' before the procedure runs, because the metadata read and the call use separate
                ' connections.
                idtSqlConexion.Close()
            Catch ex As Exception
                idtSqlConexion.Close()
            End Try
        Catch ex As Exception
            ' Code 92116 marks a failure outside the inner handlers while building the parameters.
            ' The log path is taken from the current directory, so the file moves if the working
            ' directory changes.
            UpdateLog("Error 92116 " & ex.Message, CurDir.Trim & "\Logfile.txt")
        End Try
        Try
            ' If no parameter took a value from the form, the procedure is not called and nothing
            ' is logged.
            If isObjNull Then
                Try
                    ' The shared connection is opened and closed around this single call, so it
                    ' must be closed on entry. Otherwise Open throws and 92118 is logged.
                    sqlConncnConCallCenterDEx.Open()
                    odbcCommandSp.ExecuteNonQuery()
                    sqlConncnConCallCenterDEx.Close()
                Catch ex As Exception
                    sqlConncnConCallCenterDEx.Close()
                    ' Code 92118 covers failures opening the shared connection or running the
                    ' procedure, such as a parameter value the server rejects.
                    UpdateLog("Error 92118 " & ex.Message, CurDir.Trim & "\Logfile.txt")
                End Try
            End If
        Catch ex As Exception
            ' Code 92119 is reached only if the inner handler itself throws, for example while
            ' closing the connection or writing the log.
            sqlConncnConCallCenterDEx.Close()
            UpdateLog("Error 92119 " & ex.Message, CurDir.Trim & "\Logfile.txt")
        End Try
    End Sub
End Class
