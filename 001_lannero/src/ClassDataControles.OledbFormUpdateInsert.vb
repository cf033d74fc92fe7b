' Writes one record from a Windows form into an OLE DB table, as either an UPDATE or an INSERT.
' Each routine sets the shared database-type flag and rebuilds the connection from
' gStrConnectionStringDB1. It then loads the target table through LlenarDataSetsOledb only to
' learn its columns. For each column it asks fnAssignDataControlRecursive for the form value under
' "@" plus the column name, and columns whose value is Nothing or empty are left out of both the
' SQL text and the parameters. Update key names pass through fnAssignKeyTableRecursive, and their
' values are added after the column parameters, because OLE DB binds text-command parameters by
' position, not by name.
Imports System
Imports System.Data
Imports System.Data.OleDb
Imports System.Data.SqlClient


Imports lannero.ModuloControl
Imports lannero.EvviTixVariables
Imports lannero.ComboModule
Imports lannero.ListBoxModule


Partial Public Class ClassDataControles

#Region "Alterando Tablas Oledb"


    Public Sub UpdateDataTableOledb(ByVal idtFormulario As Form, ByVal idtTabla As String, ByVal idtKeyTabla As String, ByVal idtdsDataSet As DataSet, ByVal idtSqlConexion As OleDb.OleDbConnection)
        Dim strSQLInsert As String = ""
        Dim strSQLValues As String = ""
        Dim strSQLInsertOut As String = ""
        ' These hold the raw key names and their resolved names for multi-key updates, indexed 0
        ' to 100, so at most 101 keys fit.
        Dim StrParameterValues(100) As String
        Dim StrAssignedControls(100) As String
        Dim dColumn As DataColumn
        Dim strColumnName As String = "", vlParameterValue As Object, vlMaxID As Object, vlDataType As Object
        Dim intCountAdded As Integer = 0, vlobjDateValue As DateTime = Now()
        Dim vlintKeyColumns As Integer = 0, vlstrKeyTableField As String = "", vlstrcharacter As Char = vbNullChar
        Dim vlsSignedControl As String = "", vlstrInterChar As String = "", vlsKeyField As String = ""
        Dim vlstrKeyColumnName As String = "", vlActiveField As Integer = -1

        ' The flag is written with 0 on every call, before ConnModule.SetConnectionString runs.
        EvviTixVariables.m_gvintWorkingDatabaseType_SQLServer_Access = 0  ' 0=sql, 1=access, 2=oledb

        ConnModule.SetConnectionString()
        Try
            ' If construction throws, the empty Catch leaves the passed-in connection in place and
            ' the method carries on with it.
            idtSqlConexion = New OLEDB.OleDbConnection(gStrConnectionStringDB1)
        Catch ex As Exception

        End Try

        strSQLInsert = " Update " + idtTabla + " Set "

        ' Only the column list of the loaded table is used here; the filter on an id column just
        ' keeps the number of rows read small.
        LlenarDataSetsOledb(idtdsDataSet, idtTabla, "select * from " + idtTabla.Trim + " where id <= 10", idtSqlConexion)

        Try
            intCountAdded = 0
            For Each dColumn In idtdsDataSet.Tables(idtTabla).Columns
                strColumnName = dColumn.ToString()
                vlDataType = dColumn.DataType
                vlsKeyField = dColumn.ToString()
                vlsKeyField = "@" + vlsKeyField.Trim()
                ' The same lookup is repeated when parameters are added, so it must give the same
                ' answer both times or placeholders and parameters fall out of step. A control
                ' left empty drops its column from SET, which leaves the stored value unchanged
                ' rather than clearing it.
                vlParameterValue = fnAssignDataControlRecursive(idtFormulario, idtTabla, "@" + strColumnName)
                If Not vlParameterValue Is Nothing AndAlso _
                        Not String.IsNullOrEmpty(vlParameterValue.ToString) Then
                    If (vlDataType.ToString().Trim.ToLower <> "") Then
                        vlsSignedControl = strColumnName + " = @" + strColumnName
                        strSQLValues += vlsSignedControl
                        ' Inside this loop intCountAdded runs from 0 to Count - 1, so this test
                        ' always passes; every chosen column gets a comma, and the last one is cut
                        ' off after the loop.
                        If intCountAdded < idtdsDataSet.Tables(idtTabla).Columns.Count Then
                            strSQLValues += ","
                            strSQLInsertOut += ","
                        End If
                    End If
                End If
                intCountAdded += 1
            Next
            ' Example: values for id and name give "id = @id,name = @name,", which is trimmed to
            ' "id = @id,name = @name". With no values at all the SET list stays empty, and the
            ' statement then fails at execute and takes the rollback path.
            If Right(strSQLValues, 1) = "," Then
                strSQLValues = Left(strSQLValues, Len(strSQLValues) - 1)
            End If
            vlstrKeyTableField = "" : vlintKeyColumns = 0
            ' A key list ending in a comma, such as "id,code,", is split into several keys;
            ' anything else, including "id,code", is passed whole as one key name.
            If Right(idtKeyTabla.ToString().Trim(), 1) = "," Then
                strSQLInsert += strSQLValues + " Where "
                ' Characters build up in vlstrKeyTableField until a comma closes a key. Each key
                ' name is then resolved and appended as "name = @name and ", and its resolved name
                ' is kept for the parameter pass.
                For Each vlstrcharacter In idtKeyTabla.ToString()
                    If vlstrcharacter.ToString = "," Then
                        StrParameterValues(vlintKeyColumns) = vlstrKeyTableField
                        StrAssignedControls(vlintKeyColumns) = fnAssignKeyTableRecursive(idtFormulario, StrParameterValues(vlintKeyColumns))
                        strSQLInsert += StrAssignedControls(vlintKeyColumns) + " = @" + StrAssignedControls(vlintKeyColumns) + " and "
                        vlintKeyColumns += 1 : vlstrKeyTableField = ""
                    Else
                        vlstrKeyTableField += vlstrcharacter
                    End If
                Next
                ' Removes the "and" left by the last key, so "Where id = @id and code = @code and"
                ' ends as "... code = @code;".
                If Right(strSQLInsert.Trim(), 3) = "and" Then
                    strSQLInsert = Left(strSQLInsert.Trim(), Len(strSQLInsert.Trim()) - 3)
                End If
                strSQLInsert = strSQLInsert.Trim() + ";"
            Else
                ' In the single-key form, one resolved name is stored so that the later key loop
                ' adds exactly one WHERE parameter.
                vlsKeyField = fnAssignKeyTableRecursive(idtFormulario, idtKeyTabla)
                StrAssignedControls(vlintKeyColumns) = vlsKeyField : vlintKeyColumns += 1
                strSQLInsert += strSQLValues + " Where " + vlsKeyField + " = @" + vlsKeyField
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try


        Try
            idtSqlConexion.Open()
            ' The command is enlisted in this transaction, so the update is committed or rolled
            ' back as one unit.
            Dim myTRans As OleDbTransaction = idtSqlConexion.BeginTransaction(IsolationLevel.ReadCommitted)

            Dim myCommand As New OleDbCommand(strSQLInsert, idtSqlConexion, myTRans)
            myCommand.CommandType = CommandType.Text

            ' Walks the columns in the same order as the SET list and adds a parameter only where
            ' the first pass added a placeholder, since OLE DB matches them by position.
            For Each dColumn In idtdsDataSet.Tables(idtTabla).Columns
                Try
                    strColumnName = dColumn.ToString()
                    strColumnName = "@" + strColumnName
                    vlDataType = dColumn.DataType
                    dColumn.DataType.ToString()
                    vlParameterValue = fnAssignDataControlRecursive(idtFormulario, idtTabla, strColumnName)
                    If Not vlParameterValue Is Nothing AndAlso _
                        Not String.IsNullOrEmpty(vlParameterValue.ToString) Then
                        ' The switch is on the column's .NET type name, so types such as Int16 or
                        ' Decimal fall to Case Else and their value is passed unchanged.
                        Select Case vlDataType.ToString().Trim.ToLower
                            Case "system.string"
                                myCommand.Parameters.Add(New OleDb.OleDbParameter(strColumnName, vlDataType))
                                myCommand.Parameters(strColumnName).Value = vlParameterValue
                            ' True is sent as 1 and any other value as 0.
                            Case "system.boolean"
                                ' Reviso si es el campo activo o borrado.
                                If vlParameterValue = True Then
                                    vlActiveField = 1
                                Else
                                    vlActiveField = 0
                                End If
                                myCommand.Parameters.Add(New OleDb.OleDbParameter(strColumnName, vlDataType))
                                myCommand.Parameters(strColumnName).Value = vlActiveField
                            Case "system.int32", "system.integer", "system.int64"
                                myCommand.Parameters.Add(New OleDb.OleDbParameter(strColumnName, vlDataType))
                                myCommand.Parameters(strColumnName).Value = vlParameterValue
                            Case "system.double", "system.float"
                                myCommand.Parameters.Add(New OleDb.OleDbParameter(strColumnName, vlDataType))
                                myCommand.Parameters(strColumnName).Value = vlParameterValue
                            Case "system.datetime"
                                ' The date is sent as an OLE Automation double: whole days since
                                ' the base date, plus the time of day as a fraction, so noon adds
                                ' 0.5.
                                vlobjDateValue = CDate(vlParameterValue)
                                myCommand.Parameters.AddWithValue(strColumnName, vlobjDateValue.ToOADate)
                            Case Else
                                myCommand.Parameters.Add(New OleDb.OleDbParameter(strColumnName, vlDataType))
                                myCommand.Parameters(strColumnName).Value = vlParameterValue
                        End Select
                    End If
                Catch ex As Exception

                End Try

            Next
            ' The WHERE placeholders come after the SET ones, so each key's value from its control is
            ' added last, in key order.
            For vlintKey As Integer = 0 To vlintKeyColumns - 1
                ' Each key value is fetched by "@" plus its resolved name, so a key that is also a
                ' SET column gets a second parameter, one for each placeholder. Example: if the
                ' key resolves to id, "Set id = @id,name = @name Where id = @id" binds id, name
                ' and id in that order.
                myCommand.Parameters.AddWithValue("@" + StrAssignedControls(vlintKey), fnAssignDataControlRecursive(idtFormulario, idtTabla, "@" + StrAssignedControls(vlintKey)))
            Next

            ' Commit follows only a successful execute. On any failure the rollback leaves the
            ' table unchanged, and the error is shown to the user as well as the console.
            Try
                myCommand.ExecuteNonQuery()
                myTRans.Commit()
            Catch ex As Exception
                Try
                    myTRans.Rollback()
                Catch ex2 As SqlException
                    If Not myTRans.Connection Is Nothing Then
                        Console.WriteLine("An exception of type " + ex2.GetType().ToString() + " was encountered while attempting to roll back the transaction.")
                    End If
                End Try
                Console.WriteLine("An exception of type " + ex.GetType().ToString() + _
                                  "was encountered while inserting the data.")
                Console.WriteLine("Neither record was written to database.")
                MessageBox.Show(ex.Message + " Errores ")
            End Try
            idtSqlConexion.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message + " Errores ")
        End Try

    End Sub
