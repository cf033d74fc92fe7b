' Two routines load database rows and hand each non-empty field value to
' ModuloControl.fnFillControlsRecursive, which places it on a Windows form. The OLE DB routine
' builds a SELECT with positional ? markers from comma-terminated lists of key fields and key
' values, fills a DataSet table named after the table, then walks every column and row. The ODBC
' routine asks spGetStoredProcParams for the parameters of a named stored procedure and reads each
' value from the form through fnAssignDataControlRecursive, falling back to a default for its
' type. It then runs the procedure and copies each result column by name. Both report errors by
' message box or log file, and return True only after at least one value has been passed to the
' form.
Imports System.Data.Odbc
Imports System.Data.OleDb


Partial Public Class ClassDataControles

    ''' <summary>
    ''' Reads rows matching a key and shows them on the form. Pass one key field in
    ''' ddstrIndiceParametro with one value in ddstrParametro, or a comma-terminated list of fields
    ''' with a comma-terminated list of values in the same order. Example: fields "Id,Tipo," and
    ''' values "12,A," give "SELECT * FROM T where Id = ? and Tipo = ? order by  Id,Tipo" with
    ''' parameters "12" and "A". A blank ddStrCampos selects every column.
    ''' </summary>
    Function DisplayDataTableOledb(ByVal ddformulario As Form,
                                   ByVal ddStrTabla As String,
                                   ByVal ddStrCampos As String,
                                   ByVal ddstrIndiceParametro As String,
                                   ByVal ddstrParametro As String,
                                   ByVal ddStrConexion As OleDb.OleDbConnection) As Boolean
        '# De abril 12 de 2008
        '  Despliega un a dataTable en el objeto tipo tabla de la foorma si tiene un indice
        '   se despliega un registro filtrado por el indice.
        '
        Dim DisplayDataTableOledbreturnvalue As Boolean = False
        Dim ddSqlString As String
        Dim ddchrCaracter As Char
        ' Each array holds indexes 0 to 100, so a list of more than 101 entries throws
        ' IndexOutOfRangeException.
        Dim ddArrayCamposParametros(100) As String
        Dim ddArrayCamposTabla(100) As String
        Dim ddintWhereclausevalues As Integer = 0
        Dim ddstrWordfromstring As String = ""
        Dim ddstrSelects As String = ""
        Dim ddcnda As OleDbDataAdapter
        Dim dsDataSet As DataSet
        Dim ddlstValoresParametros As New List(Of String)

        Dim strNombreDeCampoOrigen As String
        Dim objValorDeCampoOrigen As Object

        Dim ro As DataRow
        Dim co As DataColumn

        ' A trailing comma on the key text selects list mode. Any other key text is taken as one
        ' field name.
        If Microsoft.VisualBasic.Right(ddstrIndiceParametro.ToString.Trim, 1) = "," Then
            If ddStrCampos <> "" Then
                ddSqlString = "SELECT " & ddStrCampos & " FROM " & ddStrTabla & " where "
            Else
                ddSqlString = "SELECT * FROM " & ddStrTabla & " where "
            End If
            ddintWhereclausevalues = 0
            ' Splits the field list on commas. Each word is stored only when its comma is reached,
            ' and the required trailing comma leaves ddstrWordfromstring empty before the values
            ' loop reuses it.
            For Each ddchrCaracter In ddstrIndiceParametro.ToString
                If ddchrCaracter.ToString = "," Then
                    ddArrayCamposTabla(ddintWhereclausevalues) = ddstrWordfromstring
                    ddintWhereclausevalues = ddintWhereclausevalues + 1
                    ddstrWordfromstring = ""
                Else
                    ddstrWordfromstring = ddstrWordfromstring & ddchrCaracter
                End If
            Next

            ddintWhereclausevalues = 0
            ' Each value must end with a comma to be used. Text after the last comma is never
            ' added, and its field gets no "= ?" clause. A value cannot itself contain a comma.
            ' The value at position n is paired with the field at position n.
            For Each ddchrCaracter In ddstrParametro.ToString
                If ddchrCaracter.ToString = "," Then
                    ddArrayCamposParametros(ddintWhereclausevalues) = ddstrWordfromstring
                    ' Every clause ends in " and ", so the last one is trimmed off below.
                    ddSqlString = ddSqlString & ddArrayCamposTabla(ddintWhereclausevalues) & " = ? and "
                    ddlstValoresParametros.Add(ddArrayCamposParametros(ddintWhereclausevalues))
                    ddintWhereclausevalues = ddintWhereclausevalues + 1
                    ddstrWordfromstring = ""
                Else
                    ddstrWordfromstring = ddstrWordfromstring & ddchrCaracter
                End If
            Next
            ' With "where Id = ? and " this trims to "where Id = ?". If no value ended with a
            ' comma, the text still ends in "where" and stays unchanged.
            If Microsoft.VisualBasic.Right(ddSqlString.Trim, 3) = "and" Then
                ddSqlString = Microsoft.VisualBasic.Left(ddSqlString.Trim, Len(ddSqlString.Trim) - 3)
            End If

            ' Drops the trailing comma, so "Id,Tipo," becomes the ORDER BY list "Id,Tipo".
            If Microsoft.VisualBasic.Right(ddstrIndiceParametro.ToString.Trim, 1) = "," Then
                ddstrSelects = Microsoft.VisualBasic.Left(ddstrIndiceParametro.ToString.Trim, Len(ddstrIndiceParametro.ToString.Trim) - 1)
            End If
            ddSqlString = ddSqlString.Trim & " order by  " & ddstrSelects
        Else
            If ddStrCampos <> "" Then
                ddSqlString = "SELECT " & ddStrCampos & " FROM " & ddStrTabla & " where " & ddstrIndiceParametro & " = ? order by " & ddstrIndiceParametro
            Else
                ddSqlString = "SELECT * FROM " & ddStrTabla & " where " & ddstrIndiceParametro & " = ? order by  " & ddstrIndiceParametro
            End If
            ' A Nothing value is sent as an empty string, so the query compares the key with ''
            ' rather than with NULL.
            ddlstValoresParametros.Add(If(ddstrParametro, ""))
        End If

        Try
            ' The connection argument is replaced by a new one built from gStrConnectionStringDB1.
            ' The query always runs against that database. If the constructor throws, the argument
            ' is kept.
            ddStrConexion = New OleDbConnection(gStrConnectionStringDB1)
        Catch ex As Exception

        End Try

        ddcnda = New OleDbDataAdapter(ddSqlString, ddStrConexion)
        ' OLE DB binds ? markers by position and ignores the "?" names. The list order must match
        ' the order of the markers in ddSqlString.
        For Each ddstrValorParametro As String In ddlstValoresParametros
            ddcnda.SelectCommand.Parameters.AddWithValue("?", ddstrValorParametro)
        Next

        dsDataSet = New DataSet

        ' On a failed open or fill, the message is shown and the DataSet has no table named
        ' ddStrTabla. The loop below then fails too, and its own handler shows a second message.
        Try
            ddStrConexion.Open()
            ddcnda.Fill(dsDataSet, ddStrTabla)
            ddStrConexion.Close()
        Catch excp As Exception
            ddStrConexion.Close()
            MessageBox.Show(excp.Message)
        End Try

        Try
            ' Columns are the outer loop and rows the inner one. With several matching rows, each
            ' non-empty value of a column is passed in row order, so the last row's value is the
            ' last one sent for that field.
            For Each co In dsDataSet.Tables(ddStrTabla).Columns
                strNombreDeCampoOrigen = co.ToString
                For Each ro In dsDataSet.Tables(ddStrTabla).Rows
                    ' DBNull converts to an empty string, so null and empty fields make no call to
                    ' the form.
                    If Not (String.IsNullOrEmpty(ro.Item(co.ToString).ToString)) Then
                        objValorDeCampoOrigen = ro.Item(co.ToString)
                        ' The fill result is ignored. Finding any non-empty value is enough to
                        ' return True.
                        If ModuloControl.fnFillControlsRecursive(ddformulario, ddStrTabla, strNombreDeCampoOrigen, objValorDeCampoOrigen) Then
                        End If
                        DisplayDataTableOledbreturnvalue = True
                    End If
                Next
            Next

        Catch excp As Exception
            MessageBox.Show(excp.Message)

        End Try
        Return DisplayDataTableOledbreturnvalue
    End Function

    ''' <summary>
    ''' Runs idtStoredProc over ODBC, taking its input parameters from form controls, and copies
    ''' each non-empty column of every returned row to the matching control. The result is False
    ''' when no parameter value came from the form, when the procedure returns nothing usable, or
    ''' when Getparamssigns gives blank text.
    ''' </summary>
    Function DisplayDataTableSp(ByVal idtFormulario As Form,
                              ByVal idtTabla As String,
                              ByVal idtKeyTabla As String,
                              ByVal idtdsDataSet As DataSet,
                              ByVal idtStoredProc As String,
                              ByVal idtSqlConexion As Odbc.OdbcConnection) As Boolean

        '# Jul 4 2012 
        '  Copies the data returned by the stored procedure into
        '  each suitable control on the form.
        '  The controls must have the same name as the fields in the table OR the sp.
        '

        Dim dtstblSchema As DataTable
        ' Also reused below to hold each parameter name in "@name" form.
        Dim strSqlCs As String = ""
        Dim strParamdfn As String = ""
        ' oct 11 de 2010

        Dim StrPrmLabels As String = Getparamssigns(idtStoredProc.Trim, idtSqlConexion)

        If (StrPrmLabels.Trim <> "") Then
            ' Example: procedure "spX" with labels "?,?" gives "{call spX(?,?)}".
            strSqlCs = "{call " & idtStoredProc.Trim & "(" & StrPrmLabels.Trim & ")}"
            Dim cmd As Odbc.OdbcCommand
            cmd = New Odbc.OdbcCommand(strSqlCs, idtSqlConexion)
            cmd.CommandType = CommandType.StoredProcedure
            Dim retvalue As Boolean = False
            Dim strcadenaStoredProcedure As String = ""
            Dim OdbcExecEvent As OdbcDataReader
            Dim strNombreParamtmp As String = ""
            Dim strTipoParamtmp As String = ""
            Dim CampoStartDateEvent
            Dim blnParametrosSpValidos As Boolean = False
            Dim drColumns As DataColumn

            Dim strCampo As String
            Dim objValor As Object

            ' Jun 26 11
            ' primero saber cuales son los parametros del stored 
            ' procedure en la base de datos.
            Try
                ' Parameter metadata comes through the separate connection
                ' sqlConncnConEvviTixStatus, not idtSqlConexion. Each row holds the parameter name
                ' in column 0 and its type name in column 1.
                strcadenaStoredProcedure = "{call spGetStoredProcParams (?)}"
                Dim CmdGetStoredProcParams As New Data.Odbc.OdbcCommand(strcadenaStoredProcedure, sqlConncnConEvviTixStatus)
                CmdGetStoredProcParams.CommandType = CommandType.StoredProcedure
                Try
                    CmdGetStoredProcParams.Parameters.Add("@spnm", OdbcType.NVarChar, 254).Value = idtStoredProc.Trim
                Catch ex1 As Exception

                End Try
                Try
                    sqlConncnConEvviTixStatus.Open()
                    OdbcExecEvent = CmdGetStoredProcParams.ExecuteReader()
                    If (OdbcExecEvent.HasRows) Then
                        Dim Tipoparametrosql As Object
                        While OdbcExecEvent.Read()
                            If Not (String.IsNullOrEmpty(OdbcExecEvent.Item(0).ToString)) Then
                                strNombreParamtmp = OdbcExecEvent.Item(0).ToString.Trim
                                If Not (String.IsNullOrEmpty(OdbcExecEvent.Item(1).ToString)) Then
                                    strTipoParamtmp = OdbcExecEvent.Item(1).ToString
                                Else
                                    strTipoParamtmp = ""
                                End If
                                ' Parameters of type sysname get no value and no parameter. A type
                                ' not listed below is sent as text, or as null by default.
                                If (strTipoParamtmp.Trim.ToLower <> "sysname") Then
                                    ' Picks a default value for each type, used when the form has
                                    ' no value for the parameter: empty text for character types,
                                    ' 0 for numeric and bit types, the current date and time for
                                    ' datetime, and DBNull for any other type.
                                    Select Case strTipoParamtmp.ToLower.Trim
                                        Case "nvarchar"
                                            Tipoparametrosql = OdbcType.NVarChar
                                            CampoStartDateEvent = CStr("")
                                        Case "varchar"
                                            Tipoparametrosql = OdbcType.VarChar
                                            CampoStartDateEvent = CStr("")
                                        Case "text"
                                            Tipoparametrosql = OdbcType.Text
                                            CampoStartDateEvent = CStr("")
                                        Case "int"
                                            Tipoparametrosql = OdbcType.Int
                                            CampoStartDateEvent = CInt(0)
                                        Case "bigint"
                                            Tipoparametrosql = OdbcType.BigInt
                                            CampoStartDateEvent = 0
                                        Case "float"
                                            Tipoparametrosql = OdbcType.Double
                                            CampoStartDateEvent = 0
                                        Case "bit"
                                            Tipoparametrosql = OdbcType.Bit
                                            CampoStartDateEvent = 0
                                        Case "smallint"
                                            Tipoparametrosql = OdbcType.SmallInt
                                            CampoStartDateEvent = 0
                                        Case "char"
                                            Tipoparametrosql = OdbcType.Char
                                            CampoStartDateEvent = CStr("")
                                        Case "datetime"
                                            Tipoparametrosql = OdbcType.DateTime
                                            CampoStartDateEvent = CDate(Now)
                                        Case Else
                                            CampoStartDateEvent = DBNull.Value
                                    End Select
                                    ' Drops the first character of the reported name and prefixes
                                    ' "@". A name "@Id" stays "@Id", and "xId" becomes "@Id". This
                                    ' is the key used to look up the form control.
                                    strParamdfn = Microsoft.VisualBasic.Right(strNombreParamtmp.Trim(), strNombreParamtmp.Trim().Length - 1)
                                    strParamdfn = "@" + strParamdfn
                                    Dim objValorDeCampoOrigen
                                    ' Nothing here means the form gave no value for this
                                    ' parameter, so the type default is sent instead.
                                    objValorDeCampoOrigen = ModuloControl.fnAssignDataControlRecursive(idtFormulario, idtTabla, strParamdfn)
                                    If Not (objValorDeCampoOrigen Is Nothing) Then
                                        ' ODBC binds parameters by position, so they are added in
                                        ' the order the metadata rows arrive. A value that cannot
                                        ' convert, such as "abc" for int, throws and ends the
                                        ' parameter loop. The error is then written to the log.
                                        Select Case strTipoParamtmp.ToLower.Trim()    ' tipo de dato del parametro sql
                                            Case "nvarchar"
                                                cmd.Parameters.Add(strParamdfn, OdbcType.NVarChar).Value = CStr(objValorDeCampoOrigen)
                                            Case "varchar"
                                                cmd.Parameters.Add(strParamdfn, OdbcType.VarChar).Value = CStr(objValorDeCampoOrigen)
                                            Case "text"
                                                cmd.Parameters.Add(strParamdfn, OdbcType.Text).Value = CStr(objValorDeCampoOrigen)
                                            Case "int"
                                                cmd.Parameters.Add(strParamdfn, OdbcType.Int).Value = CInt(objValorDeCampoOrigen)
                                            Case "bigint"
                                                cmd.Parameters.Add(strParamdfn, OdbcType.BigInt).Value = CLng(objValorDeCampoOrigen)
                                            Case "float"
                                                cmd.Parameters.Add(strParamdfn, OdbcType.Double).Value = CDbl(objValorDeCampoOrigen)
                                            Case "bit"
                                                cmd.Parameters.Add(strParamdfn, OdbcType.Bit).Value = CInt(objValorDeCampoOrigen)
                                            Case "smallint"
                                                cmd.Parameters.Add(strParamdfn, OdbcType.SmallInt).Value = CShort(objValorDeCampoOrigen)
                                            Case "char"
                                                cmd.Parameters.Add(strParamdfn, OdbcType.Char).Value = CStr(objValorDeCampoOrigen)
                                            Case "datetime"
                                                cmd.Parameters.Add(strParamdfn, OdbcType.DateTime).Value = CDate(objValorDeCampoOrigen)
                                            Case Else
                                                cmd.Parameters.Add(strParamdfn, OdbcType.NVarChar).Value = CStr(objValorDeCampoOrigen)
                                        End Select
                                        ' Set once any parameter takes its value from the form.
                                        ' Without at least one, the procedure is never executed.
                                        blnParametrosSpValidos = True
                                    Else
                                        Select Case strTipoParamtmp.ToLower.Trim()    ' tipo de dato del parametro sql
                                            Case "nvarchar"
                                                cmd.Parameters.Add(strParamdfn, OdbcType.NVarChar).Value = CStr(CampoStartDateEvent)
                                            Case "varchar"
                                                cmd.Parameters.Add(strParamdfn, OdbcType.VarChar).Value = CStr(CampoStartDateEvent)
                                            Case "text"
                                                cmd.Parameters.Add(strParamdfn, OdbcType.Text).Value = CStr(CampoStartDateEvent)
                                            Case "int"
                                                cmd.Parameters.Add(strParamdfn, OdbcType.Int).Value = CInt(CampoStartDateEvent)
                                            Case "bigint"
                                                cmd.Parameters.Add(strParamdfn, OdbcType.BigInt).Value = CLng(CampoStartDateEvent)
                                            Case "float"
                                                cmd.Parameters.Add(strParamdfn, OdbcType.Double).Value = CDbl(CampoStartDateEvent)
                                            Case "bit"
                                                ' Unlike the form-value branch, which sends bit as
                                                ' an Integer, the default 0 is sent here as Boolean
                                                ' False.
                                                cmd.Parameters.Add(strParamdfn, OdbcType.Bit).Value = CBool(CampoStartDateEvent)
                                            Case "smallint"
                                                cmd.Parameters.Add(strParamdfn, OdbcType.SmallInt).Value = CShort(CampoStartDateEvent)
                                            Case "char"
                                                cmd.Parameters.Add(strParamdfn, OdbcType.Char).Value = CChar(CampoStartDateEvent)
                                            Case "datetime"
                                                cmd.Parameters.Add(strParamdfn, OdbcType.DateTime).Value = CDate(CampoStartDateEvent)
                                            Case Else
                                                cmd.Parameters.Add(strParamdfn, OdbcType.NVarChar).Value = CampoStartDateEvent
                                        End Select
                                    End If
                                End If
                            Else
                                strNombreParamtmp = ""
                            End If
                        End While
                    End If
                    ' The helper connection is closed on both paths. Throw passes the failure to
                    ' the outer handler, which logs it as error 92116 to Logfile.txt in the
                    ' current directory.
                    sqlConncnConEvviTixStatus.Close()
                Catch ex As Exception
                    sqlConncnConEvviTixStatus.Close()
                    Throw
                End Try
            Catch excp As Exception
                UpdateLog("Error 92116 " & excp.Message, CurDir.Trim & "\Logfile.txt")
            End Try
            ' fina Jun 26 11
            '
            Try
                If (blnParametrosSpValidos) Then  ' jun 26 11
                    idtSqlConexion.Open()
                    ' Runs the procedure on the caller's connection, which must be closed on entry
                    ' because it is opened here.
                    OdbcExecEvent = cmd.ExecuteReader()
                    If OdbcExecEvent.HasRows() Then
                        ' The schema table has one row per result column. Its "ColumnName" field
                        ' gives the name used to read that column from the current data row.
                        dtstblSchema = OdbcExecEvent.GetSchemaTable()
                        While OdbcExecEvent.Read
                            Try
                                ' For each data row, every schema row is visited and only its
                                ' ColumnName value is used. A result with columns Id and Nombre
                                ' leads to up to two fill calls per row.
                                For Each drReaderRows As Object In dtstblSchema.Rows
                                    For Each drColumns In dtstblSchema.Columns
                                        If LCase(drColumns.ColumnName.Trim) = "columnname" Then
                                            strCampo = drReaderRows(drColumns).ToString.Trim
                                            ' Null and empty values are skipped, and only a value
                                            ' actually passed to the form sets retvalue.
                                            If Not (String.IsNullOrEmpty(OdbcExecEvent.Item(strCampo).ToString)) Then
                                                objValor = OdbcExecEvent.Item(strCampo)
                                                ModuloControl.fnFillControlsRecursive(idtFormulario, idtTabla, strCampo, objValor)
                                                retvalue = True
                                            End If
                                        End If
                                    Next
                                Next
                            Catch Excp As Exception
                                ' An error in one row is shown, and reading continues with the
                                ' next row.
                                MessageBox.Show("Error, #401444 " & Excp.Message & ". Please notify your system manager. ")

                            End Try
                        End While
                    End If
                    ' Reached only when no exception was thrown; the handler below closes the
                    ' connection otherwise.
                    idtSqlConexion.Close()
                Else
                    retvalue = False    ' jun 26 11
                End If
            Catch Excp As Exception
                MessageBox.Show("Error, #401445 " & Excp.Message & ". Please notify your system manager. ")
                idtSqlConexion.Close()
            End Try
            ' Sets the return value only inside this branch. When the labels were blank, the
            ' function returns False.
            DisplayDataTableSp = retvalue
        End If
    End Function
End Class
