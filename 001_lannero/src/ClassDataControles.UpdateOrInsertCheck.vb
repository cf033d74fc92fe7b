' Checks whether a record already exists, so the caller can choose between an update and an
' insert. There are two routes. The first calls a stored procedure through ODBC, with values read
' from the controls of a form. The second runs a parameterized SELECT through OLE DB. The
' stored-procedure route reads the procedure's parameter list from spGetStoredProcParams twice:
' once in Getparamssigns to build the ? markers, and again to bind a value to each marker. Both
' passes therefore skip the same rows. Both routes return True only when their query yields at
' least one row.
Imports System.Data.Odbc

Partial Public Class ClassDataControles

    ''' <summary>
    ''' Returns True when idtStoredProc, called with values taken from the controls of
    ''' idtFormulario, returns at least one row. idtTabla is passed on to
    ''' fnAssignDataControlRecursive; idtKeyTabla and idtdsDataSet are not read here. If
    ''' Getparamssigns gives no markers, the If block is skipped and the function ends without
    ''' Return, which in Visual Basic yields False.
    ''' </summary>
    Function GetIfUpdateOrInsertDataTableSp(ByVal idtFormulario As Form, ByVal idtTabla As String, ByVal idtKeyTabla As String, ByVal idtdsDataSet As DataSet, ByVal idtStoredProc As String, ByVal idtSqlConexion As Odbc.OdbcConnection) As Boolean
        Dim vtSqlQuery As String = ""
        Dim vtSqlQueryParamNm As String = ""
        Dim vtSqlCommand As Odbc.OdbcCommand
        Dim vtSqlDataReader As Odbc.OdbcDataReader
        Dim vtSqlDataReader1 As Odbc.OdbcDataReader
        Dim vtArrayFieldName(100) As String
        Dim vtArrayFieldValue(100) As String
        Dim vtstrSqlParamNmSign As String = ""
        Dim vtlbupdate As Boolean = False
        Dim vtstrSqlNmParameter As String = ""
        Dim vtstrSqlFieldType As String = ""
        Dim vtdefaultValue As Object
        Dim vtControlFieldValue As Object
        ' Becomes True only after some control supplied a value for a parameter. The procedure is
        ' run only then, so a form with no matching values gives False without calling it.
        Dim vlBuildParameter As Boolean = False

        ' Getparamssigns opens and closes idtSqlConexion itself. The connection must therefore be
        ' closed on entry, and it is closed again before the second Open below.
        Dim vtstrSqlParamNmSigns As String = Getparamssigns(idtStoredProc.Trim, idtSqlConexion)

        If vtstrSqlParamNmSigns.Trim <> "" Then

            ' Uses the ODBC call escape; three usable parameters give {call spName(?,?,?)}. The
            ' markers are bound by position, so the parameters added below must match the rows
            ' counted by Getparamssigns in both number and order.
            vtSqlQuery = "{call " & idtStoredProc.Trim & "(" & vtstrSqlParamNmSigns.Trim & ")}"

            ' The procedure runs on the class connection sqlConncnConCallCenterDEx. idtSqlConexion
            ' is used only to read its parameter list.
            Dim vtSqlExecSp As New Odbc.OdbcCommand(vtSqlQuery, sqlConncnConCallCenterDEx)
            vtSqlExecSp.CommandType = CommandType.StoredProcedure

            Try

                ' Reads the same parameter list a second time, now turning each row into a bound
                ' parameter instead of a marker.
                vtSqlQueryParamNm = "{call spGetStoredProcParams (?)}"
                Dim vtSqlExecParamNm As New Odbc.OdbcCommand(vtSqlQueryParamNm, idtSqlConexion)
                vtSqlExecParamNm.CommandType = CommandType.StoredProcedure

                Try
                    vtSqlExecParamNm.Parameters.Add("@spnm", OdbcType.NVarChar, 254).Value = idtStoredProc.Trim
                Catch ex As Exception
                End Try

                Try
                    ' Open throws if the connection is already open. That error goes to the
                    ' logging catch, and the overall result becomes False.
                    idtSqlConexion.Open()
                    vtSqlDataReader = vtSqlExecParamNm.ExecuteReader

                    If vtSqlDataReader.HasRows Then

                        vtstrSqlParamNmSigns = ""
                        Do While vtSqlDataReader.Read

                            ' Rows with an empty name are skipped here and in Getparamssigns
                            ' alike, which keeps the marker count equal to the parameter count.
                            If Not String.IsNullOrEmpty(vtSqlDataReader.Item(0).ToString) Then
                                vtstrSqlNmParameter = vtSqlDataReader.Item(0).ToString.Trim

                                If Not String.IsNullOrEmpty(vtSqlDataReader.Item(1).ToString) Then
                                    vtstrSqlFieldType = vtSqlDataReader.Item(1).ToString
                                Else
                                    vtstrSqlFieldType = ""
                                End If

                                ' sysname rows are skipped by the same rule Getparamssigns uses,
                                ' again keeping both counts in step.
                                If vtstrSqlFieldType.Trim.ToLower <> "sysname" Then

                                    ' Picks the fallback value sent when no control supplies one:
                                    ' "" for text types, 0 for numeric and bit types, the current
                                    ' time for datetime, and DBNull for any other type.
                                    Select Case vtstrSqlFieldType.ToLower.Trim

                                        Case "nvarchar"
                                            Dim VarStringKey As OdbcType = OdbcType.NVarChar
                                            vtdefaultValue = ""
                                        Case "varchar"
                                            Dim VarStringKey As OdbcType = OdbcType.VarChar
                                            vtdefaultValue = ""
                                        Case "text"
                                            Dim Textkey As OdbcType = OdbcType.Text
                                            vtdefaultValue = ""
                                        Case "int"
                                            Dim NumberKey As OdbcType = OdbcType.Int
                                            vtdefaultValue = 0
                                        Case "bigint"
                                            Dim NumberKey As OdbcType = OdbcType.BigInt
                                            vtdefaultValue = 0
                                        Case "float"
                                            Dim NumberKey As OdbcType = OdbcType.Double
                                            vtdefaultValue = 0
                                        Case "bit"
                                            Dim NumberKey As OdbcType = OdbcType.Bit
                                            vtdefaultValue = 0
                                        Case "smallint"
                                            Dim NumberKey As OdbcType = OdbcType.SmallInt
                                            vtdefaultValue = 0
                                        Case "char"
                                            Dim charKey As OdbcType = OdbcType.Char
                                            vtdefaultValue = ""
                                        Case "datetime"
                                            Dim dateKey As OdbcType = OdbcType.DateTime
                                            vtdefaultValue = Now()
                                        Case Else
                                            vtdefaultValue = DBNull.Value
                                    End Select

                                    ' Drops the first character of the reported name and puts @ in
                                    ' front, so @IdCliente stays @IdCliente. A name made only of
                                    ' blanks trims to length 0. Right then gets a negative length
                                    ' and throws, which ends the loop through the logging catch.
                                    vtstrSqlParamNmSign = Microsoft.VisualBasic.Right(vtstrSqlNmParameter.Trim, vtstrSqlNmParameter.Trim.Length - 1)
                                    vtstrSqlParamNmSign = "@" & vtstrSqlParamNmSign

                                    ' Looks up the value for this parameter name among the form's
                                    ' controls. If the lookup returns Nothing, the default chosen
                                    ' above is sent instead.
                                    vtControlFieldValue = fnAssignDataControlRecursive(idtFormulario, idtTabla, vtstrSqlParamNmSign)

                                    If Not vtControlFieldValue Is Nothing Then

                                        ' Converts the control value with CType to the matching
                                        ' .NET type. A value that cannot be converted, such as
                                        ' "abc" for int, throws; the error is logged and
                                        ' vlBuildParameter is reset so the procedure is not run.
                                        ' Types not listed are sent as their text in NVarChar.
                                        Select Case vtstrSqlFieldType.ToLower.Trim

                                            Case "nvarchar"
                                                vtSqlExecSp.Parameters.Add(vtstrSqlParamNmSign, OdbcType.NVarChar).Value = CType(vtControlFieldValue, String)

                                            Case "varchar"
                                                vtSqlExecSp.Parameters.Add(vtstrSqlParamNmSign, OdbcType.VarChar).Value = CType(vtControlFieldValue, String)

                                            Case "text"
                                                vtSqlExecSp.Parameters.Add(vtstrSqlParamNmSign, OdbcType.Text).Value = CType(vtControlFieldValue, String)

                                            Case "int"
                                                vtSqlExecSp.Parameters.Add(vtstrSqlParamNmSign, OdbcType.Int).Value = CType(vtControlFieldValue, Integer)

                                            Case "bigint"
                                                vtSqlExecSp.Parameters.Add(vtstrSqlParamNmSign, OdbcType.BigInt).Value = CType(vtControlFieldValue, Long)

                                            Case "float"
                                                vtSqlExecSp.Parameters.Add(vtstrSqlParamNmSign, OdbcType.Double).Value = CType(vtControlFieldValue, Double)

                                            Case "bit"
                                                vtSqlExecSp.Parameters.Add(vtstrSqlParamNmSign, OdbcType.Bit).Value = CType(vtControlFieldValue, Integer)

                                            Case "smallint"
                                                vtSqlExecSp.Parameters.Add(vtstrSqlParamNmSign, OdbcType.SmallInt).Value = CType(vtControlFieldValue, Short)

                                            Case "char"
                                                vtSqlExecSp.Parameters.Add(vtstrSqlParamNmSign, OdbcType.Char).Value = CType(vtControlFieldValue, String)

                                            Case "datetime"
                                                vtSqlExecSp.Parameters.Add(vtstrSqlParamNmSign, OdbcType.DateTime).Value = CType(vtControlFieldValue, DateTime)

                                            Case Else
                                                vtSqlExecSp.Parameters.Add(vtstrSqlParamNmSign, OdbcType.NVarChar).Value = vtControlFieldValue.ToString

                                        End Select

                                        vlBuildParameter = True

                                    Else


                                        ' The parameter is still added, with its default, so every
                                        ' marker stays bound. vlBuildParameter is left unchanged
                                        ' on this path.
                                        Select Case vtstrSqlFieldType.ToLower.Trim

                                            Case "nvarchar"
                                                vtSqlExecSp.Parameters.Add(vtstrSqlParamNmSign, OdbcType.NVarChar).Value = CType(vtdefaultValue, String)

                                            Case "varchar"
                                                vtSqlExecSp.Parameters.Add(vtstrSqlParamNmSign, OdbcType.VarChar).Value = CType(vtdefaultValue, String)

                                            Case "text"
                                                vtSqlExecSp.Parameters.Add(vtstrSqlParamNmSign, OdbcType.Text).Value = CType(vtdefaultValue, String)

                                            Case "int"
                                                vtSqlExecSp.Parameters.Add(vtstrSqlParamNmSign, OdbcType.Int).Value = CType(vtdefaultValue, Integer)

                                            Case "bigint"
                                                vtSqlExecSp.Parameters.Add(vtstrSqlParamNmSign, OdbcType.BigInt).Value = CType(vtdefaultValue, Long)

                                            Case "float"
                                                vtSqlExecSp.Parameters.Add(vtstrSqlParamNmSign, OdbcType.Double).Value = CType(vtdefaultValue, Double)

                                            Case "bit"
                                                vtSqlExecSp.Parameters.Add(vtstrSqlParamNmSign, OdbcType.Bit).Value = CType(vtdefaultValue, Boolean)

                                            Case "smallint"
                                                vtSqlExecSp.Parameters.Add(vtstrSqlParamNmSign, OdbcType.SmallInt).Value = CType(vtdefaultValue, Short)

                                            Case "char"
                                                vtSqlExecSp.Parameters.Add(vtstrSqlParamNmSign, OdbcType.Char).Value = CType(vtdefaultValue, Char)

                                            Case "datetime"
                                                vtSqlExecSp.Parameters.Add(vtstrSqlParamNmSign, OdbcType.DateTime).Value = CType(vtdefaultValue, DateTime)

                                            Case Else
                                                vtSqlExecSp.Parameters.Add(vtstrSqlParamNmSign, OdbcType.NVarChar).Value = vtdefaultValue

                                        End Select
                                    End If
                                End If
                            Else
                                vtstrSqlNmParameter = ""
                            End If

                        Loop

                    End If

                    idtSqlConexion.Close()

                Catch ex As Exception
                    idtSqlConexion.Close()
                    ' Any failure while reading or binding cancels the call: the procedure is not
                    ' executed and the result is False.
                    vlBuildParameter = False
                    ' Logged to Logfile.txt in the current directory under the same code that
                    ' Getparamssigns uses.
                    UpdateLog("Error 92116 " + ex.Message, CurDir().Trim & "\Logfile.txt")
                End Try

            Catch ex As Exception

                UpdateLog("Error 92116 " + ex.Message, CurDir().Trim & "\Logfile.txt")
            End Try

            Try
                If vlBuildParameter Then
                    sqlConncnConCallCenterDEx.Open()
                    vtSqlDataReader1 = vtSqlExecSp.ExecuteReader
                    ' Read returns True only for an existing row, so vtlbupdate ends True when the
                    ' procedure returns at least one row and stays False for an empty result.
                    Do While vtSqlDataReader1.Read
                        If vtSqlDataReader1.HasRows Then
                            vtlbupdate = True
                        Else
                            vtlbupdate = False
                        End If
                    Loop
                    sqlConncnConCallCenterDEx.Close()
                Else
                    vtlbupdate = False
                End If

            Catch ex As Exception
                ' Execution errors are shown to the user rather than logged. The result keeps
                ' whatever value it had reached before the failure.
                MessageBox.Show(ex.Message + " Errores")
                sqlConncnConCallCenterDEx.Close()
            End Try

            Return vtlbupdate

        End If

    End Function

    ''' <summary>
    ''' Returns True when table ddStrTabla holds at least one row whose key columns equal the given
    ''' values. For a single key, ddstrIndiceParametro is one column and ddstrParametro is its
    ''' value. For a composite key, both are comma lists with every item followed by a comma, such
    ''' as columns "Id,Linea," with values "5,2,". An empty ddStrCampos selects *.
    ''' </summary>
    Function GetIfUpdateOrInsertDataTableOledb(ByVal ddStrTabla As String, ByVal ddStrCampos As String, ByVal ddstrIndiceParametro As String, ByVal ddstrParametro As String, ByVal ddStrConexion As OleDb.OleDbConnection) As Boolean

        Dim dlStrQuery As String
        Dim dlcadena As Char
        ' Indices 0 to 100 allow up to 101 key items. More would throw IndexOutOfRangeException
        ' outside any Try.
        Dim dlstrArrayCampos(100) As String
        Dim dlstrArrayParametros(100) As String
        Dim dlintContador As Integer = 0
        Dim dlstrValor As String = ""
        Dim dlstrCampos As String = ""
        Dim dlblExiste As Boolean = False

        ' A trailing comma on the column list selects the composite-key form.
        If Microsoft.VisualBasic.Right(ddstrIndiceParametro.ToString.Trim, 1) = "," Then
            If ddStrCampos <> "" Then
                dlStrQuery = "SELECT " & ddStrCampos & " FROM " & ddStrTabla & " where "
            Else
                dlStrQuery = "SELECT * FROM " & ddStrTabla & " where "
            End If

            dlintContador = 0
            ' Splits the column list at each comma. Text after the last comma is not stored;
            ' because the list ends with a comma, dlstrValor is empty again when the loop ends.
            For Each dlcadena In ddstrIndiceParametro.ToString
                If dlcadena.ToString = "," Then
                    dlstrArrayCampos(dlintContador) = dlstrValor
                    dlintContador = dlintContador + 1
                    dlstrValor = ""
                Else
                    dlstrValor = dlstrValor & dlcadena
                End If
            Next

            dlintContador = 0
            ' Each value ended by a comma adds one condition on the column at the same position,
            ' so values match columns by order. Text after the last comma adds no condition.
            For Each dlcadena In ddstrParametro.ToString
                If dlcadena.ToString = "," Then
                    dlstrArrayParametros(dlintContador) = dlstrValor
                    dlStrQuery = dlStrQuery & dlstrArrayCampos(dlintContador) & " = ? and "
                    dlintContador = dlintContador + 1
                    dlstrValor = ""
                Else
                    dlstrValor = dlstrValor & dlcadena
                End If
            Next

            ' Removes the final "and". Traced with columns Id,Linea and values 5,2, the query
            ' becomes SELECT * FROM T where Id = ? and Linea = ? order by  Id,Linea.
            If Microsoft.VisualBasic.Right(dlStrQuery.Trim, 3) = "and" Then
                dlStrQuery = Microsoft.VisualBasic.Left(dlStrQuery.Trim, Len(dlStrQuery.Trim) - 3)
            End If
            If Microsoft.VisualBasic.Right(ddstrIndiceParametro.ToString.Trim, 1) = "," Then
                dlstrCampos = Microsoft.VisualBasic.Left(ddstrIndiceParametro.ToString.Trim, Len(ddstrIndiceParametro.ToString.Trim) - 1)
            End If
            dlStrQuery = dlStrQuery.Trim & " order by  " & dlstrCampos
        Else
            ' Single key: one value bound to one ? marker, ordered by the same column.
            dlstrArrayParametros(0) = ddstrParametro
            dlintContador = 1
            If ddStrCampos <> "" Then
                dlStrQuery = "SELECT " & ddStrCampos & " FROM " & ddStrTabla & " where " & ddstrIndiceParametro & " = ? order by " & ddstrIndiceParametro
            Else
                dlStrQuery = "SELECT * FROM " & ddStrTabla & " where " & ddstrIndiceParametro & " = ? order by  " & ddstrIndiceParametro
            End If
        End If

        Try
            ' The connection argument is replaced by a new one built from gStrConnectionStringDB1,
            ' so the caller's connection is neither used nor opened. If construction throws, the
            ' function exits with False.
            ddStrConexion = New OleDb.OleDbConnection(gStrConnectionStringDB1)
        Catch ex As Exception
            Exit Function
        End Try

        Dim dlSqlExecSP As New OleDb.OleDbCommand(dlStrQuery, ddStrConexion)
        dlSqlExecSP.CommandType = CommandType.Text
        ' OLE DB binds ? markers by position, so values are added in the same order as their
        ' conditions. A Nothing value is sent as an empty string.
        For dlintIndice As Integer = 0 To dlintContador - 1
            dlSqlExecSP.Parameters.AddWithValue("?", If(dlstrArrayParametros(dlintIndice), ""))
        Next

        Dim dlsqlReader As OleDb.OleDbDataReader
        Try
            ddStrConexion.Open()

            dlsqlReader = dlSqlExecSP.ExecuteReader
            ' dlblExiste ends True when at least one matching row is read and stays False when
            ' none exists.
            Do While dlsqlReader.Read
                If dlsqlReader.HasRows Then
                    dlblExiste = True
                Else
                    dlblExiste = False
                End If
            Loop

            ddStrConexion.Close()

        Catch ex As Exception
            ddStrConexion.Close()
            ' After an error the result stays False unless a row had already been read.
            MessageBox.Show(ex.Message)
        End Try
        GetIfUpdateOrInsertDataTableOledb = dlblExiste

    End Function

    ''' <summary>
    ''' Builds the ODBC marker list for pSpname, adding one ? for each spGetStoredProcParams row
    ''' that has a name and a type other than sysname; three such rows give "?,?,?". Returns "" when
    ''' there are no rows or any step fails, which makes GetIfUpdateOrInsertDataTableSp return
    ''' False. It opens and closes idtSqlConexion, so the connection must be closed on entry.
    ''' </summary>
    Function Getparamssigns(ByVal pSpname As String, ByVal idtSqlConexion As Odbc.OdbcConnection) As String

        Dim vtSqlQueryParamNm As String = ""
        Dim vtSqlDataReader As Odbc.OdbcDataReader
        Dim vtstrSqlNmParameter As String = ""
        Dim vtstrSqlFieldType As String = ""
        Dim vtstrSqlParamNmSign As String = ""

        Try
            vtSqlQueryParamNm = "{call spGetStoredProcParams (?)}"
            Dim vtSqlExecParamNm As New Odbc.OdbcCommand(vtSqlQueryParamNm, idtSqlConexion)
            vtSqlExecParamNm.CommandType = CommandType.StoredProcedure

            Try
                vtSqlExecParamNm.Parameters.Add("@spnm", OdbcType.NVarChar, 254).Value = pSpname.Trim

            Catch ex As Exception
            End Try

            Try
                idtSqlConexion.Open()
                vtSqlDataReader = vtSqlExecParamNm.ExecuteReader

                If vtSqlDataReader.HasRows Then

                    vtstrSqlParamNmSign = ""
                    Do While vtSqlDataReader.Read

                        If Not String.IsNullOrEmpty(vtSqlDataReader.Item(0).ToString) Then
                            vtstrSqlNmParameter = vtSqlDataReader.Item(0).ToString.Trim

                            If Not String.IsNullOrEmpty(vtSqlDataReader.Item(1).ToString) Then
                                vtstrSqlFieldType = vtSqlDataReader.Item(1).ToString
                            Else
                                vtstrSqlFieldType = ""
                            End If

                            If vtstrSqlFieldType.Trim.ToLower <> "sysname" Then

                                ' Each kept row appends "?,", so the list ends with a comma until
                                ' the step at the end of the method.
                                vtstrSqlParamNmSign = vtstrSqlParamNmSign.Trim & "?,"
                            End If
                        End If
                    Loop
                Else
                    vtstrSqlParamNmSign = ""
                End If

                idtSqlConexion.Close()

            Catch ex As Exception
                idtSqlConexion.Close()
                ' On failure the partly built list is discarded, so no call is built with a marker
                ' count that may not match the parameters.
                vtstrSqlParamNmSign = ""
                UpdateLog("Error 92116 " + ex.Message, CurDir().Trim & "\Logfile.txt")
            End Try

        Catch ex As Exception

            UpdateLog("Error 92116 " + ex.Message, CurDir().Trim & "\Logfile.txt")
        End Try

        ' Strips the final comma, so "?,?,?," becomes "?,?,?". An empty list is returned
        ' unchanged.
        If Microsoft.VisualBasic.Right(vtstrSqlParamNmSign.Trim, 1) = "," Then
            vtstrSqlParamNmSign = Microsoft.VisualBasic.Left(vtstrSqlParamNmSign.Trim, vtstrSqlParamNmSign.Trim.Length - 1)
        End If

        Return vtstrSqlParamNmSign.Trim

    End Function

End Class
