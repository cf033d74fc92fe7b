' Two routines write one table row's changes to SQL Server inside a ReadCommitted transaction on a
' connection the caller passes in; each routine opens that connection itself and closes it on
' every exit. The first splits comma-terminated strings of field names, values, key names and key
' values, then runs a named stored procedure with one parameter per field and key. The second
' takes parallel arrays and builds an UPDATE ... SET ... WHERE text. Both find each parameter's
' .NET type by matching its name, ignoring case, against the columns of the given DataSet table,
' convert or pass the value to suit that type, and return only whether the final execute and
' commit succeeded. Errors while preparing parameters are shown in message boxes and do not stop
' execution.
Imports System.Data.SqlClient
Imports System.Security.Cryptography


Partial Public Class ClassDataControles

    ''' <summary>
    ''' Runs the stored procedure named by bdrStoreProcName with values matched by position: the
    ''' n-th comma-terminated token of bdrStrDataValueToUpdate goes to "@" plus the n-th token of
    ''' bdrStrCamposToUpdate, and key values pair with key names the same way. Returns True only
    ''' when ExecuteNonQuery and Commit both succeed; the function has no As clause, so the Boolean
    ''' comes back typed as Object.
    ''' </summary>
    Public Function UpdateDataToTablesFromStringDirectSp(ByVal bdrStrCamposToUpdate As String, ByVal bdrStrDataValueToUpdate As String, ByVal bdrKeyTabla As String, ByVal bdrValueKeyTabla As String, ByVal bdrNombreTabla As String, ByVal bdrdsDataSet As DataSet, ByVal bdrStoreProcName As String, ByVal bdrSqlConexion As SqlConnection)
        'EJECUTA UNA SENTENCIA INSERT O UPDATE CON PARAMETROS ENVIADOS DENTRO DE UN ARRAY Y UN ESTADO DE CONEXION
        Dim Conectado As Boolean = False
        Dim StrSqlCommand As String = ""
        Dim StrLeerDatoEnComaDD As Char = Nothing
        ' Fixed buffers of 101 slots (indexes 0 to 100); a list with more items throws an index
        ' error, which the enclosing Try catches and reports.
        Dim ArrayValuesDatoCampos(100) As String
        Dim ArrayValuesCampos(100) As String
        Dim ArrayValuesCamposTemp(100) As String
        Dim ArrayKeyTabla(100) As String
        Dim ArrayValueKeyTabla(100) As String
        Dim NumVeces As Integer = 0
        Dim StrValueCampo As String = ""
        Dim StrValueDato As String = ""
        Dim StrNombreCampo As String = ""
        Dim varObjetoDataControlador As Object = New Object
        Dim varObjetoTypeDatosCampos As Object = New Object
        Dim StrDatosTipoRand As String = ""
        Dim ConexionAbierta As Boolean = False
        Try

            '====PREPARANDO VARIABLES PARAMETROS ======
            '***** RECUPERAR CAMPOS ******************
            NumVeces = 0
            ' A token is stored only when a comma follows it, so the list must end with a comma:
            ' "CodA,Nombre," yields CodA at 0 and Nombre at 1, while "CodA,Nombre" stores only
            ' CodA and leaves Nombre behind in StrValueCampo.
            For Each StrLeerDatoEnComaDD In bdrStrCamposToUpdate.ToString.Trim
                If StrLeerDatoEnComaDD.ToString = "," Then
                    ArrayValuesCampos(NumVeces) = StrValueCampo
                    NumVeces = NumVeces + 1
                    StrValueCampo = ""
                Else
                    StrValueCampo = StrValueCampo & StrLeerDatoEnComaDD
                End If
            Next
            If Right(StrValueDato, 1) = "," Then
                StrValueDato = Left(StrValueDato, Len(StrValueDato) - 1)
            End If
            '******* RECUPERAR LOS DATOS DE LOS CAMPOS *******
            NumVeces = 0
            ' Reset so text left after the last comma of the field list does not become a prefix
            ' of the first key name.
            StrValueCampo = ""
            ' A key list ending in a comma is split like the field list; otherwise the whole
            ' untrimmed string is taken as the single key name at index 0.
            If Right(bdrKeyTabla.ToString.Trim, 1) = "," Then
                For Each StrLeerDatoEnComaDD In bdrKeyTabla.ToString
                    If StrLeerDatoEnComaDD.ToString = "," Then
                        ArrayKeyTabla(NumVeces) = StrValueCampo
                        NumVeces = NumVeces + 1
                        StrValueCampo = ""
                    Else
                        StrValueCampo = StrValueCampo & StrLeerDatoEnComaDD
                    End If
                Next
            Else
                ArrayKeyTabla(NumVeces) = bdrKeyTabla
            End If
            NumVeces = 0
            StrValueCampo = ""
            ' Key values follow the same rule, but the second pass over bdrValueKeyTabla further
            ' down stores them again as it builds parameters, overwriting these entries.
            If Right(bdrValueKeyTabla.ToString.Trim, 1) = "," Then
                For Each StrLeerDatoEnComaDD In bdrValueKeyTabla.ToString
                    If StrLeerDatoEnComaDD.ToString = "," Then
                        ArrayValueKeyTabla(NumVeces) = StrValueCampo
                        NumVeces = NumVeces + 1
                        StrValueCampo = ""
                    Else
                        StrValueCampo = StrValueCampo & StrLeerDatoEnComaDD
                    End If
                Next
            Else
                ArrayValueKeyTabla(NumVeces) = bdrValueKeyTabla
            End If

        Catch ex As Exception
            ' A parsing failure is only shown; execution continues with whatever the arrays
            ' already hold.
            MessageBox.Show(ex.Message)
        End Try

        Try
            StrSqlCommand = bdrStoreProcName
            ' Open throws on a connection that is already open, so the caller must pass it closed.
            ' Once opened here, it is closed again below on both the normal and the failure path.
            bdrSqlConexion.Open()
            ConexionAbierta = True

            '================================================================
            'INICIALIZANDO TRANSACCION Y TODAS LAS VARIABLES DEL COMANDO SQL
            Using Trans As SqlTransaction = bdrSqlConexion.BeginTransaction(IsolationLevel.ReadCommitted)
            ' The command text is the procedure name and runs inside the transaction; the Using
            ' blocks dispose the command and the transaction before the connection is closed.
            Using Comand As New SqlCommand(StrSqlCommand, bdrSqlConexion, Trans)
            Comand.CommandType = CommandType.StoredProcedure
            'RECUPERANDO EL NOMBRE DE LOS CAMPOS
            Dim ds1 As DataSet = New DataSet
            ' ds1 ends up referring to the caller's DataSet, whose table bdrNombreTabla supplies
            ' the column types used to type each parameter.
            ds1 = bdrdsDataSet
            Dim dscolumn As DataColumn = New DataColumn
            NumVeces = 0
            ' Value pass: each comma-terminated value is paired with the field name at the same
            ' index, so both lists need the same order and count. StrValueCampo starts empty here
            ' only because the key-value parse above either ended on a comma or was skipped.
            For Each StrLeerDatoEnComaDD In bdrStrDataValueToUpdate.ToString.Trim
                If StrLeerDatoEnComaDD.ToString = "," Then
                    ArrayValuesDatoCampos(NumVeces) = StrValueCampo
                    StrNombreCampo = ArrayValuesCampos(NumVeces)
                    'OBTENIENDO EL TIPO DE DATOS PARA ESE CAMPO
                    Try
                        ' Column names are compared ignoring case. The type variables are not
                        ' reset per field, so a name with no matching column keeps the previous
                        ' field's type (or an empty Object and "" for the first). A missing table
                        ' throws here, is reported, and the carry-over applies.
                        For Each dscolumn In ds1.Tables(bdrNombreTabla.Trim).Columns
                            If dscolumn.ToString.Trim.ToUpper = StrNombreCampo.Trim.ToUpper Then
                                varObjetoTypeDatosCampos = dscolumn.DataType
                                StrDatosTipoRand = dscolumn.DataType.ToString
                            End If
                        Next
                    Catch ex As Exception
                        MsgBox("Seteando Campos Parametros. " & Err.Description & " " & StrNombreCampo & " " & StrDatosTipoRand)
                    End Try
                    'CREANDO EL PARAMETRO PARA EL COMANDO INSERT
                    Try
                        StrNombreCampo = "@" & StrNombreCampo
                        ' The parameter name is "@" plus the field name and must match the
                        ' procedure's own parameter name; the Value is assigned explicitly in the
                        ' next step.
                        Comand.Parameters.Add(New SqlParameter(StrNombreCampo, varObjetoTypeDatosCampos))
                    Catch ex As Exception
                        MsgBox("Creando Parametros. " & Err.Description & " " & StrNombreCampo & " " & varObjetoTypeDatosCampos)
                    End Try
                    'ASIGNANDO EL VALOR A CADA PARAMETRO
                    Try
                        ' The choice between cases uses the full .NET type name. For a DateTime
                        ' column, a blank value becomes DBNull and any other value goes through
                        ' CDate, which reads it with the current culture.
                        If StrDatosTipoRand.ToUpper = "SYSTEM.DATETIME" Then
                            If ArrayValuesDatoCampos(NumVeces).Trim <> "" Then
                                Comand.Parameters(StrNombreCampo).Value = CDate(ArrayValuesDatoCampos(NumVeces))
                            Else
                                Comand.Parameters(StrNombreCampo).Value = DBNull.Value
                            End If
                        ElseIf StrDatosTipoRand.ToUpper = "SYSTEM.STRING" Then
                            ' Strings that contain «, using a text comparison, pass through
                            ' RetornarComaDatosCampos first. Other strings and all non-string
                            ' types are assigned as raw text, so conversion is left to the
                            ' provider.
                            If InStr(ArrayValuesDatoCampos(NumVeces), "«", CompareMethod.Text) > 0 Then
                                Comand.Parameters(StrNombreCampo).Value = RetornarComaDatosCampos(ArrayValuesDatoCampos(NumVeces))
                            Else
                                Comand.Parameters(StrNombreCampo).Value = ArrayValuesDatoCampos(NumVeces)
                            End If
                        Else
                            Comand.Parameters(StrNombreCampo).Value = ArrayValuesDatoCampos(NumVeces)
                        End If
                    Catch ex As Exception
                        MsgBox("Seteando el Valor al Parametro. " & Err.Description & " " & StrNombreCampo)
                    End Try
                    ' The shared index advances only on a comma, which keeps field names and
                    ' values aligned.
                    NumVeces = NumVeces + 1
                    StrValueCampo = ""
                Else
                    StrValueCampo = StrValueCampo & StrLeerDatoEnComaDD
                End If
            Next
            '==============================================================
            '===LLENANDO LAS LLAVES DEL WHERE SI EXISTEN LLAVES EN LA TABLA
            NumVeces = 0
            ' Key values are parsed again and paired by index with ArrayKeyTabla. Only
            ' comma-terminated tokens create parameters, so a key value string with no trailing
            ' comma adds no key parameter, although the first pass stored it at index 0.
            For Each StrLeerDatoEnComaDD In bdrValueKeyTabla.ToString.Trim
                If StrLeerDatoEnComaDD.ToString = "," Then
                    ArrayValueKeyTabla(NumVeces) = StrValueCampo
                    StrNombreCampo = ArrayKeyTabla(NumVeces)
                    'OBTENIENDO EL TIPO DE DATOS PARA ESE CAMPO
                    Try
                        For Each dscolumn In ds1.Tables(bdrNombreTabla.Trim).Columns
                            If dscolumn.ToString.Trim.ToUpper = StrNombreCampo.Trim.ToUpper Then
                                varObjetoTypeDatosCampos = dscolumn.DataType
                                StrDatosTipoRand = dscolumn.DataType.ToString
                            End If
                        Next
                    Catch ex As Exception
                        MsgBox("Seteando Campos Parametros. " & Err.Description & " " & StrNombreCampo & " " & StrDatosTipoRand)
                    End Try
                    'CREANDO EL PARAMETRO PARA EL COMANDO INSERT
                    Try
                        StrNombreCampo = "@" & StrNombreCampo
                        Comand.Parameters.Add(New SqlParameter(StrNombreCampo, varObjetoTypeDatosCampos))
                    Catch ex As Exception
                        MsgBox("Creando Parametros. " & Err.Description & " " & StrNombreCampo & " " & varObjetoTypeDatosCampos)
                    End Try
                    'ASIGNANDO EL VALOR A CADA PARAMETRO
                    Try
                        ' Unlike the field loop, a blank DateTime key gets no Value assigned here.
                        If StrDatosTipoRand.ToUpper = "SYSTEM.DATETIME" Then
                            If ArrayValueKeyTabla(NumVeces).Trim <> "" Then
                                Comand.Parameters(StrNombreCampo).Value = CDate(ArrayValueKeyTabla(NumVeces))
                            End If
                        ElseIf StrDatosTipoRand.ToUpper = "SYSTEM.STRING" Then
                            If InStr(ArrayValueKeyTabla(NumVeces), "«", CompareMethod.Text) > 0 Then
                                Comand.Parameters(StrNombreCampo).Value = RetornarComaDatosCampos(ArrayValueKeyTabla(NumVeces))
                            Else
                                Comand.Parameters(StrNombreCampo).Value = ArrayValueKeyTabla(NumVeces)
                            End If
                        Else
                            Comand.Parameters(StrNombreCampo).Value = ArrayValueKeyTabla(NumVeces)
                        End If
                    Catch ex As Exception
                        MsgBox("Seteando el Valor al Parametro. " & Err.Description & " " & StrNombreCampo)
                    End Try
                    NumVeces = NumVeces + 1
                    StrValueCampo = ""
                Else
                    StrValueCampo = StrValueCampo & StrLeerDatoEnComaDD
                End If
            Next

            '**************** EJECUTANDO INSERT ************************
            Try
                ' Conectado is set before executing so that it stays True only if neither
                ' ExecuteNonQuery nor Commit throws; the Catch sets it back to False.
                Conectado = True
                Comand.ExecuteNonQuery()
                Trans.Commit()
            Catch ex As Exception
                Conectado = False
                Try
                    ' A failing Rollback is caught as SqlException and written to the console only
                    ' while the transaction still has a connection.
                    Trans.Rollback()
                Catch ex2 As SqlException
                    If Not Trans.Connection Is Nothing Then
                        Console.WriteLine("An exception of type " & ex2.GetType.ToString() & _
                        " was encountered while attempting to roll back the transaction.")
                    End If
                End Try
                ' Execution failures go only to the console, not to the user; the caller learns of
                ' them through the False return.
                Console.WriteLine("An exception of type " & ex.GetType.ToString() & _
                                  "was encountered while inserting the data.")
                Console.WriteLine("Neither record was written to database.")
            End Try
            '***********************************************************
            End Using
            End Using
            ' Reached after both Using blocks end, both on success and after an execution failure
            ' that was logged.
            bdrSqlConexion.Close()
        Catch ex As Exception
            ' Reached when Open, BeginTransaction or the value parse throws; Close is called only
            ' once ConexionAbierta shows that this method opened the connection.
            Conectado = False
            If ConexionAbierta Then bdrSqlConexion.Close()
            MsgBox("Creando Comando Insert. " & Err.Description & " " & StrSqlCommand)
        End Try
        Return Conectado
    End Function

    ''' <summary>
    ''' Builds and runs a parameterized UPDATE on bdrNombreTabla from parallel arrays: field names
    ''' with values for SET, and key names with key values for WHERE. Table and column names are
    ''' joined into the SQL text, while values are sent as parameters. Returns True only when the
    ''' statement executes and commits; the return type is Object.
    ''' </summary>
    Public Function UpdateDataToTablesFromArrayDirect(ByVal bdrArrayStrFieldsToUpdate() As String, ByVal bdrArrayObjDataValueToUpdate() As Object, ByVal bdrKeyFieldWhereTable() As String, ByVal bdrKeyValueWhereTable() As Object, ByVal bdrNombreTabla As String, ByVal bdrdsDataSet As DataSet, ByVal bdrSqlConexion As SqlConnection)
        'EJECUTA UNA SENTENCIA INSERT O UPDATE CON PARAMETROS ENVIADOS DENTRO DE UN ARRAY Y UN ESTADO DE CONEXION
        Dim Conectado As Boolean = False
        Dim StrSqlCommandInsert As String = ""
        Dim NumVeces As Integer = 0
        Dim StrSqlCommand As String = ""
        Dim StrValueCampo As String = ""
        Dim StrNombreCampo As String = ""
        Dim varObjetoDataControlador As Object = New Object
        Dim StrNombreCampoKey As String = ""
        Dim varObjetoTypeDatosCampos As Object = New Object
        Dim StrDatosTipoRand As String = ""
        Dim StrValueDato As String = ""
        Dim ConexionAbierta As Boolean = False
        StrSqlCommand = " Update " & bdrNombreTabla & " Set "

        Try
            '====PREPARANDO VARIABLES PARAMETROS ======
            '***** RECUPERAR CAMPOS ******************
            NumVeces = 0
            ' Each loop stops at GetUpperBound(0) - 1, so the last element of every array is never
            ' used and callers must pass one extra slot. Example: fields {"Nombre","Precio",""}
            ' have upper bound 2 and give "Nombre = @Nombre,Precio = @Precio,", and the trailing
            ' comma is then cut.
            For NumVeces = 0 To bdrArrayStrFieldsToUpdate.GetUpperBound(0) - 1
                StrNombreCampo = bdrArrayStrFieldsToUpdate(NumVeces)
                StrValueDato = StrNombreCampo & " = @" & StrNombreCampo
                StrValueCampo = StrValueCampo & StrValueDato
                StrValueCampo = StrValueCampo & ","
            Next
            If Right(StrValueCampo, 1) = "," Then
                StrValueCampo = Left(StrValueCampo, Len(StrValueCampo) - 1)
            End If
            NumVeces = 0
            ' With keys {"Codigo",""} the text becomes " Update T Set Nombre = @Nombre,Precio =
            ' @Precio Where Codigo = @Codigo and ". The Trim and the three-character cut below
            ' remove the final "and", and then ";" is appended.
            StrSqlCommand = StrSqlCommand & StrValueCampo & " Where "
            For NumVeces = 0 To bdrKeyFieldWhereTable.GetUpperBound(0) - 1
                StrNombreCampoKey = bdrKeyFieldWhereTable(NumVeces)
                StrSqlCommand = StrSqlCommand & StrNombreCampoKey & " = @" & StrNombreCampoKey & " and "
            Next
            If Right(StrSqlCommand.Trim, 3) = "and" Then
                StrSqlCommand = Left(StrSqlCommand.Trim, Len(StrSqlCommand.Trim) - 3)
            End If
            StrSqlCommand = StrSqlCommand.Trim + ";"
        Catch ex As Exception
            ' A failure while building the text is only shown; execution still goes on with the
            ' statement as far as it was built.
            MessageBox.Show(ex.Message)
        End Try

        Try
            StrSqlCommandInsert = StrSqlCommand

            bdrSqlConexion.Open()
            ConexionAbierta = True
            '================================================================
            'INICIALIZANDO TRANSACCION Y TODAS LAS VARIABLES DEL COMANDO SQL
            Dim Trans As SqlTransaction = bdrSqlConexion.BeginTransaction(IsolationLevel.ReadCommitted)
            Dim Comand As New SqlCommand(StrSqlCommandInsert, bdrSqlConexion, Trans)
            'RECUPERANDO EL NOMBRE DE LOS CAMPOS
            Dim ds1 As DataSet = New DataSet
            ds1 = bdrdsDataSet
            Dim dscolumn As DataColumn = New DataColumn
            'CARGANDO PARAMETROS PARA CAMPOS A ACTUALIZAR
            NumVeces = 0
            ' The loop counts over the value array but indexes the name array, so both need the
            ' same length and order; the value at index n is bound to "@" plus name n.
            For NumVeces = 0 To bdrArrayObjDataValueToUpdate.GetUpperBound(0) - 1
                StrNombreCampo = bdrArrayStrFieldsToUpdate(NumVeces)
                'OBTENIENDO EL TIPO DE DATOS PARA ESE CAMPO
                Try
                    ' This is the same column-type lookup as in the stored-procedure routine, and
                    ' a name with no matching column again keeps the previous type.
                    For Each dscolumn In ds1.Tables(bdrNombreTabla.Trim).Columns
                        If dscolumn.ToString.Trim.ToUpper = StrNombreCampo.Trim.ToUpper Then
                            varObjetoTypeDatosCampos = dscolumn.DataType
                            StrDatosTipoRand = dscolumn.DataType.ToString
                        End If
                    Next
                Catch ex As Exception
                    MsgBox("Seteando Campos Parametros. " & Err.Description & " " & StrNombreCampo & " " & StrDatosTipoRand)
                End Try
                'CREANDO EL PARAMETRO PARA EL COMANDO INSERT
                Try
                    StrNombreCampo = "@" & StrNombreCampo
                    Comand.Parameters.Add(New SqlParameter(StrNombreCampo, varObjetoTypeDatosCampos))
                Catch ex As Exception
                    MsgBox("Creando Parametros. " & Err.Description & " " & StrNombreCampo & " " & varObjetoTypeDatosCampos)
                End Try
                'ASIGNANDO EL VALOR A CADA PARAMETRO
                Try
                    ' Only strings get special handling here. There is no DateTime conversion and
                    ' no blank-to-DBNull rule, so values are bound as the Objects passed in; InStr
                    ' converts the value to text for the « check.
                    If StrDatosTipoRand.ToUpper = "SYSTEM.STRING" Then
                        If InStr(bdrArrayObjDataValueToUpdate(NumVeces), "«", CompareMethod.Text) > 0 Then
                            Comand.Parameters(StrNombreCampo).Value = RetornarComaDatosCampos(bdrArrayObjDataValueToUpdate(NumVeces))
                        Else
                            Comand.Parameters(StrNombreCampo).Value = bdrArrayObjDataValueToUpdate(NumVeces)
                        End If
                    Else
                        Comand.Parameters(StrNombreCampo).Value = bdrArrayObjDataValueToUpdate(NumVeces)
                    End If
                Catch ex As Exception
                    MsgBox("Seteando el Valor al Parametro. " & Err.Description & " " & StrNombreCampo)
                End Try
            Next
            '==============================================================
            '===LLENANDO LAS LLAVES DEL WHERE SI EXISTEN LLAVES EN LA TABLA
            NumVeces = 0
            ' Key parameters are bound the same way, pairing bdrKeyValueWhereTable(n) with
            ' bdrKeyFieldWhereTable(n); those names must equal the ones written into the WHERE
            ' clause above.
            For NumVeces = 0 To bdrKeyValueWhereTable.GetUpperBound(0) - 1
                StrNombreCampo = bdrKeyFieldWhereTable(NumVeces)
                'OBTENIENDO EL TIPO DE DATOS PARA ESE CAMPO
                Try
                    For Each dscolumn In ds1.Tables(bdrNombreTabla.Trim).Columns
                        If dscolumn.ToString.Trim.ToUpper = StrNombreCampo.Trim.ToUpper Then
                            varObjetoTypeDatosCampos = dscolumn.DataType
                            StrDatosTipoRand = dscolumn.DataType.ToString
                        End If
                    Next
                Catch ex As Exception
                    MsgBox("Seteando Campos Parametros. " & Err.Description & " " & StrNombreCampo & " " & StrDatosTipoRand)
                End Try
                'CREANDO EL PARAMETRO PARA EL COMANDO INSERT
                Try
                    StrNombreCampo = "@" & StrNombreCampo
                    Comand.Parameters.Add(New SqlParameter(StrNombreCampo, varObjetoTypeDatosCampos))
                Catch ex As Exception
                    MsgBox("Creando Parametros. " & Err.Description & " " & StrNombreCampo & " " & varObjetoTypeDatosCampos)
                End Try
                'ASIGNANDO EL VALOR A CADA PARAMETRO
                Try
                    If StrDatosTipoRand.ToUpper = "SYSTEM.STRING" Then
                        If InStr(bdrKeyValueWhereTable(NumVeces), "«", CompareMethod.Text) > 0 Then
                            Comand.Parameters(StrNombreCampo).Value = RetornarComaDatosCampos(bdrKeyValueWhereTable(NumVeces))
                        Else
                            Comand.Parameters(StrNombreCampo).Value = bdrKeyValueWhereTable(NumVeces)
                        End If
                    Else
                        Comand.Parameters(StrNombreCampo).Value = bdrKeyValueWhereTable(NumVeces)
                    End If
                Catch ex As Exception
                    MsgBox("Seteando el Valor al Parametro. " & Err.Description & " " & StrNombreCampo)
                End Try
            Next

            '**************** EJECUTANDO INSERT ************************
            Try
                ' True survives only if both ExecuteNonQuery and Commit succeed. An update that
                ' matches no rows still counts as success, because the affected-row count is
                ' ignored.
                Conectado = True
                Comand.ExecuteNonQuery()
                Trans.Commit()
            Catch ex As Exception
                Conectado = False
                Try
                    Trans.Rollback()
                Catch ex2 As SqlException
                    If Not Trans.Connection Is Nothing Then
                        Console.WriteLine("An exception of type " & ex2.GetType.ToString() & _
                        " was encountered while attempting to roll back the transaction.")
                    End If
                End Try
                Console.WriteLine("An exception of type " & ex.GetType.ToString() & _
                                  "was encountered while inserting the data.")
                Console.WriteLine("Neither record was written to database.")
            End Try
            '***********************************************************
            bdrSqlConexion.Close()
        Catch ex As Exception
            Conectado = False
            ' The connection is closed only if Open succeeded, and the message includes the SQL
            ' text that was built.
            If ConexionAbierta Then bdrSqlConexion.Close()
            MsgBox("Creando Comando Insert. " & Err.Description & " " & StrSqlCommandInsert)
        End Try
        Return Conectado
    End Function


End Class
