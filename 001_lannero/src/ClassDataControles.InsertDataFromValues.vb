' Inserts one row into a SQL Server table, either through a generated parameterized INSERT
' statement or through a named stored procedure, with field names and values supplied as
' comma-terminated strings or as parallel arrays. All four functions take the same path: build the
' list of field names, open the caller's connection, begin a ReadCommitted transaction, look up
' each field's .NET type in the caller's DataSet table of the same name, add and fill one "@name"
' parameter per field, execute, commit and close. A problem with a single field only shows a
' message box and the loop goes on, so the command still runs with whatever parameters were bound.
' A function returns True only when execution, commit and close all succeed, and False otherwise.
Imports System.Data.SqlClient
Partial Public Class ClassDataControles

#Region " 'Insert to SQL Clipper Tables "
    ''' <summary>
    ''' Field names and values arrive as two strings in which every item is followed by a comma, and
    ''' values are matched to names by position. No return type is declared, so the caller receives
    ''' an Object that holds the Boolean result. The connection must be closed on entry because the
    ''' method opens it itself.
    ''' </summary>
    Function InsertDataToTablesFromStringDirect(ByVal bdrStrCamposInsertar As String, ByVal bdrDatosInsertar As String, ByVal bdrNombreTabla As String, ByVal bdrdsDataSet As DataSet, ByVal bdrSqlConexion As SqlConnection)
        'Declara Variables
        Dim bdlResult As Boolean = False
        Dim bdlStrcommand As String = ""
        Dim bdlCaracter As Char
        ' Each of these arrays has indexes 0 to 100, so it holds at most 101 items. A longer field
        ' list raises an index error during parsing, which happens outside any Try and so reaches
        ' the caller.
        Dim bdlArrayCaracter(100) As String
        Dim bdlArrayCampos(100) As String
        Dim bdlArrayCamposTipos(100) As String
        Dim bdlContador As Integer = 0
        Dim bdlCadena As String = ""
        Dim bdlCadena_campos As String = ""
        Dim bdlCadena_parameter_campos As String = ""
        Dim bdlNombreCampo As String = ""
        Dim bdlcoltype As New System.Object
        Dim bdlstrcoltype As String = ""
        'FIN Declara Variables 
        bdlStrcommand = "Insert into " & bdrNombreTabla.Trim & " ("
        'Separando y creando string para comando
        bdlContador = 0
        ' A name is stored only when a comma is read, so text after the last comma is not used as
        ' a field and stays in bdlCadena. That leftover becomes the start of the first value in
        ' the value loop below, which is why the field list must end with a comma.
        For Each bdlCaracter In bdrStrCamposInsertar.ToString.Trim
            If bdlCaracter.ToString = "," Then
                bdlArrayCampos(bdlContador) = bdlCadena
                bdlCadena_campos = bdlCadena_campos & bdlCadena & ","
                bdlCadena_parameter_campos = bdlCadena_parameter_campos & "@" & bdlCadena & ","
                bdlContador += 1
                bdlCadena = ""
            Else
                bdlCadena = bdlCadena & bdlCaracter
            End If
        Next
        ' The loop leaves a trailing comma on both lists, and it is removed here. For example,
        ' "Codigo,Nombre," gives "Codigo,Nombre" and "@Codigo,@Nombre", which builds "Insert into
        ' T (Codigo,Nombre ) Values ( @Codigo,@Nombre )".
        If Right(bdlCadena_campos, 1) = "," Then
            bdlCadena_campos = Left(bdlCadena_campos, Len(bdlCadena_campos) - 1)
        End If
        If Right(bdlCadena_parameter_campos, 1) = "," Then
            bdlCadena_parameter_campos = Left(bdlCadena_parameter_campos, Len(bdlCadena_parameter_campos) - 1)
        End If
        bdlCadena_campos = bdlCadena_campos & " )"
        bdlCadena_parameter_campos = bdlCadena_parameter_campos & " )"
        bdlStrcommand = bdlStrcommand & bdlCadena_campos & " Values ( " & bdlCadena_parameter_campos
        'FIN Separando y creando string para comando
        'Create Connection and Command
        Dim bdlSqltransacc As SqlClient.SqlTransaction = Nothing

        Try
            ' Open is the first statement inside the Try. If the connection is already open, the
            ' exception goes to the outer Catch while the transaction is still Nothing, so the
            ' connection is left as it was and the method returns False.
            bdrSqlConexion.Open()
            bdlSqltransacc = bdrSqlConexion.BeginTransaction(IsolationLevel.ReadCommitted)
            ' Creating the command with the transaction enlists it, which SqlClient requires for
            ' any command run on a connection that has an open transaction.
            Dim bdlSqlcmmd As New SqlCommand(bdlStrcommand, bdrSqlConexion, bdlSqltransacc)
            'End Create Connection and Command
            'Create DataSet and DataColumn
            Dim bdlDataset As New DataSet
            ' Lookups use the caller's DataSet. It must contain a table named exactly like
            ' bdrNombreTabla after trimming; otherwise the lookup below fails for every field and
            ' only shows a message.
            bdlDataset = bdrdsDataSet
            Dim bdlCampo As New DataColumn
            'End Create DataSet and DataColumn
            'Separate data and setting parameters values
            bdlContador = 0

            ' This loop uses the same comma rule as the field list. For example, "A1,Juan," binds
            ' "A1" to the first field and "Juan" to the second. A value after the last comma is
            ' never bound.
            For Each bdlCaracter In bdrDatosInsertar.ToString.Trim
                If bdlCaracter.ToString = "," Then
                    bdlArrayCaracter(bdlContador) = bdlCadena
                    bdlNombreCampo = bdlArrayCampos(bdlContador)
                    'FInding Column Type of the field we are going to put the value in
                    Try
                        ' Every column is checked, with names compared by the column's ToString
                        ' text, ignoring case and surrounding spaces. When no column matches,
                        ' bdlcoltype and bdlstrcoltype keep the values from the previous field, or
                        ' the initial empty Object and "" for the first field.
                        For Each bdlCampo In bdlDataset.Tables(bdrNombreTabla.Trim).Columns
                            If bdlCampo.ToString.Trim.ToUpper = bdlNombreCampo.Trim.ToUpper Then
                                bdlcoltype = bdlCampo.DataType
                                bdlstrcoltype = bdlCampo.DataType.ToString
                            End If
                        Next
                    Catch Bderror1 As Exception
                        MsgBox("Seteando Campos Parametros. " & Err.Description & " " & bdlNombreCampo & " " & bdlstrcoltype)
                    End Try


                    'End of Finding Column Type
                    'Create Parameter
                    Try
                        bdlNombreCampo = "@" & bdlNombreCampo
                        ' bdlcoltype is declared as Object, so this call resolves to the (String,
                        ' Object) constructor, and the column's Type becomes the parameter's first
                        ' Value. The block below replaces that Value, and the parameter's SQL type
                        ' is then inferred from the replacement.
                        bdlSqlcmmd.Parameters.Add(New SqlParameter(bdlNombreCampo, bdlcoltype))
                    Catch err6 As Exception
                        MsgBox("Creando Parametros. " & Err.Description & " " & bdlNombreCampo & " " & bdlcoltype)
                    End Try
                    'End Create Parameter
                    'Setting Values for Parameters
                    Try
                        ' The DataType names compared here are full names such as
                        ' "System.DateTime". A blank date is bound as DBNull.
                        If bdlstrcoltype.ToUpper = "SYSTEM.DATETIME" Then
                            ' CDate parses the text using the current culture, so dates must be
                            ' written in that culture's format. If the text cannot be parsed, the
                            ' catch below shows a message and the parameter keeps its earlier
                            ' Value.
                            If bdlArrayCaracter(bdlContador).Trim <> "" Then
                                bdlSqlcmmd.Parameters(bdlNombreCampo).Value = CDate(bdlArrayCaracter(bdlContador))
                            Else
                                bdlSqlcmmd.Parameters(bdlNombreCampo).Value = DBNull.Value
                            End If
                        ElseIf bdlstrcoltype.ToUpper = "SYSTEM.STRING" Then
                            ' String values that contain a « character are passed through
                            ' RetornarComaDatosCampos before binding, and all other strings are
                            ' bound unchanged.
                            If InStr(bdlArrayCaracter(bdlContador), "«", CompareMethod.Text) > 0 Then
                                bdlSqlcmmd.Parameters(bdlNombreCampo).Value = RetornarComaDatosCampos(bdlArrayCaracter(bdlContador))
                            Else
                                bdlSqlcmmd.Parameters(bdlNombreCampo).Value = bdlArrayCaracter(bdlContador)
                            End If
                        Else
                            ' Columns that are not dates or strings receive the raw text, and
                            ' SqlClient converts it when the command runs.
                            bdlSqlcmmd.Parameters(bdlNombreCampo).Value = bdlArrayCaracter(bdlContador)
                        End If
                    Catch err7 As Exception
                        MsgBox("Seteando el Valor al Parametro. " & Err.Description & " " & bdlNombreCampo)
                    End Try
                    'End Setting Values for Parameters
                    bdlContador += 1
                    ' The buffer is cleared after each value so that the next value starts empty.
                    bdlCadena = ""
                Else
                    bdlCadena = bdlCadena & bdlCaracter
                End If
            Next
            'End Separate data and setting parameters values
            'Execute command
            Try
                ' bdlResult is set to True before execution, and the catch resets it to False if
                ' ExecuteNonQuery or Commit throws, so True survives only when both succeed.
                bdlResult = True
                bdlSqlcmmd.ExecuteNonQuery()
                bdlSqltransacc.Commit()
            Catch ex As Exception
                bdlResult = False
                Try
                    ' Only a SqlException raised by Rollback is caught here. Any other exception
                    ' from Rollback leaves this block and is handled by the outer Catch, which
                    ' returns False.
                    bdlSqltransacc.Rollback()
                Catch ex2 As SqlException
                    If bdlSqltransacc.Connection IsNot Nothing Then
                        Console.WriteLine("An exception of type " + ex2.GetType().ToString() + " was encountered while attempting to roll back the transaction.")
                    End If

                End Try
                Console.WriteLine("An exception of type " + ex.GetType().ToString() & "was encountered while inserting the data.")
                Console.WriteLine("Neither record was written to database.")
            End Try

            ' Close runs only on this path and on the outer Catch path when a transaction exists.
            ' An exception thrown by Close itself also lands in the outer Catch and turns the
            ' result into False.
            bdrSqlConexion.Close()
            'Fin Execute command
        Catch err4 As Exception
            bdlResult = False
            ' The connection is closed only if a transaction was started, because a transaction
            ' can exist only after Open has succeeded.
            If bdlSqltransacc IsNot Nothing Then bdrSqlConexion.Close()
            MsgBox("Creando Comando Insert. " & Err.Description & " " & bdlStrcommand)
        End Try
        Return bdlResult

    End Function

