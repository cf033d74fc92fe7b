Partial Public Class ClassDataControles

#Region "Llenar combos, listas y arboles"

    ''' <summary>
    ''' Builds the ODBC command of the fill helpers. psqlType 1 runs pSqlQuery as text; any other
    ''' value runs pSqlQuery as a stored procedure, or spGetSQLTablesDetails for psqlTable ordered by
    ''' id when pSqlQuery is blank.
    ''' </summary>
    Private Function ArmarComandoSqlSp(ByVal pSqlQuery As String, ByVal psqlType As Integer, ByVal psqlTable As String, ByVal rgStrConexion As Odbc.OdbcConnection) As Odbc.OdbcCommand
        Dim vcmd As Odbc.OdbcCommand
        If psqlType = 1 Then
            vcmd = New Odbc.OdbcCommand(pSqlQuery, rgStrConexion)
            vcmd.CommandType = CommandType.Text
        ElseIf pSqlQuery.Trim = "" Then
            vcmd = New Odbc.OdbcCommand("{call spGetSQLTablesDetails (?,?)}", rgStrConexion)
            vcmd.CommandType = CommandType.StoredProcedure
            vcmd.Parameters.Add("@tblName", Odbc.OdbcType.NVarChar, 128).Value = psqlTable.Trim
            vcmd.Parameters.Add("@tblOrder", Odbc.OdbcType.NVarChar, 100).Value = "id"
        Else
            vcmd = New Odbc.OdbcCommand("{call " & pSqlQuery.Trim & "}", rgStrConexion)
            vcmd.CommandType = CommandType.StoredProcedure
        End If
        Return vcmd
    End Function

    ''' <summary>
    ''' Runs the command on its connection, which must be closed on entry, and adds the trimmed text
    ''' of rcstrNombreCampo1 of each row to the first list. Rows where that field is NULL or empty
    ''' are skipped. With a second list, the second field of the same row is added to it, so both
    ''' lists keep the same index for the same row.
    ''' </summary>
    Private Sub LlenarListasDesdeComando(ByVal vcmd As IDbCommand, ByVal vLista1 As IList, ByVal rcstrNombreCampo1 As String, ByVal vLista2 As IList, ByVal rcstrNombreCampo2 As String)
        Try
            vcmd.Connection.Open()
            Dim vrgDataReader As IDataReader = vcmd.ExecuteReader
            While vrgDataReader.Read
                If Not String.IsNullOrEmpty(vrgDataReader(rcstrNombreCampo1.Trim).ToString) Then
                    vLista1.Add(vrgDataReader(rcstrNombreCampo1.Trim).ToString.Trim)
                    If Not vLista2 Is Nothing Then
                        vLista2.Add(vrgDataReader(rcstrNombreCampo2.Trim).ToString.Trim)
                    End If
                End If
            End While
            vrgDataReader.Close()
            vcmd.Connection.Close()
        Catch ex As Exception
            vcmd.Connection.Close()
            MessageBox.Show("Error: Llenando combos :" & ex.Message)
        End Try
    End Sub

    Public Sub FillComboSqlSp(ByVal pCombo As ComboBox, ByVal rcstrNombreCampo As String, ByVal pSqlQuery As String, ByVal psqlType As Integer,
                              ByVal psqlTable As String, ByVal rgStrConexion As Odbc.OdbcConnection, Optional ByVal pImgType As Integer = 0)
        pCombo.Items.Clear()
        LlenarListasDesdeComando(ArmarComandoSqlSp(pSqlQuery, psqlType, psqlTable, rgStrConexion), pCombo.Items, rcstrNombreCampo, Nothing, "")
    End Sub

    ''' <summary>
    ''' Fills two parallel combos from one row each. The initial values, when not blank, go first
    ''' (e.g. "ALL" in both), so pass both or neither to keep the indexes paired.
    ''' </summary>
    Public Sub Fill2ComboSqlSp(ByVal pCombo1 As ComboBox, ByVal pCombo2 As ComboBox, ByVal rcstrNombreCampo1 As String, ByVal rcstrNombreCampo2 As String,
                               ByVal rcstrInitVal1 As String, ByVal rcstrInitVal2 As String, ByVal pSqlQuery As String, ByVal psqlType As Integer,
                               ByVal psqlTable As String, ByVal rgStrConexion As Odbc.OdbcConnection, Optional ByVal pImgType As Integer = 0)
        pCombo1.Items.Clear()
        pCombo2.Items.Clear()
        If rcstrInitVal1.Trim <> "" Then
            pCombo1.Items.Add(rcstrInitVal1.Trim)
        End If
        If rcstrInitVal2.Trim <> "" Then
            pCombo2.Items.Add(rcstrInitVal2.Trim)
        End If
        LlenarListasDesdeComando(ArmarComandoSqlSp(pSqlQuery, psqlType, psqlTable, rgStrConexion), pCombo1.Items, rcstrNombreCampo1, pCombo2.Items, rcstrNombreCampo2)
    End Sub

    ''' <summary>
    ''' The OLE DB fills always run pSqlQuery as plain SQL, as the OLE DB fill helpers of the forms
    ''' do; psqlType has no effect there.
    ''' </summary>
    Public Sub FillComboSqlOledb(ByVal pCombo As ComboBox, ByVal rcstrNombreCampo As String, ByVal pSqlQuery As String, ByVal psqlType As Integer,
                                 ByVal rgStrConexion As OleDb.OleDbConnection, Optional ByVal pImgType As Integer = 0)
        pCombo.Items.Clear()
        LlenarListasDesdeComando(New OleDb.OleDbCommand(pSqlQuery, rgStrConexion), pCombo.Items, rcstrNombreCampo, Nothing, "")
    End Sub

    Public Sub Fill2ComboSqlOledb(ByVal pCombo1 As ComboBox, ByVal pCombo2 As ComboBox, ByVal rcstrNombreCampo1 As String, ByVal rcstrNombreCampo2 As String,
                                  ByVal rcstrInitVal1 As String, ByVal rcstrInitVal2 As String, ByVal pSqlQuery As String, ByVal psqlType As Integer,
                                  ByVal rgStrConexion As OleDb.OleDbConnection, Optional ByVal pImgType As Integer = 0)
        pCombo1.Items.Clear()
        pCombo2.Items.Clear()
        If rcstrInitVal1.Trim <> "" Then
            pCombo1.Items.Add(rcstrInitVal1.Trim)
        End If
        If rcstrInitVal2.Trim <> "" Then
            pCombo2.Items.Add(rcstrInitVal2.Trim)
        End If
        LlenarListasDesdeComando(New OleDb.OleDbCommand(pSqlQuery, rgStrConexion), pCombo1.Items, rcstrNombreCampo1, pCombo2.Items, rcstrNombreCampo2)
    End Sub

    Public Sub FilltstComboSqlOledb(ByVal pCombo As ToolStripComboBox, ByVal rcstrNombreCampo As String, ByVal pSqlQuery As String, ByVal psqlType As Integer,
                                    ByVal rgStrConexion As OleDb.OleDbConnection, Optional ByVal pImgType As Integer = 0)
        pCombo.Items.Clear()
        LlenarListasDesdeComando(New OleDb.OleDbCommand(pSqlQuery, rgStrConexion), pCombo.Items, rcstrNombreCampo, Nothing, "")
    End Sub

    Public Sub FillListSqlSp(ByVal pList As ListBox, ByVal rcstrNombreCampo As String, ByVal pSqlQuery As String, ByVal psqlType As Integer,
                             ByVal rgStrConexion As Odbc.OdbcConnection, Optional ByVal pImgType As Integer = 0)
        pList.Items.Clear()
        LlenarListasDesdeComando(ArmarComandoSqlSp(pSqlQuery, psqlType, "", rgStrConexion), pList.Items, rcstrNombreCampo, Nothing, "")
    End Sub

    ''' <summary>
    ''' Loads one column into the tree under a single root node keyed "R0". Each child is keyed "R"
    ''' plus the row's id column, which the result must have. The connection must be closed on
    ''' entry. The tree is expanded only when every row was read.
    ''' </summary>
    Private Sub LlenarArbolDesdeComando(ByVal vcmd As IDbCommand, ByVal pTreeview As TreeView, ByVal rcstrNombreCampo As String, ByVal pNodeName As String, ByVal pImgType As Integer)
        pTreeview.Nodes.Clear()
        pTreeview.HideSelection = False
        pTreeview.LabelEdit = False

        Dim pNode As TreeNode
        If pImgType > 0 Then
            pNode = pTreeview.Nodes.Add("R0", pNodeName, pImgType)
        Else
            pNode = pTreeview.Nodes.Add("R0", pNodeName)
        End If

        Dim lIdLista As String
        Try
            vcmd.Connection.Open()
            Dim myReader As IDataReader = vcmd.ExecuteReader
            While myReader.Read()
                If Not String.IsNullOrEmpty(myReader(rcstrNombreCampo.Trim()).ToString()) Then
                    If Not String.IsNullOrEmpty(myReader("id").ToString()) Then
                        lIdLista = "R" + myReader("id").ToString().Trim
                    Else
                        lIdLista = "R0"
                    End If
                    pNode.Nodes.Add(lIdLista, myReader(rcstrNombreCampo.Trim()).ToString().Trim)
                End If
            End While
            myReader.Close()
            vcmd.Connection.Close()
            pTreeview.ExpandAll()
        Catch Exc As Exception
            vcmd.Connection.Close()
            MessageBox.Show("Error: Llenando arbol :" + Exc.Message)
        End Try
    End Sub

    Public Sub FillTreeveiewSql(ByVal pTreeview As TreeView, ByVal rcstrNombreCampo As String, ByVal pSqlQuery As String, ByVal psqlType As Integer,
                                ByVal pNodeName As String, ByVal rgStrConexion As Odbc.OdbcConnection, Optional ByVal pImgType As Integer = 0)
        LlenarArbolDesdeComando(ArmarComandoSqlSp(pSqlQuery, psqlType, "", rgStrConexion), pTreeview, rcstrNombreCampo, pNodeName, pImgType)
    End Sub

    Public Sub FillTreeveiewOledb(ByVal pTreeview As TreeView, ByVal rcstrNombreCampo As String, ByVal pSqlQuery As String, ByVal psqlType As Integer,
                                  ByVal pNodeName As String, ByVal rgStrConexion As OleDb.OleDbConnection, Optional ByVal pImgType As Integer = 0)
        LlenarArbolDesdeComando(New OleDb.OleDbCommand(pSqlQuery, rgStrConexion), pTreeview, rcstrNombreCampo, pNodeName, pImgType)
    End Sub