#End Region

#Region "Alsaniaes"
    Public Sub InsertDataTableOledbX(ByVal idtFormulario As Form, ByVal idtTabla As String, ByVal idtdsDataSet As DataSet, ByVal idtSqlConexion As OleDb.OleDbConnection)
        Dim strSQLInsert As String = ""
        Dim strSQLValues As String = ""
        Dim strSQLInsertOut As String = ""
        Dim dColumn As DataColumn
        Dim strColumnName As String = "", vlParameterValue As Object, vlMaxID As Object, vlDataType As Object
        Dim intCountAdded As Integer = 0
        EvviTixVariables.m_gvintWorkingDatabaseType_SQLServer_Access = 0  ' 0=sql, 1=access, 2=oledb
        ConnModule.SetConnectionString()
        Try
            idtSqlConexion = New OLEDB.OleDbConnection(gStrConnectionStringDB1)
        Catch ex As Exception

        End Try
        ' Example: values for id and name but none for notes give "Insert into T (id,name ) Values
        ' ( @id,@name )".
        strSQLInsert = "Insert into " + idtTabla.Trim() + " ("
        ' Prepare and execute the SELECT command.
        LlenarDataSetsOledb(idtdsDataSet, idtTabla, "select * from " + idtTabla.Trim, idtSqlConexion)
        Try
            intCountAdded = 0
            For Each dColumn In idtdsDataSet.Tables(idtTabla).Columns
                strColumnName = dColumn.ToString()
                vlParameterValue = fnAssignDataControlRecursive(idtFormulario, idtTabla, "@" + strColumnName)
                If Not vlParameterValue Is Nothing AndAlso _
                    Not String.IsNullOrEmpty(vlParameterValue.ToString) Then
                    strSQLValues += strColumnName
                    strSQLInsertOut += "@" + strColumnName
                    ' As in the update, this test always passes, and the extra trailing comma is
                    ' stripped from both lists below.
                    If intCountAdded < idtdsDataSet.Tables(idtTabla).Columns.Count Then
                        strSQLValues += ","
                        strSQLInsertOut += ","
                    End If
                End If
                intCountAdded += 1
            Next
            If Right(strSQLValues, 1) = "," Then
                strSQLValues = Left(strSQLValues, Len(strSQLValues) - 1)
            End If
            If Right(strSQLInsertOut, 1) = "," Then
                strSQLInsertOut = Left(strSQLInsertOut, Len(strSQLInsertOut) - 1)
            End If
            strSQLValues += " )"
            strSQLInsertOut += " )"
            strSQLInsert += strSQLValues + " Values ( " + strSQLInsertOut

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

        Try

            idtSqlConexion.Open()
            Dim myTRans As OleDbTransaction = idtSqlConexion.BeginTransaction(IsolationLevel.ReadCommitted)

            Dim myCommand As New OleDbCommand(strSQLInsert, idtSqlConexion, myTRans)
            myCommand.CommandType = CommandType.Text

            ' This second column pass must skip the same empty values as the first, because OLE DB
            ' binds the Values placeholders by position.
            For Each dColumn In idtdsDataSet.Tables(idtTabla).Columns
                Try
                    strColumnName = dColumn.ToString()
                    strColumnName = "@" + strColumnName
                    vlDataType = dColumn.DataType
                    dColumn.DataType.ToString()
                    vlParameterValue = fnAssignDataControlRecursive(idtFormulario, idtTabla, strColumnName)
                    If Not vlParameterValue Is Nothing AndAlso _
                        Not String.IsNullOrEmpty(vlParameterValue.ToString) Then
                        ' Whatever this constructor receives as its second argument, the Value set
                        ' on the next line is what gets sent.
                        myCommand.Parameters.Add(New OleDb.OleDbParameter( _
                                                   strColumnName, vlDataType))
                        myCommand.Parameters(strColumnName).Value = vlParameterValue
                    End If
                Catch ex As Exception
                    ' A failure here is shown and the loop goes on, so the insert still runs with
                    ' whatever parameters were added.
                    MessageBox.Show(ex.Message + ". While creating parameters. ")
                End Try

            Next
            Try
                myCommand.ExecuteNonQuery()
                myTRans.Commit()
            Catch ex As Exception
                Try
                    myTRans.Rollback()
                Catch ex2 As SqlException
                    If Not myTRans.Connection Is Nothing Then
                        Console.WriteLine("An exception of type " + ex2.GetType().ToString() + _
                        " was encountered while attempting to roll back the transaction.")
                    End If
                End Try
                Console.WriteLine("An exception of type " + ex.GetType().ToString() + _
                                  "was encountered while inserting the data.")
                Console.WriteLine("Neither record was written to database.")
                MessageBox.Show(ex.Message + " Errores ")
            End Try
            idtSqlConexion.Close()

        Catch ex As Exception
            ' Err.Description carries the message of the exception caught by this Catch.
            MsgBox("Error 889009, Inserting Oledb Data. " + Err.Description + ". Please contact your system manager.")
        End Try
    End Sub

