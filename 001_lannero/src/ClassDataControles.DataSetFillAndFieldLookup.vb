' Loads SQL Server, OLE DB and ODBC query results into caller-supplied DataSets, DataTables and
' DataViews, and looks up column types and first-row values in data already loaded.
' LlenarDataSetSql builds a SELECT from comma-terminated lists of fields, comparison operators and
' values. It asks BuscarTiposdeCampos for each field's type in a schema DataSet and passes
' non-boolean values through AgregarParametroConsultaSql as numbered parameters. Every loader
' opens the connection it is given, fills, and closes it again, so callers must hand over a closed
' connection. Failures are shown in message boxes and swallowed, and lookup functions then return
' an empty string, False or 0 instead of throwing.
Imports System.Data.SqlClient
Imports System.Data.Odbc
Imports System.Security.Cryptography

Partial Public Class ClassDataControles

    ''' <summary>
    ''' Builds and runs a filtered SELECT on rvcStrTabla, then loads the result into
    ''' rcvDataSetLlenar as a table of the same name and into rcvDtb, and points rcvDv at the loaded
    ''' table. rcvDs is only read for column types and must already hold a table named rvcStrTabla;
    ''' a field it does not know gets no condition. Passing rcvBoolUsarWhereConsulta as False skips
    ''' all filtering.
    ''' </summary>
    Public Sub LlenarDataSetSql(ByVal rvcStrTabla As String, ByVal rvcStrIndiceTabla As String, ByVal rvcStrIndiceArgumentoTabla As String, ByVal rvcStrArgumentoBusquedaTabla As String, ByVal rvcStrComparacionBusquedaTabla As String, ByVal rvcStrCamposTablaSelect As String, ByVal rcvDataSetLlenar As DataSet, ByVal rcvDs As DataSet, ByVal rcvDtb As DataTable, ByVal rcvDv As DataView, ByVal rcvBoolUsarWhereConsulta As Boolean, ByVal rcvStrConexion As SqlConnection)
        Dim lldStrSql As String = ""
        Dim lldStrTipoCampo As String = ""
        Dim lldChrSeguirCiclo As Char
        ' Each list item lands in the next slot of these arrays, indexes 0 to 100, so the three
        ' lists are matched by position: the n-th field goes with the n-th operator and the n-th
        ' value.
        Dim lldArrStrValorBusquedaTabla(100) As String
        Dim lldArrStrIndiceVistaTabla(100) As String
        Dim lldArrStrComparacionVistaTabla(100) As String
        Dim lldIntIterador As Integer = 0
        Dim lldStrArgumentoTemporal As String = ""
        Dim lldStrOrderBy As String = ""
        ' Holds one SqlParameter for each placeholder written into the SQL; it is created on every
        ' call and attached to the adapter just before filling.
        Dim lldLstParametros As New System.Collections.Generic.List(Of SqlParameter)

        Try

            If rcvBoolUsarWhereConsulta = True Then
                lldStrSql = "SELECT " & rvcStrCamposTablaSelect & " FROM " & rvcStrTabla
                ' The clause ends with a trailing space after "where" so each condition can be
                ' appended directly.
                lldStrSql = lldStrSql.Trim & " where "

                ' A trailing comma on the field list switches to multi-field mode, where fields,
                ' operators and values are all comma-terminated lists such as "codigo,estado,"
                ' with "=,<>," and "A1,2,". Without it, the three arguments are taken as a single
                ' field, operator and value.
                If Right(rvcStrIndiceArgumentoTabla.ToString.Trim, 1) = "," Then
                    lldIntIterador = 0

                    ' Splits the field list: characters accumulate in the buffer until a comma
                    ' stores the trimmed item, so any text after the last comma is never stored.
                    For Each lldChrSeguirCiclo In rvcStrIndiceArgumentoTabla.ToString
                        If lldChrSeguirCiclo.ToString = "," Then
                            lldArrStrIndiceVistaTabla(lldIntIterador) = Trim(lldStrArgumentoTemporal)
                            lldIntIterador = lldIntIterador + 1
                            lldStrArgumentoTemporal = ""
                        Else
                            lldStrArgumentoTemporal = lldStrArgumentoTemporal & lldChrSeguirCiclo
                        End If
                    Next

                    lldIntIterador = 0
                    ' The buffer is emptied between lists so leftover characters from the field
                    ' list do not prefix the first operator.
                    lldStrArgumentoTemporal = ""

                    ' Operators are stored after trimming, e.g. "=" or ">=", and are written
                    ' directly between the qualified field and its value.
                    For Each lldChrSeguirCiclo In rvcStrComparacionBusquedaTabla.ToString.Trim
                        If lldChrSeguirCiclo.ToString = "," Then
                            lldArrStrComparacionVistaTabla(lldIntIterador) = Trim(lldStrArgumentoTemporal)
                            lldIntIterador = lldIntIterador + 1
                            lldStrArgumentoTemporal = ""
                        Else
                            lldStrArgumentoTemporal = lldStrArgumentoTemporal & lldChrSeguirCiclo
                        End If
                    Next

                    lldIntIterador = 0

                    ' Values are not trimmed while they are split; each one is trimmed where it is
                    ' used below.
                    For Each lldChrSeguirCiclo In rvcStrArgumentoBusquedaTabla.ToString
                        If lldChrSeguirCiclo.ToString = "," Then
                            lldArrStrValorBusquedaTabla(lldIntIterador) = lldStrArgumentoTemporal
                            ' The type name comes from the schema DataSet, e.g. "System.Int32"; an
                            ' empty result matches no Case below, so the field adds nothing to the
                            ' WHERE clause.
                            lldStrTipoCampo = BuscarTiposdeCampos(rcvDs, rvcStrTabla, lldArrStrIndiceVistaTabla(lldIntIterador).Trim)
                            Select Case lldStrTipoCampo.Trim.ToUpper
                                Case "SYSTEM.STRING"
                                    ' Text and numeric values all go in as a string placeholder.
                                    ' Numbering follows the parameter count, so for fields
                                    ' "activo,codigo," with activo Boolean and codigo String, the
                                    ' codigo value becomes @pBusqueda0.
                                    lldStrSql = lldStrSql & rvcStrTabla & "." & lldArrStrIndiceVistaTabla(lldIntIterador).ToString.Trim & lldArrStrComparacionVistaTabla(lldIntIterador).ToString.Trim & AgregarParametroConsultaSql(lldLstParametros, lldArrStrValorBusquedaTabla(lldIntIterador).Trim) & " and "
                                Case "SYSTEM.DOUBLE"
                                    lldStrSql = lldStrSql & rvcStrTabla & "." & lldArrStrIndiceVistaTabla(lldIntIterador).ToString.Trim & lldArrStrComparacionVistaTabla(lldIntIterador).ToString.Trim & AgregarParametroConsultaSql(lldLstParametros, lldArrStrValorBusquedaTabla(lldIntIterador).Trim) & " and "
                                Case "SYSTEM.INT32"
                                    lldStrSql = lldStrSql & rvcStrTabla & "." & lldArrStrIndiceVistaTabla(lldIntIterador).ToString.Trim & lldArrStrComparacionVistaTabla(lldIntIterador).ToString.Trim & AgregarParametroConsultaSql(lldLstParametros, lldArrStrValorBusquedaTabla(lldIntIterador).Trim) & " and "
                                Case "SYSTEM.INT16"
                                    lldStrSql = lldStrSql & rvcStrTabla & "." & lldArrStrIndiceVistaTabla(lldIntIterador).ToString.Trim & lldArrStrComparacionVistaTabla(lldIntIterador).ToString.Trim & AgregarParametroConsultaSql(lldLstParametros, lldArrStrValorBusquedaTabla(lldIntIterador).Trim) & " and "
                                Case "SYSTEM.BOOLEAN"
                                    ' Boolean values are written as a literal 0 or 1 instead of a
                                    ' parameter, accepting FALSE or TRUE in any case, or 0 or 1.
                                    ' Any other text adds no condition for this field.
                                    If lldArrStrValorBusquedaTabla(lldIntIterador).Trim.ToUpper = "FALSE" Then
                                        lldStrSql = lldStrSql & rvcStrTabla & "." & lldArrStrIndiceVistaTabla(lldIntIterador).ToString.Trim & lldArrStrComparacionVistaTabla(lldIntIterador).ToString.Trim & "0 and "
                                    ElseIf lldArrStrValorBusquedaTabla(lldIntIterador).Trim.ToUpper = "TRUE" Then
                                        lldStrSql = lldStrSql & rvcStrTabla & "." & lldArrStrIndiceVistaTabla(lldIntIterador).ToString.Trim & lldArrStrComparacionVistaTabla(lldIntIterador).ToString.Trim & "1 and "
                                    ElseIf lldArrStrValorBusquedaTabla(lldIntIterador).Trim.ToUpper = "0" Then
                                        lldStrSql = lldStrSql & rvcStrTabla & "." & lldArrStrIndiceVistaTabla(lldIntIterador).ToString.Trim & lldArrStrComparacionVistaTabla(lldIntIterador).ToString.Trim & "0 and "
                                    ElseIf lldArrStrValorBusquedaTabla(lldIntIterador).Trim.ToUpper = "1" Then
                                        lldStrSql = lldStrSql & rvcStrTabla & "." & lldArrStrIndiceVistaTabla(lldIntIterador).ToString.Trim & lldArrStrComparacionVistaTabla(lldIntIterador).ToString.Trim & "1 and "
                                    End If
                                Case "SYSTEM.DATETIME"
                                    ' Convert.ToDateTime parses with the current culture, and only
                                    ' the date part, formatted yyyy-MM-dd, is passed, so any time
                                    ' of day in the value is dropped.
                                    lldStrSql = lldStrSql & rvcStrTabla & "." & lldArrStrIndiceVistaTabla(lldIntIterador).ToString.Trim & lldArrStrComparacionVistaTabla(lldIntIterador).ToString.Trim & AgregarParametroConsultaSql(lldLstParametros, Format(Convert.ToDateTime(lldArrStrValorBusquedaTabla(lldIntIterador).Trim), "yyyy-MM-dd")) & " and "
                            End Select
                            ' Only non-boolean fields are recorded here; whether this list ends up
                            ' empty decides which ORDER BY form is used below.
                            If lldStrTipoCampo.Trim.ToUpper <> "SYSTEM.BOOLEAN" Then
                                lldStrOrderBy = lldStrOrderBy & rvcStrTabla & "." & lldArrStrIndiceVistaTabla(lldIntIterador).ToString.Trim & ","
                            End If
                            lldIntIterador = lldIntIterador + 1
                            lldStrArgumentoTemporal = ""
                        Else
                            lldStrArgumentoTemporal = lldStrArgumentoTemporal & lldChrSeguirCiclo
                        End If
                    Next

                    ' Each condition ends in " and ", so after trimming, the last three characters
                    ' are "and" and are cut. Example: "... where t.a=@pBusqueda0 and t.b=1 and "
                    ' becomes "... where t.a=@pBusqueda0 and t.b=1".
                    If Right(lldStrSql.Trim, 3) = "and" Then
                        lldStrSql = Left(lldStrSql.Trim, Len(lldStrSql.Trim) - 3)
                    End If

                    ' With at least one non-boolean filter, the sort uses rvcStrIndiceTabla
                    ' exactly as given, so it may name several columns. With only boolean filters,
                    ' it is qualified with the table name.
                    If lldStrOrderBy.Trim <> "" Then
                        If Right(lldStrOrderBy.Trim, 1) = "," Then
                            lldStrOrderBy = Left(lldStrOrderBy.Trim, Len(lldStrOrderBy.Trim) - 1)
                        End If

                        lldStrSql = lldStrSql.Trim & " order by  " & rvcStrIndiceTabla
                    Else
                        lldStrSql = lldStrSql.Trim & " order by " & rvcStrTabla & "." & rvcStrIndiceTabla
                    End If
                Else
                    ' Single-field mode: each whole argument string is one field, one operator and
                    ' one value, appended right after "where " with no joining "and".
                    lldStrTipoCampo = BuscarTiposdeCampos(rcvDs, rvcStrTabla, rvcStrIndiceArgumentoTabla)

                    Select Case lldStrTipoCampo.Trim.ToUpper

                        Case "SYSTEM.STRING"
                            lldStrSql = lldStrSql & rvcStrTabla & "." & rvcStrIndiceArgumentoTabla & rvcStrComparacionBusquedaTabla & AgregarParametroConsultaSql(lldLstParametros, Trim(rvcStrArgumentoBusquedaTabla))
                        Case "SYSTEM.DOUBLE"
                            lldStrSql = lldStrSql & rvcStrTabla & "." & rvcStrIndiceArgumentoTabla & rvcStrComparacionBusquedaTabla & AgregarParametroConsultaSql(lldLstParametros, Trim(rvcStrArgumentoBusquedaTabla))
                        Case "SYSTEM.INT32"
                            lldStrSql = lldStrSql & rvcStrTabla & "." & rvcStrIndiceArgumentoTabla & rvcStrComparacionBusquedaTabla & AgregarParametroConsultaSql(lldLstParametros, Trim(rvcStrArgumentoBusquedaTabla))
                        Case "SYSTEM.INT16"
                            lldStrSql = lldStrSql & rvcStrTabla & "." & rvcStrIndiceArgumentoTabla & rvcStrComparacionBusquedaTabla & AgregarParametroConsultaSql(lldLstParametros, Trim(rvcStrArgumentoBusquedaTabla))
                        Case "SYSTEM.BOOLEAN"
                            If rvcStrArgumentoBusquedaTabla.Trim.ToUpper = "FALSE" Then
                                lldStrSql = lldStrSql & rvcStrTabla & "." & rvcStrIndiceArgumentoTabla & rvcStrComparacionBusquedaTabla & "0"
                            ElseIf rvcStrArgumentoBusquedaTabla.Trim.ToUpper = "TRUE" Then
                                lldStrSql = lldStrSql & rvcStrTabla & "." & rvcStrIndiceArgumentoTabla & rvcStrComparacionBusquedaTabla & "1"
                            ElseIf rvcStrArgumentoBusquedaTabla.Trim.ToUpper = "0" Then
                                lldStrSql = lldStrSql & rvcStrTabla & "." & rvcStrIndiceArgumentoTabla & rvcStrComparacionBusquedaTabla & "0"
                            ElseIf rvcStrArgumentoBusquedaTabla.Trim.ToUpper = "1" Then
                                lldStrSql = lldStrSql & rvcStrTabla & "." & rvcStrIndiceArgumentoTabla & rvcStrComparacionBusquedaTabla & "1"
                            End If
                        Case "SYSTEM.DATETIME"
                            lldStrSql = lldStrSql & rvcStrTabla & "." & rvcStrIndiceArgumentoTabla & rvcStrComparacionBusquedaTabla & AgregarParametroConsultaSql(lldLstParametros, Format(Convert.ToDateTime(rvcStrArgumentoBusquedaTabla.Trim), "yyyy-MM-dd"))
                    End Select

                    ' Both branches append the same table-qualified ORDER BY on rvcStrIndiceTabla.
                    If lldStrTipoCampo.Trim.ToUpper <> "SYSTEM.BOOLEAN" Then
                        lldStrSql = lldStrSql & " order by " & rvcStrTabla & "." & rvcStrIndiceTabla
                    Else
                        lldStrSql = lldStrSql & " order by " & rvcStrTabla & "." & rvcStrIndiceTabla
                    End If
                End If

            Else
                ' No filter: every row is read, sorted by rvcStrIndiceTabla exactly as passed.
                lldStrSql = "SELECT " & rvcStrCamposTablaSelect & " FROM " & rvcStrTabla & " order by " & rvcStrIndiceTabla
            End If

            If rvcStrTabla.ToString.ToUpper.Trim = "ARTPEDCOMP" Then

            End If

        Catch ex As Exception
            ' Errors are shown and not rethrown, and the half-built SQL is not run.
            MsgBox("ERROR FORMANDO EL SQL " & Err.Description)

            rcvStrConexion.Close()
            MessageBox.Show(" En Rellenar vista Consulta  " & ex.Message)
            Exit Sub
        End Try

        ' The adapter is built only after the SQL is complete. Parameters move from the local list
        ' onto its SelectCommand, and because a SqlParameter may belong to only one command, the
        ' list is not reused.
        Dim comando As New SqlDataAdapter(lldStrSql, rcvStrConexion)
        For Each lldParametro As SqlParameter In lldLstParametros
            comando.SelectCommand.Parameters.Add(lldParametro)
        Next

        Try
            ' Opening an already open connection throws, so the caller must pass it closed; the
            ' error branch closes it again.
            rcvStrConexion.Open()
            ' The same query runs twice: once into the named table of rcvDataSetLlenar and once
            ' into rcvDtb. Fill adds to rows already present unless a primary key lets it merge
            ' them, so targets should be cleared first when only this result is wanted.
            comando.Fill(rcvDataSetLlenar, rvcStrTabla)
            comando.Fill(rcvDtb)
            rcvStrConexion.Close()
            ' The view is pointed at the dataset table, not at rcvDtb, so anything bound to rcvDv
            ' shows the first copy.
            rcvDv.Table = rcvDataSetLlenar.Tables(rvcStrTabla)
        Catch ex As Exception
            MsgBox("ERROR RELLENANDO EL DATASET " & Err.Description)
            rcvStrConexion.Close()
            MessageBox.Show(" En Rellenar vista Consulta  " & ex.Message)
        End Try
    End Sub

    Private Function AgregarParametroConsultaSql(ByVal apcLstParametros As System.Collections.Generic.List(Of SqlParameter), ByVal apcValor As Object) As String
        Dim apcStrNombre As String = "@pBusqueda" & apcLstParametros.Count.ToString()
        apcLstParametros.Add(New SqlParameter(apcStrNombre, apcValor))
        Return apcStrNombre
    End Function

    ''' <summary>
    ''' Fills table ldsTabla of ldsDataSets from ldsSelectQuery, or from SELECT * on that table when
    ''' the query is empty; the table name is trimmed in both cases. The connection is opened and
    ''' closed here, and errors are shown, not thrown.
    ''' </summary>
    Public Sub LlenarDataSets(ByVal ldsDataSets As DataSet, ByVal ldsTabla As String, ByVal ldsSelectQuery As String, ByVal ldsSqlConexion As SqlConnection)
        Dim lldStSelect As String
        If ldsSelectQuery <> "" Then
            lldStSelect = ldsSelectQuery
        Else
            lldStSelect = "SELECT * FROM " & ldsTabla.Trim
        End If

        Dim comando As New SqlDataAdapter(lldStSelect, ldsSqlConexion)
        Try
            ldsSqlConexion.Open()
            comando.Fill(ldsDataSets, ldsTabla.Trim)
            ldsSqlConexion.Close()
        Catch ex As Exception
            ldsSqlConexion.Close()
            MessageBox.Show(" En rellenar datasets  " & ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Same flow as LlenarDataSets, over an OLE DB connection.
    ''' </summary>
    Public Sub LlenarDataSetsOledb(ByVal ldsDataSets As DataSet, ByVal ldsTabla As String, ByVal ldsSelectQuery As String, ByVal ldsSqlConexion As OleDb.OleDbConnection)
        Dim lldStSelect As String
        If ldsSelectQuery <> "" Then
            lldStSelect = ldsSelectQuery
        Else
            lldStSelect = "SELECT * FROM " & ldsTabla.Trim
        End If

        Dim comando As New OleDb.OleDbDataAdapter(lldStSelect, ldsSqlConexion)
        Try
            ldsSqlConexion.Open()
            comando.Fill(ldsDataSets, ldsTabla.Trim)
            ldsSqlConexion.Close()
        Catch ex As Exception
            ldsSqlConexion.Close()
            MessageBox.Show(" En rellenar datasets  " & ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Same flow as LlenarDataSets, over an ODBC connection.
    ''' </summary>
    Public Sub LlenarDataSetsOdbc(ByVal ldsDataSets As DataSet, ByVal ldsTabla As String, ByVal ldsSelectQuery As String, ByVal ldsSqlConexion As Odbc.OdbcConnection)
        Dim lldStSelect As String
        If ldsSelectQuery <> "" Then
            lldStSelect = ldsSelectQuery
        Else
            lldStSelect = "SELECT * FROM " & ldsTabla.Trim
        End If

        Dim comando As New OdbcDataAdapter(lldStSelect, ldsSqlConexion)
        Try
            ldsSqlConexion.Open()
            comando.Fill(ldsDataSets, ldsTabla.Trim)
            ldsSqlConexion.Close()
        Catch ex As Exception
            ldsSqlConexion.Close()
            MessageBox.Show(" En rellenar datasets  " & ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Fills several DataSets over one open connection using parallel arrays: entry i pairs
    ''' ldsDataSets(i) with ldsTabla(i), ldsSelectQuery(i) and ldsTipoRelleno(i).
    ''' </summary>
    Public Sub LlenarMultiplesDataSets(ByVal ldsDataSets() As DataSet, ByVal ldsTabla() As String, ByVal ldsSelectQuery() As String, ByVal ldsTipoRelleno() As Integer, ByVal ldsSqlConexion As SqlConnection)
        Dim llsStSelect(20) As String
        Dim llsComando(20) As SqlDataAdapter
        Dim llsIntIterador As Integer = 0

        ' The loop runs from 0 To UBound - 1, so the element at the highest index is skipped and
        ' arrays declared Dim x(n) supply n entries. With 21 adapter slots, at most 21 entries can
        ' be processed.
        For llsIntIterador = 0 To UBound(ldsDataSets) - 1
            If ldsSelectQuery(llsIntIterador) <> "" Then
                llsStSelect(llsIntIterador) = ldsSelectQuery(llsIntIterador)
            Else
                llsStSelect(llsIntIterador) = "SELECT * FROM " & ldsTabla(llsIntIterador).Trim
            End If
            llsComando(llsIntIterador) = New SqlDataAdapter(llsStSelect(llsIntIterador), ldsSqlConexion)
        Next

        Try
            ldsSqlConexion.Open()
            For llsIntIterador = 0 To UBound(ldsDataSets) - 1
                ' A nonzero fill type loads every row. Zero calls Fill with startRecord 0 and
                ' maxRecords 1, loading only the first row, which still creates the table with its
                ' columns.
                If ldsTipoRelleno(llsIntIterador) <> 0 Then
                    llsComando(llsIntIterador).Fill(ldsDataSets(llsIntIterador), ldsTabla(llsIntIterador).Trim)
                Else
                    llsComando(llsIntIterador).Fill(ldsDataSets(llsIntIterador), 0, 1, ldsTabla(llsIntIterador).Trim)
                End If
            Next

            ldsSqlConexion.Close()
        Catch ex As Exception
            ldsSqlConexion.Close()
            MessageBox.Show(" En rellenar datasets  " & ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Fills ldsDataSets from any query without giving a table name, so Fill names the results
    ''' Table, Table1 and so on, one per result set.
    ''' </summary>
    Public Sub LlenarDataSetImpresion(ByVal ldsDataSets As DataSet, ByVal ldsSelectQuery As String, ByVal ldsSqlConexion As SqlConnection)

        Dim comando As New SqlDataAdapter(ldsSelectQuery, ldsSqlConexion)
        Try
            ldsSqlConexion.Open()
            comando.Fill(ldsDataSets)
            ldsSqlConexion.Close()
        Catch ex As Exception
            MsgBox(Err.Description)
            ldsSqlConexion.Close()
            MessageBox.Show(" En rellenar datasets  " & ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Returns the full .NET type name of the matching column, such as "System.String", which
    ''' LlenarDataSetSql compares in upper case. Names match after trimming and ignoring case. A
    ''' missing table, for which Tables returns Nothing, or a missing column yields "".
    ''' </summary>
    Public Function BuscarTiposdeCampos(ByVal btcDataSets As DataSet, ByVal btcTabla As String, ByVal btcCampo As String) As String
        Dim btcDtc As New DataColumn
        Dim btcStrDevolver As String = ""
        Try
            For Each btcDtc In btcDataSets.Tables(btcTabla).Columns
                If btcDtc.ToString.Trim.ToUpper = btcCampo.Trim.ToUpper Then
                    btcStrDevolver = btcDtc.DataType.ToString()
                    Exit For
                End If
            Next
        Catch ex As Exception
            MessageBox.Show(" En Buscar tipo campos  " & ex.Message)
        End Try
        Return btcStrDevolver
    End Function

    ''' <summary>
    ''' Reports whether the table holds a column with the given name, compared trimmed and without
    ''' regard to case. Unlike BuscarTiposdeCampos, the table name is trimmed too. The default of
    ''' False covers both no match and errors.
    ''' </summary>
    Public Function BuscarCamposDataSet(ByVal btcDataSet As DataSet, ByVal btcNombreTabla As String, ByVal btcCampo As String) As Boolean
        Dim btcDtc As New DataColumn
        Dim btcBlnDevolver As Boolean

        Try
            For Each btcDtc In btcDataSet.Tables(btcNombreTabla.Trim).Columns
                If btcDtc.ToString.Trim.ToUpper = btcCampo.Trim.ToUpper Then
                    btcBlnDevolver = True
                    Exit For
                End If
            Next
        Catch ex As Exception
            MessageBox.Show(" En Buscar tipo campos  " & ex.Message)
        End Try
        Return btcBlnDevolver
    End Function

    ''' <summary>
    ''' DataTable form of BuscarTiposdeCampos: the first match returns its type name, otherwise the
    ''' result is "".
    ''' </summary>
    Public Function BuscarTiposCampos(ByVal btcDataTable As DataTable, ByVal btcCampo As String) As String
        Dim btcDataColumn As DataColumn
        Try
            For Each btcDataColumn In btcDataTable.Columns
                If btcDataColumn.ToString.Trim.ToUpper = btcCampo.Trim.ToUpper Then
                    Return btcDataColumn.DataType.ToString()
                End If
            Next
        Catch ex As Exception
            MessageBox.Show(" En Buscar tipo campos  " & ex.Message)
        End Try
        Return ""
    End Function

    ''' <summary>
    ''' Returns the matching column's System.Type, compared in lower case, but returns the String ""
    ''' when nothing matches. Callers must therefore check what kind of object comes back before
    ''' using it as a Type.
    ''' </summary>
    Public Function BuscarTipoDatosCampos(btcDataTable As DataTable, ByVal btcCampo As String) As Object
        Dim btcDataColumn As DataColumn
        Try
            For Each btcDataColumn In btcDataTable.Columns
                If btcDataColumn.ToString.Trim.ToLower = btcCampo.Trim.ToLower Then
                    Return btcDataColumn.DataType
                End If
            Next
        Catch ex As Exception
            MessageBox.Show(" En Buscar tipo campos  " & ex.Message)
        End Try
        Return ""
    End Function

    ''' <summary>
    ''' Same lookup as BuscarTipoDatosCampos with an English error message; the same "" fallback
    ''' applies.
    ''' </summary>
    Public Function FindFieldDataTypeFromTable(btcDataTable As DataTable, ByVal btcCampo As String) As Object
        Dim btcDataColumn As DataColumn
        Try
            For Each btcDataColumn In btcDataTable.Columns
                If btcDataColumn.ToString.Trim.ToLower = btcCampo.Trim.ToLower Then
                    Return btcDataColumn.DataType
                End If
            Next
        Catch ex As Exception
            MessageBox.Show(" finding field type.  " & ex.Message)
        End Try
        Return ""
    End Function

    ''' <summary>
    ''' Reads the field's value in the first row of the table and converts it with CInt, e.g. "12"
    ''' gives 12. In VB, comparing the text with Nothing treats Nothing as an empty string, so empty
    ''' or DBNull values leave the default of 0. An empty table, an unknown field or a non-numeric
    ''' value goes to the catch and also returns 0.
    ''' </summary>
    Public Function BuscarLongitudCampos(ByVal btcDataSets As DataSet, ByVal btcTabla As String, ByVal btcCampo As String) As Integer
        Dim btcIntDevolver As Integer
        Try
            If btcDataSets.Tables(btcTabla).Rows(0).Item(btcCampo.Trim).ToString.ToUpper <> Nothing Then
                btcIntDevolver = CInt(btcDataSets.Tables(btcTabla).Rows(0).Item(btcCampo.Trim))
            End If
        Catch ex As Exception
            MessageBox.Show(" En Buscar tipo campos  " & ex.Message)
        End Try
        Return btcIntDevolver
    End Function

    ''' <summary>
    ''' DataTable form of BuscarLongitudCampos, with the same 0 results.
    ''' </summary>
    Public Function BuscarLongitudCamposDt(ByVal btcDataTable As DataTable, ByVal btcCampo As String) As Integer
        Dim btcIntDevolver As Integer
        Try
            If btcDataTable.Rows(0).Item(btcCampo.Trim).ToString.ToUpper <> Nothing Then
                btcIntDevolver = CInt(btcDataTable.Rows(0).Item(btcCampo.Trim))
            End If
        Catch ex As Exception
            MessageBox.Show(" En Buscar tipo campos  " & ex.Message)
        End Try
        Return btcIntDevolver
    End Function


    ''' <summary>
    ''' Queries one column of the whole table directly and returns the first non-empty value in
    ''' reader order. It returns "" if every value is empty or the query fails. The connection must
    ''' be closed on entry.
    ''' </summary>
    Public Function BuscarCampoDataRowDirect(ByVal btcTabla As String, ByVal btcCampo As String, ByVal rgStrConexion As SqlConnection) As Object
        Dim btcObjDevolver As Object = ""
        Dim rgStrSql As String = ""
        Dim rgStrComandoBase As SqlCommand

        rgStrSql = "SELECT " & btcCampo.Trim & " FROM " & btcTabla
        rgStrComandoBase = New SqlCommand(rgStrSql, rgStrConexion)

        Try
            rgStrConexion.Open()
            Dim drCaja As SqlDataReader = rgStrComandoBase.ExecuteReader()
            While drCaja.Read()
                ' Uses the same empty-text test as the other lookups: DBNull and empty strings are
                ' passed over, and reading continues with the next row.
                If drCaja.Item(btcCampo.Trim).ToString.ToUpper() <> Nothing Then
                    btcObjDevolver = drCaja.Item(btcCampo.Trim)
                    Exit While
                End If
            End While
            drCaja.Close()
            rgStrConexion.Close()
        Catch ex As Exception
            rgStrConexion.Close()
            MessageBox.Show("Error: Llenando combos :" & ex.Message)
        End Try

        Return btcObjDevolver
    End Function

    ''' <summary>
    ''' Returns the first row's raw value for the field, or "" when that value is empty or DBNull,
    ''' or when the table, row or column is missing.
    ''' </summary>
    Public Function BuscarCampoDataRow(ByVal btcDataSets As DataSet, ByVal btcTabla As String, ByVal btcCampo As String) As Object
        Try
            If btcDataSets.Tables(btcTabla).Rows(0).Item(btcCampo.Trim).ToString.ToUpper <> Nothing Then
                Return btcDataSets.Tables(btcTabla).Rows(0).Item(btcCampo.Trim)
            End If
        Catch ex As Exception
            MessageBox.Show(" En Buscar tipo campos  " & ex.Message)
        End Try
        Return ""
    End Function

    ''' <summary>
    ''' DataTable form of BuscarCampoDataRow, with the same "" fallback.
    ''' </summary>
    Public Function BuscarCampoDataTable(ByVal btcDataTable As DataTable, ByVal btcCampo As String) As Object
        Try
            If btcDataTable.Rows(0).Item(btcCampo.Trim).ToString.ToUpper <> Nothing Then
                Return btcDataTable.Rows(0).Item(btcCampo.Trim)
            End If
        Catch ex As Exception
            MessageBox.Show(" En Buscar campo Datatable  " & ex.Message)
        End Try
        Return ""
    End Function


End Class
