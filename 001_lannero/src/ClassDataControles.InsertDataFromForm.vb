' Writes form or array data to SQL Server through ADO.NET. Each public method opens the caller's
' SqlConnection, starts a ReadCommitted transaction and builds a SqlCommand, which is either a
' named stored procedure or a generated INSERT text. It adds one parameter for each dataset column
' that has a value, then executes and commits, rolling back on failure. The DataSet passed in
' serves as a schema: its table's columns supply parameter names and types, while form values come
' from ModuloControl helpers called per column. Every method opens and closes the connection
' itself, so it must arrive closed, and caught errors are reported in message boxes or on the
' console and never rethrown.
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.Data.SqlTypes
Partial Public Class ClassDataControles

#Region ""

    ''' <summary>
    ''' Runs stored procedure bdrStoreProcName with one parameter per update field, followed by one
    ''' per key field. Each parameter is named '@' plus the field name and takes its value from the
    ''' same index of the matching value array. Parameter types come from columns of table
    ''' bdrNombreTabla in the dataset, matched by trimmed, case-insensitive name. Returns a boxed
    ''' Boolean that is True only when both ExecuteNonQuery and Commit succeed.
    ''' </summary>
    Public Function UpdateDataToTablesFromArrayDirectSp( _
              ByVal bdrArrayStrFieldsToUpdate() As String, _
              ByVal bdrArrayObjDataValueToUpdate() As Object, _
              ByVal bdrKeyFieldWhereTable() As String, _
              ByVal bdrKeyValueWhereTable() As Object, _
              ByVal bdrNombreTabla As String, _
              ByVal bdrdsDataSet As DataSet, _
              ByVal bdrStoreProcName As String, _
              ByVal bdrSqlConexion As SqlConnection) As Object

        Dim bdrEstadoGrabacionBoolean As Boolean = False
        Dim bdrStoreProcName2 As String = ""
        Dim bdrIndice As Integer = 0
        Dim BdrCampoLocalStr As String = ""
        Dim bdrValortemp As New Object
        ' These two type variables carry over between loop iterations. If a field name matches no
        ' column, its parameter gets the type found for the previous field, or a plain Object and
        ' an empty string for the first field.
        Dim bdrTipoDeDato As New Object
        Dim bdrTipoDeDatoStr As String = ""
        Dim bdrSqlTran As SqlClient.SqlTransaction
        Dim bdrSqlCmd As SqlClient.SqlCommand
        Dim bdrDsDatosLocal As DataSet
        Dim bdrDtColumnas As DataColumn
        Dim bdrMyExceptionLocal As Exception
        Dim bdrMyExceptionParam As Exception
        Dim bdrMyExceptionValue As Exception
        ' Lets the outer catch close the connection only when this method opened it. If Open
        ' itself throws, for example because the connection is already open, the connection is
        ' left as it was.
        Dim bdrConexionAbierta As Boolean = False

        Try
            'Se asigna el storepr a la variable para manejar en forma local

            bdrStoreProcName2 = bdrStoreProcName

            ' The connection must be closed on entry, since Open on an open SqlConnection throws
            ' and the method then returns False.
            bdrSqlConexion.Open()
            bdrConexionAbierta = True
            'se crea la transaccion  del comando

            bdrSqlTran = bdrSqlConexion.BeginTransaction(IsolationLevel.ReadCommitted)

            'Se crea el comando para el procedimiento

            bdrSqlCmd = New SqlClient.SqlCommand(bdrStoreProcName2, bdrSqlConexion, bdrSqlTran)

            'se le informa que es un stored proc.
            bdrSqlCmd.CommandType = CommandType.StoredProcedure

            'Se crea el data set 

            bdrDsDatosLocal = New DataSet

            ' The local variable now refers to the caller's DataSet itself. The loops below only
            ' read its column schema and change no data.
            bdrDsDatosLocal = bdrdsDataSet

            bdrDtColumnas = New DataColumn

            bdrIndice = 0
            'Se obtienen los nobres de los campos y el valor a asignar a la tabla 
            For bdrIndice = 0 To bdrArrayObjDataValueToUpdate.GetUpperBound(0) - 1
                'se asigna el nombre del campo a automatizar

                BdrCampoLocalStr = bdrArrayStrFieldsToUpdate(bdrIndice)
                Try
                    ' Scans every column instead of stopping at the first match, so the last
                    ' matching column decides the type. A table name missing from the dataset
                    ' makes Tables() return Nothing, and the resulting error lands in the catch
                    ' below.
                    For Each bdrDtColumnas In bdrDsDatosLocal.Tables(bdrNombreTabla.Trim).Columns

                        ' Example: field ' clientId ' matches column 'CLIENTID', because both
                        ' sides are trimmed and upper-cased before comparing.
                        If bdrDtColumnas.ToString.Trim.ToUpper = BdrCampoLocalStr.Trim.ToUpper Then
                            bdrTipoDeDato = bdrDtColumnas.DataType
                            bdrTipoDeDatoStr = bdrDtColumnas.DataType.ToString

                        End If

                    Next
                Catch bdrMyExceptionLocal
                    ' Err.Description holds the message of the exception just caught. Processing
                    ' then goes on to create the parameter for this same field.
                    MsgBox("Seteando Campos Parametros. " & Err.Description & " " & BdrCampoLocalStr & " " & bdrTipoDeDatoStr)
                End Try

                Try
                    ' From here BdrCampoLocalStr holds the '@'-prefixed parameter name. That name
                    ' is used both to add the parameter and to look it up again when setting its
                    ' value.
                    BdrCampoLocalStr = "@" & BdrCampoLocalStr

                    ' If Add fails, the lookup by this name in the value step below finds no
                    ' parameter, and that step's own catch reports it.
                    bdrSqlCmd.Parameters.Add(New SqlClient.SqlParameter(BdrCampoLocalStr, bdrTipoDeDato))

                Catch bdrMyExceptionParam
                    MsgBox("Creando Parametros. " & Err.Description & " " & BdrCampoLocalStr & " " & bdrTipoDeDato)
                End Try

                Try

                    ' Only columns typed System.String get the '«' check. The type name is
                    ' upper-cased before comparing, so the 'System.String' returned by
                    ' DataType.ToString matches.
                    If bdrTipoDeDatoStr.ToUpper = "SYSTEM.STRING" Then

                        ' InStr converts the value to text and returns the 1-based position of
                        ' '«', or 0 when it is absent. Any occurrence sends the value through
                        ' RetornarComaDatosCampos before assignment.
                        If InStr(bdrArrayObjDataValueToUpdate(bdrIndice), "«", CompareMethod.Text) > 0 Then

                            bdrSqlCmd.Parameters(BdrCampoLocalStr).Value = RetornarComaDatosCampos(bdrArrayObjDataValueToUpdate(bdrIndice))

                        Else

                            bdrSqlCmd.Parameters(BdrCampoLocalStr).Value = bdrArrayObjDataValueToUpdate(bdrIndice)

                        End If

                    Else

                        ' Non-string columns receive the array element as it stands, leaving any
                        ' conversion to the parameter.
                        bdrSqlCmd.Parameters(BdrCampoLocalStr).Value = bdrArrayObjDataValueToUpdate(bdrIndice)

                    End If



                Catch bdrMyExceptionValue
                    MsgBox("Seteando el Valor al Parametro. " & Err.Description & " " & BdrCampoLocalStr)
                End Try

            Next

            ' Key (where) fields go through the same three steps as the update fields, after them,
            ' and they share the same carried-over type variables.
            bdrIndice = 0

            'Se obtienen los nobres de los campos y el valor a asignar a la tabla 
            For bdrIndice = 0 To bdrKeyValueWhereTable.GetUpperBound(0) - 1
                BdrCampoLocalStr = bdrKeyFieldWhereTable(bdrIndice)
                Try

                    For Each bdrDtColumnas In bdrDsDatosLocal.Tables(bdrNombreTabla.Trim).Columns

                        If bdrDtColumnas.ToString.Trim.ToUpper = BdrCampoLocalStr.Trim.ToUpper Then
                            bdrTipoDeDato = bdrDtColumnas.DataType
                            bdrTipoDeDatoStr = bdrDtColumnas.DataType.ToString


                        End If

                    Next
                Catch bdrMyExceptionKey As Exception
                    MsgBox("Seteando Campos Parametros. " & Err.Description & " " & BdrCampoLocalStr & " " & bdrTipoDeDatoStr)
                End Try

                Try

                    BdrCampoLocalStr = "@" & BdrCampoLocalStr
                    bdrSqlCmd.Parameters.Add(New SqlClient.SqlParameter(BdrCampoLocalStr, bdrTipoDeDato))
                Catch bdrMyExceptionKeyParam As Exception
                    MsgBox("Creando Parametros. " & Err.Description & " " & BdrCampoLocalStr & " " & bdrTipoDeDato)
                End Try

                Try

                    If bdrTipoDeDatoStr.ToUpper = "SYSTEM.STRING" Then

                        ' The same '«' handling applies to key values of string columns.
                        If InStr(bdrKeyValueWhereTable(bdrIndice), "«", CompareMethod.Text) > 0 Then

                            bdrSqlCmd.Parameters(BdrCampoLocalStr).Value = RetornarComaDatosCampos(bdrKeyValueWhereTable(bdrIndice))

                        Else

                            bdrSqlCmd.Parameters(BdrCampoLocalStr).Value = bdrKeyValueWhereTable(bdrIndice)

                        End If

                    Else

                        bdrSqlCmd.Parameters(BdrCampoLocalStr).Value = bdrKeyValueWhereTable(bdrIndice)

                    End If


                Catch bdrMyExceptionKeyValue2 As Exception
                    MsgBox("Seteando el Valor al Parametro. " & Err.Description & " " & BdrCampoLocalStr)
                End Try

            Next

            Try
                ' The flag is raised before executing, so only an exception from ExecuteNonQuery
                ' or Commit turns it back to False.
                bdrEstadoGrabacionBoolean = True
                bdrSqlCmd.ExecuteNonQuery()
                ' Commit is reached only after the procedure has run without throwing. Otherwise
                ' the catch below rolls the whole call back.
                bdrSqlTran.Commit()
            Catch bdrMyException As Exception
                bdrEstadoGrabacionBoolean = False

                Try
                    ' Only a SqlException from Rollback is caught here. Any other exception goes
                    ' to the outer catch, which closes the connection and returns False.
                    bdrSqlTran.Rollback()
                Catch ex As SqlException
                    ' SqlTransaction.Connection becomes Nothing once the transaction is finished,
                    ' so this message is written only while it is still attached.
                    If Not bdrSqlTran.Connection Is Nothing Then

                        Console.WriteLine("An exception of type " + ex.GetType().ToString() + _
                                          " was encountered while attempting to roll back the transaction.")

                    End If
                End Try

                ' A failed execute is reported only on the console, not in a message box. The
                ' caller learns of it through the False result.
                Console.WriteLine("An exception of type " + bdrMyException.GetType().ToString() + _
                    "was encountered while inserting the data.")
                Console.WriteLine("Neither record was written to database.")

            End Try

            ' Reached after a commit or a handled rollback, since the inner catch does not
            ' rethrow.
            bdrSqlConexion.Close()

        Catch bdrMyException As Exception
            bdrEstadoGrabacionBoolean = False
            ' Open may have succeeded before the failure, for example in BeginTransaction, so the
            ' connection is closed here only in that case.
            If bdrConexionAbierta Then bdrSqlConexion.Close()
            MsgBox("Creando Comando Insert. " & Err.Description & " " & bdrStoreProcName2)
        End Try


        ' The Boolean is returned as Object, so callers must convert it before testing it.
        Return bdrEstadoGrabacionBoolean

    End Function

    ''' <summary>
    ''' Calls the stored procedure idtStoreProcName in a ReadCommitted transaction, with one
    ''' parameter per dataset column whose value from ModuloControl.AssignControlDataStoreProc is
    ''' not Nothing. Omitted columns send no parameter, so the procedure must give them defaults, or
    ''' the call fails and rolls back. Nothing is returned, and errors from Open, BeginTransaction
    ''' or the table lookup end in the outer catch, which shows them in a message box.
    ''' </summary>
    Public Sub InsertDataToTablesFromFormSP(ByVal idtFormulario As Windows.Forms.Form, _
                                          ByVal idtTabla As String, _
                                          ByVal idtdsDataSet As DataSet, _
                                          ByVal idtStoreProcName As String, _
                                          ByVal idtSqlConexion As SqlClient.SqlConnection)
        Dim idtNombreSTPString As String = ""
        Dim idtDataColumn As DataColumn
        Dim idtCampoTemp As String = ""

        Dim idtValor As Object

        Dim idtConexionAbierta As Boolean = False
        idtNombreSTPString = idtStoreProcName
        Try

            ' The connection must be closed on entry. Otherwise Open throws, and the outer catch
            ' shows the message without closing it.
            idtSqlConexion.Open()
            idtConexionAbierta = True
            'se crea la transaccion  del comando

            Dim idtSqlTrans As SqlClient.SqlTransaction = idtSqlConexion.BeginTransaction(IsolationLevel.ReadCommitted)

            'Se crea el comando para el procedimiento

            Dim idtSqlCmd As New SqlClient.SqlCommand(idtNombreSTPString, idtSqlConexion, idtSqlTrans)

            'se le informa que es un stored proc.

            idtSqlCmd.CommandType = CommandType.StoredProcedure


            ' Every column of the table is offered to the form helper. The column name with '@' is
            ' both the key passed to AssignControlDataStoreProc and the parameter name.
            For Each idtDataColumn In idtdsDataSet.Tables(idtTabla).Columns
                Try

                    idtCampoTemp = idtDataColumn.ToString()
                    idtCampoTemp = "@" & idtCampoTemp

                    Dim bdrTipoDeDato As Object
                    bdrTipoDeDato = idtDataColumn.DataType
                    idtDataColumn.DataType.ToString()


                    idtValor = ModuloControl.AssignControlDataStoreProc(idtFormulario, idtTabla, idtCampoTemp, idtStoreProcName)
                    If Not idtValor Is Nothing Then
                        ' The value is set right after Add, using the same name. A failure in
                        ' either step is caught per column, so the loop goes on with the next
                        ' column.
                        idtSqlCmd.Parameters.Add(New SqlClient.SqlParameter(idtCampoTemp, bdrTipoDeDato))
                        idtSqlCmd.Parameters(idtCampoTemp).Value = idtValor

                    End If

                Catch idtMyException As Exception
                    ' After this message the loop continues, and the procedure is still called
                    ' with whatever parameters were added.
                    MessageBox.Show(idtMyException.Message + ". While creating parameters. ")
                End Try
            Next

            Try

                idtSqlCmd.ExecuteNonQuery()
                idtSqlTrans.Commit()

            Catch idtMyException As Exception

                Try
                    ' Only a SqlException from Rollback is caught here. Any other exception
                    ' reaches the outer catch, which closes the connection and shows its message.
                    idtSqlTrans.Rollback()
                Catch ex As SqlException
                    If Not idtSqlTrans.Connection Is Nothing Then

                        Console.WriteLine("An exception of type " + ex.GetType().ToString() + _
                                          " was encountered while attempting to roll back the transaction.")

                    End If
                End Try

                Console.WriteLine("An exception of type " + idtMyException.GetType().ToString() + _
                    "was encountered while inserting the data.")
                Console.WriteLine("Neither record was written to database.")

            End Try

            ' Reached after either a commit or a handled rollback.
            idtSqlConexion.Close()


        Catch idtMyException As Exception
            If idtConexionAbierta Then idtSqlConexion.Close()
            MessageBox.Show(idtMyException.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Inserts one row into idtTabla with a parameterised INSERT built from the dataset table's
    ''' columns. It includes only the columns whose form control gives a value. Table and column
    ''' names go into the SQL text as they stand, so they must be valid identifiers. The insert runs
    ''' in a ReadCommitted transaction, failures are written to the console or shown in a message
    ''' box, and nothing is returned.
    ''' </summary>
    Public Sub InsertDataToTablesFromForm(ByVal idtFormulario As Windows.Forms.Form, _
                                          ByVal idtTabla As String, _
                                          ByVal idtdsDataSet As DataSet, _
                                          ByVal idtSqlConexion As SqlClient.SqlConnection)
        Dim idtNombreSTPString As String = ""
        Dim idtCamposQuery As String = ""
        Dim idtValoresQuery As String = ""
        Dim idtDataColumn As DataColumn
        Dim idtCampoTemp As String = ""
        Dim idtContador As Integer = 0

        ' The table name is trimmed and placed in the SQL text as it stands.
        idtNombreSTPString = "Insert into " & idtTabla.Trim & " ("

        Dim idtValor As Object
        Dim idtConexionAbierta As Boolean = False

        Try
            idtContador = 0

            ' First pass: builds the column list and matching placeholder list from the columns
            ' whose control gives a value.
            For Each idtDataColumn In idtdsDataSet.Tables(idtTabla).Columns

                idtCampoTemp = idtDataColumn.ToString



                ' The lookup key here is '@' plus the column name, the same key the parameter pass
                ' uses below. Both passes therefore select the same columns as long as the helper
                ' answers the same way each time.
                If Not ModuloControl.AsignarDatosControles(idtFormulario, idtTabla, "@" & idtCampoTemp) Is Nothing Then

                    idtCamposQuery = idtCamposQuery + idtCampoTemp
                    idtValoresQuery = idtValoresQuery + "@" & idtCampoTemp
                    ' idtContador counts every column, included or not, and never exceeds Count -
                    ' 1 here. This test therefore always passes, so a comma follows each included
                    ' column, and the last one is removed after the loop.
                    If idtContador < idtdsDataSet.Tables(idtTabla).Columns.Count Then
                        idtCamposQuery = idtCamposQuery + ","
                        idtValoresQuery = idtValoresQuery + ","

                    End If


                End If

                idtContador = idtContador + 1

            Next

            ' Example: columns Id, Name and Date, with values for Id and Date only. 'Id,Date,'
            ' becomes 'Id,Date', and the final text is 'Insert into T (Id,Date ) Values (
            ' @Id,@Date )'.
            If Microsoft.VisualBasic.Right$(idtCamposQuery, 1) = "," Then _
          idtCamposQuery = Microsoft.VisualBasic.Left$(idtCamposQuery, Microsoft.VisualBasic.Len(idtCamposQuery) - 1)

            If Microsoft.VisualBasic.Right$(idtValoresQuery, 1) = "," Then _
            idtValoresQuery = Microsoft.VisualBasic.Left$(idtValoresQuery, Microsoft.VisualBasic.Len(idtValoresQuery) - 1)

            ' If no column had a value, the text becomes 'Insert into T ( ) Values (  )'. The
            ' server rejects it at execute time, and the rollback path runs.
            idtCamposQuery = idtCamposQuery + " )"
            idtValoresQuery = idtValoresQuery + " )"
            idtNombreSTPString = idtNombreSTPString + idtCamposQuery + " Values ( " + idtValoresQuery
        Catch idtMyException As Exception
            ' After this message the method still goes on to execute whatever text was built so
            ' far.
            MessageBox.Show(idtMyException.Message)
        End Try

        Try


            idtSqlConexion.Open()
            idtConexionAbierta = True
            'se crea la transaccion  del comando

            Dim idtSqlTrans As SqlClient.SqlTransaction = idtSqlConexion.BeginTransaction(IsolationLevel.ReadCommitted)

            'Se crea el comando para el procedimiento

            Dim idtSqlCmd As New SqlClient.SqlCommand(idtNombreSTPString, idtSqlConexion, idtSqlTrans)

            ' The placeholders in the text are bound by name to the parameters added in the loop
            ' below.
            idtSqlCmd.CommandType = CommandType.Text


            ' Second pass: this must add a parameter for exactly the placeholders written in the
            ' first pass. A placeholder with no parameter makes the execute fail.
            For Each idtDataColumn In idtdsDataSet.Tables(idtTabla).Columns

                Try

                    idtCampoTemp = idtDataColumn.ToString()
                    idtCampoTemp = "@" & idtCampoTemp

                    Dim bdrTipoDeDato As Object
                    bdrTipoDeDato = idtDataColumn.DataType
                    idtDataColumn.DataType.ToString()


                    ' The helper is called again for the same column with the same '@' key, and
                    ' its answer becomes the parameter value.
                    idtValor = ModuloControl.AsignarDatosControles(idtFormulario, idtTabla, idtCampoTemp)

                    If Not idtValor Is Nothing Then
                        idtSqlCmd.Parameters.Add(New SqlClient.SqlParameter(idtCampoTemp, bdrTipoDeDato))
                        idtSqlCmd.Parameters(idtCampoTemp).Value = idtValor

                    End If

                Catch idtMyException As Exception
                    ' A failure for one column is shown and skipped. Its placeholder may then be
                    ' left unbound.
                    MessageBox.Show(idtMyException.Message + ". While creating parameters. ")
                End Try


            Next

            Try

                idtSqlCmd.ExecuteNonQuery()
                idtSqlTrans.Commit()
            Catch idtMyException As Exception

                Try
                    ' Only a SqlException from Rollback is caught here. Other exceptions go to the
                    ' outer catch, which closes the connection.
                    idtSqlTrans.Rollback()
                Catch ex As SqlException
                    If Not idtSqlTrans.Connection Is Nothing Then

                        Console.WriteLine("An exception of type " + ex.GetType().ToString() + _
                                          " was encountered while attempting to roll back the transaction.")

                    End If
                End Try

                Console.WriteLine("An exception of type " + idtMyException.GetType().ToString() + _
                    "was encountered while inserting the data.")
                Console.WriteLine("Neither record was written to database.")



            End Try

            ' Reached after a commit or a handled rollback.
            idtSqlConexion.Close()


        Catch idtMyException As Exception
            ' Open may have succeeded before the failure, so the connection is closed only in that
            ' case.
            If idtConexionAbierta Then idtSqlConexion.Close()
            MessageBox.Show(idtMyException.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Assembles the text of a CREATE PROCEDURE statement for an insert into idtTabla, using the
    ''' columns whose form control gives a value. It then inserts the row with the same two-pass
    ''' parameterised INSERT as InsertDataToTablesFromForm. Nothing is returned, and failures are
    ''' shown in message boxes or written to the console.
    ''' </summary>
    Public Sub InsertDataToTablesFromFormCreateSp(ByVal idtFormulario As Windows.Forms.Form, _
                                       ByVal idtTabla As String, _
                                       ByVal idtdsDataSet As DataSet, _
                                       ByVal idtSqlConexion As SqlClient.SqlConnection)
        Dim idtNombreSTPString As String = ""
        Dim idtCamposQuery As String = ""
        Dim idtValoresQuery As String = ""
        Dim idtDataColumn As DataColumn
        Dim idtCampoTemp As String = ""
        Dim idtContador As Integer = 0

        Dim idtValor As Object

        Dim idtNombreSpTemp As String = ""
        Dim idtConexionAbierta As Boolean = False

        Dim idtNombreCampoSP As String
        Dim idtTipoDeDato As Object
        Dim idtTipoDeDatoStr As String
        Dim idtTamanoCampo As Object

        Dim idtHdrSp As String = ""

        Dim idtBodySp As String = ""
        Dim idtEndSp As String = ""

        Dim idtDataType As Object
        ' Three parts of the procedure text grow in step: parameter declarations in idtHdrSp, the
        ' INSERT column list in idtBodySp and the placeholder list in idtEndSp.
        idtHdrSp = "CREATE procedure " & idtNombreSpTemp & "("


        idtBodySp = "Begin Insert Into " & idtTabla.Trim & "("

        idtEndSp = "values ("

        Try

            idtContador = 0

            For Each idtDataColumn In idtdsDataSet.Tables(idtTabla).Columns

                idtNombreCampoSP = idtDataColumn.ToString()
                idtDataType = idtDataColumn.DataType
                idtTipoDeDatoStr = idtDataColumn.DataType.ToString.Trim

                ' FindFieldSizeFromTable is called for every column, before the value check, with
                ' the caller's connection. Its result is written into the varchar(...) and
                ' Numeric(...) declarations.
                idtTamanoCampo = FindFieldSizeFromTable(idtNombreCampoSP, idtTabla, idtSqlConexion)
                'Solo se agrega el campo si tiene datos
                '--------------------------------------
                idtTipoDeDato = ModuloControl.AsignarDatosControles(idtFormulario, idtTabla, idtNombreCampoSP)
                If Not idtTipoDeDato Is Nothing Then
                    idtBodySp = idtBodySp & idtNombreCampoSP
                    idtEndSp = idtEndSp & "@" & idtNombreCampoSP

                    ' Maps .NET type names to SQL Server types: String to varchar(size), Decimal
                    ' to Numeric(size), Int16/Int32/Int64 to smallint/int/bigint, Byte to tinyint,
                    ' Double to float, Single to real and Boolean to bit. A type with no matching
                    ' case adds no declaration, yet the column still enters the body and
                    ' placeholder lists.
                    Select Case idtTipoDeDatoStr
                        Case "SYSTEM.DATETIME"
                            idtHdrSp = idtHdrSp & "@" & idtNombreCampoSP & " " & "datetime"

                        Case "SYSTEM.STRING"
                            idtHdrSp = idtHdrSp & "@" & idtNombreCampoSP & " " & "varchar (" & idtTamanoCampo & ")"

                        Case "SYSTEM.DECIMAL"
                            idtHdrSp = idtHdrSp & "@" & idtNombreCampoSP & " " & "Numeric (" & idtTamanoCampo & ")"

                        Case "SYSTEM.INT16"
                            idtHdrSp = idtHdrSp & "@" & idtNombreCampoSP & " " & "smallint"

                        Case "SYSTEM.INT32"
                            idtHdrSp = idtHdrSp & "@" & idtNombreCampoSP & " " & "int"

                        Case "SYSTEM.INT64"
                            idtHdrSp = idtHdrSp & "@" & idtNombreCampoSP & " " & "bigint"

                        Case "SYSTEM.BYTE"
                            idtHdrSp = idtHdrSp & "@" & idtNombreCampoSP & " " & "tinyint"

                        Case "SYSTEM.DOUBLE"
                            idtHdrSp = idtHdrSp & "@" & idtNombreCampoSP & " " & "float"

                        Case "SYSTEM.SINGLE"
                            idtHdrSp = idtHdrSp & "@" & idtNombreCampoSP & " " & "real"

                        Case "SYSTEM.BOOLEAN"
                            idtHdrSp = idtHdrSp & "@" & idtNombreCampoSP & " " & "bit"
                    End Select

                    ' As in InsertDataToTablesFromForm, idtContador stays below Count, so each
                    ' included column adds a comma to all three parts.
                    If idtContador < idtdsDataSet.Tables(idtTabla).Columns.Count Then
                        idtHdrSp = idtHdrSp + ","
                        idtBodySp = idtBodySp + ","
                        idtEndSp = idtEndSp + ","
                    End If

                End If
                idtContador = idtContador + 1

            Next



            ' Each part loses its final comma, if it has one, before the closing text is added.
            If Microsoft.VisualBasic.Right$(idtHdrSp, 1) = "," Then _
          idtHdrSp = Microsoft.VisualBasic.Left$(idtHdrSp, Microsoft.VisualBasic.Len(idtHdrSp) - 1)

            If Microsoft.VisualBasic.Right$(idtBodySp, 1) = "," Then _
            idtBodySp = Microsoft.VisualBasic.Left$(idtBodySp, Microsoft.VisualBasic.Len(idtBodySp) - 1)

            If Microsoft.VisualBasic.Right$(idtEndSp, 1) = "," Then _
            idtEndSp = Microsoft.VisualBasic.Left$(idtEndSp, Microsoft.VisualBasic.Len(idtEndSp) - 1)


            ' The header closes its parameter list and puts 'as' on its own line, ready for the
            ' body to follow.
            idtHdrSp = idtHdrSp + " )" + vbCrLf + "as " + vbCrLf
            idtBodySp = idtBodySp + " )" + vbCrLf
            idtEndSp = ") end;"


            ' The parts are joined in header, body, end order.
            Dim bdrNombreStoreProcedure As String = idtHdrSp & idtBodySp & idtEndSp


        Catch idtMyException As Exception
            ' After this message the method still goes on to build and run the INSERT.
            MessageBox.Show(idtMyException.Message)
        End Try


        ' From here the method builds the same INSERT as InsertDataToTablesFromForm with the same
        ' '@'-prefixed key, so the same comma and trimming rules apply.
        idtNombreSTPString = "Insert into " & idtTabla.Trim & " ("


        Try
            idtContador = 0

            For Each idtDataColumn In idtdsDataSet.Tables(idtTabla).Columns

                idtCampoTemp = idtDataColumn.ToString

                'Solo se agrega el campo si tiene datos
                '--------------------------------------

                If Not ModuloControl.AsignarDatosControles(idtFormulario, idtTabla, "@" & idtCampoTemp) Is Nothing Then

                    idtCamposQuery = idtCamposQuery + idtCampoTemp
                    idtValoresQuery = idtValoresQuery + "@" & idtCampoTemp
                    If idtContador < idtdsDataSet.Tables(idtTabla).Columns.Count Then
                        idtCamposQuery = idtCamposQuery + ","
                        idtValoresQuery = idtValoresQuery + ","

                    End If


                End If

                idtContador = idtContador + 1

            Next
            If Microsoft.VisualBasic.Right$(idtCamposQuery, 1) = "," Then _
          idtCamposQuery = Microsoft.VisualBasic.Left$(idtCamposQuery, Microsoft.VisualBasic.Len(idtCamposQuery) - 1)

            If Microsoft.VisualBasic.Right$(idtValoresQuery, 1) = "," Then _
            idtValoresQuery = Microsoft.VisualBasic.Left$(idtValoresQuery, Microsoft.VisualBasic.Len(idtValoresQuery) - 1)

            ' If no column had a value, the text ends as 'Insert into T ( ) Values (  )' and fails
            ' at execute.
            idtCamposQuery = idtCamposQuery + " )"
            idtValoresQuery = idtValoresQuery + " )"
            idtNombreSTPString = idtNombreSTPString + idtCamposQuery + " Values ( " + idtValoresQuery
        Catch idtMyException As Exception
            MessageBox.Show(idtMyException.Message)
        End Try




        Try


            ' The connection must be closed on entry. Otherwise Open throws, and the outer catch
            ' shows the message.
            idtSqlConexion.Open()
            idtConexionAbierta = True
            'se crea la transaccion  del comando

            Dim idtSqlTrans As SqlClient.SqlTransaction = idtSqlConexion.BeginTransaction(IsolationLevel.ReadCommitted)

            'Se crea el comando para el procedimiento

            Dim idtSqlCmd As New SqlClient.SqlCommand(idtNombreSTPString, idtSqlConexion, idtSqlTrans)

            idtSqlCmd.CommandType = CommandType.Text


            ' This pass must bind every placeholder written above. A column that fails here leaves
            ' its placeholder unbound, and the execute then fails.
            For Each idtDataColumn In idtdsDataSet.Tables(idtTabla).Columns

                Try

                    idtCampoTemp = idtDataColumn.ToString()
                    idtCampoTemp = "@" & idtCampoTemp

                    Dim bdrTipoDeDato As Object
                    bdrTipoDeDato = idtDataColumn.DataType
                    idtDataColumn.DataType.ToString()


                    idtValor = ModuloControl.AsignarDatosControles(idtFormulario, idtTabla, idtCampoTemp)

                    If Not idtValor Is Nothing Then
                        idtSqlCmd.Parameters.Add(New SqlClient.SqlParameter(idtCampoTemp, bdrTipoDeDato))
                        idtSqlCmd.Parameters(idtCampoTemp).Value = idtValor

                    End If

                Catch idtMyException As Exception
                    MessageBox.Show(idtMyException.Message + ". While creating parameters. ")
                End Try


            Next

            Try

                idtSqlCmd.ExecuteNonQuery()
                ' Commit runs only after the INSERT succeeds. Otherwise the catch rolls back.
                idtSqlTrans.Commit()
            Catch idtMyException As Exception

                Try
                    ' Only a SqlException from Rollback is caught here. Other exceptions reach the
                    ' outer catch.
                    idtSqlTrans.Rollback()
                Catch ex As SqlException
                    If Not idtSqlTrans.Connection Is Nothing Then

                        Console.WriteLine("An exception of type " + ex.GetType().ToString() + _
                                          " was encountered while attempting to roll back the transaction.")

                    End If
                End Try

                Console.WriteLine("An exception of type " + idtMyException.GetType().ToString() + _
                    "was encountered while inserting the data.")
                Console.WriteLine("Neither record was written to database.")

            End Try

            ' Reached after a commit or a handled rollback.
            idtSqlConexion.Close()


        Catch idtMyException As Exception
            ' The connection is closed only if this method opened it before the failure.
            If idtConexionAbierta Then idtSqlConexion.Close()
            MessageBox.Show(idtMyException.Message)
        End Try
    End Sub
#End Region

End Class