#End Region

#Region "Leer y actualizes Alsania."

    ''' <summary>
    ''' Builds the same UPDATE text as UpdateDataTableOledb, but runs it without a transaction and
    ''' with parameters built straight from the form values. Their types therefore come from the
    ''' values' own .NET types, so Booleans and dates are sent as they are, not as 1/0 or as OLE
    ''' Automation doubles.
    ''' </summary>
    Public Sub UpdateDataTableOledbX(ByVal idtFormulario As Form, ByVal idtTabla As String, ByVal idtKeyTabla As String, ByVal idtdsDataSet As DataSet, ByVal idtSqlConexion As OleDb.OleDbConnection)
        Dim strSQLInsert As String = ""
        Dim strSQLValues As String = ""
        Dim strSQLInsertOut As String = ""
        Dim dColumn As DataColumn
        Dim strColumnName As String = ""
        Dim intCountAdded As Integer = 0
        Dim vlKeyField As String = "", vlKeyColumnValue As String = ""
        Dim vlParameterValue As Object

        ' Raw key names and resolved key names are indexed together here, with 101 slots (0 to
        ' 100).
        Dim StrKeyColumnName(100) As String
        Dim StrKeyColumnValue(100) As String
        Dim vlintKeyColumns As Integer = 0, vlstrKeyTableField As String = "", vlstrcharacter As Char = vbNullChar
        Dim vlsSignedControl As String = "", vlObjectValue As Object, vlstrInterChar As String = ""
        Dim vlDataType As String = ""

        EvviTixVariables.m_gvintWorkingDatabaseType_SQLServer_Access = 0  ' 0=sql, 1=access, 2=oledb

        ConnModule.SetConnectionString()

        Dim vlCommand As OleDbCommand
        Try
            idtSqlConexion = New OLEDB.OleDbConnection(gStrConnectionStringDB1)
        Catch ex As Exception
            MsgBox("Error 884008, Creating database connection. " + Err.Description + ". Please contact your system manager.")
        End Try

        strSQLInsert = " Update " + idtTabla + " Set "

        ' Loads every row of the table only to read its column list.
        LlenarDataSetsOledb(idtdsDataSet, idtTabla, "select * from " + idtTabla.Trim, idtSqlConexion)

        Try
            intCountAdded = 0
            For Each dColumn In idtdsDataSet.Tables(idtTabla).Columns
                strColumnName = dColumn.ToString()
                ' Despite its name, vlDataType here holds the lookup name "@" plus the column
                ' name, not a type.
                vlDataType = dColumn.ToString()
                vlDataType = "@" + vlDataType

                vlParameterValue = fnAssignDataControlRecursive(idtFormulario, idtTabla, vlDataType)
                If Not vlParameterValue Is Nothing AndAlso _
                    Not String.IsNullOrEmpty(vlParameterValue.ToString) Then
                    vlKeyColumnValue = strColumnName + " = @" + strColumnName
                    strSQLValues += vlKeyColumnValue
                    If intCountAdded < idtdsDataSet.Tables(idtTabla).Columns.Count Then
                        strSQLValues += ","
                        strSQLInsertOut += ","
                    End If
                End If
                intCountAdded += 1
            Next
            If Right(strSQLValues, 1) = "," Then
                strSQLValues = Left(strSQLValues, Len(strSQLValues) - 1)
            End If
            vlstrKeyTableField = "" : vlintKeyColumns = 0
            If Right(idtKeyTabla.ToString().Trim(), 1) = "," Then
                strSQLInsert += strSQLValues + " Where "
                For Each vlstrcharacter In idtKeyTabla.ToString()
                    If vlstrcharacter.ToString = "," Then
                        StrKeyColumnName(vlintKeyColumns) = vlstrKeyTableField
                        StrKeyColumnValue(vlintKeyColumns) = fnAssignKeyTableRecursive(idtFormulario, StrKeyColumnName(vlintKeyColumns))

                        ' The resolved name, not the raw one, goes into the WHERE text and is
                        ' later used to fetch the key's value.
                        strSQLInsert += StrKeyColumnValue(vlintKeyColumns) + " = @" + StrKeyColumnValue(vlintKeyColumns) + " and "
                        vlintKeyColumns += 1 : vlstrKeyTableField = ""
                    Else
                        vlstrKeyTableField += vlstrcharacter
                    End If
                Next
                If Right(strSQLInsert.Trim(), 3) = "and" Then
                    strSQLInsert = Left(strSQLInsert.Trim(), Len(strSQLInsert.Trim()) - 3)
                End If
                strSQLInsert = strSQLInsert.Trim() + ";"
            Else
                vlKeyField = fnAssignKeyTableRecursive(idtFormulario, idtKeyTabla)
                StrKeyColumnValue(vlintKeyColumns) = vlKeyField : vlintKeyColumns += 1
                strSQLInsert += strSQLValues + " Where " + vlKeyField + " = @" + vlKeyField
            End If
        Catch ex As Exception
            MsgBox("Error 884008, Creating query string. " + Err.Description + ". Please contact your system manager.")
        End Try


        ' No transaction is attached, so ExecuteNonQuery runs the single statement on its own.
        vlCommand = New OleDbCommand(strSQLInsert, idtSqlConexion)
        ' Parámetros y ejecución.
        Try
            For Each dColumn In idtdsDataSet.Tables(idtTabla).Columns
                Try
                    strColumnName = dColumn.ToString()
                    strColumnName = "@" + strColumnName.Trim
                    vlParameterValue = fnAssignDataControlRecursive(idtFormulario, idtTabla, strColumnName)
                    If Not vlParameterValue Is Nothing AndAlso _
                        Not String.IsNullOrEmpty(vlParameterValue.ToString) Then
                        ' This overload takes the value itself, so the provider infers the
                        ' parameter type from it.
                        vlCommand.Parameters.Add(New OleDb.OleDbParameter(strColumnName, vlParameterValue))
                    End If

                Catch ex As Exception
                    MsgBox("Error 884009, Creating Oledb Parameters. " + Err.Description + ". Please contact your system manager.")
                End Try

            Next
            ' The key values follow, in the order of the WHERE placeholders.
            For vlintKey As Integer = 0 To vlintKeyColumns - 1
                vlCommand.Parameters.AddWithValue("@" + StrKeyColumnValue(vlintKey), fnAssignDataControlRecursive(idtFormulario, idtTabla, "@" + StrKeyColumnValue(vlintKey)))
            Next

            ' The connection opens only after the command and all its parameters are built, and it
            ' is closed on both the success path and the error path.
            idtSqlConexion.Open()
            vlCommand.ExecuteNonQuery()
            idtSqlConexion.Close()
        Catch ex As Exception
            MsgBox("Error 884011, Updating Oledb data. " + Err.Description + ". Please contact your system manager.")
            idtSqlConexion.Close()
        End Try
    End Sub



#End Region


End Class
