' Writes values to a database from a form's controls or from arrays the caller supplies. The
' stored-procedure routine asks the server for the procedure's parameter list. It fills each
' parameter from the matching control found by fnAssignDataControlRecursive, or from a per-type
' default, then runs the call on the shared ModuloConexion connection. The two OleDb routines
' build a parameterized UPDATE whose SET and WHERE placeholders are bound in the order they are
' written. Each of those opens a new connection from gStrConnectionStringDB1 instead of the one
' passed in. Each routine returns True only when its final command ran without an exception.
Imports System.Data.SqlClient
Imports System.Data.Odbc

Partial Public Class ClassDataControles

    ''' <summary>
    ''' Returns False without touching the database when Getparamssigns gives a blank string. The
    ''' procedure runs only if at least one parameter took its value from a control; parameters that
    ''' fall back to defaults are still sent, but on their own they do not cause the call.
    ''' </summary>
    Public Function UpdateAnyTableCtrlDataTableSp(ByVal idtFormulario As Form, ByVal idtTabla As String, ByVal idtKeyTabla As String, _
 ByVal idtdsDataSet As DataSet, ByVal idtStoredProc As String, ByVal idtSqlConexion As Odbc.OdbcConnection) As Boolean



        Dim strSql As String = ""
        Dim strCampo As String = ""
        Dim strvalor As String = ""
        Dim strArrayTextValores(100) As String
        Dim strArrayTextFields(100) As String
        Dim strSPsignparams As String
        Dim strSPsignparams2 As String = ""
        Dim strSpParams As String = ""
        Dim strSqlSpParams As String = ""
        Dim strFieldSp As String = ""
        Dim strTypeSp As String = ""
        Dim dtType As OdbcType
        Dim varDefaultValuePrm As Object
        Dim idtSqldrReader As OdbcDataReader
        Dim varCtrlData As Object
        Dim boolThereIsParams As Boolean = False
        Dim recordsAffected As Integer
        Dim index As Integer
        Dim strNameFieldFind As String = ""
        Dim strFieldClean As String = ""
        Dim boolThereIsValuesOk As Boolean = False

        strSPsignparams = ""
        strSPsignparams = Getparamssigns(idtStoredProc.Trim(), idtSqlConexion)
        UpdateAnyTableCtrlDataTableSp = False
        If strSPsignparams.Trim() <> "" Then
            ' Whatever Getparamssigns returns goes verbatim inside the ODBC call escape, so a
            ' procedure spUpd with "?,?" gives "{call spUpd(?,?)}".
            strSql = "{call " + idtStoredProc.Trim() + "(" + strSPsignparams.Trim() + ")}"

            ' The update runs on the module-level connection
            ' ModuloConexion.sqlConncnConCallCenterDEx, while the parameter list below is read
            ' through idtSqlConexion; the two are opened and closed separately.
            Dim sqlcmdToUpdate As New OdbcCommand(strSql, ModuloConexion.sqlConncnConCallCenterDEx)
            sqlcmdToUpdate.CommandType = CommandType.StoredProcedure
            Try
                ' The loop reads one row per procedure parameter from this call, taking the name
                ' from column 0 and the type name from column 1.
                strSqlSpParams = "{call spGetStoredProcParams (?)}"
                Dim sqlcmdGetSpParams As New OdbcCommand(strSqlSpParams, idtSqlConexion)
                sqlcmdGetSpParams.CommandType = CommandType.StoredProcedure
                Try
                    ' A failure here is swallowed, so the reader call below still runs and any
                    ' resulting error lands in the next catch.
                    sqlcmdGetSpParams.Parameters.Add("@spnm", Odbc.OdbcType.NVarChar, 254).Value = idtStoredProc.Trim()
                Catch ex As Exception
                End Try
                Try
                    ' idtSqlConexion must be closed on entry, because Open on an already open
                    ' connection throws, and that catch cancels the update.
                    idtSqlConexion.Open()
                    idtSqldrReader = sqlcmdGetSpParams.ExecuteReader()
                    If idtSqldrReader.HasRows Then
                        strSPsignparams = ""
                        ' Parameters are added in row order, and ODBC binds them to the ? markers
                        ' by position, not by name, so the rows must come back in the procedure's
                        ' signature order.
                        Do While idtSqldrReader.Read()
                            If Not String.IsNullOrEmpty(idtSqldrReader(0).ToString()) Then
                                strFieldSp = idtSqldrReader(0).ToString().Trim()
                                If Not String.IsNullOrEmpty(idtSqldrReader(1).ToString()) Then
                                    strTypeSp = idtSqldrReader(1).ToString()
                                Else
                                    strTypeSp = ""
                                End If
                                ' Parameters typed sysname get no command parameter at all.
                                If strTypeSp.Trim().ToLower <> "sysname" Then
                                    ' A type not listed here is sent as text, or as null when no
                                    ' control gives a value.
                                    Select Case strTypeSp.ToLower().Trim()
                                        Case "nvarchar"
                                            dtType = OdbcType.NVarChar
                                            varDefaultValuePrm = ""
                                        Case "varchar"
                                            dtType = OdbcType.VarChar
                                            varDefaultValuePrm = ""
                                        Case "text"
                                            dtType = OdbcType.Text
                                            varDefaultValuePrm = ""
                                        Case "int"
                                            dtType = OdbcType.Int
                                            varDefaultValuePrm = 0
                                        Case "bigint"
                                            dtType = OdbcType.BigInt
                                            varDefaultValuePrm = 0
                                        Case "float"
                                            dtType = OdbcType.Double
                                            varDefaultValuePrm = 0
                                        Case "bit"
                                            dtType = OdbcType.Bit
                                            varDefaultValuePrm = 0
                                        Case "smallint"
                                            dtType = OdbcType.SmallInt
                                            varDefaultValuePrm = 0
                                        Case "char"
                                            dtType = OdbcType.Char
                                            varDefaultValuePrm = ""
                                        Case "datetime"
                                            dtType = OdbcType.DateTime
                                            ' A datetime parameter with no matching control
                                            ' defaults to the current local time, not to null.
                                            varDefaultValuePrm = Now
                                        Case Else
                                            varDefaultValuePrm = DBNull.Value
                                    End Select

                                    'Obtner de la udc 
                                    'Data type 
                                    'NO IMPORTA EL TIPO, OBETNDRE EL VALOR Y ME PASARAN EL TIPO A ANALIZAR

                                    strFieldClean = ""
                                    ' Primer caracter del nombre del prm que no esta en uso
                                    strFieldClean = Right(strFieldSp.Trim, strFieldSp.Trim().Length - 1)
                                    ' The first character of the reported name is replaced with
                                    ' "@": "@Cliente" stays "@Cliente", "pCliente" becomes
                                    ' "@Cliente", and a one-character name becomes just "@". The
                                    ' result is both the lookup passed to
                                    ' fnAssignDataControlRecursive with idtTabla and the parameter
                                    ' name.
                                    strFieldClean = "@" + strFieldClean
                                    varCtrlData = fnAssignDataControlRecursive(idtFormulario, idtTabla, strFieldClean)
                                    ' A control value goes through the VB cast for its declared
                                    ' type; a value that cannot convert, such as "abc" for int,
                                    ' throws, and the catch below then drops the whole update.
                                    If Not varCtrlData Is Nothing Then
                                        Select Case strTypeSp.ToLower().Trim()
                                            Case "nvarchar"
                                                sqlcmdToUpdate.Parameters.Add(strFieldClean, OdbcType.NVarChar).Value = CStr(varCtrlData)
                                            Case "varchar"
                                                sqlcmdToUpdate.Parameters.Add(strFieldClean, OdbcType.VarChar).Value = CStr(varCtrlData)
                                            Case "text"
                                                sqlcmdToUpdate.Parameters.Add(strFieldClean, OdbcType.Text).Value = CStr(varCtrlData)
                                            Case "int"
                                                sqlcmdToUpdate.Parameters.Add(strFieldClean, OdbcType.Int).Value = CInt(varCtrlData)
                                            Case "bigint"
                                                sqlcmdToUpdate.Parameters.Add(strFieldClean, OdbcType.BigInt).Value = CLng(varCtrlData)
                                            Case "float"
                                                sqlcmdToUpdate.Parameters.Add(strFieldClean, OdbcType.Double).Value = CDbl(varCtrlData)
                                            Case "bit"
                                                ' CInt turns a Boolean True into -1 and False into 0
                                                ' before it is bound as Bit.
                                                sqlcmdToUpdate.Parameters.Add(strFieldClean, OdbcType.Bit).Value = CInt(varCtrlData)
                                            Case "smallint"
                                                sqlcmdToUpdate.Parameters.Add(strFieldClean, OdbcType.SmallInt).Value = CShort(varCtrlData)
                                            Case "char"
                                                ' The whole text is sent, so "ABC" is sent as
                                                ' "ABC".
                                                sqlcmdToUpdate.Parameters.Add(strFieldClean, OdbcType.Char).Value = CStr(varCtrlData)
                                            Case "datetime"
                                                sqlcmdToUpdate.Parameters.Add(strFieldClean, OdbcType.DateTime).Value = CDate(varCtrlData)
                                            Case Else
                                                sqlcmdToUpdate.Parameters.Add(strFieldClean, OdbcType.NVarChar).Value = varCtrlData.ToString
                                        End Select
                                        ' Only values taken from controls set this flag; defaults
                                        ' alone leave it False.
                                        boolThereIsParams = True
                                    Else
                                        ' No control matched, so the default chosen above is sent:
                                        ' 0 for int, bigint, float, bit and smallint, "" for the
                                        ' text types, Now for datetime, DBNull for anything else.
                                        Select Case strTypeSp.ToLower().Trim()
                                            Case "nvarchar"
                                                sqlcmdToUpdate.Parameters.Add(strFieldClean, OdbcType.NVarChar).Value = CStr(varDefaultValuePrm)
                                            Case "varchar"
                                                sqlcmdToUpdate.Parameters.Add(strFieldClean, OdbcType.VarChar).Value = CStr(varDefaultValuePrm)
                                            Case "text"
                                                sqlcmdToUpdate.Parameters.Add(strFieldClean, OdbcType.Text).Value = CStr(varDefaultValuePrm)
                                            Case "int"
                                                sqlcmdToUpdate.Parameters.Add(strFieldClean, OdbcType.Int).Value = CInt(varDefaultValuePrm)
                                            Case "bigint"
                                                sqlcmdToUpdate.Parameters.Add(strFieldClean, OdbcType.BigInt).Value = CLng(varDefaultValuePrm)
                                            Case "float"
                                                sqlcmdToUpdate.Parameters.Add(strFieldClean, OdbcType.Double).Value = CDbl(varDefaultValuePrm)
                                            Case "bit"
                                                sqlcmdToUpdate.Parameters.Add(strFieldClean, OdbcType.Bit).Value = CBool(varDefaultValuePrm)
                                            Case "smallint"
                                                sqlcmdToUpdate.Parameters.Add(strFieldClean, OdbcType.SmallInt).Value = CShort(varDefaultValuePrm)
                                            Case "char"
                                                sqlcmdToUpdate.Parameters.Add(strFieldClean, OdbcType.Char).Value = CChar(varDefaultValuePrm)
                                            Case "datetime"
                                                sqlcmdToUpdate.Parameters.Add(strFieldClean, OdbcType.DateTime).Value = CDate(varDefaultValuePrm)
                                            Case Else
                                                sqlcmdToUpdate.Parameters.Add(strFieldClean, OdbcType.NVarChar).Value = varDefaultValuePrm
                                        End Select
                                    End If
                                End If
                            Else
                                strFieldSp = ""
                            End If
                        Loop
                    End If


                    idtSqlConexion.Close()
                Catch ex As Exception
                    ' Any error while reading the parameter list or converting values cancels the
                    ' update, even if some parameters were already added.
                    boolThereIsParams = False
                    idtSqlConexion.Close()
                End Try
            Catch ex As Exception
                ' Errors outside the metadata read are appended to Logfile.txt in the current
                ' working directory; execution still reaches the block below, where the flag
                ' decides the result.
                UpdateLog("Error 92116 " + ex.Message, CurDir().Trim() + "\Logfile.txt")
            End Try
            Try
                ' The shared connection must be closed here too, since Open on an open connection
                ' throws and lands in the catch below.
                If boolThereIsParams = True Then
                    ModuloConexion.sqlConncnConCallCenterDEx.Open()
                    sqlcmdToUpdate.ExecuteNonQuery()
                    UpdateAnyTableCtrlDataTableSp = True
                    ModuloConexion.sqlConncnConCallCenterDEx.Close()
                Else
                    UpdateAnyTableCtrlDataTableSp = False
                End If
                ModuloConexion.sqlConncnConCallCenterDEx.Close()
            Catch ex As Exception
                ' Execution errors are shown to the user, and the result stays False.
                MessageBox.Show(ex.Message() + " Errores")
                ModuloConexion.sqlConncnConCallCenterDEx.Close()
            End Try
        End If
    End Function

    ''' <summary>
    ''' Values line up index by index with field names in both the SET and WHERE arrays, so each
    ''' value array must be at least as long as its field array. No value may be Nothing, because
    ''' GetType is called on each one outside any Try. The ddStrConexion argument is replaced by a
    ''' new connection.
    ''' </summary>
    Public Function UpdateAnyTableCtrlDataTableOledb(ByVal ddStrTabla As String, _
ByVal ddstrArrayFields() As String, ByVal ddObjectArrayValue() As Object, _
ByVal ddboolUseWhere As Boolean, ByVal ddstrArrayFieldWhere() As String, ByVal ddobjectArrayValueWhere() As Object, _
ByVal ddStrConexion As OleDb.OleDbConnection) As Boolean


        Dim strSql As String
        Dim intIndex As Integer = 0
        Dim ddstrField As String = ""
        Dim ddboolean As Boolean = False
        Dim intCtrldatafield As Integer = 0
        Dim ddstrCtrlData As String = ""
        Dim ddstrFieldSet As String = ""
        Dim ddStrFieldWhere As String = ""
        Dim varNewValue As Object
        Dim listParamValues As New List(Of Object)

        ' Table and field names are concatenated into the SQL text as given; only the values
        ' travel as parameters.
        strSql = "Update " + ddStrTabla + " set "
        ' Preparar cadena de campos
        intCtrldatafield = 0
        For intCtrldatafield = 0 To UBound(ddstrArrayFields, 1)
            ddstrCtrlData = ddstrArrayFields(intCtrldatafield).Trim()
            varNewValue = ddObjectArrayValue(intCtrldatafield)
            ' String values are trimmed before binding, so "  Ana " is stored as "Ana"; other
            ' types are bound unchanged.
            If varNewValue.GetType().ToString().ToLower().Trim() = "system.string" Then
                ddstrFieldSet = ddstrFieldSet.Trim + "," + ddstrCtrlData.Trim() + " = ?"
                listParamValues.Add(varNewValue.ToString().Trim())
            Else
                ddstrFieldSet = ddstrFieldSet.Trim + "," + ddstrCtrlData.Trim() + " = ?"
                listParamValues.Add(varNewValue)
            End If
        Next
        ' Each assignment is written with a leading comma, so for fields Nombre and Edad the text
        ' ",Nombre = ?,Edad = ?" becomes "Nombre = ?,Edad = ?".
        If Left(ddstrFieldSet.Trim(), 1) = "," Then
            ddstrFieldSet = Right(ddstrFieldSet, ddstrFieldSet.Trim.Length - 1)
        End If
        If ddboolUseWhere = True Then
            ddStrFieldWhere = " where "
            intIndex = 0
            For intIndex = 0 To UBound(ddstrArrayFieldWhere, 1)
                ddstrField = ddstrArrayFieldWhere(intIndex)
                varNewValue = ddobjectArrayValueWhere(intIndex)
                If varNewValue.GetType.ToString.Trim.ToLower() = "system.string" Then
                    ddStrFieldWhere = ddStrFieldWhere + ddstrField + " = ? and "
                    listParamValues.Add(varNewValue.ToString.Trim())
                Else
                    ddStrFieldWhere = ddStrFieldWhere + ddstrField + " = ? and "
                    listParamValues.Add(varNewValue)
                End If
            Next
            ' Each condition ends in " and "; after trimming, the last three characters are cut,
            ' so " where Id = ? and " becomes "where Id = ? ".
            If (Right(ddStrFieldWhere.Trim(), 3) = "and") Then
                ddStrFieldWhere = Left(ddStrFieldWhere.Trim(), ddStrFieldWhere.Trim.Length - 3)
            End If
        Else
            ' Sin where
            ddStrFieldWhere = ""
        End If
        strSql = strSql + ddstrFieldSet + ddStrFieldWhere
        Try
            ' Leaving here returns False, because the function result was never assigned.
            ddStrConexion = New OleDb.OleDbConnection(gStrConnectionStringDB1)
        Catch exv As Exception
            Exit Function
        End Try
        Dim sqlOleDbcmdDelField As New OleDb.OleDbCommand(strSql, ddStrConexion)
        sqlOleDbcmdDelField.CommandType = CommandType.Text
        ' OleDb binds ? markers by position and ignores the "?" names, so SET values are added
        ' before WHERE values, matching their order in the SQL text.
        For Each varParamValue As Object In listParamValues
            sqlOleDbcmdDelField.Parameters.AddWithValue("?", varParamValue)
        Next

        ' A failure shows a message box and leaves the result False; the connection is closed on
        ' both paths.
        Try
            ddStrConexion.Open()
            sqlOleDbcmdDelField.ExecuteNonQuery()
            ddboolean = True
            ddStrConexion.Close()
        Catch ex As Exception
            ddStrConexion.Close()
            MessageBox.Show(ex.Message())
        End Try
        UpdateAnyTableCtrlDataTableOledb = ddboolean
    End Function

    ''' <summary>
    ''' Works like UpdateAnyTableCtrlDataTableOledb, but each value is read from a control on
    ''' ddsForm. ddStrTabla selects the controls through fnAssignDataControlRecursive, and
    ''' ddstrTableUpd is the table actually updated. ddstrArrayFieldsSrc gives, by index, the source
    ''' name for each target field in ddstrArrayFields.
    ''' </summary>
    Public Function UpdateAnyTableCtrlDataTableFieldPrmOledb(ByVal ddsForm As Form, ByVal ddStrTabla As String, ByVal ddstrTableUpd As String, _
ByVal ddstrArrayFields() As String, ByVal ddstrArrayFieldsSrc() As String, _
ByVal ddboolUseWhere As Boolean, ByVal ddstrArrayFieldWhere() As String, _
ByVal ddStrConexion As OleDb.OleDbConnection) As Boolean


        Dim strSql As String
        Dim intIndex As Integer = 0
        Dim ddstrField As String = ""
        Dim ddboolean As Boolean = False
        Dim intCtrldatafield As Integer = 0
        Dim ddstrCtrlData As String = ""
        Dim ddstrFieldSet As String = ""
        Dim ddStrFieldWhere As String = ""
        Dim varNewValue As Object
        Dim listParamValues As New List(Of Object)

        strSql = "Update " + ddstrTableUpd + " set "
        ' Preparar cadena de campos
        intCtrldatafield = 0
        For intCtrldatafield = 0 To UBound(ddstrArrayFields, 1)
            ddstrField = ddstrArrayFields(intCtrldatafield).Trim()
            ddstrCtrlData = ddstrArrayFieldsSrc(intCtrldatafield).Trim()
            ' The source name gets an "@" prefix, so source "Cliente" is looked up as "@Cliente"
            ' while the column written may have a different name.
            ddstrCtrlData = "@" + ddstrCtrlData
            varNewValue = fnAssignDataControlRecursive(ddsForm, ddStrTabla, ddstrCtrlData)
            ' A SET field whose control is not found is left out of the statement entirely rather
            ' than set to null.
            If Not varNewValue Is Nothing Then
                ' String and Char values are bound as trimmed strings; every other type is bound
                ' unchanged.
                If varNewValue.GetType().ToString().ToLower().Trim() = "system.string" Or varNewValue.GetType().ToString().ToLower().Trim() = "system.char" Or varNewValue.GetType().ToString().ToLower().Trim() = "system.text" Then
                    ddstrFieldSet = ddstrFieldSet.Trim + "," + ddstrField.Trim() + " = ?"
                    listParamValues.Add(varNewValue.ToString().Trim())
                Else
                    ddstrFieldSet = ddstrFieldSet.Trim + "," + ddstrField.Trim() + " = ?"
                    listParamValues.Add(varNewValue)
                End If
            End If
        Next
        If Left(ddstrFieldSet.Trim(), 1) = "," Then
            ddstrFieldSet = Right(ddstrFieldSet, ddstrFieldSet.Trim.Length - 1)
        End If
        If ddboolUseWhere = True Then
            ddStrFieldWhere = " where "
            intIndex = 0
            For intIndex = 0 To UBound(ddstrArrayFieldWhere, 1)
                ddstrField = ddstrArrayFieldWhere(intIndex)
                ' Each WHERE field name is also the control name, so field Id is both the column
                ' compared and the "@Id" lookup.
                ddstrCtrlData = ddstrArrayFieldWhere(intIndex).Trim()
                ddstrCtrlData = "@" + ddstrCtrlData
                varNewValue = fnAssignDataControlRecursive(ddsForm, ddStrTabla, ddstrCtrlData)
                ' A condition whose control is not found ends the routine before any update, and
                ' it returns False.
                If Not varNewValue Is Nothing Then
                    If varNewValue.GetType.ToString.Trim.ToLower() = "system.string" Or varNewValue.GetType.ToString.Trim.ToLower() = "system.char" Or varNewValue.GetType.ToString.Trim.ToLower() = "system.text" Then
                        ddStrFieldWhere = ddStrFieldWhere + ddstrField + " = ? and "
                        listParamValues.Add(varNewValue.ToString.Trim())
                    Else
                        ddStrFieldWhere = ddStrFieldWhere + ddstrField + " = ? and "
                        listParamValues.Add(varNewValue)
                    End If
                Else
                    Exit Function
                End If
            Next
            ' The same trimming as in the previous routine removes the trailing "and" from the
            ' last condition.
            If (Right(ddStrFieldWhere.Trim(), 3) = "and") Then
                ddStrFieldWhere = Left(ddStrFieldWhere.Trim(), ddStrFieldWhere.Trim.Length - 3)
            End If
        Else
            ' Sin where
            ddStrFieldWhere = ""
        End If
        strSql = strSql + ddstrFieldSet + ddStrFieldWhere
        Try
            ' As in the previous routine, the passed connection is replaced by one built from
            ' gStrConnectionStringDB1, and an exception here returns False.
            ddStrConexion = New OleDb.OleDbConnection(gStrConnectionStringDB1)
        Catch exv As Exception
            Exit Function
        End Try
        Dim sqlOleDbcmdUpdate As New OleDb.OleDbCommand(strSql, ddStrConexion)
        sqlOleDbcmdUpdate.CommandType = CommandType.Text
        ' Values are bound by position: SET values in field order first, then the WHERE values.
        For Each varParamValue As Object In listParamValues
            sqlOleDbcmdUpdate.Parameters.AddWithValue("?", varParamValue)
        Next

        ' A failure shows the message and returns False; the connection is closed either way.
        Try
            ddStrConexion.Open()
            sqlOleDbcmdUpdate.ExecuteNonQuery()
            ddboolean = True
            ddStrConexion.Close()
        Catch ex As Exception
            ddStrConexion.Close()
            MessageBox.Show(ex.Message())
        End Try
        UpdateAnyTableCtrlDataTableFieldPrmOledb = ddboolean
    End Function


End Class
