' Helper routines for a Windows Forms data layer: opening a file stream, building a DataGrid
' column style from delimited strings, listing an item's locations from a SQL table, loading price
' view and edit flags for the current user, locating a row in a DataView by key, and copying rows
' between datasets. Most routines show errors in message boxes instead of rethrowing them. The two
' routines that take a SqlConnection open and close it themselves, so it must be closed when they
' are called. SetearAutorizaVerPrecios reads and writes class fields shared across the partial
' class, and the dataset copy depends on class helpers such as LimpiarDataSet and
' InsertarDataSetDirect.
Option Strict Off
Option Explicit On

Imports System.Data
Imports System.Data.SqlClient
Imports System.IO

Partial Public Class ClassDataControles

    ''' <summary>
    ''' Any exception while opening is reported in a message box, and on failure fs is set to
    ''' Nothing.
    ''' </summary>
    Public Sub SetFileStream(ByVal vfilename As String, ByVal vFileMode As FileMode, ByRef fs As FileStream)
        Try

            ' The stream goes back through the ByRef argument, so the caller owns it, must close
            ' it, and must test it for Nothing before use.
            fs = New FileStream(vfilename, vFileMode)

        Catch ex As Exception
            fs = Nothing
            MessageBox.Show("error abriendo archivo " & vfilename & " " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Builds a read-only DataGridTableStyle for rgvSTRTabla from four parallel delimited lists,
    ''' where the n-th field name, title, width and format describe the same column. Every item must
    ''' be followed by its delimiter: "Codigo,Nombre," makes two columns, while "Codigo,Nombre"
    ''' makes only Codigo, because the text after the last delimiter is never stored.
    ''' </summary>
    Public Sub FormatearGrids(ByVal rgvGrids As DataGrid, ByVal rgvSTRTabla As String, ByVal rgStrCampos As String, ByVal rgStrTituloCampos As String, ByVal rgStrSizeCampos As String, ByVal rgStrFormatoCampos As String)
        ' Each array holds indexes 0 to 100, so a list with more than 101 items raises an error
        ' that the Catch below reports.
        Dim aTitulos(100), aCampos(100), aAnchos(100), aFormatos(100) As String

        Try

            ' A style already mapped to this table name is kept as it is, and the grid is only
            ' shown again.
            If rgvGrids.TableStyles.Contains(rgvSTRTabla) = False Then
                Dim miEstilo As New DataGridTableStyle

                miEstilo.MappingName = rgvSTRTabla
                Dim miColumnaGrid As DataGridTextBoxColumn

                Dim c As Char
                Dim iContar As Integer = 0
                Dim Linea As String = ""

                For Each c In rgStrTituloCampos.ToString
                    If c.ToString = "," Then
                        aTitulos(iContar) = Linea
                        iContar = iContar + 1
                        Linea = ""
                    Else
                        Linea = Linea & c
                    End If
                Next

                iContar = 0
                Linea = ""
                For Each c In rgStrSizeCampos.ToString
                    If c.ToString = "," Then
                        aAnchos(iContar) = Linea
                        iContar = iContar + 1
                        Linea = ""
                    Else
                        Linea = Linea & c
                    End If
                Next

                iContar = 0
                Linea = ""
                ' Formats are split on semicolons, so a format pattern may contain commas without
                ' being cut.
                For Each c In rgStrFormatoCampos.ToString
                    If c.ToString = ";" Then
                        aFormatos(iContar) = Linea
                        iContar = iContar + 1
                        Linea = ""
                    Else
                        Linea = Linea & c
                    End If
                Next
                'por ultimo, recorro la cadena de campos para asignar los titulos
                iContar = 0
                Linea = ""
                ' Columns are created only from field names, so surplus titles, widths or formats
                ' are ignored, and a field beyond the end of the other lists reads their unset
                ' entries.
                For Each c In rgStrCampos.ToString
                    If c.ToString = "," Then
                        ' Width takes the string from aAnchos through implicit conversion under
                        ' Option Strict Off, so a non-numeric width raises an error that is caught
                        ' below.
                        miColumnaGrid = New DataGridTextBoxColumn
                        miColumnaGrid.TextBox.Enabled = False
                        'imposibilito la modificacion
                        miColumnaGrid.MappingName = Linea
                        ' nombre del campo en el datasource 
                        miColumnaGrid.HeaderText = aTitulos(iContar)
                        ' titulo de la columna 
                        miColumnaGrid.Width = aAnchos(iContar)
                        ' ancho de la columna 
                        miColumnaGrid.TextBox.ReadOnly = True
                        'impide la edicion del campo 
                        If aFormatos(iContar) <> "" Then
                            ' A missing format entry is Nothing, which VB compares equal to "", so
                            ' such columns keep the default format.
                            miColumnaGrid.Format = aFormatos(iContar)
                        End If
                        ' formato del campo, ej. dinero 
                        miEstilo.GridColumnStyles.Add(miColumnaGrid)
                        miColumnaGrid = Nothing
                        iContar = iContar + 1
                        Linea = ""
                    Else
                        Linea = Linea & c
                    End If
                Next
                ' Clear removes every other table style, so the grid ends up holding only this
                ' one.
                rgvGrids.TableStyles.Clear()
                rgvGrids.TableStyles.Add(miEstilo)
            End If
            rgvGrids.Show()
        Catch ext As Exception
            MessageBox.Show("error en Rellenar grid vista " & ext.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the ubica values of the rows whose itm equals idrItem, each prefixed by a space and
    ''' in ubica order: rows A1 and B2 give " A1 B2", and no rows give "". The item is passed as a
    ''' parameter, while idrTabla is concatenated into the SQL text as given.
    ''' </summary>
    Public Function BuscarUbicacionesArticulo(ByVal idrItem As String, ByVal idrTabla As String, ByVal idrSqlConexion As SqlClient.SqlConnection) As String
        Dim aContenidoCampos(100), aNombresCampos(100) As String

        Dim FUbicaciones As String = ""

        Dim idrSql As String = "Select * from " & idrTabla.Trim & " where itm = @itm order by ubica,itm"

        Dim idrSqlComando As New SqlClient.SqlCommand(idrSql, idrSqlConexion)
        idrSqlComando.Parameters.AddWithValue("@itm", idrItem)
        Try
            ' Open throws if the connection is already open; any error in this block closes the
            ' connection and returns "".
            idrSqlConexion.Open()
            Dim idrLector As SqlDataReader = idrSqlComando.ExecuteReader()
            If idrLector.HasRows Then
                Do Until idrLector.Read = False
                    ' A DBNull ubica becomes "" through ToString, so null and empty locations are
                    ' skipped.
                    If String.IsNullOrEmpty(idrLector("ubica").ToString.ToUpper) = False Then
                        FUbicaciones = FUbicaciones & " " & Trim(idrLector("ubica"))
                    End If
                Loop
            End If
            idrLector.Close()
            idrSqlConexion.Close()
            Return FUbicaciones
        Catch idredt As Exception
            idrSqlConexion.Close()
            MessageBox.Show(" El error es en buscar ubicaciones del articulo " & idredt.Message)
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Recomputes the price view and edit flags for the user in mvarUserIdEmpleadoGeneral and
    ''' mvarPassWordEmpleadoGeneral. Every flag is reset first, with list-price viewing always on,
    ''' and each other flag is turned on only when BuscarRegistroConected finds a matching usuario,
    ''' password and Accion in OpcionesUsuarios. The return value is always "".
    ''' </summary>
    Public Function SetearAutorizaVerPrecios() As String
        mvarVerPrecioLista = True
        mvarVerPrecioMayor = False
        mvarVerPrecioMinimo = False
        mvarVerPrecioContado = False
        mvarVerUltimoCosto = False
        mvarVerCostoFob = False

        mvarModPrecioLista = False
        mvarModPrecioMayor = False
        mvarModPrecioMinimo = False
        mvarModPrecioContado = False
        mvarModUltimoCosto = False
        mvarModCostoFob = False
        mvarModDescrip = False

        '-----------------------------------------
        mvarStrFormularioAutorizacion = "ModPrecioLista"
        ' Field names and values are passed as comma-terminated lists in the same order;
        ' mvarStrFormularioAutorizacion is overwritten by each check and is left holding
        ' "ModDescrip".
        If BuscarRegistroConected("usuario,password,Accion,", Trim(mvarUserIdEmpleadoGeneral) & "," & Trim(mvarPassWordEmpleadoGeneral) & "," & Trim(mvarStrFormularioAutorizacion) & ",", "", "OpcionesUsuarios", 2, sqlConnDefault) = True Then
            mvarModPrecioLista = True
        End If
        mvarStrFormularioAutorizacion = "VerPrecioMayor"
        If BuscarRegistroConected("usuario,password,Accion,", Trim(mvarUserIdEmpleadoGeneral) & "," & Trim(mvarPassWordEmpleadoGeneral) & "," & Trim(mvarStrFormularioAutorizacion) & ",", "", "OpcionesUsuarios", 2, sqlConnDefault) = True Then
            mvarVerPrecioMayor = True
        End If

        mvarStrFormularioAutorizacion = "ModPrecioMayor"
        If BuscarRegistroConected("usuario,password,Accion,", Trim(mvarUserIdEmpleadoGeneral) & "," & Trim(mvarPassWordEmpleadoGeneral) & "," & Trim(mvarStrFormularioAutorizacion) & ",", "", "OpcionesUsuarios", 2, sqlConnDefault) = True Then
            mvarModPrecioMayor = True
        End If

        mvarStrFormularioAutorizacion = "VerPrecioMinimo"
        If BuscarRegistroConected("usuario,password,Accion,", Trim(mvarUserIdEmpleadoGeneral) & "," & Trim(mvarPassWordEmpleadoGeneral) & "," & Trim(mvarStrFormularioAutorizacion) & ",", "", "OpcionesUsuarios", 2, sqlConnDefault) = True Then
            mvarVerPrecioMinimo = True
        End If

        mvarStrFormularioAutorizacion = "ModPrecioMinimo"
        If BuscarRegistroConected("usuario,password,Accion,", Trim(mvarUserIdEmpleadoGeneral) & "," & Trim(mvarPassWordEmpleadoGeneral) & "," & Trim(mvarStrFormularioAutorizacion) & ",", "", "OpcionesUsuarios", 2, sqlConnDefault) = True Then
            mvarModPrecioMinimo = True
        End If

        mvarStrFormularioAutorizacion = "VerPrecioContado"
        If BuscarRegistroConected("usuario,password,Accion,", Trim(mvarUserIdEmpleadoGeneral) & "," & Trim(mvarPassWordEmpleadoGeneral) & "," & Trim(mvarStrFormularioAutorizacion) & ",", "", "OpcionesUsuarios", 2, sqlConnDefault) = True Then
            mvarVerPrecioContado = True
        End If

        mvarStrFormularioAutorizacion = "ModPrecioContado"
        If BuscarRegistroConected("usuario,password,Accion,", Trim(mvarUserIdEmpleadoGeneral) & "," & Trim(mvarPassWordEmpleadoGeneral) & "," & Trim(mvarStrFormularioAutorizacion) & ",", "", "OpcionesUsuarios", 2, sqlConnDefault) = True Then
            mvarModPrecioContado = True
        End If

        ' The actions VerCosto and ModCosto set the UltimoCosto flags.
        mvarStrFormularioAutorizacion = "VerCosto"
        If BuscarRegistroConected("usuario,password,Accion,", Trim(mvarUserIdEmpleadoGeneral) & "," & Trim(mvarPassWordEmpleadoGeneral) & "," & Trim(mvarStrFormularioAutorizacion) & ",", "", "OpcionesUsuarios", 2, sqlConnDefault) = True Then
            mvarVerUltimoCosto = True
        End If

        mvarStrFormularioAutorizacion = "ModCosto"
        If BuscarRegistroConected("usuario,password,Accion,", Trim(mvarUserIdEmpleadoGeneral) & "," & Trim(mvarPassWordEmpleadoGeneral) & "," & Trim(mvarStrFormularioAutorizacion) & ",", "", "OpcionesUsuarios", 2, sqlConnDefault) = True Then
            mvarModUltimoCosto = True
        End If

        mvarStrFormularioAutorizacion = "VerCostoFob"
        If BuscarRegistroConected("usuario,password,Accion,", Trim(mvarUserIdEmpleadoGeneral) & "," & Trim(mvarPassWordEmpleadoGeneral) & "," & Trim(mvarStrFormularioAutorizacion) & ",", "", "OpcionesUsuarios", 2, sqlConnDefault) = True Then
            mvarVerCostoFob = True
        End If

        mvarStrFormularioAutorizacion = "ModCostoFob"
        If BuscarRegistroConected("usuario,password,Accion,", Trim(mvarUserIdEmpleadoGeneral) & "," & Trim(mvarPassWordEmpleadoGeneral) & "," & Trim(mvarStrFormularioAutorizacion) & ",", "", "OpcionesUsuarios", 2, sqlConnDefault) = True Then
            mvarModCostoFob = True
        End If

        mvarStrFormularioAutorizacion = "ModDescrip"
        If BuscarRegistroConected("usuario,password,Accion,", Trim(mvarUserIdEmpleadoGeneral) & "," & Trim(mvarPassWordEmpleadoGeneral) & "," & Trim(mvarStrFormularioAutorizacion) & ",", "", "OpcionesUsuarios", 2, sqlConnDefault) = True Then
            mvarModDescrip = True
        End If

        Return ""
    End Function

    ''' <summary>
    ''' Returns the position in bdvDataView of the row whose sort key equals the search argument,
    ''' once a Select filter has confirmed that some row has every key column at or above the
    ''' argument. A miss, an empty filter result or an error all return 0, the same value as a match
    ''' at position 0.
    ''' </summary>
    Public Function BuscarRowsDsExacto(ByVal bdvStrIndice As String, ByVal bdvArgumentoBusqueda As String, ByVal bdvDataView As DataView, ByVal bdvDataTable As DataTable) As Integer
        Dim bdvRow As DataRow
        Dim bdvImax As Integer
        Dim bdvItmp As Integer
        'cuento el numero de rows
        For Each bdvRow In bdvDataView.Table.Rows
            bdvImax += 1
            If bdvImax >= 10 Then Exit For
        Next bdvRow
        Dim bdvFilas As Integer
        Dim bdvStringIdx As String
        Dim bdvStrFiltro As String = ""
        Dim bdvIteraciones As Integer = 0

        Dim c As Char
        Dim aArgumento(100), aIdx(100), aFiltro(100) As String
        Dim LineaFiltro As String = ""
        Dim iArgumentos As Object()
        ' A trailing comma marks a multi-column key: indice "cod,suc," with argumento "A10,2,"
        ' gives the sort "cod,suc", the filter "cod>='A10' AND suc>='2'" and the Find keys
        ' {"A10","2"}. The arguments also need a trailing comma, or the last value is dropped.
        If Strings.Right(bdvStrIndice.ToString.Trim, 1) = "," Then
            bdvItmp = 0
            For Each c In bdvStrIndice.ToString.Trim
                If c.ToString = "," Then
                    aIdx(bdvItmp) = LineaFiltro
                    bdvStrFiltro = bdvStrFiltro & LineaFiltro & ","
                    bdvItmp = bdvItmp + 1
                    LineaFiltro = ""
                Else
                    LineaFiltro = LineaFiltro & c
                End If
            Next

            If Strings.Right(bdvStrFiltro.ToString.Trim, 1) = "," Then
                bdvStrFiltro = Left(bdvStrFiltro.ToString.Trim, Len(bdvStrFiltro.ToString.Trim) - 1)
            End If
            bdvStringIdx = ""
            bdvItmp = 0
            LineaFiltro = ""
            For Each c In bdvArgumentoBusqueda.ToString.Trim
                If c.ToString = "," Then
                    aArgumento(bdvItmp) = LineaFiltro
                    bdvStringIdx = bdvStringIdx & aIdx(bdvItmp) & ">='" & aArgumento(bdvItmp) & "' AND "
                    bdvItmp = bdvItmp + 1
                    LineaFiltro = ""
                Else
                    LineaFiltro = LineaFiltro & c
                End If
            Next
            ' After Trim the filter ends in "AND", which is removed here; the space left behind is
            ' trimmed when the filter is used.
            If Strings.Right(bdvStringIdx.Trim, 3) = "AND" Then
                bdvStringIdx = Left(bdvStringIdx.Trim, Len(bdvStringIdx.Trim) - 3)
            End If
            If Strings.Right(bdvStrIndice.ToString.Trim, 1) = "," Then
                Left(bdvStrIndice.ToString.Trim, Len(bdvStrIndice.ToString.Trim) - 1)
            End If
            ' This sizes iArgumentos to one slot per parsed argument.
            bdvIteraciones = bdvItmp - 1
        Else
            ' In the single-column case the filter compares against the upper-cased argument,
            ' while Find below receives the argument without upper-casing.
            bdvStringIdx = bdvStrIndice.ToString.Trim & " >= '" & bdvArgumentoBusqueda.ToString.Trim.ToUpper & "'"
            bdvStrFiltro = bdvStrIndice.ToString.Trim
            bdvIteraciones = 0
        End If
        ReDim iArgumentos(bdvIteraciones)
        Try
            ' Find searches on the Sort columns, so the key array must list its values in the same
            ' order as the index columns.
            bdvDataView.Sort = bdvStrFiltro
            If bdvDataTable.Select(bdvStringIdx.Trim, bdvStrFiltro.Trim, DataViewRowState.CurrentRows).Length > 0 Then
                If bdvItmp > 0 Then
                    Dim iArg As Integer
                    While iArg <= bdvItmp - 1
                        iArgumentos(iArg) = aArgumento(iArg)
                        iArg = iArg + 1
                    End While
                Else
                    iArgumentos(0) = bdvArgumentoBusqueda.ToString.Trim
                End If
                bdvFilas = bdvDataView.Find(iArgumentos)
                ' Find returns -1 when no row has exactly this key.
                If bdvFilas < 0 Or bdvFilas > bdvDataView.Count Then
                    Return 0
                End If
                Dim bdvRowEncontrado As DataRow = bdvDataView.Item(bdvFilas).Row
                Return bdvFilas
            End If
        Catch bdvexc As Exception
            MsgBox(Err.Description)
            MessageBox.Show(bdvexc.Message)
        End Try
    End Function

    ''' <summary>
    ''' Copies the rows of the first table of ccddsOrigen into the first table of ccddsDestino,
    ''' after passing the destination to LimpiarDataSet. When oblavoUsarSql is set, the origin is
    ''' first filled from oblavoSqlString, and an empty SQL string returns at once without copying.
    ''' The return value is always "".
    ''' </summary>
    Public Function CopiarContenidoDatasetsLocal(ByVal ccddsOrigen As DataSet, ByVal ccddsDestino As DataSet, ByVal oblavoSqlString As String, ByVal oblavoUsarSql As Boolean, ByVal oblavoSqlConexion As SqlConnection) As String

        LimpiarDataSet(ccddsDestino)

        Dim oblavoRowDatasetOrigen As DataRow
        Dim oblavoColumnDatasetOrigen As DataColumn
        If oblavoUsarSql = True Then
            If oblavoSqlString <> "" Then
                ' Errors from Open or Fill are not caught here and reach the caller; after a
                ' failed Fill, Finally still closes the connection.
                Dim oblavoSqlAdapterRellena As New SqlDataAdapter(oblavoSqlString, oblavoSqlConexion)
                oblavoSqlConexion.Open()
                Try
                    ' Fill adds the query rows to ccddsOrigen alongside any rows it already holds.
                    oblavoSqlAdapterRellena.Fill(ccddsOrigen)
                Finally
                    oblavoSqlConexion.Close()
                End Try
            Else
                Return ""
            End If
        End If
        '... agregar registros de art local a art general
        Try
            Dim oblavoAcumCampos(1) As String
            Dim oblavoAcumRows(1) As Object
            'copiar datasets
            Dim j As Integer
            For Each oblavoRowDatasetOrigen In ccddsOrigen.Tables(0).Rows
                ' Field names and values share the index j, which advances only for columns that
                ' pass the test, so the insert receives them paired by position.
                j = 0
                For Each oblavoColumnDatasetOrigen In ccddsOrigen.Tables(0).Columns
                    ReDim Preserve oblavoAcumCampos(j)
                    ReDim Preserve oblavoAcumRows(j)
                    ' A column is copied only if its value is neither null nor empty, its name is
                    ' not ID in any letter case, and VerificarCamposDataSet accepts it for the
                    ' destination table.
                    If String.IsNullOrEmpty(oblavoRowDatasetOrigen(oblavoColumnDatasetOrigen.ToString).ToString.ToUpper) = False And oblavoColumnDatasetOrigen.ToString.Trim.ToUpper <> "ID" AndAlso VerificarCamposDataSet(oblavoColumnDatasetOrigen.ToString, ccddsDestino.Tables(0).TableName.Trim, ccddsDestino) = True Then
                        oblavoAcumCampos(j) = oblavoColumnDatasetOrigen.ToString.Trim
                        oblavoAcumRows(j) = oblavoRowDatasetOrigen(oblavoColumnDatasetOrigen.ToString)
                        j = j + 1
                    End If
                Next
                ' InsertarDataSetDirect is called once for each origin row.
                InsertarDataSetDirect(oblavoAcumCampos, oblavoAcumRows, ccddsDestino.Tables(0).TableName.Trim, ccddsDestino)
                oblavoAcumCampos.Initialize()
                oblavoAcumRows.Initialize()
            Next
        Catch exi As Exception
            ' An error stops the copy of the remaining rows; rows already inserted stay in the
            ' destination.
            MsgBox(" El error fue copiando de un dataset a otro.")
            MsgBox("Error, Copiando dataset Origen al Destino." & Err.Description, MsgBoxStyle.Critical)
        End Try

        Return ""
    End Function

End Class
