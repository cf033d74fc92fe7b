' Deletes database records in two ways and returns True only when the delete command runs without
' an exception. DeleteCtrlDataTableSp asks Getparamssigns for the placeholder marks and builds an
' ODBC call text for the stored procedure. It then reads that procedure's parameter list through
' spGetStoredProcParams on the passed connection, fills each parameter from the form's data
' control via fnAssignDataControlRecursive or from a per-type default, and runs the call on
' ModuloConexion.sqlConncnConCallCenterDEx. DeleteCtrlDataTableOledb builds a DELETE statement
' from one column and value, or from comma-terminated lists of them, and runs it through OLE DB
' with positional parameters. Errors are logged with UpdateLog or shown in a message box and never
' raised to the caller.
Partial Public Class ClassDataControles

    ''' <summary>
    ''' Returns False without touching the database when Getparamssigns gives a blank string,
    ''' because the whole body sits inside that check and the Boolean result keeps its default.
    ''' idtTabla is only passed on to fnAssignDataControlRecursive to find the controls.
    ''' </summary>
    Public Function DeleteCtrlDataTableSp(ByVal idtFormulario As Form, ByVal idtTabla As String, ByVal idtKeyTabla As String, _
                                        ByVal idtdsDataSet As DataSet, ByVal idtStoredProc As String, _
                                        ByVal idtSqlConexion As Odbc.OdbcConnection) As Boolean
        ' Read the parameter definitions of the stored procedure and fill each parameter
        ' with the value of the matching data control in the form
        Dim lstrddlParamName As String
        ' Stays Nothing when fnAssignDataControlRecursive finds no control for a parameter, which
        ' selects the default-value branch further down.
        Dim lstrddlParamValue As Object        ' Value read from the data control (ddl, txt...)
        Dim lstrstrStoredProc As String = ""
        Dim larrstrParamsDefaultValue(100) As String
        Dim larrstrParamsCtlName(100) As String
        Dim lstrDeleteSpParamsSigns As String
        ' Gate for running the delete: it becomes True only when at least one parameter got its
        ' value from a form control, and it goes back to False if reading the parameter list
        ' throws.
        Dim lbolSpAdapterExecuted As Boolean = False
        Dim lstrsql As String = ""
        Dim lsdr As Data.Odbc.OdbcDataReader
        Dim lstrParam As String = ""
        Dim lstrSqlDataType As String = ""
        ' Result of the function; it becomes True only after ExecuteNonQuery returns.
        Dim lbolUpdate As Boolean

        ' Per-type fallback value, set for each parameter row before the control lookup and used
        ' only when no control value is found.
        Dim lobjValue As Object
        Dim lobjOdbcType As Object

        ' initialize the parameters array
        lstrDeleteSpParamsSigns = Getparamssigns(idtStoredProc.Trim, idtSqlConexion)

        ' proceed to delete record for the table and stored procedure in referece
        If lstrDeleteSpParamsSigns.Trim <> "" Then
            ' check values of parameter structure
            lstrstrStoredProc = "{call " & idtStoredProc.Trim & "(" & lstrDeleteSpParamsSigns.Trim & ")}"
            ' Create a sql command that is the main command executed by the delete procedure
            Dim oCmd As Data.Odbc.OdbcCommand = _
            New Data.Odbc.OdbcCommand(lstrstrStoredProc, ModuloConexion.sqlConncnConCallCenterDEx)
            ' ODBC binds parameters by position, not by name, so the marks in this call text must
            ' match, in count and order, the parameters added below. If Getparamssigns returns
            ' "?,?" for a procedure spDel, the text becomes "{call spDel(?,?)}".
            oCmd.CommandType = CommandType.StoredProcedure

            Try
                ' The parameter list is read row by row: column 0 is taken as the parameter name
                ' and column 1 as its SQL type name.
                lstrsql = "{call spGetStoredProcParams (?)}"
                Dim oCmdP As Odbc.OdbcCommand = _
                New Odbc.OdbcCommand(lstrsql, idtSqlConexion)
                oCmdP.CommandType = CommandType.StoredProcedure

                Try
                    ' Any exception while adding the name is swallowed and the reader still runs.
                    oCmdP.Parameters.Add("@spnm", Odbc.OdbcType.NVarChar, 254).Value = idtStoredProc.Trim
                Catch ex As Exception
                End Try

                Try
                    ' if parameters exists, get them and check their default values
                    idtSqlConexion.Open()
                    lsdr = oCmdP.ExecuteReader
                    ' With no rows, no parameter is added and the gate stays False, so nothing is
                    ' deleted.
                    If lsdr.HasRows = True Then
                        ' Clearing this has no effect on oCmd, whose call text was already built
                        ' from the earlier value.
                        lstrDeleteSpParamsSigns = ""

                        While lsdr.Read
                            ' Rows with an empty name are skipped and only clear lstrParam.
                            If Not String.IsNullOrEmpty(lsdr.Item(0).ToString) Then
                                lstrParam = lsdr.Item(0).ToString.Trim
                                If Not String.IsNullOrEmpty(lsdr.Item(1).ToString) Then
                                    lstrSqlDataType = lsdr.Item(1).ToString
                                Else
                                    lstrSqlDataType = ""
                                End If

                                ' Rows of type sysname add no parameter. For any other row, such
                                ' as name "@IdCliente" with type "int", the fallback becomes 0,
                                ' the name's first character is replaced by "@" (giving
                                ' "@IdCliente" again), and that name is looked up among the
                                ' controls for idtTabla.
                                If lstrSqlDataType.Trim.ToLower <> "sysname" Then
                                    ' An unlisted type name is sent as text, or as null when no
                                    ' control value is found.
                                    Select Case lstrSqlDataType.ToLower.Trim
                                        Case "nvarchar"
                                            lobjOdbcType = Data.Odbc.OdbcType.NVarChar
                                            lobjValue = ""
                                        Case "varchar"
                                            lobjOdbcType = Data.Odbc.OdbcType.VarChar
                                            lobjValue = ""
                                        Case "text"
                                            lobjOdbcType = Data.Odbc.OdbcType.Text
                                            lobjValue = ""
                                        Case "int"
                                            lobjOdbcType = Data.Odbc.OdbcType.Int
                                            lobjValue = 0
                                        Case "bigint"
                                            lobjOdbcType = Data.Odbc.OdbcType.BigInt
                                            lobjValue = 0
                                        Case "float"
                                            lobjOdbcType = Data.Odbc.OdbcType.Double
                                            lobjValue = 0
                                        Case "bit"
                                            lobjOdbcType = Data.Odbc.OdbcType.Bit
                                            lobjValue = 0
                                        Case "smallint"
                                            lobjOdbcType = Data.Odbc.OdbcType.SmallInt
                                            lobjValue = 0
                                        Case "char"
                                            lobjOdbcType = Data.Odbc.OdbcType.Char
                                            lobjValue = ""
                                        Case "datetime"
                                            lobjOdbcType = Data.Odbc.OdbcType.DateTime
                                            ' A datetime parameter with no control value is sent
                                            ' as the current local date and time.
                                            lobjValue = Now
                                        Case Else
                                            ' For an unlisted type, lobjOdbcType is not reassigned
                                            ' here and keeps whatever the previous row set.
                                            lobjValue = DBNull.Value
                                    End Select
                                    ' the param sign is coined by cutting the 1st character from the @param name
                                    ' becuases that formes part of the parameter name in the data control
                                    lstrddlParamName = Right(lstrParam.Trim, lstrParam.Trim.Length - 1)

                                    ' prefix with the @ sign to conform to stored proc declaration
                                    lstrddlParamName = "@" & lstrddlParamName


                                    ' Asign datacontrol value to parameter ddlParamName
                                    lstrddlParamValue = fnAssignDataControlRecursive(idtFormulario, idtTabla, lstrddlParamName)


                                    ' Add the data control parameter for the delete stored procedure
                                    ' convert the parameter value to type acording to the data type
                                    ' of the parameter as set in the stored procedure definition
                                    If Not lstrddlParamValue Is Nothing Then
                                        ' The control value is converted to the type named by the
                                        ' procedure. For an int, "12" becomes 12, while text that
                                        ' does not convert, such as "", throws, which is logged by
                                        ' the inner Catch and stops the delete.
                                        Select Case lstrSqlDataType.ToLower.Trim
                                            Case "nvarchar"
                                                With oCmd
                                                    .Parameters.Add(lstrddlParamName, Data.Odbc.OdbcType.NVarChar).Value = CType(lstrddlParamValue, String)
                                                End With
                                            Case "varchar"
                                                With oCmd
                                                    .Parameters.Add(lstrddlParamName, Data.Odbc.OdbcType.VarChar).Value = CType(lstrddlParamValue, String)
                                                End With
                                            Case "text"
                                                With oCmd
                                                    .Parameters.Add(lstrddlParamName, Data.Odbc.OdbcType.Text).Value = CType(lstrddlParamValue, String)
                                                End With
                                            Case "int"
                                                With oCmd
                                                    .Parameters.Add(lstrddlParamName, Data.Odbc.OdbcType.Int).Value = CInt(lstrddlParamValue)
                                                End With
                                            Case "bigint"
                                                With oCmd
                                                    .Parameters.Add(lstrddlParamName, Data.Odbc.OdbcType.BigInt).Value = CLng(lstrddlParamValue)
                                                End With
                                            Case "float"
                                                With oCmd
                                                    .Parameters.Add(lstrddlParamName, Data.Odbc.OdbcType.Double).Value = CDbl(lstrddlParamValue)
                                                End With
                                            Case "bit"
                                                With oCmd
                                                    .Parameters.Add(lstrddlParamName, Data.Odbc.OdbcType.Bit).Value = CInt(lstrddlParamValue)
                                                End With
                                            Case "smallint"
                                                With oCmd
                                                    .Parameters.Add(lstrddlParamName, Data.Odbc.OdbcType.SmallInt).Value = CShort(lstrddlParamValue)
                                                End With
                                            Case "char"
                                                With oCmd
                                                    ' The control value is sent whole, so "AB" is
                                                    ' sent as "AB".
                                                    .Parameters.Add(lstrddlParamName, Data.Odbc.OdbcType.Char).Value = CType(lstrddlParamValue, String)
                                                End With
                                            Case "datetime"
                                                With oCmd
                                                    .Parameters.Add(lstrddlParamName, Data.Odbc.OdbcType.DateTime).Value = CDate(lstrddlParamValue)
                                                End With
                                            ' Any other type name is sent as NVarChar, using the
                                            ' value's ToString text.
                                            Case Else
                                                With oCmd
                                                    .Parameters.Add(lstrddlParamName, Data.Odbc.OdbcType.NVarChar).Value = lstrddlParamValue.ToString
                                                End With
                                        End Select
                                        ' One control value is enough to enable execution, even if
                                        ' other parameters fell back to defaults.
                                        lbolSpAdapterExecuted = True
                                    Else
                                        ' if for any reason the application lost the value of ddlParamName assign
                                        ' the default value according to the data type of the parameter
                                        '
                                        Select Case lstrSqlDataType.ToLower.Trim
                                            ' Defaults come from lobjValue: "" for the text types,
                                            ' 0 for the numeric ones, False for bit (CBool(0)) and
                                            ' the current time for datetime.
                                            Case "nvarchar"
                                                With oCmd
                                                    .Parameters.Add(lstrddlParamName, Data.Odbc.OdbcType.NVarChar).Value = CType(lobjValue, String)
                                                End With
                                            Case "varchar"
                                                With oCmd
                                                    .Parameters.Add(lstrddlParamName, Data.Odbc.OdbcType.VarChar).Value = CType(lobjValue, String)
                                                End With
                                            Case "text"
                                                With oCmd
                                                    .Parameters.Add(lstrddlParamName, Data.Odbc.OdbcType.Text).Value = CType(lobjValue, String)
                                                End With
                                            Case "int"
                                                With oCmd
                                                    .Parameters.Add(lstrddlParamName, Data.Odbc.OdbcType.Int).Value = CInt(lobjValue)
                                                End With
                                            Case "bigint"
                                                With oCmd
                                                    .Parameters.Add(lstrddlParamName, Data.Odbc.OdbcType.BigInt).Value = CLng(lobjValue)
                                                End With
                                            Case "float"
                                                With oCmd
                                                    .Parameters.Add(lstrddlParamName, Data.Odbc.OdbcType.Double).Value = CDbl(lobjValue)
                                                End With
                                            Case "bit"
                                                With oCmd
                                                    .Parameters.Add(lstrddlParamName, Data.Odbc.OdbcType.Bit).Value = CBool(lobjValue)
                                                End With
                                            Case "smallint"
                                                With oCmd
                                                    .Parameters.Add(lstrddlParamName, Data.Odbc.OdbcType.SmallInt).Value = CShort(lobjValue)
                                                End With
                                            Case "char"
                                                With oCmd
                                                    .Parameters.Add(lstrddlParamName, Data.Odbc.OdbcType.Char).Value = CChar(lobjValue)
                                                End With
                                            Case "datetime"
                                                With oCmd
                                                    .Parameters.Add(lstrddlParamName, Data.Odbc.OdbcType.DateTime).Value = CDate(lobjValue)
                                                End With
                                            ' For an unlisted type the fallback is DBNull.Value,
                                            ' so the parameter is sent as SQL NULL.
                                            Case Else
                                                With oCmd
                                                    .Parameters.Add(lstrddlParamName, Data.Odbc.OdbcType.NVarChar).Value = lobjValue
                                                End With
                                        End Select
                                    End If
                                End If
                            Else
                                lstrParam = ""
                            End If
                        End While
                    End If

                    ' Reached after every row has been read, before the delete runs on the other
                    ' connection.
                    idtSqlConexion.Close()

                Catch ex As Exception
                    idtSqlConexion.Close()
                    ' Resetting the gate keeps a parameter set that was only partly built from
                    ' being executed.
                    lbolSpAdapterExecuted = False
                    ' The log file is written in the current working directory, not the
                    ' application folder.
                    UpdateLog("Error 92116 " & ex.Message, CurDir.Trim & "\" & "Logfile.txt")
                End Try

            Catch ex As Exception
                ' Logs failures outside the inner Try, such as building oCmdP. Errors while
                ' reading parameters are logged by the inner Catch, which also skips the delete.
                UpdateLog("Error 92116 " & ex.Message, CurDir.Trim & "\" & "Logfile.txt")
            End Try
            Try
                ' The delete runs on ModuloConexion.sqlConncnConCallCenterDEx, a different
                ' connection object from idtSqlConexion, which was used only to read the parameter
                ' list.
                If lbolSpAdapterExecuted = True Then
                    ModuloConexion.sqlConncnConCallCenterDEx.Open()
                    oCmd.ExecuteNonQuery()
                    lbolUpdate = True
                    ModuloConexion.sqlConncnConCallCenterDEx.Close()
                Else
                    lbolUpdate = False
                End If
                ' Calling Close again on an ADO.NET connection that is already closed does
                ' nothing, so this extra close is harmless after the one inside the If.
                ModuloConexion.sqlConncnConCallCenterDEx.Close()
            Catch ex As Exception
                ' If ExecuteNonQuery throws, lbolUpdate is never set to True, so the function
                ' returns False after the message.
                MessageBox.Show(ex.Message & " Errores")
                ModuloConexion.sqlConncnConCallCenterDEx.Close()
            End Try

            ' Assigned only inside the outer If; on the blank-marks path the function returns the
            ' default False.
            DeleteCtrlDataTableSp = lbolUpdate
        End If

    End Function

    ''' <summary>
    ''' ddstrIndiceParametro holds the column name(s) and ddstrParametro the value(s). Values are
    ''' passed as parameters, but the table and column names go into the SQL text exactly as given.
    ''' </summary>
    Public Function DeleteCtrlDataTableOledb(ByVal ddStrTabla As String, ByVal ddstrIndiceParametro As String, _
                                        ByVal ddstrParametro As String, ByVal ddStrConexion As System.Data.OleDb.OleDbConnection) As Boolean
        Dim lddstrsql As String
        Dim lddarrParams(100) As String
        Dim lddarridxParams(100) As String
        Dim lddintParamsCtr As Integer = 0
        Dim lddstrVariold As String = ""
        Dim lddcaracter As Char
        Dim lddbolBolean As Boolean = False
        Dim lddcommand As System.Data.OleDb.OleDbCommand
        Dim lddlstParamValues As New List(Of String)

        ' A column argument without a trailing comma means a single key. For table "Clientes",
        ' column "Id" and value "7", the SQL is "Delete FROM Clientes where Id = ?" with one
        ' parameter "7"; a Nothing value is sent as "".
        If Not Microsoft.VisualBasic.Right(ddstrIndiceParametro.ToString.Trim, 1) = "," Then
            lddstrsql = "Delete FROM " & ddStrTabla & " where " _
                & ddstrIndiceParametro & " = ?"
            lddlstParamValues.Add(If(ddstrParametro, ""))
        Else
            lddstrsql = "Delete FROM " & ddStrTabla & " where "
            lddintParamsCtr = 0
            ' Each comma ends one column name, so "Id,Tipo," gives "Id" and "Tipo" in slots 0 and
            ' 1. The trailing comma leaves lddstrVariold empty for the value loop, and the
            ' 101-slot array limits the list to 101 names.
            For Each lddcaracter In ddstrIndiceParametro.ToString
                If lddcaracter.ToString = "," Then
                    lddarridxParams(lddintParamsCtr) = lddstrVariold
                    lddintParamsCtr += 1
                    lddstrVariold = ""
                    GoTo siguientea
                End If
                lddstrVariold = lddstrVariold & lddcaracter
siguientea:
            Next
            lddintParamsCtr = 0
            ' Values are split the same way and must also end with a comma. A value after the last
            ' comma is never added. For "7,A," the SQL grows to "... where Id = ? and Tipo = ? and
            ' ", and the values "7" and "A" are queued in the same order.
            For Each lddcaracter In ddstrParametro.ToString
                If lddcaracter.ToString = "," Then
                    lddarrParams(lddintParamsCtr) = lddstrVariold
                    lddstrsql = lddstrsql & lddarridxParams(lddintParamsCtr) & " = ? and "
                    lddlstParamValues.Add(lddarrParams(lddintParamsCtr))
                    lddintParamsCtr += 1
                    lddstrVariold = ""
                    GoTo siguiente
                End If
                lddstrVariold = lddstrVariold & lddcaracter
siguiente:
            Next
            ' Trim removes the trailing space so the last three characters are "and", which are
            ' then cut, giving "... Tipo = ? ".
            If Microsoft.VisualBasic.Right(lddstrsql.Trim, 3) = "and" Then
                lddstrsql = Microsoft.VisualBasic.Left(lddstrsql.Trim, Microsoft.VisualBasic.Len(lddstrsql.Trim) - 3)
            End If
        End If

        Try
            ' The connection passed in is replaced by a new one from
            ' EvviTixVariables.gStrConnectionStringDB1, so the caller's connection is never opened.
            ddStrConexion = New System.Data.OleDb.OleDbConnection(EvviTixVariables.gStrConnectionStringDB1)
        Catch ex As Exception
            ' Leaves with the default False; the OleDbConnection constructor throws when the
            ' connection string cannot be parsed.
            Exit Function
        End Try

        lddcommand = New System.Data.OleDb.OleDbCommand(lddstrsql, ddStrConexion)
        lddcommand.CommandType = CommandType.Text
        For Each lddstrValor As String In lddlstParamValues
            ' OLE DB parameters are positional, so the "?" name does not matter, only the order.
            ' Every value is sent as a string.
            lddcommand.Parameters.AddWithValue("?", lddstrValor)
        Next
        Try
            ' Tratamos de abrir la conexión
            ddStrConexion.Open()
            ' Ejecutamos el DELETE
            lddcommand.ExecuteNonQuery()
            ' True means the statement ran, not that a row was found; a delete matching zero rows
            ' still returns True.
            lddbolBolean = True
            ddStrConexion.Close()
        Catch ex As Exception
            ' En caso de error lo vemos
            ddStrConexion.Close()
            ' The error is shown to the user and the function returns False.
            MessageBox.Show(ex.Message)
        End Try
        DeleteCtrlDataTableOledb = lddbolBolean
    End Function

End Class