#End Region

#Region "Consultas en grids"

    ''' <summary>
    ''' Binds the view to the grid, sorted by rgvStrIndice when the table has that column, and
    ''' applies the column style of FormatearGrids when rgvSetearStilo is True.
    ''' </summary>
    Public Sub RellenarGridsVistas(ByVal rgvGrid As DataGrid, ByVal rgvDv As DataView, ByVal rgvStrTabla As String, ByVal rgvStrCampos As String,
                                   ByVal rgvStrTitulos As String, ByVal rgvStrSizes As String, ByVal rgvStrFormatos As String,
                                   ByVal rgvStrIndice As String, ByVal rgvSetearStilo As Boolean)
        Try
            If rgvSetearStilo Then
                FormatearGrids(rgvGrid, rgvStrTabla, rgvStrCampos, rgvStrTitulos, rgvStrSizes, rgvStrFormatos)
            End If
            If rgvDv.Table.Columns.Contains(rgvStrIndice.Trim) Then
                rgvDv.Sort = rgvStrIndice.Trim
            End If
            rgvGrid.DataSource = rgvDv
            rgvGrid.Refresh()
        Catch ex As Exception
            MessageBox.Show("error en Rellenar grid vista " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Same binding as RellenarGridsVistas for a DataGridView. Columns not named in the comma list
    ''' rgvStrCampos are hidden; the named ones take the title, width and format at the same
    ''' position (formats are separated by semicolons).
    ''' </summary>
    Private Sub RellenarDataGridView(ByVal rgvGrid As DataGridView, ByVal rgvDv As DataView, ByVal rgvStrCampos As String,
                                     ByVal rgvStrTitulos As String, ByVal rgvStrSizes As String, ByVal rgvStrFormatos As String,
                                     ByVal rgvStrIndice As String, ByVal rgvSetearStilo As Boolean)
        Try
            If rgvDv.Table.Columns.Contains(rgvStrIndice.Trim) Then
                rgvDv.Sort = rgvStrIndice.Trim
            End If
            rgvGrid.DataSource = rgvDv
            If rgvSetearStilo Then
                Dim aCampos() As String = rgvStrCampos.Split(","c)
                Dim aTitulos() As String = rgvStrTitulos.Split(","c)
                Dim aAnchos() As String = rgvStrSizes.Split(","c)
                Dim aFormatos() As String = rgvStrFormatos.Split(";"c)
                For Each rgvColumna As DataGridViewColumn In rgvGrid.Columns
                    rgvColumna.Visible = False
                    For iContar As Integer = 0 To aCampos.Length - 1
                        If aCampos(iContar).Trim <> "" AndAlso aCampos(iContar).Trim.ToUpper = rgvColumna.DataPropertyName.ToUpper Then
                            rgvColumna.Visible = True
                            If iContar < aTitulos.Length Then rgvColumna.HeaderText = aTitulos(iContar).Trim
                            If iContar < aAnchos.Length AndAlso IsNumeric(aAnchos(iContar)) Then rgvColumna.Width = CInt(aAnchos(iContar))
                            If iContar < aFormatos.Length AndAlso aFormatos(iContar).Trim <> "" Then rgvColumna.DefaultCellStyle.Format = aFormatos(iContar).Trim
                            Exit For
                        End If
                    Next
                Next
            End If
            rgvGrid.Refresh()
        Catch ex As Exception
            MessageBox.Show("error en Rellenar grid vista " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Sorts the view by the search field and selects, in the grid bound to it, the first row whose
    ''' field starts with the searched text, ignoring case and surrounding spaces. Returns False
    ''' when no row matches. When the view has no table yet, bdvDataTable is used. Errors reach the
    ''' caller.
    ''' </summary>
    Public Function BuscarDataView(ByVal bdvStrCampo As String, ByVal bdvStrTexto As String, ByVal bdvDataView As DataView,
                                   ByVal bdvDataTable As DataTable, ByVal bdvGrid As DataGrid) As Boolean
        If bdvDataView.Table Is Nothing Then
            bdvDataView.Table = bdvDataTable
        End If
        bdvDataView.Sort = bdvStrCampo.Trim
        For bdvIntFila As Integer = 0 To bdvDataView.Count - 1
            If bdvDataView(bdvIntFila)(bdvStrCampo.Trim).ToString.Trim.ToUpper.StartsWith(bdvStrTexto.Trim.ToUpper) Then
                bdvGrid.CurrentRowIndex = bdvIntFila
                bdvGrid.Select(bdvIntFila)
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Same search as BuscarDataView, for a DataGridView bound to the view.
    ''' </summary>
    Public Function FindDataGridView(ByVal bdvStrCampo As String, ByVal bdvStrTexto As String, ByVal bdvDataView As DataView,
                                     ByVal bdvDataTable As DataTable, ByVal bdvGrid As DataGridView) As Boolean
        If bdvDataView.Table Is Nothing Then
            bdvDataView.Table = bdvDataTable
        End If
        bdvDataView.Sort = bdvStrCampo.Trim
        For bdvIntFila As Integer = 0 To bdvDataView.Count - 1
            If bdvDataView(bdvIntFila)(bdvStrCampo.Trim).ToString.Trim.ToUpper.StartsWith(bdvStrTexto.Trim.ToUpper) Then
                bdvGrid.ClearSelection()
                For Each bdvCelda As DataGridViewCell In bdvGrid.Rows(bdvIntFila).Cells
                    If bdvCelda.Visible Then
                        bdvGrid.CurrentCell = bdvCelda
                        Exit For
                    End If
                Next
                bdvGrid.Rows(bdvIntFila).Selected = True
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Loads rvcStrCamposTablaSelect of rvcStrTabla over ODBC into rcvDs (table rvcStrTabla) and
    ''' rcvDtb, ordered by rvcStrIndiceTabla, and shows it in the grid. With rcvBoolUsarWhereConsulta
    ''' the rows are limited to rvcStrIndiceArgumentoTabla compared (rvcStrComparacionBusquedaTabla,
    ''' "=" when blank) with rvcStrArgumentoBusquedaTabla. A non-blank rcvStrBuscar then selects the
    ''' first row whose rcvStrCampoBuscar starts with it. The connection must be closed on entry.
    ''' </summary>
    Public Sub RellenarVistaConsultaSipUsers(ByVal rvcStrTabla As String, ByVal rvcStrIndiceTabla As String, ByVal rvcStrIndiceArgumentoTabla As String, ByVal rvcStrArgumentoBusquedaTabla As String, _
    ByVal rvcStrComparacionBusquedaTabla As String, ByVal rvcStrCamposTabla As String, ByVal rvcStrCamposTablaSelect As String, ByVal rvcStrTitulosColumnasTabla As String, _
    ByVal rvcStrSizeColumnasTabla As String, ByVal rvcStrFormatoColumnasTabla As String, ByVal rcvDs As DataSet, ByVal rcvDtb As DataTable, ByVal rcvDv As DataView, _
    ByVal dgrdGrid As DataGrid, ByVal rcvSetearStilo As Boolean, ByVal rcvBoolUsarWhereConsulta As Boolean, ByVal rcvStrBuscar As String, ByVal rcvStrCampoBuscar As String, _
    ByVal rcvStrConexion As Odbc.OdbcConnection)

        Dim sqlstrConsulta As String = "SELECT " & rvcStrCamposTablaSelect & " FROM " & rvcStrTabla
        Dim sqlcmd As New Odbc.OdbcCommand("", rcvStrConexion)
        If rcvBoolUsarWhereConsulta And rvcStrIndiceArgumentoTabla.Trim <> "" Then
            If rvcStrComparacionBusquedaTabla.Trim = "" Then
                rvcStrComparacionBusquedaTabla = "="
            End If
            sqlstrConsulta = sqlstrConsulta & " where " & rvcStrIndiceArgumentoTabla.Trim & " " & rvcStrComparacionBusquedaTabla.Trim & " ?"
            sqlcmd.Parameters.AddWithValue("@" & rvcStrIndiceArgumentoTabla.Trim, rvcStrArgumentoBusquedaTabla.Trim)
        End If
        sqlcmd.CommandText = sqlstrConsulta & " order by " & rvcStrIndiceTabla

        Dim sqladapter As New Odbc.OdbcDataAdapter(sqlcmd)
        Try
            rcvStrConexion.Open()
            sqladapter.Fill(rcvDs, rvcStrTabla)
            sqladapter.Fill(rcvDtb)
            rcvStrConexion.Close()
            rcvDv.Table = rcvDs.Tables(rvcStrTabla)
            RellenarGridsVistas(dgrdGrid, rcvDv, rvcStrTabla, rvcStrCamposTabla, rvcStrTitulosColumnasTabla, rvcStrSizeColumnasTabla, rvcStrFormatoColumnasTabla, rvcStrIndiceTabla, rcvSetearStilo)
            If rcvStrBuscar.Trim <> "" Then
                BuscarDataView(rcvStrCampoBuscar, rcvStrBuscar, rcvDv, rcvDtb, dgrdGrid)
            End If
        Catch ex As Exception
            rcvStrConexion.Close()
            MessageBox.Show(" En Rellenar vista Consulta  " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' OLE DB counterpart of RellenarVistaConsultaSipUsers. With rcvBoolUsarWhereConsulta the rows
    ''' are limited to rvcStrIndiceArgumentoTabla = rvcStrArgumentoBusquedaTabla; otherwise every
    ''' row is loaded and a non-blank argument selects the first row whose field starts with it.
    ''' </summary>
    Public Sub FillQueryViewOledb(ByVal rvcStrTabla As String, ByVal rvcStrIndiceTabla As String, ByVal rvcStrIndiceArgumentoTabla As String, ByVal rvcStrArgumentoBusquedaTabla As String, _
    ByVal rvcStrCamposTabla As String, ByVal rvcStrCamposTablaSelect As String, ByVal rvcStrTitulosColumnasTabla As String, _
    ByVal rvcStrSizeColumnasTabla As String, ByVal rvcStrFormatoColumnasTabla As String, ByVal rcvDs As DataSet, ByVal rcvDtb As DataTable, ByVal rcvDv As DataView, _
    ByVal dgrdGrid As DataGrid, ByVal rcvSetearStilo As Boolean, ByVal rcvBoolUsarWhereConsulta As Boolean, ByVal rcvStrConexion As OleDb.OleDbConnection)

        Dim sqlstrConsulta As String = "SELECT " & rvcStrCamposTablaSelect & " FROM " & rvcStrTabla
        Dim sqlcmd As New OleDb.OleDbCommand("", rcvStrConexion)
        If rcvBoolUsarWhereConsulta Then
            sqlstrConsulta = sqlstrConsulta & " where " & rvcStrIndiceArgumentoTabla.Trim & " = ?"
            sqlcmd.Parameters.AddWithValue("@" & rvcStrIndiceArgumentoTabla.Trim, rvcStrArgumentoBusquedaTabla.Trim)
        End If
        sqlcmd.CommandText = sqlstrConsulta & " order by " & rvcStrIndiceTabla

        Dim sqladapter As New OleDb.OleDbDataAdapter(sqlcmd)
        Try
            rcvStrConexion.Open()
            sqladapter.Fill(rcvDs, rvcStrTabla)
            sqladapter.Fill(rcvDtb)
            rcvStrConexion.Close()
            rcvDv.Table = rcvDs.Tables(rvcStrTabla)
            RellenarGridsVistas(dgrdGrid, rcvDv, rvcStrTabla, rvcStrCamposTabla, rvcStrTitulosColumnasTabla, rvcStrSizeColumnasTabla, rvcStrFormatoColumnasTabla, rvcStrIndiceTabla, rcvSetearStilo)
            If Not rcvBoolUsarWhereConsulta And rvcStrArgumentoBusquedaTabla.Trim <> "" Then
                BuscarDataView(rvcStrIndiceArgumentoTabla, rvcStrArgumentoBusquedaTabla, rcvDv, rcvDtb, dgrdGrid)
            End If
        Catch ex As Exception
            rcvStrConexion.Close()
            MessageBox.Show(" En Rellenar vista Consulta  " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Loads rvcStrCamposTablaSelect of rvcStrTabla over ODBC, ordered by rvcStrIndiceTabla, into
    ''' rcvDs, rcvDtb and rcvDv and shows it in the DataGridView. A non-blank rcvStrBuscar limits the
    ''' rows to rcvStrCampoBuscar compared (rvcStrComparacionBusquedaTabla, "=" when blank) with it.
    ''' The connection must be closed on entry.
    ''' </summary>
    Public Sub FillGeneralQueryDataGridView(ByVal rvcStrTabla As String, ByVal rvcStrIndiceTabla As String, _
    ByVal rvcStrCamposTabla As String, ByVal rvcStrCamposTablaSelect As String, ByVal rvcStrTitulosColumnasTabla As String, _
    ByVal rvcStrSizeColumnasTabla As String, ByVal rvcStrFormatoColumnasTabla As String, ByVal rcvDs As DataSet, ByVal rcvDtb As DataTable, ByVal rcvDv As DataView, _
    ByVal dgvGrid As DataGridView, ByVal rcvSetearStilo As Boolean, ByVal rcvStrBuscar As String, ByVal rcvStrCampoBuscar As String, _
    ByVal rvcStrComparacionBusquedaTabla As String, ByVal rcvStrConexion As Odbc.OdbcConnection)

        Dim sqlstrConsulta As String = "SELECT " & rvcStrCamposTablaSelect & " FROM " & rvcStrTabla
        Dim sqlcmd As New Odbc.OdbcCommand("", rcvStrConexion)
        If rcvStrBuscar.Trim <> "" Then
            If rvcStrComparacionBusquedaTabla.Trim = "" Then
                rvcStrComparacionBusquedaTabla = "="
            End If
            sqlstrConsulta = sqlstrConsulta & " where " & rcvStrCampoBuscar.Trim & " " & rvcStrComparacionBusquedaTabla.Trim & " ?"
            sqlcmd.Parameters.AddWithValue("@" & rcvStrCampoBuscar.Trim, rcvStrBuscar)
        End If
        sqlcmd.CommandText = sqlstrConsulta & " order by " & rvcStrIndiceTabla

        Dim sqladapter As New Odbc.OdbcDataAdapter(sqlcmd)
        Try
            rcvStrConexion.Open()
            sqladapter.Fill(rcvDs, rvcStrTabla)
            sqladapter.Fill(rcvDtb)
            rcvStrConexion.Close()
            rcvDv.Table = rcvDs.Tables(rvcStrTabla)
            RellenarDataGridView(dgvGrid, rcvDv, rvcStrCamposTabla, rvcStrTitulosColumnasTabla, rvcStrSizeColumnasTabla, rvcStrFormatoColumnasTabla, rvcStrIndiceTabla, rcvSetearStilo)
        Catch ex As Exception
            rcvStrConexion.Close()
            MessageBox.Show(" En Rellenar vista Consulta  " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' OLE DB counterpart of FillGeneralQueryDataGridView, with the rules of FillQueryViewOledb for
    ''' the search field and argument.
    ''' </summary>
    Public Sub FillQueryDataGridViewOledb(ByVal rvcStrTabla As String, ByVal rvcStrIndiceTabla As String, ByVal rvcStrIndiceArgumentoTabla As String, ByVal rvcStrArgumentoBusquedaTabla As String, _
    ByVal rvcStrCamposTabla As String, ByVal rvcStrCamposTablaSelect As String, ByVal rvcStrTitulosColumnasTabla As String, _
    ByVal rvcStrSizeColumnasTabla As String, ByVal rvcStrFormatoColumnasTabla As String, ByVal rcvDs As DataSet, ByVal rcvDtb As DataTable, ByVal rcvDv As DataView, _
    ByVal dgvGrid As DataGridView, ByVal rcvSetearStilo As Boolean, ByVal rcvBoolUsarWhereConsulta As Boolean, ByVal rcvStrConexion As OleDb.OleDbConnection)

        Dim sqlstrConsulta As String = "SELECT " & rvcStrCamposTablaSelect & " FROM " & rvcStrTabla
        Dim sqlcmd As New OleDb.OleDbCommand("", rcvStrConexion)
        If rcvBoolUsarWhereConsulta Then
            sqlstrConsulta = sqlstrConsulta & " where " & rvcStrIndiceArgumentoTabla.Trim & " = ?"
            sqlcmd.Parameters.AddWithValue("@" & rvcStrIndiceArgumentoTabla.Trim, rvcStrArgumentoBusquedaTabla.Trim)
        End If
        sqlcmd.CommandText = sqlstrConsulta & " order by " & rvcStrIndiceTabla

        Dim sqladapter As New OleDb.OleDbDataAdapter(sqlcmd)
        Try
            rcvStrConexion.Open()
            sqladapter.Fill(rcvDs, rvcStrTabla)
            sqladapter.Fill(rcvDtb)
            rcvStrConexion.Close()
            rcvDv.Table = rcvDs.Tables(rvcStrTabla)
            RellenarDataGridView(dgvGrid, rcvDv, rvcStrCamposTabla, rvcStrTitulosColumnasTabla, rvcStrSizeColumnasTabla, rvcStrFormatoColumnasTabla, rvcStrIndiceTabla, rcvSetearStilo)
            If Not rcvBoolUsarWhereConsulta And rvcStrArgumentoBusquedaTabla.Trim <> "" Then
                FindDataGridView(rvcStrIndiceArgumentoTabla, rvcStrArgumentoBusquedaTabla, rcvDv, rcvDtb, dgvGrid)
            End If
        Catch ex As Exception
            rcvStrConexion.Close()
            MessageBox.Show(" En Rellenar vista Consulta  " & ex.Message)
        End Try
    End Sub

#End Region

#Region "Llenar DataTables con procedimientos"

    ''' <summary>
    ''' Fills each table from the stored procedure at the same index, like
    ''' FillDynamicDataTablesArray without an added column.
    ''' </summary>
    Public Sub FillGeneralDataTablesArray(ByVal icdDt() As DataTable, ByVal icdStoredProc() As String, ByVal idcSearchodbcConn As Odbc.OdbcConnection)
        Dim icdNewFieldName(icdStoredProc.Length - 1) As String
        For ab As Integer = 0 To icdNewFieldName.Length - 1
            icdNewFieldName(ab) = ""
        Next
        FillDynamicDataTablesArray(icdDt, icdStoredProc, icdNewFieldName, idcSearchodbcConn)
    End Sub

    ''' <summary>
    ''' Fills one table from a stored procedure without parameters. Rows are added to what the table
    ''' holds, so callers clear it first.
    ''' </summary>
    Public Sub ReFillGeneralDataTables(ByVal icdDt As DataTable, ByVal icdStoredProc As String, ByVal idcSearchodbcConn As Odbc.OdbcConnection)
        FillGeneralDataTablesArray(New DataTable() {icdDt}, New String() {icdStoredProc}, idcSearchodbcConn)
    End Sub

    ''' <summary>
    ''' Runs the stored procedure with its single parameter and fills the table, then adds an Int32
    ''' column icdNewFieldName (when not blank) as FillDynamicDataTablesArray does. The connection
    ''' must be closed on entry.
    ''' </summary>
    Private Sub FillDyamicDataTablesParam(ByVal icdDt As DataTable, ByVal icdStoredProc As String, ByVal icdNewFieldName As String, ByVal Cmd As Odbc.OdbcCommand, ByVal idcSearchodbcConn As Odbc.OdbcConnection)
        Try
            Cmd.CommandTimeout = 60
            Dim objAdapter As New Odbc.OdbcDataAdapter(Cmd)
            idcSearchodbcConn.Open()
            objAdapter.Fill(icdDt)
            idcSearchodbcConn.Close()
            If icdNewFieldName.Trim <> "" Then
                Dim Col As New DataColumn()
                Col.ColumnName = icdNewFieldName.Trim
                Col.Caption = icdNewFieldName.Trim
                Col.DataType = System.Type.GetType("System.Int32")
                Col.AllowDBNull = True
                Col.Unique = False
                icdDt.Columns.Add(Col)
            End If
        Catch ex As Exception
            idcSearchodbcConn.Close()
            MsgBox("Error #410402 " & Err.Description & ". Please contact your system manager. " & icdStoredProc)
        End Try
    End Sub

    Public Sub FillDyamicDataTablesParamDte(ByVal icdDt As DataTable, ByVal icdStoredProc As String, ByVal icdNewFieldName As String,
                                            ByVal icdParamName As String, ByVal icdParamValue As DateTime, ByVal idcSearchodbcConn As Odbc.OdbcConnection)
        Dim Cmd As New Odbc.OdbcCommand("{call " & icdStoredProc.Trim & " (?)}", idcSearchodbcConn)
        Cmd.CommandType = CommandType.StoredProcedure
        Cmd.Parameters.Add("@" & icdParamName.Trim, Odbc.OdbcType.DateTime).Value = icdParamValue
        FillDyamicDataTablesParam(icdDt, icdStoredProc, icdNewFieldName, Cmd, idcSearchodbcConn)
    End Sub

    Public Sub FillDyamicDataTablesParamStr(ByVal icdDt As DataTable, ByVal icdStoredProc As String, ByVal icdNewFieldName As String,
                                            ByVal icdParamName As String, ByVal icdParamValue As String, ByVal icdParamSize As Integer,
                                            ByVal idcSearchodbcConn As Odbc.OdbcConnection)
        Dim Cmd As New Odbc.OdbcCommand("{call " & icdStoredProc.Trim & " (?)}", idcSearchodbcConn)
        Cmd.CommandType = CommandType.StoredProcedure
        Cmd.Parameters.Add("@" & icdParamName.Trim, Odbc.OdbcType.NVarChar, icdParamSize).Value = icdParamValue
        FillDyamicDataTablesParam(icdDt, icdStoredProc, icdNewFieldName, Cmd, idcSearchodbcConn)
    End Sub

#End Region

#Region "Busquedas y actualizaciones de registros"

    ''' <summary>
    ''' Same INSERT from the form's tagged controls as InsertDataTableOledbX.
    ''' </summary>
    Public Sub InsertDataTableOledb(ByVal idtFormulario As Form, ByVal idtTabla As String, ByVal idtdsDataSet As DataSet, ByVal idtSqlConexion As OleDb.OleDbConnection)
        InsertDataTableOledbX(idtFormulario, idtTabla, idtdsDataSet, idtSqlConexion)
    End Sub

    ''' <summary>
    ''' Returns the value of the first line "key=value" of the ini file whose key matches, ignoring
    ''' case, spaces and sections. Returns "" when the file or the key is missing.
    ''' </summary>
    Public Function GetSeccionINICCDX(ByVal gsiStrLlave As String, ByVal gsiStrArchivo As String) As String
        Dim gsiStrLinea As String
        Dim gsiStrValor As String = ""
        Try
            Dim gsiLector As New IO.StreamReader(gsiStrArchivo)
            Do While gsiLector.Peek <> -1
                gsiStrLinea = gsiLector.ReadLine
                If InStr(gsiStrLinea, "=") > 0 AndAlso Left(gsiStrLinea, InStr(gsiStrLinea, "=") - 1).Trim.ToUpper = gsiStrLlave.Trim.ToUpper Then
                    gsiStrValor = Mid(gsiStrLinea, InStr(gsiStrLinea, "=") + 1).Trim
                    Exit Do
                End If
            Loop
            gsiLector.Close()
        Catch ex As Exception
            gsiStrValor = ""
        End Try
        Return gsiStrValor
    End Function

    ''' <summary>
    ''' Returns field bccIntCampo (0 is the first) of a line whose fields are separated by ";", or
    ''' "" when the line has fewer fields. The field is returned untrimmed.
    ''' </summary>
    Public Function BuscarContenidoCampos(ByVal bccStrLinea As String, ByVal bccIntCampo As Integer) As String
        Dim bccArrCampos() As String = bccStrLinea.Split(";"c)
        If bccIntCampo >= 0 And bccIntCampo < bccArrCampos.Length Then
            Return bccArrCampos(bccIntCampo)
        End If
        Return ""
    End Function

    ''' <summary>
    ''' Sets one field of the rows whose index field equals the value, plus the extra condition
    ''' acStrCondicion when not blank. With acBoolUsarDataSet the rows of acDataSet's table are
    ''' changed in memory; otherwise an UPDATE runs on the connection, which must be closed on entry.
    ''' Errors reach the caller.
    ''' </summary>
    Public Sub ActualizarCampo(ByVal acStrIndice As String, ByVal acStrValorIndice As String, ByVal acStrCampo As String, ByVal acObjValor As Object,
                               ByVal acStrCondicion As String, ByVal acStrTabla As String, ByVal acDataSet As DataSet, ByVal acBoolUsarDataSet As Boolean,
                               ByVal acSqlConexion As SqlClient.SqlConnection)
        If acBoolUsarDataSet Then
            Dim acStrFiltro As String = acStrIndice.Trim & " = '" & Replace(acStrValorIndice.Trim, "'", "''") & "'"
            If acStrCondicion.Trim <> "" Then
                acStrFiltro = acStrFiltro & " and " & acStrCondicion
            End If
            For Each acRow As DataRow In acDataSet.Tables(acStrTabla.Trim).Select(acStrFiltro)
                acRow(acStrCampo.Trim) = acObjValor
            Next
        Else
            Dim acStrSql As String = "UPDATE " & acStrTabla.Trim & " SET " & acStrCampo.Trim & " = @valor WHERE " & acStrIndice.Trim & " = @indice"
            If acStrCondicion.Trim <> "" Then
                acStrSql = acStrSql & " and " & acStrCondicion
            End If
            Dim acComando As New SqlClient.SqlCommand(acStrSql, acSqlConexion)
            acComando.Parameters.AddWithValue("@valor", acObjValor)
            acComando.Parameters.AddWithValue("@indice", acStrValorIndice)
            Try
                acSqlConexion.Open()
                acComando.ExecuteNonQuery()
            Finally
                acSqlConexion.Close()
            End Try
        End If
    End Sub

    ''' <summary>
    ''' True when the table has a row whose index fields equal the values. Index names and values are
    ''' one name and one value, or comma-terminated lists in the same order ("usuario,password," with
    ''' "u,p,"). brcIntTipo 1 compares ignoring case; any other value compares exactly.
    ''' brcStrCampos is the select list, "*" when blank. The connection must be closed on entry.
    ''' </summary>
    Public Function BuscarRegistroConected(ByVal brcStrIndice As String, ByVal brcStrArgumento As String, ByVal brcStrCampos As String,
                                           ByVal brcStrTabla As String, ByVal brcIntTipo As Integer, ByVal brcSqlConexion As SqlClient.SqlConnection) As Boolean
        Dim aIdx() As String = brcStrIndice.Trim.TrimEnd(","c).Split(","c)
        Dim aArg() As String = brcStrArgumento.Trim.TrimEnd(","c).Split(","c)
        Dim brcBlnExiste As Boolean = False
        If brcStrCampos.Trim = "" Then
            brcStrCampos = "*"
        End If
        Dim brcStrSql As String = "SELECT " & brcStrCampos & " FROM " & brcStrTabla.Trim & " WHERE "
        Dim brcComando As New SqlClient.SqlCommand("", brcSqlConexion)
        For i As Integer = 0 To aIdx.Length - 1
            If i > 0 Then
                brcStrSql = brcStrSql & " and "
            End If
            If brcIntTipo = 1 Then
                brcStrSql = brcStrSql & "UPPER(" & aIdx(i).Trim & ") = UPPER(@p" & i & ")"
            Else
                brcStrSql = brcStrSql & aIdx(i).Trim & " = @p" & i
            End If
            If i < aArg.Length Then
                brcComando.Parameters.AddWithValue("@p" & i, aArg(i).Trim)
            Else
                brcComando.Parameters.AddWithValue("@p" & i, "")
            End If
        Next
        brcComando.CommandText = brcStrSql
        Try
            brcSqlConexion.Open()
            Dim brcLector As SqlClient.SqlDataReader = brcComando.ExecuteReader()
            brcBlnExiste = brcLector.HasRows
            brcLector.Close()
            brcSqlConexion.Close()
        Catch ex As Exception
            brcSqlConexion.Close()
            MessageBox.Show(" En Buscar registro  " & ex.Message)
        End Try
        Return brcBlnExiste
    End Function

    ''' <summary>
    ''' Returns the first live row, in the order of bdrStrOrden (table order when blank), whose index
    ''' fields match the values, or Nothing. Names and values follow BuscarRegistroConected: one of
    ''' each, or comma-terminated lists in the same order; bdrIntTipo 1 ignores case, any other
    ''' value compares exactly. Values are compared trimmed.
    ''' </summary>
    Public Function BuscarDataRecNo(ByVal bdrStrIndice As String, ByVal bdrStrArgumento As String, ByVal bdrStrOrden As String,
                                    ByVal bdrDataTable As DataTable, ByVal bdrIntTipo As Integer) As DataRow
        Dim aIdx() As String = bdrStrIndice.Trim.TrimEnd(","c).Split(","c)
        Dim aArg() As String = bdrStrArgumento.Trim.TrimEnd(","c).Split(","c)
        Dim bdrStrValor As String
        Dim bdrStrBuscado As String
        Dim bdrBlnCoincide As Boolean
        Try
            For Each bdrRow As DataRow In bdrDataTable.Select("", bdrStrOrden.Trim)
                bdrBlnCoincide = True
                For i As Integer = 0 To aIdx.Length - 1
                    bdrStrValor = bdrRow(aIdx(i).Trim).ToString.Trim
                    bdrStrBuscado = ""
                    If i < aArg.Length Then
                        bdrStrBuscado = aArg(i).Trim
                    End If
                    If bdrIntTipo = 1 Then
                        bdrStrValor = bdrStrValor.ToUpper
                        bdrStrBuscado = bdrStrBuscado.ToUpper
                    End If
                    If bdrStrValor <> bdrStrBuscado Then
                        bdrBlnCoincide = False
                        Exit For
                    End If
                Next
                If bdrBlnCoincide Then
                    Return bdrRow
                End If
            Next
        Catch ex As Exception
            MessageBox.Show(" En Buscar registro  " & ex.Message)
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Returns the Integer in field bdrStrCampo of the row BuscarDataRecNo finds in table order, or
    ''' 0 when no row matches or the field is empty.
    ''' </summary>
    Public Function BuscarDataRows(ByVal bdrStrIndice As String, ByVal bdrStrArgumento As String, ByVal bdrStrCampo As String,
                                   ByVal bdrDataTable As DataTable, ByVal bdrIntTipo As Integer) As Integer
        Dim bdrRow As DataRow = BuscarDataRecNo(bdrStrIndice, bdrStrArgumento, "", bdrDataTable, bdrIntTipo)
        If bdrRow Is Nothing OrElse String.IsNullOrEmpty(bdrRow(bdrStrCampo.Trim).ToString) Then
            Return 0
        End If
        Return CInt(bdrRow(bdrStrCampo.Trim))
    End Function

    ''' <summary>
    ''' Loads every row of ldtTabla into the table, which gives it the table's columns and types.
    ''' The connection must be closed on entry.
    ''' </summary>
    Public Sub LlenarDataTables(ByVal ldtDataTable As DataTable, ByVal ldtTabla As String, ByVal ldtSqlConexion As SqlClient.SqlConnection)
        Dim comando As New SqlClient.SqlDataAdapter("SELECT * FROM " & ldtTabla.Trim, ldtSqlConexion)
        Try
            ldtSqlConexion.Open()
            comando.Fill(ldtDataTable)
            ldtSqlConexion.Close()
        Catch ex As Exception
            ldtSqlConexion.Close()
            MessageBox.Show(" En rellenar datatables  " & ex.Message)
        End Try
    End Sub

#End Region

End Class
