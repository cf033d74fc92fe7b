' Deletes rows from a SQL Server table, either with a generated parameterized Delete statement or
' through a named stored procedure, and inserts one row built from a form's controls. Key columns
' arrive either as one name or as a comma-terminated list. The form-driven methods map each name
' through AsignarKeyTabla and read values with AsignarDatosControles. The StringDirect variants
' take the values as a parallel comma-terminated string. Each delete fills a DataTable for
' idtTabla with LlenarDataTables for the parameter type lookups, opens the passed connection, runs
' in a ReadCommitted transaction, and closes the connection before returning or rethrowing.
Option Strict Off
Imports System.Data.SqlClient


Partial Public Class ClassDataControles

  ''' <summary>
  ''' Deletes from idtTabla the rows whose key columns equal the values currently shown on
  ''' idtFormulario. idtKeyTabla is either one key name or a list where every name is followed by a
  ''' comma, such as "Codigo,Linea,". Only whether the trimmed text ends in a comma decides which
  ''' shape is used. The connection must be closed on entry, because the method opens it itself and
  ''' closes it on both success and failure.
  ''' </summary>
  Public Sub DeleteTableRecordinFromForm(ByVal idtFormulario As System.Windows.Forms.Form, _
                                   ByVal idtTabla As String, _
                                   ByVal idtKeyTabla As String, _
                                   ByVal idtSqlConexion As SqlConnection)

    Dim strInsert As String = ""
    Dim strFieldListValues As String = ""
    Dim strKeyField As String = ""
    Dim strSql As String = ""
    ' Each array holds up to 101 key names (indices 0 to 100). arrCamposNew keeps the names
    ' returned by AsignarKeyTabla, which serve as both column names and parameter names.
    Dim arrCampos(100) As String
    Dim arrCamposNew(100) As String
    Dim intIndiceBusqueda As Integer = 0
    Dim strCampos As String = ""
    Dim strLetter As Char

    Dim SqlCmdInsert As SqlCommand
    Dim adpCmdDelete As SqlDataAdapter

    Dim FieldDataType As Object
    Dim FieldDataValue As Object

    '-----------

    Dim tblTable As DataTable
    tblTable = New DataTable

    ' tblTable is filled before the connection is opened below, and it is read later only by
    ' FindFieldDataTypeFromTable when each parameter is created.
    LlenarDataTables(tblTable, idtTabla, idtSqlConexion)



    strInsert = "Delete From " & idtTabla
    adpCmdDelete = New SqlDataAdapter(strSql, idtSqlConexion)

    intIndiceBusqueda = 0
    strCampos = ""

    ' A name is stored only when a comma is met, so any text after the last comma would be
    ' dropped; that is why the list form needs the trailing comma.
    If Strings.Right(idtKeyTabla.ToString.Trim, 1) = "," Then

      strInsert &= strFieldListValues & " Where "

      For Each strLetter In idtKeyTabla.ToString.Trim()


        If strLetter.ToString = "," Then
          arrCampos(intIndiceBusqueda) = strCampos
          arrCamposNew(intIndiceBusqueda) = AsignarKeyTabla(idtFormulario, arrCampos(intIndiceBusqueda))
          ' With "Codigo,Linea," and both names mapped unchanged, this builds "Delete From T Where
          ' Codigo = @Codigo and Linea = @Linea and ". intIndiceBusqueda ends at 2, which is also
          ' the parameter count used later.
          strInsert &= arrCamposNew(intIndiceBusqueda) & " = " & "@" & arrCamposNew(intIndiceBusqueda) & " and "
          intIndiceBusqueda = intIndiceBusqueda + 1
          strCampos = ""
        Else
          strCampos &= strLetter
        End If

      Next

      ' Trimming removes the final space so the text ends in "and"; cutting three characters and
      ' appending ";" then gives "... Linea = @Linea;".
      If Strings.Right(strInsert.Trim, 3) = "and" Then
        strInsert = Strings.Left(strInsert.Trim, Strings.Len(strInsert.Trim) - 3)
      End If

      strInsert = strInsert.Trim & ";"

    Else

      ' Single key: the mapped name is used for both the column and the parameter, e.g. "Delete
      ' From T Where Codigo = @Codigo;".
      strKeyField = AsignarKeyTabla(idtFormulario, idtKeyTabla)
      strInsert &= strFieldListValues & " Where " & strKeyField & " = " & "@" & strKeyField & ";"

    End If


    Try

      ' Open throws if the connection is already open. That error reaches the outer Catch, which
      ' closes the connection and rethrows.
      idtSqlConexion.Open()

      Dim SqlTransaction As SqlTransaction
      SqlTransaction = idtSqlConexion.BeginTransaction(IsolationLevel.ReadCommitted)

      SqlCmdInsert = New SqlCommand(strInsert, idtSqlConexion, SqlTransaction)
      SqlCmdInsert.CommandType = CommandType.Text

      ' This repeats the earlier test, so the parameters added here match the placeholders written
      ' into the Where clause one-to-one and in the same order.
      If Strings.Right(idtKeyTabla.ToString.Trim, 1) = "," Then

        For intIndiceParametro As Integer = 0 To intIndiceBusqueda - 1

          FieldDataType = FindFieldDataTypeFromTable(tblTable, arrCamposNew(intIndiceParametro))
          ' The value comes from the form control matched to "@name", and the parameter name must
          ' equal the placeholder text exactly, including the mapped name.
          FieldDataValue = AsignarDatosControles(idtFormulario, idtTabla, "@" & arrCamposNew(intIndiceParametro))

          SqlCmdInsert.Parameters.Add(New SqlParameter("@" & arrCamposNew(intIndiceParametro), FieldDataType))
          SqlCmdInsert.Parameters("@" & arrCamposNew(intIndiceParametro)).Value = FieldDataValue

        Next

      Else

        FieldDataType = FindFieldDataTypeFromTable(tblTable, strKeyField)
        FieldDataValue = AsignarDatosControles(idtFormulario, idtTabla, "@" & strKeyField)

        SqlCmdInsert.Parameters.Add(New SqlParameter("@" & strKeyField, FieldDataType))
        SqlCmdInsert.Parameters("@" & strKeyField).Value = FieldDataValue

      End If

      ' Errors are written to the console and then rethrown, so the caller can tell that the row
      ' was not deleted.
      Try

        ' Commit runs only after ExecuteNonQuery succeeds; if either call throws, the Catch below
        ' rolls the transaction back.
        SqlCmdInsert.ExecuteNonQuery()
        SqlTransaction.Commit()

      Catch ex As Exception

        Try

          ' Only a SqlException from Rollback is caught here. Any other exception type leaves this
          ' block directly and reaches the outer Catch in place of the original error.
          SqlTransaction.Rollback()

        Catch ex2 As SqlException

          If SqlTransaction.Connection IsNot Nothing Then

            Console.WriteLine("An exception of type " & ex2.GetType().ToString & " was encountered while attempting to roll back the transaction.")

          End If

        End Try

        Console.WriteLine("An exception of type " & ex.GetType().ToString() & "was encountered while inserting the data.")
        Console.WriteLine("Neither record was written to database.")
        ' Throw without an argument rethrows the original exception with its stack trace; the
        ' outer Catch then closes the connection and throws it again.
        Throw

      End Try

      idtSqlConexion.Close()

    Catch ex As Exception

      ' This is reached for failures while opening, building parameters or executing. The
      ' connection is closed here because the success-path Close was skipped.
      Console.WriteLine("An exception of type " & ex.GetType().ToString() & " was encountered while attempting to create parameters for the transaction.")
      idtSqlConexion.Close()
      Throw

    End Try


  End Sub

  ''' <summary>
  ''' Uses the same key parsing as DeleteTableRecordinFromForm, but the delete is carried out by the
  ''' stored procedure idtStoreProcName. The procedure receives one parameter per key, named "@"
  ''' plus the mapped key name.
  ''' </summary>
  Public Sub DeleteTableRecordFromFormSp(ByVal idtFormulario As System.Windows.Forms.Form, _
                                   ByVal idtTabla As String, _
                                   ByVal idtKeyTabla As String, _
                                   ByVal idtStoreProcName As String, _
                                   ByVal idtSqlConexion As SqlConnection)

    Dim strInsert As String = ""
    Dim strFieldListValues As String = ""
    Dim strKeyField As String = ""
    Dim strSql As String = ""
    Dim arrCampos(100) As String
    Dim arrCamposNew(100) As String
    Dim intIndiceBusqueda As Integer = 0
    Dim strCampos As String = ""
    Dim strLetter As Char

    Dim SqlCmdInsert As SqlCommand
    Dim adpCmdDelete As SqlDataAdapter

    Dim FieldDataType As Object
    Dim FieldDataValue As Object

    '-----------


    Dim tblTable As DataTable
    tblTable = New DataTable

    LlenarDataTables(tblTable, idtTabla, idtSqlConexion)

    adpCmdDelete = New SqlDataAdapter(strSql, idtSqlConexion)

    intIndiceBusqueda = 0
    strCampos = ""

    If Strings.Right(idtKeyTabla.ToString.Trim, 1) = "," Then

      strInsert &= strFieldListValues & " Where "

      For Each strLetter In idtKeyTabla.ToString.Trim()
        If strLetter.ToString = "," Then
          arrCampos(intIndiceBusqueda) = strCampos
          ' No Where clause is assembled per name here; the final count in intIndiceBusqueda
          ' decides how many parameters are added.
          arrCamposNew(intIndiceBusqueda) = AsignarKeyTabla(idtFormulario, arrCampos(intIndiceBusqueda))
          intIndiceBusqueda = intIndiceBusqueda + 1
          strCampos = ""
        Else
          strCampos &= strLetter
        End If
      Next

    Else

      strKeyField = AsignarKeyTabla(idtFormulario, idtKeyTabla)

    End If

    Try

      ' The command text becomes just the procedure name, replacing the Where text begun above.
      ' The procedure's parameter names must match "@" plus each mapped key name, or execution
      ' fails and is rolled back.
      strInsert = idtStoreProcName

      idtSqlConexion.Open()

      Dim SqlTransaction As SqlTransaction
      SqlTransaction = idtSqlConexion.BeginTransaction(IsolationLevel.ReadCommitted)

      SqlCmdInsert = New SqlCommand(strInsert, idtSqlConexion, SqlTransaction)
      ' With StoredProcedure, the provider calls idtStoreProcName with the collected parameters
      ' instead of treating the command text as SQL.
      SqlCmdInsert.CommandType = CommandType.StoredProcedure

      If Strings.Right(idtKeyTabla.ToString.Trim, 1) = "," Then

        For intIndiceParametro As Integer = 0 To intIndiceBusqueda - 1

          FieldDataType = FindFieldDataTypeFromTable(tblTable, arrCamposNew(intIndiceParametro))
          FieldDataValue = AsignarDatosControles(idtFormulario, idtTabla, "@" & arrCamposNew(intIndiceParametro))

          SqlCmdInsert.Parameters.Add(New SqlParameter("@" & arrCamposNew(intIndiceParametro), FieldDataType))
          SqlCmdInsert.Parameters("@" & arrCamposNew(intIndiceParametro)).Value = FieldDataValue

        Next

      Else

        FieldDataType = FindFieldDataTypeFromTable(tblTable, strKeyField)
        FieldDataValue = AsignarDatosControles(idtFormulario, idtTabla, "@" & strKeyField)

        SqlCmdInsert.Parameters.Add(New SqlParameter("@" & strKeyField, FieldDataType))
        SqlCmdInsert.Parameters("@" & strKeyField).Value = FieldDataValue

      End If

      Try

        ' Failure handling matches the Text variant: rollback, console message, rethrow, and then
        ' the outer Catch closes the connection.
        SqlCmdInsert.ExecuteNonQuery()
        SqlTransaction.Commit()

      Catch ex As Exception

        Try

          SqlTransaction.Rollback()

        Catch ex2 As SqlException

          If SqlTransaction.Connection IsNot Nothing Then

            Console.WriteLine("An exception of type " & ex2.GetType().ToString & " was encountered while attempting to roll back the transaction.")

          End If

        End Try

        Console.WriteLine("An exception of type " & ex.GetType().ToString() & "was encountered while inserting the data.")
        Console.WriteLine("Neither record was written to database.")
        Throw

      End Try

      idtSqlConexion.Close()


    Catch ex As Exception

      Console.WriteLine("An exception of type " & ex.GetType().ToString() & " was encountered while attempting to create parameters for the transaction.")
      idtSqlConexion.Close()
      Throw

    End Try


  End Sub

  ''' <summary>
  ''' Deletes rows whose key columns equal values passed as text instead of read from a form.
  ''' idtIndiceBusqueda names the columns and idtArgumentoBusqueda holds the values; both are single
  ''' items or comma-terminated lists paired by position. Column names are used as given, without
  ''' AsignarKeyTabla.
  ''' </summary>
  Public Sub DeleteTableRecordStringDirect(ByVal idtIndiceBusqueda As String, _
                                           ByVal idtArgumentoBusqueda As String, _
                                           ByVal idtTabla As String, _
                                           ByVal idtSqlConexion As SqlConnection)


    Dim strInsert As String = ""
    Dim strSql As String = ""
    Dim arrCampos(100) As String
    Dim arrCamposNew(100) As String
    Dim intIndiceBusqueda As Integer = 0
    Dim strCampos As String = ""
    Dim strLetter As Char

    Dim SqlCmdInsert As SqlCommand
    Dim adpCmdDelete As SqlDataAdapter


    Dim FieldDataType As Object


    Dim tblTable As DataTable
    tblTable = New DataTable

    LlenarDataTables(tblTable, idtTabla, idtSqlConexion)

    strSql = "select * from " & idtTabla
    strInsert = "Delete From " & idtTabla
    adpCmdDelete = New SqlDataAdapter(strSql, idtSqlConexion)

    Try

      ' Values are split into arrCampos without trimming, so a space after a comma becomes part of
      ' the next value. A value list with no trailing comma leaves arrCampos empty.
      If Strings.Right(idtArgumentoBusqueda.ToString.Trim, 1) = "," Then

        intIndiceBusqueda = 0
        strCampos = ""

        For Each strLetter In idtArgumentoBusqueda.ToString()
          If strLetter.ToString = "," Then
            arrCampos(intIndiceBusqueda) = strCampos
            intIndiceBusqueda = intIndiceBusqueda + 1
            strCampos = ""
          Else
            strCampos &= strLetter
          End If
        Next

      End If

      ' The counter is reset so that, after the column loop, it equals the number of column names,
      ' which drives the parameter loop. Values beyond that count are ignored.
      intIndiceBusqueda = 0
      strCampos = ""

      If Strings.Right(idtIndiceBusqueda.ToString.Trim, 1) = "," Then

        strInsert = strInsert & " Where "

        For Each strLetter In idtIndiceBusqueda.ToString()
          If strLetter.ToString = "," Then
            arrCamposNew(intIndiceBusqueda) = Trim(strCampos)
            ' For columns "Codigo, Linea," and values "A1,3,", this yields "Delete From T Where
            ' Codigo = @Codigo and Linea = @Linea and " before the trailing "and" is cut; "A1" and
            ' "3" become the values.
            strInsert = strInsert & arrCamposNew(intIndiceBusqueda) & " = " & "@" & arrCamposNew(intIndiceBusqueda) & " and "
            intIndiceBusqueda = intIndiceBusqueda + 1
            strCampos = ""
          Else
            strCampos &= strLetter
          End If
        Next

        If Strings.Right(strInsert.Trim, 3) = "and" Then
          strInsert = Strings.Left(strInsert.Trim, Strings.Len(strInsert.Trim) - 3)
        End If

        strInsert = strInsert.Trim & ";"

      Else

        ' Single column: the whole trimmed value string becomes the only parameter value, e.g.
        ' Codigo with "A1".
        strInsert = strInsert & " Where " & idtIndiceBusqueda.Trim & " = " & "@" & idtIndiceBusqueda.Trim & ";"

      End If

    Catch ex As Exception

      ' Parsing errors, such as a list longer than 101 items, are only shown to the user.
      ' Execution then continues with whatever statement text was built so far.
      MessageBox.Show(ex.Message)

    End Try

    Try

      idtSqlConexion.Open()

      Dim SqlTransaction As SqlTransaction
      SqlTransaction = idtSqlConexion.BeginTransaction(IsolationLevel.ReadCommitted)
      SqlCmdInsert = New SqlCommand(strInsert, idtSqlConexion, SqlTransaction)


      If Strings.Right(idtIndiceBusqueda.Trim, 1) = "," Then

        For intIndiceParametro As Integer = 0 To intIndiceBusqueda - 1

          ' BuscarTipoDatosCampos looks the column up in tblTable. The values assigned are the
          ' strings split from idtArgumentoBusqueda, paired with columns by position.
          FieldDataType = BuscarTipoDatosCampos(tblTable, arrCamposNew(intIndiceParametro))

          SqlCmdInsert.Parameters.Add(New SqlParameter("@" & Trim(arrCamposNew(intIndiceParametro)), FieldDataType))
          SqlCmdInsert.Parameters("@" & arrCamposNew(intIndiceParametro)).Value = arrCampos(intIndiceParametro)

        Next

      Else

        FieldDataType = BuscarTipoDatosCampos(tblTable, idtIndiceBusqueda.Trim)

        SqlCmdInsert.Parameters.Add(New SqlParameter("@" & idtIndiceBusqueda.Trim, FieldDataType))
        SqlCmdInsert.Parameters("@" & idtIndiceBusqueda.Trim).Value = idtArgumentoBusqueda.Trim

      End If

      Try

        ' This is the same commit, rollback and rethrow sequence as in the form-driven deletes.
        SqlCmdInsert.ExecuteNonQuery()
        SqlTransaction.Commit()

      Catch ex As Exception

        Try

          SqlTransaction.Rollback()

        Catch ex2 As SqlException

          If SqlTransaction.Connection IsNot Nothing Then

            Console.WriteLine("An exception of type " & ex2.GetType().ToString & " was encountered while attempting to roll back the transaction.")

          End If

        End Try

        Console.WriteLine("An exception of type " & ex.GetType().ToString() & "was encountered while inserting the data.")
        Console.WriteLine("Neither record was written to database.")
        Throw

      End Try


      idtSqlConexion.Close()

    Catch ex As Exception

      ' Unlike the form-driven deletes, this outer Catch writes nothing to the console before
      ' closing and rethrowing.
      idtSqlConexion.Close()
      Throw

    End Try

  End Sub

  Public Sub DeleteTableRecordStringDirectSp(ByVal idtIndiceBusqueda As String, _
                                           ByVal idtArgumentoBusqueda As String, _
                                           ByVal idtTabla As String, _
                                           ByVal idtStoreProcName As String, _
                                           ByVal idtSqlConexion As SqlConnection)


    Dim strInsert As String = ""
    Dim strSql As String = ""
    Dim arrCampos(100) As String
    Dim arrCamposNew(100) As String
    Dim intIndiceBusqueda As Integer = 0
    Dim strCampos As String = ""
    Dim strLetter As Char

    Dim SqlCmdInsert As SqlCommand
    Dim adpCmdDelete As SqlDataAdapter


    Dim FieldDataType As Object


    Dim tblTable As DataTable
    tblTable = New DataTable

    LlenarDataTables(tblTable, idtTabla, idtSqlConexion)

    strSql = "select * from " & idtTabla

    adpCmdDelete = New SqlDataAdapter(strSql, idtSqlConexion)

    Try

      If Strings.Right(idtArgumentoBusqueda.ToString.Trim, 1) = "," Then

        intIndiceBusqueda = 0
        strCampos = ""

        For Each strLetter In idtArgumentoBusqueda.ToString()
          If strLetter.ToString = "," Then
            arrCampos(intIndiceBusqueda) = strCampos
            intIndiceBusqueda = intIndiceBusqueda + 1
            strCampos = ""
          Else
            strCampos &= strLetter
          End If
        Next

      End If

      intIndiceBusqueda = 0
      strCampos = ""

      If Strings.Right(idtIndiceBusqueda.ToString.Trim, 1) = "," Then

        ' Only the names are collected here; no Where text is needed because the procedure
        ' performs the delete.
        For Each strLetter In idtIndiceBusqueda.ToString()
          If strLetter.ToString = "," Then
            arrCamposNew(intIndiceBusqueda) = Trim(strCampos)
            intIndiceBusqueda = intIndiceBusqueda + 1
            strCampos = ""
          Else
            strCampos &= strLetter
          End If
        Next

      End If


    Catch ex As Exception

      MessageBox.Show(ex.Message)

    End Try

    Try

      ' The command text is only the procedure name; idtTabla is used just to load tblTable for
      ' the parameter type lookups.
      strInsert = idtStoreProcName

      idtSqlConexion.Open()

      Dim SqlTransaction As SqlTransaction
      SqlTransaction = idtSqlConexion.BeginTransaction(IsolationLevel.ReadCommitted)
      SqlCmdInsert = New SqlCommand(strInsert, idtSqlConexion, SqlTransaction)

      SqlCmdInsert.CommandType = CommandType.StoredProcedure

      If Strings.Right(idtIndiceBusqueda.Trim, 1) = "," Then

        For intIndiceParametro As Integer = 0 To intIndiceBusqueda - 1

          FieldDataType = BuscarTipoDatosCampos(tblTable, arrCamposNew(intIndiceParametro))

          SqlCmdInsert.Parameters.Add(New SqlParameter("@" & Trim(arrCamposNew(intIndiceParametro)), FieldDataType))
          SqlCmdInsert.Parameters("@" & arrCamposNew(intIndiceParametro)).Value = arrCampos(intIndiceParametro)

        Next

      Else

        FieldDataType = BuscarTipoDatosCampos(tblTable, idtIndiceBusqueda.Trim)

        SqlCmdInsert.Parameters.Add(New SqlParameter("@" & idtIndiceBusqueda.Trim, FieldDataType))
        ' In the single-key case, the trimmed whole value string is passed as the only parameter.
        SqlCmdInsert.Parameters("@" & idtIndiceBusqueda.Trim).Value = idtArgumentoBusqueda.Trim

      End If

      Try

        SqlCmdInsert.ExecuteNonQuery()
        SqlTransaction.Commit()

      Catch ex As Exception

        Try

          SqlTransaction.Rollback()

        Catch ex2 As SqlException

          If SqlTransaction.Connection IsNot Nothing Then

            Console.WriteLine("An exception of type " & ex2.GetType().ToString & " was encountered while attempting to roll back the transaction.")

          End If

        End Try

        Console.WriteLine("An exception of type " & ex.GetType().ToString() & "was encountered while inserting the data.")
        Console.WriteLine("Neither record was written to database.")
        Throw

      End Try


      ' The connection is closed here only on success; on failure the Catch below closes it before
      ' rethrowing.
      idtSqlConexion.Close()

    Catch ex As Exception

      idtSqlConexion.Close()
      Throw

    End Try


  End Sub

  ''' <summary>
  ''' Inserts one row into idtTabla from the form's controls, using the columns of
  ''' idtdsDataSet.Tables(idtTabla) as the candidate field list. Unlike the delete methods, it uses
  ''' no transaction and never rethrows. Errors are shown in message boxes and the method returns
  ''' normally.
  ''' </summary>
  Public Sub InsertTableRecordFromForm(ByVal idtFormulario As System.Windows.Forms.Form, _
                ByVal idtTabla As String, _
                ByVal idtdsDataSet As DataSet, _
                ByVal idtSqlConexion As SqlConnection)

    Dim strInsert As String = ""
    Dim strFieldList As String = ""
    Dim strFieldListValues As String = ""
    Dim ColumnDefinition As DataColumn
    Dim ColumnFieldName As String = ""
    Dim intNumColumn As Integer = 0
    Dim dataParameter As Object

    strInsert = "Insert into " & idtTabla.Trim & " ("

    Try

      intNumColumn = 0

      For Each ColumnDefinition In idtdsDataSet.Tables(idtTabla).Columns

        ColumnFieldName = ColumnDefinition.ToString

        ' A column is included only when AsignarDatosControles returns a value for "@column".
        ' Columns left out receive whatever the database supplies for omitted columns.
        If AsignarDatosControles(idtFormulario, idtTabla, "@" & ColumnFieldName) IsNot Nothing Then

          strFieldList &= ColumnFieldName

          strFieldListValues &= "@" & ColumnFieldName

          ' intNumColumn runs from 0 to Count - 1, so this test always passes and a comma follows
          ' each included name; the trailing comma is removed after the loop.
          If intNumColumn < idtdsDataSet.Tables(idtTabla).Columns.Count Then

            strFieldList &= ","
            strFieldListValues &= ","

          End If


        End If

        intNumColumn = intNumColumn + 1

      Next

      If Strings.Right(strFieldList, 1) = "," Then

        strFieldList = Strings.Left(strFieldList, Strings.Len(strFieldList) - 1)

      End If

      If Strings.Right(strFieldListValues, 1) = "," Then

        strFieldListValues = Strings.Left(strFieldListValues, Strings.Len(strFieldListValues) - 1)

      End If

      strFieldList &= " )"
      strFieldListValues &= " )"

      ' With columns Id, Nombre and Fecha where only Nombre and Fecha have values, the text
      ' becomes "Insert into T (Nombre,Fecha ) Values ( @Nombre,@Fecha )".
      strInsert &= strFieldList & " Values ( " & strFieldListValues

    Catch ex As Exception

      MessageBox.Show(ex.Message)

    End Try

    ' The command is created even if building the text failed above. In that case ExecuteNonQuery
    ' below fails and its error is shown.
    Dim SqlCmdInsert As New SqlCommand(strInsert, idtSqlConexion)
    Dim SQlTipoDato As String


    Try

      For Each ColumnDefinition In idtdsDataSet.Tables(idtTabla).Columns

        Try

          ColumnFieldName = ColumnDefinition.ToString
          ColumnFieldName = "@" & ColumnFieldName
          Dim dataType As Type = ColumnDefinition.DataType()
          SQlTipoDato = ColumnDefinition.DataType.ToString
          ' AsignarDatosControles is called a second time for each column. It must return Nothing
          ' for the same columns as in the first loop, or the parameters will not match the
          ' placeholders.
          dataParameter = AsignarDatosControles(idtFormulario, idtTabla, ColumnFieldName)

          If dataParameter IsNot Nothing Then

            SqlCmdInsert.Parameters.Add(New SqlParameter(ColumnFieldName, dataParameter))

            Select Case SQlTipoDato.ToUpperInvariant()

              Case "SYSTEM.DATETIME"

                ' For DateTime columns the value is converted with CDate. CDate throws on text it
                ' cannot convert, and the per-column Catch reports that.
                SqlCmdInsert.Parameters(ColumnFieldName).Value = CDate(dataParameter)


              Case "SYSTEM.STRING"

                SqlCmdInsert.Parameters(ColumnFieldName).Value = dataParameter

              Case Else

                SqlCmdInsert.Parameters(ColumnFieldName).Value = dataParameter

            End Select

          End If

        Catch ex As Exception

          ' A failure on one column is reported and the loop moves on to the next column, so the
          ' insert still runs; it then fails at execution if a placeholder lacks its parameter.
          MessageBox.Show(ex.Message & " Error creando los parametros ")

        End Try

      Next

      ' The connection is opened only for this one statement, so it must be closed on entry. On
      ' failure the Catch closes it and shows the message.
      idtSqlConexion.Open()
      SqlCmdInsert.ExecuteNonQuery()
      idtSqlConexion.Close()

    Catch ex As Exception

      idtSqlConexion.Close()
      MessageBox.Show(ex.Message & " Errores ")

    End Try

  End Sub


End Class
