' Moves data between a Windows Forms screen and SQL Server, and looks up buttons inside nested
' containers. The button lookup walks the control tree depth-first and stops at the first
' non-Nothing result from DisplayInfoCtrlDetailImg. The three update routines share one pattern:
' open the given connection, begin a ReadCommitted transaction, bind one parameter per field, run
' a single ExecuteNonQuery, and then commit or roll back. Two of them build a parameterized
' UPDATE, taking values either from form controls through ModuloControl or from comma-terminated
' strings; the third calls a stored procedure. Each routine calls Open on the connection, so the
' connection must be closed when it is passed in.
Partial Public Class ClassDataControles

    ''' <summary>
    ''' Searches only the children of lcwControlSel, never the control itself. A child whose runtime
    ''' type name is Button goes to DisplayInfoCtrlDetailImg and is not searched further. Every
    ''' other child is searched recursively. The first non-Nothing result ends the whole search and
    ''' is passed up through every level. Nothing means one of three things: there are no children,
    ''' no button produced a result, or an exception was swallowed.
    ''' </summary>
    Function fnDisplayControlsInfoRecursiveImg(ByRef lcwControlSel As Control, ByVal bcStrNombreControlButton As String, ByVal bcTextToDisplay As String,
                                          ByVal bcValueTag As Object, bcToolTipText As String, ByRef bcToolTipCtrl As ToolTip, ByVal bcBackColor As Color,
                                             ByVal bcForeColor As Color, ByVal bcPicImg As Image)
        Try
            Dim lcData As Object
            '-- We check if the control have more controls
            If lcwControlSel.Controls.Count > 0 Then
                Dim i As Integer
                For i = 0 To lcwControlSel.Controls.Count - 1
                    '-- Type of Control
                    Dim strTypeControl = lcwControlSel.Controls(i).GetType().Name.ToUpperInvariant().Trim()
                    If strTypeControl = "BUTTON" Then
                        lcData = DisplayInfoCtrlDetailImg(lcwControlSel.Controls(i), bcStrNombreControlButton, bcTextToDisplay, bcValueTag, bcToolTipText, bcToolTipCtrl, bcBackColor, bcForeColor, bcPicImg)
                        ' A Nothing result from one button only moves the search on to the next
                        ' sibling.
                        If lcData Is Nothing Then
                        Else
                            Return lcData
                        End If
                    Else
                        lcData = fnDisplayControlsInfoRecursiveImg(lcwControlSel.Controls(i), bcStrNombreControlButton, bcTextToDisplay, bcValueTag, bcToolTipText, bcToolTipCtrl, bcBackColor, bcForeColor, bcPicImg)
                        If lcData Is Nothing Then
                        Else
                            Return lcData
                        End If
                    End If
                Next
            Else
                Return Nothing
            End If
        Catch ex As Exception
        End Try
        ' Reached when a level ends without a result, or after the empty Catch swallows an
        ' exception; the caller cannot tell these two cases apart.
        Return Nothing
    End Function

    ''' <summary>
    ''' Builds an UPDATE for idtTabla whose SET list and parameter values come from the controls on
    ''' idtFormulario. The columns are taken from the table of the same name in idtdsDataSet. The
    ''' statement runs in one transaction. Nothing is returned, and errors are only shown in message
    ''' boxes or written to the console.
    ''' </summary>
    Sub UpdateDataTableFromForm(ByVal idtFormulario As Form, ByVal idtTabla As String, ByVal idtKeyTabla As String, ByVal idtdsDataSet As DataSet, ByVal idtSqlConexion As SqlClient.SqlConnection)
        '--Record of the Table ..
        Dim strCommand As String = ""
        Dim strStmtAux As String = ""
        Dim strStmt As String = ""
        '-- Create SQLCOMMAND  ....
        Dim mcCommand As SqlClient.SqlCommand

        '-- Registros y Datos
        Dim drColumn As DataColumn
        Dim strColumnName As String = ""
        Dim colmcolumns As DataColumnCollection
        Dim intCount As Integer = 0
        Dim strStmtUpdate As String = ""
        Dim strKeyTB As String = ""
        Dim arrKeyTable(100) As String
        Dim arrKeyTableValue(100) As String
        Dim intPosiKeyTable As Integer = 0
        Dim strDatoCampo As String = ""
        Dim strChar As Char

        '-- The Parameters
        Dim intKeyTableNumParam As Integer = 0
        Dim icbjtOBJData As Object
        Dim icbjtDataType As Object

        ' Table, column and key names are concatenated into the SQL text; only the values travel
        ' as parameters.
        strCommand = " Update " & idtTabla & " Set "
        Try
            intCount = 0
            For Each drColumn In idtdsDataSet.Tables(idtTabla).Columns
                strColumnName = drColumn.ToString
                ' A column joins the SET list only when AsignarDatosControles returns a
                ' non-Nothing value for "@" plus its name. The parameter loop below makes the same
                ' call again, and the SET list matches the bound parameters only if both calls
                ' agree.
                icbjtOBJData = ModuloControl.AsignarDatosControles(idtFormulario, idtTabla, "@" & strColumnName)
                If icbjtOBJData Is Nothing Then

                Else
                    strStmtUpdate = strColumnName & " = @" & strColumnName
                    strStmtAux &= strStmtUpdate
                    ' intCount runs from 0 to Count - 1 inside this loop, so the test always
                    ' passes and every included column gets a trailing comma; the block below
                    ' strips the last one.
                    If intCount < idtdsDataSet.Tables(idtTabla).Columns.Count Then
                        strStmtAux &= ","
                        strStmt &= ","
                    End If
                End If
                intCount += 1
            Next
            ' If no column was included, strStmtAux stays empty and the SET clause is blank.
            If Microsoft.VisualBasic.Right(strStmtAux, 1) = "," Then
                strStmtAux = Microsoft.VisualBasic.Left(strStmtAux, Microsoft.VisualBasic.Len(strStmtAux) - 1)
            End If

            intPosiKeyTable = 0
            strDatoCampo = ""
            ' A key string ending in a comma is a composite key list in which each name is closed
            ' by a comma. Each name goes through AsignarKeyTabla, and the name it returns is what
            ' appears in the WHERE clause. For example, "Id,Line," yields " Where X = @X and Y =
            ' @Y;", where X and Y are the returned names.
            If Microsoft.VisualBasic.Right(idtKeyTabla.ToString.Trim, 1) = "," Then
                strCommand &= strStmtAux & " Where "
                For Each strChar In idtKeyTabla.ToString
                    If strChar.ToString = "," Then
                        ' The arrays have indices 0 to 100, so at most 101 key names fit; one more
                        ' throws, and the Catch below reports it.
                        arrKeyTable(intPosiKeyTable) = strDatoCampo
                        arrKeyTableValue(intPosiKeyTable) = ModuloControl.AsignarKeyTabla(idtFormulario, arrKeyTable(intPosiKeyTable))
                        strCommand &= arrKeyTableValue(intPosiKeyTable) & " = @" & arrKeyTableValue(intPosiKeyTable) & " and "
                        intPosiKeyTable = intPosiKeyTable + 1
                        strDatoCampo = ""
                    Else
                        strDatoCampo &= strChar
                    End If
                Next
                ' Removes the " and" left after the last key; the Trim comes first so that the
                ' trailing space does not hide it.
                If Microsoft.VisualBasic.Right(strCommand.Trim, 3) = "and" Then
                    strCommand = Microsoft.VisualBasic.Left(strCommand.Trim, Microsoft.VisualBasic.Len(strCommand.Trim) - 3)
                End If
                strCommand = strCommand.Trim & ";"
            Else
                ' A single key takes the whole idtKeyTabla as one name, and no semicolon is
                ' appended in this branch.
                strKeyTB = ModuloControl.AsignarKeyTabla(idtFormulario, idtKeyTabla)
                strCommand &= strStmtAux & " Where " & strKeyTB & " = @" & strKeyTB
            End If
        Catch ex As Exception
            ' A failure while building the text is shown but does not stop the method; whatever
            ' command text exists at that point is still sent below.
            MessageBox.Show(ex.Message)
        End Try

        ' Open and BeginTransaction are outside any Try, so their exceptions propagate to the
        ' caller. Open also requires the connection to be closed on entry.
        idtSqlConexion.Open()
        Dim icbjtTransaccion As SqlClient.SqlTransaction
        ' Start a local transaction.
        icbjtTransaccion = idtSqlConexion.BeginTransaction(IsolationLevel.ReadCommitted)
        mcCommand = New SqlClient.SqlCommand(strCommand, idtSqlConexion, icbjtTransaccion)
        mcCommand.CommandType = CommandType.Text

        Try
            '-- Parameters to Update ..
            For Each drColumn In idtdsDataSet.Tables(idtTabla).Columns
                Try
                    '-- Creating Parameters ..
                    strColumnName = drColumn.ToString
                    '-- Comandos con Parametros
                    strColumnName = "@" & strColumnName
                    icbjtDataType = drColumn.DataType
                    drColumn.DataType.ToString()
                    icbjtOBJData = ModuloControl.AsignarDatosControles(idtFormulario, idtTabla, strColumnName)
                    If icbjtOBJData Is Nothing Then

                    Else
                        ' The data type is held in an Object, so this call resolves to the
                        ' SqlParameter(String, Object) constructor, which treats it as an initial
                        ' value. The next line replaces that value, so the SQL type is inferred
                        ' from the control's value.
                        mcCommand.Parameters.Add(New SqlClient.SqlParameter(strColumnName, icbjtDataType))
                        mcCommand.Parameters(strColumnName).Value = icbjtOBJData
                    End If
                Catch ex As Exception
                    ' A parameter that fails is reported and skipped; the loop continues and the
                    ' statement still runs without it.
                    MessageBox.Show(ex.Message & " Creating Parameters. ")
                End Try
            Next
            ' Failures of the update or the commit are shown to the user. This Sub returns no
            ' result, so the caller does not learn of them.
            Try
                '-- Ejecutar Comando (Insert, Update) ..
                mcCommand.ExecuteNonQuery()
                ' Commit runs only after ExecuteNonQuery returns; an update that matches no rows
                ' is not treated as an error.
                icbjtTransaccion.Commit()
            Catch ex As Exception
                Try
                    ' Undoes the failed update. If the rollback itself raises a SqlException, it
                    ' is only written to the console, and the original error is still shown.
                    icbjtTransaccion.Rollback()
                Catch ex2 As SqlClient.SqlException
                    ' This catch block will handle any errors that may have occurred 
                    ' on the server that would cause the rollback to fail, such as 
                    ' a closed connection.
                    If (icbjtTransaccion.Connection Is Nothing) = False Then
                        Console.WriteLine("An exception of type " & ex2.GetType().ToString() & " was encountered while attempting to roll back the transaction.")
                    End If
                End Try
                Console.WriteLine("An exception of type " & ex.GetType().ToString() & "was encountered while inserting the data.")
                Console.WriteLine("Neither record was written to database.")
                MessageBox.Show(ex.Message & " Errores ")
            End Try

        Catch e As Exception
            MessageBox.Show(e.Message & " Errores ")
            ' Closes the connection before leaving for failures outside the inner handlers, such
            ' as an error while iterating the columns.
            idtSqlConexion.Close()
            Exit Sub
        End Try
        idtSqlConexion.Close()
    End Sub

    Sub UpdateDataTableFromFormSp(ByVal idtFormulario As Form, ByVal idtTabla As String, ByVal idtKeyTabla As String, ByVal idtdsDataSet As DataSet, ByVal idtStoreProcName As String, ByVal idtSqlConexion As SqlClient.SqlConnection)
        '--Record of the Table ..
        Dim strCommand As String = ""

        '-- Create SQLCOMMAND  ....
        Dim mcCommand As SqlClient.SqlCommand

        '-- Registros y Datos
        Dim drColumn As DataColumn
        Dim strColumnName As String = ""
        Dim arrKeyTable(100) As String
        Dim arrKeyTableValue(100) As String

        '-- The Parameters
        Dim icbjtOBJData As Object
        Dim icbjtDataType As Object
        ' The procedure name is the command text; CommandType.StoredProcedure below makes
        ' SqlClient call it by name with the bound parameters.
        strCommand = idtStoreProcName

        idtSqlConexion.Open()
        Dim icbjtTransaccion As SqlClient.SqlTransaction
        ' Start a local transaction.
        icbjtTransaccion = idtSqlConexion.BeginTransaction(IsolationLevel.ReadCommitted)
        mcCommand = New SqlClient.SqlCommand(strCommand, idtSqlConexion, icbjtTransaccion)
        mcCommand.CommandType = CommandType.StoredProcedure
        Try
            '-- Parameters to Update ..
            For Each drColumn In idtdsDataSet.Tables(idtTabla).Columns
                Try
                    '-- Comandos con Parametros
                    '-- Creating Parameters ..
                    strColumnName = drColumn.ToString
                    strColumnName = "@" & strColumnName
                    icbjtDataType = drColumn.DataType
                    drColumn.DataType.ToString()
                    ' Columns for which this lookup returns Nothing are left out. Any procedure
                    ' parameter without a default that is left out this way makes the call fail
                    ' and roll back.
                    icbjtOBJData = ModuloControl.AssignControlDataStoreProc(idtFormulario, idtTabla, strColumnName, idtStoreProcName)
                    If icbjtOBJData Is Nothing Then
                    Else
                        ' As in the text variant, the Type object is only a placeholder value, and
                        ' the next line overwrites it.
                        mcCommand.Parameters.Add(New SqlClient.SqlParameter(strColumnName, icbjtDataType))
                        mcCommand.Parameters(strColumnName).Value = icbjtOBJData
                    End If
                Catch ex As Exception
                    ' A failed parameter is reported and skipped, and the procedure is still
                    ' called.
                    MessageBox.Show(ex.Message & " Creating Parameters. ")
                End Try
            Next
            Try
                '-- Ejecutar Comando (Insert, Update) ..
                mcCommand.ExecuteNonQuery()
                ' The commit happens only if the procedure call raised no error.
                icbjtTransaccion.Commit()
            Catch ex As Exception
                Try
                    icbjtTransaccion.Rollback()
                Catch ex2 As SqlClient.SqlException
                    ' This catch block will handle any errors that may have occurred 
                    ' on the server that would cause the rollback to fail, such as 
                    ' a closed connection.
                    If (icbjtTransaccion.Connection Is Nothing) = False Then
                        Console.WriteLine("An exception of type " & ex2.GetType().ToString() & " was encountered while attempting to roll back the transaction.")
                    End If
                End Try
                Console.WriteLine("An exception of type " & ex.GetType().ToString() & "was encountered while inserting the data.")
                Console.WriteLine("Neither record was written to database.")
                MessageBox.Show(ex.Message & " Errores ")
            End Try

        Catch e As Exception
            MessageBox.Show(e.Message & " Errores ")
            idtSqlConexion.Close()
            Exit Sub
        End Try
        idtSqlConexion.Close()
    End Sub

    '-- Update Records in one Table from  Field // Values Separated by Comma ...
    Function UpdateDataToTablesFromStringDirect(ByVal bdrStrCamposToUpdate As String, ByVal bdrStrDataValueToUpdate As String, ByVal bdrKeyTabla As String, ByVal bdrValueKeyTabla As String, ByVal bdrNombreTabla As String, ByVal bdrdsDataSet As DataSet, ByVal bdrSqlConexion As SqlClient.SqlConnection)
        Dim dataUpdated As Boolean = False
        Dim strCommand As String = ""
        '-- To Generate the Command with Parameters
        Dim strStmtUpdate As String = ""
        Dim strStmtInsert As String = ""
        Dim strStmtUpdateSeg As String = ""
        Dim strStmtInsertSeg As String = ""
        Dim strStmtUpdateFraction As String = ""
        Dim strStmtUpdateFractionSeg As String = ""
        Dim strChar As Char

        '-- Array of Values ..
        Dim arrValues(100) As String
        Dim arrFields(100) As String
        Dim arrFieldsParamSegment(100) As String
        Dim arrFieldsParam(100) As String
        Dim arrValuesSegment(100) As String
        Dim intPosiFields As Integer = 0
        Dim strParamField As String = ""
        Dim strKeyTB As String = ""
        Dim intPosiKeyTable As Integer = 0

        Dim strDatoCampo As String = ""

        '-- The Parameters
        Dim icbjtOBJData As Object = New Object
        Dim strkeyTBParam As String = ""

        Dim icbjtDataType As Object = New Object
        Dim strDataType As String = ""

        strStmtUpdate = " Update " & bdrNombreTabla & " Set "
        Try
            intPosiFields = 0
            '-- Load Fields To Table
            For Each strChar In bdrStrCamposToUpdate.ToString.Trim
                If strChar.ToString = "," Then
                    arrFields(intPosiFields) = strDatoCampo
                    strParamField = strDatoCampo
                    strStmtUpdateFraction = strParamField & " = @" & strParamField
                    strStmtUpdateSeg = strStmtUpdateSeg & strStmtUpdateFraction
                    strStmtUpdateSeg = strStmtUpdateSeg & ","
                    intPosiFields += 1
                    strDatoCampo = ""
                Else
                    strDatoCampo = strDatoCampo & strChar
                End If
            Next
            If Microsoft.VisualBasic.Right(strStmtUpdateSeg, 1) = "," Then
                strStmtUpdateSeg = Microsoft.VisualBasic.Left(strStmtUpdateSeg, Microsoft.VisualBasic.Len(strStmtUpdateSeg) - 1)
            End If
            intPosiFields = 0
            strDatoCampo = ""
            '-- Where Clause for Key
            If Microsoft.VisualBasic.Right(bdrKeyTabla.ToString.Trim, 1) = "," Then
                strStmtUpdate = strStmtUpdate & strStmtUpdateSeg & " Where "
                For Each strChar In bdrKeyTabla.ToString
                    If strChar.ToString = "," Then

                        strkeyTBParam = strDatoCampo
                        strStmtUpdate = strStmtUpdate & strkeyTBParam & " = @" & strkeyTBParam & " and "
                        arrFieldsParam(intPosiFields) = strkeyTBParam
                        intPosiFields += 1
                        strDatoCampo = ""
                    Else
                        strDatoCampo = strDatoCampo & strChar
                    End If
                Next
                If Microsoft.VisualBasic.Right(strStmtUpdate.Trim, 3) = "and" Then
                    strStmtUpdate = Microsoft.VisualBasic.Left(strStmtUpdate.Trim, Microsoft.VisualBasic.Len(strStmtUpdate.Trim) - 3)
                End If
                strStmtUpdate = strStmtUpdate.Trim & ";"
            Else
                ' With a single key, arrFieldsParam(0) holds the whole key string, and the
                ' statement is closed with ";" here.
                strkeyTBParam = bdrKeyTabla
                arrFieldsParam(intPosiFields) = strkeyTBParam
                strStmtUpdate = strStmtUpdate & strStmtUpdateSeg & " Where " & strkeyTBParam & " = @" & strkeyTBParam & ";"
            End If
            intPosiFields = 0
            strDatoCampo = ""
            ' Splits the key values early, but the binding loop further down splits
            ' bdrValueKeyTabla again and overwrites these slots.
            If Microsoft.VisualBasic.Right(bdrValueKeyTabla.ToString.Trim, 1) = "," Then
                For Each strChar In bdrValueKeyTabla.ToString
                    If strChar.ToString = "," Then
                        arrValuesSegment(intPosiFields) = strDatoCampo
                        intPosiFields += 1
                        strDatoCampo = ""
                    Else
                        strDatoCampo = strDatoCampo & strChar
                    End If
                Next
            Else
                arrValuesSegment(intPosiFields) = bdrValueKeyTabla
            End If

        Catch ex As Exception
            ' Parse errors are shown, and execution continues with whatever statement text was
            ' built.
            MessageBox.Show(ex.Message)
        End Try
        Try
            '-- Table to Insert Comand Text ..
            strCommand = strStmtUpdate
            ' Unlike the other two routines, Open is inside the Try here, so a failure to open the
            ' connection makes the function return False.
            bdrSqlConexion.Open()
            Dim icbjtTransaccion As SqlClient.SqlTransaction
            ' Start a local transaction.
            icbjtTransaccion = bdrSqlConexion.BeginTransaction(IsolationLevel.ReadCommitted)
            Dim mcCommand As SqlClient.SqlCommand
            '-- Create Command for the Transaction to Update Insert ..
            mcCommand = New SqlClient.SqlCommand(strCommand, bdrSqlConexion, icbjtTransaccion)
            Dim dsUpdateData As DataSet = New DataSet
            ' dsUpdateData refers to the caller's DataSet and is used only to look up column
            ' types.
            dsUpdateData = bdrdsDataSet
            '-- Columns from DataTable to Comparate if Exist the Field in the DataTable
            Dim objColumn As DataColumn = New DataColumn
            intPosiFields = 0
            '-- Cargar Campos de Actualización..
            For Each strChar In bdrStrDataValueToUpdate.ToString.Trim
                If strChar.ToString = "," Then
                    arrValues(intPosiFields) = strDatoCampo
                    strParamField = arrFields(intPosiFields)
                    '-- Seteo  de Campos Parametros..
                    Try
                        ' The column lookup is trimmed and case-insensitive. If no column matches,
                        ' icbjtDataType and strDataType keep the previous field's values (the
                        ' initial ones for the first field), so the value goes through that
                        ' earlier type's branch.
                        For Each objColumn In dsUpdateData.Tables(bdrNombreTabla.Trim).Columns
                            If objColumn.ToString.Trim.ToUpper = strParamField.Trim.ToUpper Then
                                icbjtDataType = objColumn.DataType
                                strDataType = objColumn.DataType.ToString()
                            End If
                        Next
                    Catch ex As Exception
                        MsgBox("Seteando Campos Parametros. " & Err.Description & " " & strParamField & " " & icbjtDataType)
                    End Try
                    '-- Creando  Parametros
                    Try
                        '-- Comandos con Parametros
                        strParamField = "@" & strParamField
                        mcCommand.Parameters.Add(New SqlClient.SqlParameter(strParamField, icbjtDataType))
                    Catch ex As Exception
                        MsgBox("Creando Parametros. " & Err.Description & " " & strParamField & " " & icbjtDataType)
                    End Try
                    '-- Seteando  Valores a los Parametros ..
                    Try
                        ' The string-to-Date conversion follows the current culture, and text that
                        ' does not convert is reported by the catch below. A blank date is sent as
                        ' a null.
                        If strDataType.ToUpper = "SYSTEM.DATETIME" Then
                            If arrValues(intPosiFields).Trim <> "" Then
                                Dim dDate As Date
                                dDate = arrValues(intPosiFields)
                                mcCommand.Parameters(strParamField).Value = dDate
                            Else
                                mcCommand.Parameters(strParamField).Value = DBNull.Value
                            End If
                        ElseIf strDataType.ToUpper = "SYSTEM.STRING" Then
                            ' A string value containing « is passed through
                            ' RetornarComaDatosCampos before binding; other strings are bound
                            ' unchanged.
                            If InStr(arrValues(intPosiFields), "«", CompareMethod.Text) > 0 Then
                                mcCommand.Parameters(strParamField).Value = RetornarComaDatosCampos(arrValues(intPosiFields))
                            Else
                                mcCommand.Parameters(strParamField).Value = arrValues(intPosiFields)
                            End If
                        Else
                            ' Other types are bound as the raw text, leaving any conversion to the
                            ' column type to SQL Server.
                            mcCommand.Parameters(strParamField).Value = arrValues(intPosiFields)
                        End If

                    Catch ex As Exception
                        MsgBox("Seteando el Valor al Parametro. " & Err.Description & " " & strParamField)
                    End Try
                    ' Advances both the value index and the matching field-name index.
                    intPosiFields = intPosiFields + 1
                    strDatoCampo = ""
                Else
                    strDatoCampo = strDatoCampo & strChar
                End If
            Next
            intPosiFields = 0
            ' Key values are bound here; a single key value is read as ending in a comma. They are matched by position to the
            ' names in arrFieldsParam, which holds the single key name when the key names do not end with a comma.
            ' strDatoCampo still holds any text after the last comma of the value list, so that
            ' list must end with a comma or the leftover is prepended to the first key value.
            For Each strChar In bdrValueKeyTabla.ToString.Trim & If(Microsoft.VisualBasic.Right(bdrKeyTabla.ToString.Trim, 1) <> "," AndAlso Microsoft.VisualBasic.Right(bdrValueKeyTabla.ToString.Trim, 1) <> ",", ",", "")
                If strChar.ToString = "," Then
                    arrValuesSegment(intPosiFields) = strDatoCampo
                    ' Key values are paired with arrFieldsParam by position, in the same way field
                    ' values are paired with arrFields.
                    strParamField = arrFieldsParam(intPosiFields)
                    '-- Seteo  de Campos Parametros..
                    Try
                        For Each objColumn In dsUpdateData.Tables(bdrNombreTabla.Trim).Columns
                            If objColumn.ToString.Trim.ToUpper = strParamField.Trim.ToUpper Then
                                icbjtDataType = objColumn.DataType
                                strDataType = objColumn.DataType.ToString()
                            End If
                        Next
                    Catch ex As Exception
                        MsgBox("Seteando Campos Parametros. " & Err.Description & " " & strParamField & " " & icbjtDataType)
                    End Try
                    '-- Creando  Parametros
                    Try
                        '-- Comandos con Parametros
                        strParamField = "@" & strParamField
                        mcCommand.Parameters.Add(New SqlClient.SqlParameter(strParamField, icbjtDataType))
                    Catch ex As Exception
                        MsgBox("Creando Parametros. " & Err.Description & " " & strParamField & " " & icbjtDataType)
                    End Try
                    '-- Seteando  Valores a los Parametros ..
                    Try
                        ' Unlike the value loop, a blank date key value gets no value assigned
                        ' here.
                        If strDataType.ToUpper = "SYSTEM.DATETIME" Then
                            If arrValuesSegment(intPosiFields).Trim <> "" Then
                                Dim dDate As Date
                                dDate = arrValuesSegment(intPosiFields)
                                mcCommand.Parameters(strParamField).Value = dDate
                            End If
                        ElseIf strDataType.ToUpper = "SYSTEM.STRING" Then
                            If InStr(arrValuesSegment(intPosiFields), "«", CompareMethod.Text) > 0 Then
                                mcCommand.Parameters(strParamField).Value = RetornarComaDatosCampos(arrValuesSegment(intPosiFields))
                            Else
                                mcCommand.Parameters(strParamField).Value = arrValuesSegment(intPosiFields)
                            End If
                        Else
                            mcCommand.Parameters(strParamField).Value = arrValuesSegment(intPosiFields)
                        End If

                    Catch ex As Exception
                        MsgBox("Seteando el Valor al Parametro. " & Err.Description & " " & strParamField)
                    End Try
                    intPosiFields = intPosiFields + 1
                    strDatoCampo = ""
                Else
                    strDatoCampo = strDatoCampo & strChar
                End If
            Next
            Try
                '-- Ejecutar Comando (Insert, Update) ..
                dataUpdated = True
                mcCommand.ExecuteNonQuery()
                icbjtTransaccion.Commit()
            Catch ex As Exception
                ' Any execution or commit failure makes the result False. This path only writes to
                ' the console and shows no message.
                dataUpdated = False
                Try
                    icbjtTransaccion.Rollback()
                Catch ex2 As SqlClient.SqlException
                    ' This catch block will handle any errors that may have occurred 
                    ' on the server that would cause the rollback to fail, such as 
                    ' a closed connection.
                    If (icbjtTransaccion.Connection Is Nothing) = False Then
                        Console.WriteLine("An exception of type " & ex2.GetType().ToString() & " was encountered while attempting to roll back the transaction.")
                    End If
                End Try
                Console.WriteLine("An exception of type " & ex.GetType().ToString() & "was encountered while inserting the data.")
                Console.WriteLine("Neither record was written to database.")
            End Try
            ' Closes the connection on both the commit path and the rollback path.
            bdrSqlConexion.Close()
        Catch e As Exception
            ' Covers failures such as opening the connection or beginning the transaction; the
            ' result is False and the connection is closed.
            dataUpdated = False
            MsgBox("Creando Comando Insert. " & Err.Description & " " & strCommand)
            bdrSqlConexion.Close()
        End Try
        Return dataUpdated
    End Function


End Class
