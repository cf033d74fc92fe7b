' Checks whether a lookup returns any row, in one of two ways: by calling a stored procedure over
' ODBC with parameters filled from name/value arrays, or by building a parameterized SELECT over
' OLE DB with one equality test per array entry. Both methods take idtArrayFields and
' idtArrayValue as parallel arrays, where the value at index i belongs to the name at index i.
' Both return True only when the reader yields at least one row. The ODBC method reads parameter
' names and types from spGetStoredProcParams on the passed connection, binds them in that order to
' a command on ModuloConexion.sqlConncnConCallCenterDEx, then opens that shared connection to run
' it. Each method opens and closes the connections it uses, and an already-open connection makes
' Open throw, which each method catches and turns into a False result.
Imports MySql.Data.MySqlClient
Imports System.Data.OleDb
Imports System.Data.Odbc

Partial Public Class ClassDataControles

    ''' <summary>
    ''' Returns True when the procedure, run with parameters read from the database, returns at
    ''' least one row. The procedure is run only if it takes no parameters or at least one parameter
    ''' was matched to a caller value; otherwise the result is False and it is never run.
    ''' </summary>
    Public Function FindIfExistFieldDataTableSp(ByVal idtArrayFields() As String, ByVal idtArrayValue() As Object, ByVal idtStoredProc As String, ByVal idtSqlConexion As OdbcConnection) As Boolean
        Dim idtStrStoreProcExec As String = ""
        Dim idtStrfieldName As String = ""
        Dim idtStrfieldNamePure As String = ""
        Dim idtArrayDesSps(100) As String
        Dim idtArrayCampos(100) As String

        Dim idtParameterType As OdbcType

        ' The Getparamssigns result is placed as is between the parentheses of the ODBC call
        ' escape; an empty or blank result means the procedure is called with no argument list.
        Dim idtStoreProcedureParams As String = Getparamssigns(idtStoredProc.Trim(), idtSqlConexion)
        Dim idtSeGuardoInformacion As Boolean = False

        Dim idtStrConsultaSql As String = ""
        Dim idtDtsR As OdbcDataReader
        Dim idtDtsRResultQuery As OdbcDataReader


        Dim idtstrPropertyDataType As String = ""
        Dim idtDataTypeProperty As String = ""

        Dim idtValueExec As Object
        Dim idtValueExecDate As Object
        Dim idtintArrayPosition As Integer = 0

        Dim idtbolParameterConfigure As Boolean = False

        Dim idtstrSpFieldName As String = ""

        If Trim(idtStoreProcedureParams) <> "" Then
            ' For example, a procedure named spBuscar and a result of "?,?" give "{call
            ' spBuscar(?,?)}".
            idtStrStoreProcExec = "{call " & idtStoredProc.Trim() & "(" & idtStoreProcedureParams.Trim() & ")}"
        Else
            idtStrStoreProcExec = "{call " & idtStoredProc.Trim() & "}"
        End If

        ' The command runs on the shared module connection; idtSqlConexion is only used to read
        ' the parameter list.
        Dim idtSComandoGuardar As New OdbcCommand(idtStrStoreProcExec, ModuloConexion.sqlConncnConCallCenterDEx)
        idtSComandoGuardar.CommandType = CommandType.StoredProcedure

        If Trim(idtStoreProcedureParams) <> "" Then

            Try
                ' Each row read from spGetStoredProcParams adds one parameter, in the order
                ' returned, with the name in column 0 and the type name in column 1. ODBC binds by
                ' position, so this order must match the procedure's ? placeholders.
                idtStrConsultaSql = "{call spGetStoredProcParams (?)}"

                Dim idtSComandoParameterSp As New OdbcCommand(idtStrConsultaSql, idtSqlConexion)
                idtSComandoParameterSp.CommandType = CommandType.StoredProcedure

                ' A failure while adding the name parameter is ignored, and the metadata query
                ' still runs.
                Try
                    idtSComandoParameterSp.Parameters.Add("@spnm", OdbcType.NVarChar, 254).Value = idtStoredProc.Trim()
                Catch ex As Exception
                End Try

                Try
                    ' Open throws if idtSqlConexion is already open; the inner catch then leaves
                    ' the flag False, so the procedure is not run.
                    idtSqlConexion.Open()

                    idtDtsR = idtSComandoParameterSp.ExecuteReader()

                    If idtDtsR.HasRows Then
                        idtStoreProcedureParams = ""
                        While idtDtsR.Read
                            ' Rows with an empty name column are skipped and add no parameter.
                            If Not String.IsNullOrEmpty(idtDtsR.Item(0).ToString()) Then

                                idtStrfieldName = idtDtsR.Item(0).ToString().Trim()

                                If Not String.IsNullOrEmpty(idtDtsR.Item(1).ToString()) Then
                                    idtstrPropertyDataType = idtDtsR.Item(1).ToString()
                                Else
                                    idtstrPropertyDataType = ""
                                End If

                                ' Parameters typed sysname are skipped entirely and get no
                                ' binding.
                                If idtstrPropertyDataType.Trim().ToLower() <> "sysname" Then
                                    idtDataTypeProperty = idtstrPropertyDataType.ToLower().Trim()

                                    ' These defaults are bound when the caller supplies no value
                                    ' for the parameter. A type not listed here is sent as text,
                                    ' or as null by default.
                                    Select Case idtDataTypeProperty
                                        Case "nvarchar"
                                            idtParameterType = OdbcType.NVarChar
                                            idtValueExec = ""
                                        Case "varchar"
                                            idtParameterType = OdbcType.VarChar
                                            idtValueExec = ""
                                        Case "text"
                                            idtParameterType = OdbcType.Text
                                            idtValueExec = ""
                                        Case "int"
                                            idtParameterType = OdbcType.Int
                                            idtValueExec = 0
                                        Case "bigint"
                                            idtParameterType = OdbcType.BigInt
                                            idtValueExec = 0
                                        Case "float"
                                            idtParameterType = OdbcType.Double
                                            idtValueExec = 0
                                        Case "bit"
                                            idtParameterType = OdbcType.Bit
                                            idtValueExec = 0
                                        Case "smallint"
                                            idtParameterType = OdbcType.SmallInt
                                            idtValueExec = 0
                                        Case "char"
                                            idtParameterType = OdbcType.Char
                                            idtValueExec = ""
                                        Case "datetime"
                                            idtParameterType = OdbcType.DateTime
                                            idtValueExec = Now()
                                        Case Else
                                            idtValueExec = DBNull.Value
                                    End Select

                                    ' Drops the first character of the returned name and puts "@"
                                    ' back in front: "@codigo" becomes "codigo" as the match key
                                    ' and "@codigo" as the parameter name. A one-character name
                                    ' leaves an empty match key.
                                    idtstrSpFieldName = Right(idtStrfieldName.Trim(), idtStrfieldName.Trim().Length - 1)
                                    idtStrfieldNamePure = idtstrSpFieldName.Trim()
                                    idtstrSpFieldName = "@" & idtstrSpFieldName

                                    idtValueExecDate = Nothing
                                    idtintArrayPosition = 0
                                    ' Linear search for the first caller field equal to the key
                                    ' after both are trimmed; the comparison is case-sensitive. An
                                    ' empty idtArrayFields gives UBound -1 and no iterations. A
                                    ' Nothing entry, or an idtArrayValue shorter than
                                    ' idtArrayFields, throws, and the inner catch turns that into
                                    ' a False result.
                                    For idtintArrayPosition = 0 To UBound(idtArrayFields)
                                        If idtArrayFields(idtintArrayPosition).Trim() = idtStrfieldNamePure.Trim() Then
                                            idtValueExecDate = idtArrayValue(idtintArrayPosition)
                                            Exit For
                                        End If
                                    Next idtintArrayPosition

                                    ' A caller value of Nothing counts as not supplied, so the
                                    ' default chosen above is bound instead. CType throws for
                                    ' values that don't convert, for example "abc" for an int
                                    ' parameter, which ends in the inner catch and a False result.
                                    If Not idtValueExecDate Is Nothing Then
                                        idtDataTypeProperty = idtstrPropertyDataType.ToLower().Trim()

                                        Select Case idtDataTypeProperty
                                            Case "nvarchar"
                                                idtSComandoGuardar.Parameters.Add(idtstrSpFieldName, OdbcType.NVarChar).Value = CType(idtValueExecDate, String)

                                            Case "varchar"

                                                idtSComandoGuardar.Parameters.Add(idtstrSpFieldName, OdbcType.VarChar).Value = CType(idtValueExecDate, String)

                                            Case "text"
                                                idtSComandoGuardar.Parameters.Add(idtstrSpFieldName, OdbcType.Text).Value = CType(idtValueExecDate, String)

                                            Case "int"
                                                idtSComandoGuardar.Parameters.Add(idtstrSpFieldName, OdbcType.Int).Value = CType(idtValueExecDate, Integer)

                                            Case "bigint"
                                                idtSComandoGuardar.Parameters.Add(idtstrSpFieldName, OdbcType.BigInt).Value = CType(idtValueExecDate, Long)

                                            Case "float"
                                                idtSComandoGuardar.Parameters.Add(idtstrSpFieldName, OdbcType.Double).Value = CType(idtValueExecDate, Double)

                                            Case "bit"
                                                idtSComandoGuardar.Parameters.Add(idtstrSpFieldName, OdbcType.Bit).Value = CType(idtValueExecDate, Integer)

                                            Case "smallint"

                                                idtSComandoGuardar.Parameters.Add(idtstrSpFieldName, OdbcType.SmallInt).Value = CType(idtValueExecDate, Short)

                                            Case "char"
                                                idtSComandoGuardar.Parameters.Add(idtstrSpFieldName, OdbcType.Char).Value = CType(idtValueExecDate, String)

                                            Case "datetime"
                                                idtSComandoGuardar.Parameters.Add(idtstrSpFieldName, OdbcType.DateTime).Value = CType(idtValueExecDate, Date)

                                            Case Else
                                                idtSComandoGuardar.Parameters.Add(idtstrSpFieldName, OdbcType.NVarChar).Value = idtValueExecDate.ToString
                                        End Select

                                        ' Only a caller-supplied value sets this flag. If no
                                        ' parameter matched any caller field, the procedure is not
                                        ' run and the method returns False.
                                        idtbolParameterConfigure = True
                                    Else
                                        ' With no caller value, the type default is bound, so the
                                        ' procedure still receives every parameter that isn't
                                        ' sysname.
                                        idtDataTypeProperty = idtstrPropertyDataType.ToLower().Trim()
                                        Select Case idtDataTypeProperty
                                            Case "nvarchar"
                                                idtSComandoGuardar.Parameters.Add(idtstrSpFieldName, OdbcType.NVarChar).Value = CType(idtValueExec, String)

                                            Case "varchar"

                                                idtSComandoGuardar.Parameters.Add(idtstrSpFieldName, OdbcType.VarChar).Value = CType(idtValueExec, String)

                                            Case "text"
                                                idtSComandoGuardar.Parameters.Add(idtstrSpFieldName, OdbcType.Text).Value = CType(idtValueExec, String)

                                            Case "int"
                                                idtSComandoGuardar.Parameters.Add(idtstrSpFieldName, OdbcType.Int).Value = CType(idtValueExec, Integer)

                                            Case "bigint"
                                                idtSComandoGuardar.Parameters.Add(idtstrSpFieldName, OdbcType.BigInt).Value = CType(idtValueExec, Long)

                                            Case "float"
                                                idtSComandoGuardar.Parameters.Add(idtstrSpFieldName, OdbcType.Double).Value = CType(idtValueExec, Double)

                                            Case "bit"
                                                idtSComandoGuardar.Parameters.Add(idtstrSpFieldName, OdbcType.Bit).Value = CType(idtValueExec, Boolean)

                                            Case "smallint"

                                                idtSComandoGuardar.Parameters.Add(idtstrSpFieldName, OdbcType.SmallInt).Value = CType(idtValueExec, Short)

                                            Case "char"
                                                idtSComandoGuardar.Parameters.Add(idtstrSpFieldName, OdbcType.Char).Value = CType(idtValueExec, Char)

                                            Case "datetime"
                                                idtSComandoGuardar.Parameters.Add(idtstrSpFieldName, OdbcType.DateTime).Value = CType(idtValueExec, Date)

                                            ' Types not listed above bind DBNull.Value as
                                            ' NVarChar.
                                            Case Else
                                                idtSComandoGuardar.Parameters.Add(idtstrSpFieldName, OdbcType.NVarChar).Value = idtValueExec
                                        End Select
                                    End If
                                End If

                            Else
                                idtStrfieldName = ""
                            End If


                        End While
                    End If

                    idtSqlConexion.Close()

                Catch ex As Exception
                    ' Any failure while reading metadata or binding resets the flag, so the
                    ' procedure is not run. The error is appended to Logfile.txt in the current
                    ' directory.
                    idtbolParameterConfigure = False
                    Modgrl.UpdateLog("Error 92116 " & ex.Message, CurDir().Trim & "\Logfile.txt")
                    idtSqlConexion.Close()
                End Try

            Catch ex As Exception
                Modgrl.UpdateLog("Error 92116 " & ex.Message, CurDir().Trim & "\Logfile.txt")
            End Try

        Else
            ' With no parameters there is nothing to bind, so the call is run directly.
            idtbolParameterConfigure = True
        End If

        Try

            If idtbolParameterConfigure = True Then
                ModuloConexion.sqlConncnConCallCenterDEx.Open()

                ' Only whether any row came back matters; column values are ignored. HasRows is
                ' always True inside the Read loop, so one row read makes the result True.
                idtDtsRResultQuery = idtSComandoGuardar.ExecuteReader()

                While idtDtsRResultQuery.Read

                    If idtDtsRResultQuery.HasRows Then
                        idtSeGuardoInformacion = True
                    Else
                        idtSeGuardoInformacion = False
                    End If
                End While
                ModuloConexion.sqlConncnConCallCenterDEx.Close()
            Else
                idtSeGuardoInformacion = False
            End If

            ' Calling Close on an already closed connection does nothing, so this second close
            ' cannot fail.
            ModuloConexion.sqlConncnConCallCenterDEx.Close()

        Catch ex As Exception
            ' Errors while running the procedure are not logged. The result keeps its last value,
            ' which is False unless a row was already read.
            ModuloConexion.sqlConncnConCallCenterDEx.Close()
        End Try

        Return idtSeGuardoInformacion

    End Function

    ''' <summary>
    ''' Returns True when the table has a row matching every field/value pair, joined with AND. No
    ''' return type is declared, so the Boolean comes back as Object. ddStrTabla, ddStrCampos and
    ''' the field names go into the SQL text as given; only the values are parameterized.
    ''' </summary>
    Public Function FindIfExistFieldDataTableSpOledb(ByVal idtArrayFields() As String, ByVal idtArrayValue() As Object, ByVal ddStrTabla As String, ByVal ddStrCampos As String, ByVal ddStrConexion As OleDbConnection)
        Dim ddStrConsultaSql As String

        Dim ddValue As Object
        Dim ddintCampoActual As Integer = 0
        Dim ddListaValores As New List(Of Object)

        ' An empty ddStrCampos selects all columns.
        If ddStrCampos <> "" Then
            ddStrConsultaSql = "SELECT " & ddStrCampos & " FROM " & ddStrTabla & " where "
        Else
            ddStrConsultaSql = "SELECT * FROM " & ddStrTabla & " where "
        End If

        ' Each pair adds "field = ? and " to the text and its value to the list, in the same
        ' order, because OLE DB binds ? placeholders by position. A Nothing value makes GetType
        ' throw before the Try block, so that exception reaches the caller.
        For ddintCampoActual = 0 To UBound(idtArrayFields)
            ddValue = idtArrayValue(ddintCampoActual)

            ' String and Char values are trimmed before binding; other values are bound unchanged.
            If ddValue.GetType().ToString().Trim().ToLower() = "system.string" Or ddValue.GetType().ToString().Trim().ToLower() = "system.char" Or ddValue.GetType().ToString().Trim().ToLower() = "system.text" Then
                ddStrConsultaSql = ddStrConsultaSql & idtArrayFields(ddintCampoActual) & " = ? and "
                ddListaValores.Add(ddValue.ToString().Trim())
            Else
                ddStrConsultaSql = ddStrConsultaSql & idtArrayFields(ddintCampoActual) & " = ? and "
                ddListaValores.Add(ddValue)
            End If

        Next ddintCampoActual

        ' Removes the trailing "and". For fields a and b the text "SELECT * FROM t where a = ? and
        ' b = ? and" becomes "... b = ? ". With an empty array the text ends in "where", so the
        ' query fails and the catch returns False.
        If Right(ddStrConsultaSql.Trim(), 3) = "and" Then
            ddStrConsultaSql = Left(ddStrConsultaSql.Trim(), ddStrConsultaSql.Trim().Length - 3)
        End If

        Dim ddStrComando As New OleDbCommand(ddStrConsultaSql, ddStrConexion)
        ddStrComando.CommandType = CommandType.Text

        For Each ddValorParametro As Object In ddListaValores
            ' The "?" name plays no part in binding; only the order in which values are added
            ' matters.
            ddStrComando.Parameters.AddWithValue("?", ddValorParametro)
        Next

        Dim ddBolTieneRegistros As Boolean = False
        Dim ddDtsR As OleDbDataReader

        Try
            ddStrConexion.Open()
            ddDtsR = ddStrComando.ExecuteReader()

            ' HasRows is always True inside the Read loop, so the result becomes True as soon as
            ' one matching row is read.
            While ddDtsR.Read
                If ddDtsR.HasRows Then
                    ddBolTieneRegistros = True
                Else
                    ddBolTieneRegistros = False
                End If
            End While

            ddStrConexion.Close()
        Catch ex As Exception
            ' Errors are shown to the user in a message box rather than logged, and the result is
            ' False.
            ddBolTieneRegistros = False
            ddStrConexion.Close()
            MessageBox.Show(ex.Message)
        End Try

        Return ddBolTieneRegistros
    End Function

End Class