#End Region

#Region " 'Insert to SQL tables using SP "
    ''' <summary>
    ''' Same flow as the direct version, but the command runs the stored procedure named by
    ''' bdrStoreProcName. Each field name, prefixed with "@", must match a parameter of that
    ''' procedure. The table name is used only to look up column types in the DataSet.
    ''' </summary>
    Function InsertDataToTablesFromStringDirectSp(ByVal bdrStrCamposInsertar As String, ByVal bdrDatosInsertar As String, ByVal bdrNombreTabla As String, ByVal bdrdsDataSet As DataSet, ByVal bdrStoreProcName As String, ByVal bdrSqlConexion As SqlConnection)
        'Declara Variables
        Dim bdlResult As Boolean = False
        Dim bdlStrcommand As String = ""
        Dim bdlCaracter As Char
        Dim bdlArrayCaracter(100) As String
        Dim bdlArrayCampos(100) As String
        Dim bdlArrayCamposTipos(100) As String
        Dim bdlContador As Integer = 0
        Dim bdlCadena As String = ""
        Dim bdlNombreCampo As String = ""
        Dim bdlcoltype As New System.Object
        Dim bdlstrcoltype As String = ""
        'FIN Declara Variables 
        'Separando los Campos
        bdlContador = 0

        ' Only the name array is built here, because a stored procedure call needs no INSERT text.
        ' Items still need a trailing comma, and leftover text after the last comma carries into
        ' the first value as in the direct version.
        For Each bdlCaracter In bdrStrCamposInsertar.ToString.Trim
            If bdlCaracter.ToString = "," Then
                bdlArrayCampos(bdlContador) = bdlCadena
                bdlContador += 1
                bdlCadena = ""
            Else
                bdlCadena = bdlCadena & bdlCaracter
            End If
        Next
        'FIN Separando los Campos
        bdlStrcommand = bdrStoreProcName
        'Create Connection and Command
        Dim bdlSqltransacc As SqlClient.SqlTransaction = Nothing
        Try
            bdrSqlConexion.Open()
            bdlSqltransacc = bdrSqlConexion.BeginTransaction(IsolationLevel.ReadCommitted)
            Dim bdlSqlcmmd As New SqlCommand(bdlStrcommand, bdrSqlConexion, bdlSqltransacc)
            ' With CommandType.StoredProcedure, SqlClient sends the procedure name together with
            ' the parameters collection, so parameter names, rather than their order, link the
            ' values to the procedure.
            bdlSqlcmmd.CommandType = CommandType.StoredProcedure
            'End Create Connection and Command
            'Create DataSet and DataColumn
            Dim bdlDataset As New DataSet
            bdlDataset = bdrdsDataSet
            Dim bdlCampo As New DataColumn
            'End Create DataSet and DataColumn
            'Separate data and setting parameters values
            bdlContador = 0

            ' Values are split and typed exactly as in InsertDataToTablesFromStringDirect, and are
            ' matched to procedure parameters by position in the field list.
            For Each bdlCaracter In bdrDatosInsertar.ToString.Trim
                If bdlCaracter.ToString = "," Then
                    bdlArrayCaracter(bdlContador) = bdlCadena
                    bdlNombreCampo = bdlArrayCampos(bdlContador)
                    'FInding Column Type of the field we are going to put the value in
                    Try
                        For Each bdlCampo In bdlDataset.Tables(bdrNombreTabla.Trim).Columns
                            If bdlCampo.ToString.Trim.ToUpper = bdlNombreCampo.Trim.ToUpper Then
                                bdlcoltype = bdlCampo.DataType
                                bdlstrcoltype = bdlCampo.DataType.ToString
                            End If
                        Next
                    Catch Bderror1 As Exception
                        MsgBox("Seteando Campos Parametros. " & Err.Description & " " & bdlNombreCampo & " " & bdlstrcoltype)
                    End Try


                    'End of Finding Column Type
                    'Create Parameter
                    Try
                        bdlNombreCampo = "@" & bdlNombreCampo
                        bdlSqlcmmd.Parameters.Add(New SqlParameter(bdlNombreCampo, bdlcoltype))
                    Catch err6 As Exception
                        MsgBox("Creando Parametros. " & Err.Description & " " & bdlNombreCampo & " " & bdlcoltype)
                    End Try
                    'End Create Parameter
                    'Setting Values for Parameters
                    Try
                        If bdlstrcoltype.ToUpper = "SYSTEM.DATETIME" Then
                            If bdlArrayCaracter(bdlContador).Trim <> "" Then
                                bdlSqlcmmd.Parameters(bdlNombreCampo).Value = CDate(bdlArrayCaracter(bdlContador))
                            Else
                                bdlSqlcmmd.Parameters(bdlNombreCampo).Value = DBNull.Value
                            End If
                        ElseIf bdlstrcoltype.ToUpper = "SYSTEM.STRING" Then
                            If InStr(bdlArrayCaracter(bdlContador), "«", CompareMethod.Text) > 0 Then
                                bdlSqlcmmd.Parameters(bdlNombreCampo).Value = RetornarComaDatosCampos(bdlArrayCaracter(bdlContador))
                            Else
                                bdlSqlcmmd.Parameters(bdlNombreCampo).Value = bdlArrayCaracter(bdlContador)
                            End If
                        Else
                            bdlSqlcmmd.Parameters(bdlNombreCampo).Value = bdlArrayCaracter(bdlContador)
                        End If
                    Catch err7 As Exception
                        MsgBox("Seteando el Valor al Parametro. " & Err.Description & " " & bdlNombreCampo)
                    End Try
                    'End Setting Values for Parameters
                    bdlContador += 1
                    bdlCadena = ""
                Else
                    bdlCadena = bdlCadena & bdlCaracter
                End If
            Next
            'End Separate data and setting parameters values
            'Execute command
            Try
                bdlSqlcmmd.ExecuteNonQuery()
                bdlSqltransacc.Commit()
                ' Here the result is set to True only after Commit returns, which gives the same
                ' outcome as the direct version.
                bdlResult = True
            Catch ex As Exception
                bdlResult = False
                Try
                    bdlSqltransacc.Rollback()
                Catch ex2 As SqlException
                    If bdlSqltransacc.Connection IsNot Nothing Then
                        Console.WriteLine("An exception of type " + ex2.GetType().ToString() + " was encountered while attempting to roll back the transaction.")
                    End If

                End Try
                Console.WriteLine("An exception of type " + ex.GetType().ToString() & "was encountered while inserting the data.")
                Console.WriteLine("Neither record was written to database.")
            End Try

            bdrSqlConexion.Close()
            'Fin Execute command
        Catch err4 As Exception
            bdlResult = False
            If bdlSqltransacc IsNot Nothing Then bdrSqlConexion.Close()
            MsgBox("Creando Comando Insert. " & Err.Description & " " & bdlStrcommand)
        End Try
        Return bdlResult

    End Function

#End Region

#Region " 'Insert functions From Array "
    ''' <summary>
    ''' This array version takes field names and values as parallel arrays instead of
    ''' comma-terminated strings. The value array may hold typed objects rather than text, and no
    ''' date handling is done here, so dates are bound as given.
    ''' </summary>
    Function InsertDataToTablesFromArrayDirect(ByVal bdrArrayStrCamposInsertar() As String, ByVal bdrObjectDataToInsertar() As Object, ByVal bdrNombreTabla As String, ByVal bdrdsDataSet As DataSet, ByVal bdrSqlConexion As SqlConnection)
        Dim bdlResult As Boolean = False
        Dim bdlStrcommand As String = ""
        Dim bdlContador As Integer = 0
        Dim bdlCadena_campos As String = ""
        Dim bdlCadena_parameter_campos As String = ""
        Dim bdlNombreCampo As String = ""
        Dim bdlcoltype As New System.Object
        Dim bdlstrcoltype As String = ""
        bdlStrcommand = "Insert into " & bdrNombreTabla.Trim & " ("
        'Capturando Conditions
        bdlContador = 0
        ' The loop stops at GetUpperBound(0) - 1, so the last element is never used. For example,
        ' an array of three names with upper bound 2 yields only the first two columns, so callers
        ' must append one extra element.
        For bdlContador = 0 To (bdrArrayStrCamposInsertar.GetUpperBound(0) - 1)
            bdlCadena_campos = bdlCadena_campos & bdrArrayStrCamposInsertar(bdlContador) & ","
            bdlCadena_parameter_campos = bdlCadena_parameter_campos & "@" & bdrArrayStrCamposInsertar(bdlContador) & ","
        Next
        If Right(bdlCadena_campos, 1) = "," Then
            bdlCadena_campos = Left(bdlCadena_campos, Len(bdlCadena_campos) - 1)
        End If
        If Right(bdlCadena_parameter_campos, 1) = "," Then
            bdlCadena_parameter_campos = Left(bdlCadena_parameter_campos, Len(bdlCadena_parameter_campos) - 1)
        End If
        bdlCadena_campos = bdlCadena_campos & " )"
        bdlCadena_parameter_campos = bdlCadena_parameter_campos & " )"
        bdlStrcommand = bdlStrcommand & bdlCadena_campos & " Values ( " & bdlCadena_parameter_campos
        'Fin de capturar Conditions
        'Create Connection Command
        Dim bdlSqltransacc As SqlClient.SqlTransaction
        ' Open, BeginTransaction and any failure while building the command are all caught by the
        ' outer Catch, which reports the SQL text and returns False.
        Try
            bdrSqlConexion.Open()
            bdlSqltransacc = bdrSqlConexion.BeginTransaction(IsolationLevel.ReadCommitted)
            Dim bdlSqlcmmd As New SqlCommand(bdlStrcommand, bdrSqlConexion, bdlSqltransacc)
            bdlSqlcmmd.CommandType = CommandType.Text
            'End Create Connection Command
            'Create DataSet - Find field Type
            Dim bdlDataset As New DataSet
            bdlDataset = bdrdsDataSet
            Dim bdlCampo As New DataColumn
            'end create DataSet
            'Setting values for Parameters
            bdlContador = 0
            ' The upper bound comes from the value array, and names are read at the same index.
            ' The name array must therefore be at least as long as the value array, or the lookup
            ' goes out of range and the outer Catch ends the insert.
            For bdlContador = 0 To (bdrObjectDataToInsertar.GetUpperBound(0) - 1)
                bdlNombreCampo = bdrArrayStrCamposInsertar(bdlContador)
                'Finding Column Type of the field we are going to put the value in
                Try
                    For Each bdlCampo In bdlDataset.Tables(bdrNombreTabla.Trim).Columns
                        If bdlCampo.ToString.Trim.ToUpper = bdlNombreCampo.Trim.ToUpper Then
                            bdlcoltype = bdlCampo.DataType
                            bdlstrcoltype = bdlCampo.DataType.ToString
                        End If
                    Next
                Catch Bderror1 As Exception
                    MsgBox("Finding Field Type. " & Err.Description & " " & bdlNombreCampo & " " & bdlstrcoltype)
                End Try


                'End of Finding Column Type

                'Create Parameter
                Try
                    bdlNombreCampo = "@" & bdlNombreCampo
                    bdlSqlcmmd.Parameters.Add(New SqlParameter(bdlNombreCampo, bdlcoltype))
                Catch err6 As Exception
                    MsgBox("Creating Parameters for insert. " & Err.Description & " " & bdlNombreCampo & " " & bdlcoltype)
                End Try
                'End Create Parameter
                'Setting Values for Parameters
                Try
                    If bdlstrcoltype.ToUpper = "SYSTEM.STRING" Then
                        ' InStr receives the value as an Object, and a non-text value is converted
                        ' to a string for the test. A value that cannot be converted triggers the
                        ' catch below and keeps the parameter's earlier Value.
                        If InStr(bdrObjectDataToInsertar(bdlContador), "«", CompareMethod.Text) > 0 Then
                            bdlSqlcmmd.Parameters(bdlNombreCampo).Value = RetornarComaDatosCampos(bdrObjectDataToInsertar(bdlContador))
                        Else
                            bdlSqlcmmd.Parameters(bdlNombreCampo).Value = bdrObjectDataToInsertar(bdlContador)
                        End If
                    Else
                        bdlSqlcmmd.Parameters(bdlNombreCampo).Value = bdrObjectDataToInsertar(bdlContador)
                    End If
                Catch err7 As Exception
                    MsgBox("Setting value for parameters. " & Err.Description & " " & bdlNombreCampo)
                End Try
                'End Setting Values for Parameters
            Next
            'End Setting values for Parameters
            'Execute command
            Try
                ' As in the string version, True is set first and reset to False if execution or
                ' commit fails.
                bdlResult = True
                bdlSqlcmmd.ExecuteNonQuery()
                bdlSqltransacc.Commit()
            Catch ex As Exception
                bdlResult = False
                Try
                    bdlSqltransacc.Rollback()
                Catch ex2 As SqlException
                    If bdlSqltransacc.Connection IsNot Nothing Then
                        Console.WriteLine("An exception of type " + ex2.GetType().ToString() + " was encountered while attempting to roll back the transaction.")
                    End If

                End Try
                Console.WriteLine("An exception of type " + ex.GetType().ToString() & "was encountered while inserting the data.")
                Console.WriteLine("Neither record was written to database.")
            End Try

            bdrSqlConexion.Close()
            'Fin command
        Catch err4 As Exception
            bdlResult = False
            ' The transaction variable is declared without an initial value. It is Nothing on
            ' entry, so this check still closes the connection only after Open and
            ' BeginTransaction have both succeeded.
            If bdlSqltransacc IsNot Nothing Then bdrSqlConexion.Close()
            MsgBox("Creando Comando Insert. " & Err.Description & " " & bdlStrcommand)
        End Try
        Return bdlResult

    End Function

    ''' <summary>
    ''' This combines the array input of InsertDataToTablesFromArrayDirect with the stored procedure
    ''' call of InsertDataToTablesFromStringDirectSp. The names must match the procedure's
    ''' parameters without "@", and the last element of each array is not used.
    ''' </summary>
    Function InsertDataToTablesFromArrayDirectSp(ByVal bdrArrayStrCamposInsertar() As String, ByVal bdrObjectDataToInsertar() As Object, ByVal bdrNombreTabla As String, ByVal bdrdsDataSet As DataSet, ByVal bdrStoreProcName As String, ByVal bdrSqlConexion As SqlConnection)
        Dim bdlResult As Boolean = False
        Dim bdlStrcommand As String = ""
        Dim bdlContador As Integer = 0
        Dim bdlNombreCampo As String = ""
        Dim bdlcoltype As New System.Object
        Dim bdlstrcoltype As String = ""


        bdlStrcommand = bdrStoreProcName
        'Create Connection Command
        Dim bdlSqltransacc As SqlClient.SqlTransaction
        Try
            bdrSqlConexion.Open()
            bdlSqltransacc = bdrSqlConexion.BeginTransaction(IsolationLevel.ReadCommitted)
            Dim bdlSqlcmmd As New SqlCommand(bdlStrcommand, bdrSqlConexion, bdlSqltransacc)
            bdlSqlcmmd.CommandType = CommandType.StoredProcedure
            'End Create Connection Command
            'Create DataSet - Find field Type
            Dim bdlDataset As New DataSet
            bdlDataset = bdrdsDataSet
            Dim bdlCampo As New DataColumn
            'end create DataSet
            'Setting values for Parameters
            bdlContador = 0
            ' Binding follows the same rules as the direct array version: the loop bound comes
            ' from the value array, the column type comes from the DataSet table, and strings
            ' containing « go through RetornarComaDatosCampos.
            For bdlContador = 0 To (bdrObjectDataToInsertar.GetUpperBound(0) - 1)
                bdlNombreCampo = bdrArrayStrCamposInsertar(bdlContador)
                'Finding Column Type of the field we are going to put the value in
                Try
                    For Each bdlCampo In bdlDataset.Tables(bdrNombreTabla.Trim).Columns
                        If bdlCampo.ToString.Trim.ToUpper = bdlNombreCampo.Trim.ToUpper Then
                            bdlcoltype = bdlCampo.DataType
                            bdlstrcoltype = bdlCampo.DataType.ToString
                        End If
                    Next
                Catch Bderror1 As Exception
                    MsgBox("Finding Field Type. " & Err.Description & " " & bdlNombreCampo & " " & bdlstrcoltype)
                End Try


                'End of Finding Column Type

                'Create Parameter
                Try
                    bdlNombreCampo = "@" & bdlNombreCampo
                    bdlSqlcmmd.Parameters.Add(New SqlParameter(bdlNombreCampo, bdlcoltype))
                Catch err6 As Exception
                    MsgBox("Creating Parameters for insert. " & Err.Description & " " & bdlNombreCampo & " " & bdlcoltype)
                End Try
                'End Create Parameter
                'Setting Values for Parameters
                Try
                    If bdlstrcoltype.ToUpper = "SYSTEM.STRING" Then
                        If InStr(bdrObjectDataToInsertar(bdlContador), "«", CompareMethod.Text) > 0 Then
                            bdlSqlcmmd.Parameters(bdlNombreCampo).Value = RetornarComaDatosCampos(bdrObjectDataToInsertar(bdlContador))
                        Else
                            bdlSqlcmmd.Parameters(bdlNombreCampo).Value = bdrObjectDataToInsertar(bdlContador)
                        End If
                    Else
                        bdlSqlcmmd.Parameters(bdlNombreCampo).Value = bdrObjectDataToInsertar(bdlContador)
                    End If
                Catch err7 As Exception
                    MsgBox("Setting value for parameters. " & Err.Description & " " & bdlNombreCampo)
                End Try
                'End Setting Values for Parameters
            Next
            'End Setting values for Parameters
            'Execute command
            Try
                ' True is set before the call and reset to False if ExecuteNonQuery or Commit
                ' throws.
                bdlResult = True
                bdlSqlcmmd.ExecuteNonQuery()
                bdlSqltransacc.Commit()
            Catch ex As Exception
                bdlResult = False
                Try
                    bdlSqltransacc.Rollback()
                Catch ex2 As SqlException
                    If bdlSqltransacc.Connection IsNot Nothing Then
                        Console.WriteLine("An exception of type " + ex2.GetType().ToString() + " was encountered while attempting to roll back the transaction.")
                    End If

                End Try
                Console.WriteLine("An exception of type " + ex.GetType().ToString() & "was encountered while inserting the data.")
                Console.WriteLine("Neither record was written to database.")
            End Try
            ' The connection is closed on the normal path even when the insert failed and was
            ' rolled back, so the caller gets it back closed.
            bdrSqlConexion.Close()
            'Fin command
        Catch err4 As Exception
            bdlResult = False
            If bdlSqltransacc IsNot Nothing Then bdrSqlConexion.Close()
            ' The message includes the procedure name, because that is the command text in this
            ' version.
            MsgBox("Inserting data. " & Err.Description & " " & bdlStrcommand)
        End Try
        Return bdlResult

    End Function
#End Region

End Class
