' Moves data between WinForms controls and ADO.NET data. One routine runs a single-parameter ODBC
' stored procedure and pushes each returned column into form controls through
' fnFillControlsRecursive. The rest work on an in-memory DataSet table by row position: insert and
' update read values out of controls through AsignarDatosControles, keyed by the upper-cased table
' name and "@" plus the upper-cased column name, and display routines push non-empty values into
' controls through LLenarControles. Deletion copies a row into a second DataSet before removing
' it, then rewrites a counter column in both tables so it runs 0, 1, 2 again. Search and sum
' helpers scan rows linearly, skipping rows marked Deleted, and most errors are shown in message
' boxes instead of being thrown.
Imports System.Xml
Imports System.Text


Partial Public Class ClassDataControles

    ''' <summary>
    ''' Returns True only when at least one non-empty, non-key column of the procedure's result was
    ''' handed to fnFillControlsRecursive. A failed parameter conversion, an empty result or an
    ''' error before any value is placed all give False. The connection is opened here and closed
    ''' before returning, so it is expected to arrive closed, since Open on an already open
    ''' connection throws.
    ''' </summary>
    Function DisplayDataTableSpSemiAuto(ByVal idtFormulario As Form, _
                                        ByVal idtTabla As String, _
                                        ByVal idtKeyTabla As String, _
                                        ByVal pObjValueSerc As Object, _
                                        ByVal pFieldSearchType As String, _
                                        ByVal idtStoredProc As String, _
                                        ByVal idtSqlConexion As Odbc.OdbcConnection) As Boolean


        Dim strSqlSelect As String = "" ' Almacena la consulta SELECT
        ' The trimmed key column name, used below as the name of the single command parameter.
        Dim strKeyValue As String = idtKeyTabla.Trim ' Almacena el valor de la LLave

        Dim dataTable As DataTable ' Almacena la tabla
        Dim idtrData As Odbc.OdbcDataReader ' Almacena el lector de datos

        Dim blnValorRetorno As Boolean = False ' Almacena el valor de retorno

        Dim strNombreControl As String
        Dim myColum As DataColumn ' lista de controles
        Dim objValor As Object ' Almacena el valor de la fila

        ' Comando
        Dim objCommand As New Odbc.OdbcCommand()

        ' Variables control de errores
        Dim blnDone As Boolean = False


        objCommand.CommandType = CommandType.StoredProcedure

        ' ODBC call escape with one positional placeholder: a procedure name " spGetCliente "
        ' becomes "{call spGetCliente(?)}", so exactly one argument is sent.
        strSqlSelect = "{call " & idtStoredProc.Trim & "(?)}" 'Formato Strore Procedure

        objCommand.CommandText = strSqlSelect
        objCommand.Connection = idtSqlConexion

        ' LLenando los controles
        Try
            Dim idtTypeValue As String
            ' The type name is matched after lower-casing and trimming, so "INT " selects the Int
            ' branch. A type not in the list adds no parameter and still sets blnDone, so the
            ' procedure is then called with no parameter added.
            Dim pStrTypeValue As String = pFieldSearchType.ToLower.Trim
            idtTypeValue = pStrTypeValue

            Select Case idtTypeValue

                Case "nvarchar"
                    ' ODBC binds parameters by position through the ? marker, so the parameter
                    ' name does not have to match the procedure's own parameter name.
                    objCommand.Parameters.Add(strKeyValue, Odbc.OdbcType.NVarChar).Value = CType(pObjValueSerc, String)

                Case "varchar"
                    objCommand.Parameters.Add(strKeyValue, Odbc.OdbcType.VarChar).Value = CType(pObjValueSerc, String)

                Case "text"
                    objCommand.Parameters.Add(strKeyValue, Odbc.OdbcType.Text).Value = CType(pObjValueSerc, String)

                Case "int"
                    objCommand.Parameters.Add(strKeyValue, Odbc.OdbcType.Int).Value = CType(pObjValueSerc, Integer)

                Case "bigint"
                    objCommand.Parameters.Add(strKeyValue, Odbc.OdbcType.BigInt).Value = CType(pObjValueSerc, Long)

                Case "float"
                    objCommand.Parameters.Add(strKeyValue, Odbc.OdbcType.Double).Value = CType(pObjValueSerc, Double)

                Case "bit"
                    ' A bit parameter is given an Integer value, so the search value must convert
                    ' to Integer; text such as "yes" fails CType and falls to the Catch below.
                    objCommand.Parameters.Add(strKeyValue, Odbc.OdbcType.Bit).Value = CType(pObjValueSerc, Integer)

                Case "smallint"
                    objCommand.Parameters.Add(strKeyValue, Odbc.OdbcType.SmallInt).Value = CType(pObjValueSerc, Int16)

                Case "char"
                    objCommand.Parameters.Add(strKeyValue, Odbc.OdbcType.Char).Value = CType(pObjValueSerc, String)

                Case "datetime"
                    objCommand.Parameters.Add(strKeyValue, Odbc.OdbcType.DateTime).Value = CType(pObjValueSerc, DateTime)

            End Select

            blnDone = True


        Catch ex As Exception
            ' Any conversion failure, for example "abc" sent with type "int", lands here; the
            ' procedure is then never run and the function returns False.
            blnDone = False
        End Try

        ' Mostrando los datos
        Try
            If blnDone Then
                ' Reached only when the parameter was built; the reader is walked once, forward
                ' only.
                idtSqlConexion.Open()
                idtrData = objCommand.ExecuteReader

                ' With no rows, no control is touched and the result stays False.
                If idtrData.HasRows = True Then

                    ' GetSchemaTable returns one row per result column, and its "ColumnName" field
                    ' holds that column's name, which is why the loops below read only the schema
                    ' column called columnname.
                    dataTable = idtrData.GetSchemaTable() ' Getting the table metaData

                    'Recorriendo los datos
                    While idtrData.Read()

                        ' An error on one row is shown and the While goes on to the next row. With
                        ' several result rows, each row is written to the same controls in turn.
                        Try
                            ' Obteniendo los nombres de los controles
                            For Each lvr As Object In dataTable.Rows ' lista de registros
                                For Each myColum In dataTable.Columns ' Lista de controles
                                    If myColum.ColumnName.Trim.ToLower = "columnname" Then
                                        strNombreControl = lvr(myColum).ToString.Trim


                                        ' The key column is left out, compared case-insensitively,
                                        ' so the control holding the search key is not rewritten.
                                        If strNombreControl.Trim.ToLower <> idtKeyTabla.Trim.ToLower Then
                                            ' A database NULL comes back as DBNull, whose ToString
                                            ' is empty, so null and empty-string values are both
                                            ' skipped and leave their controls as they were.
                                            If Not String.IsNullOrEmpty(idtrData(strNombreControl).ToString) Then
                                                objValor = idtrData(strNombreControl)
                                                fnFillControlsRecursive(idtFormulario, idtTabla, strNombreControl, objValor) ' Llenando Controles
                                                blnValorRetorno = True
                                            End If ' Not String.IsNullOrEmpty(idtrData(strNombreControl).ToString) Then
                                        End If ' strNombreControl.Trim.ToLower <> idtKeyTabla.Trim.ToLower Then


                                    End If ' myColum.ColumnName.Trim.ToLower = "columnname" Then
                                Next myColum
                            Next lvr
                        Catch exc As Exception
                            MessageBox.Show("Error, #401444 " & exc.Message & ". Please notify your system manager. ")

                        End Try

                    End While '   idtrData.Read()

                End If 'idtrData.HasRows = True Then

                ' cerrar la conexion
                idtSqlConexion.Close()
            Else

                blnValorRetorno = False
            End If ' If blnDone Then
        Catch exc As Exception
            ' Open or ExecuteReader failures land here; the connection is closed and the function
            ' returns whatever blnValorRetorno held, normally False.
            MessageBox.Show("Error, #401445 " & exc.Message & ". Please notify your system manager. ")
            idtSqlConexion.Close()

        End Try


        Return blnValorRetorno ' retornando la consulta

    End Function 'Function DisplayDataTableSpSemiAuto

    ''' <summary>
    ''' Walks column by column and, within each column, every row in order, handing each non-empty
    ''' value to LLenarControles under that column name. With several rows the same control receives
    ''' each row's value in turn. A missing table name raises an error that is only shown in a
    ''' message box.
    ''' </summary>
    Sub DesplegarDatosDataset(ByVal ddformulario As Form, ByVal ddStrTabla As String, ByVal ddSDataSet As DataSet)
        ' Recorelos todos los renglones 

        Dim ListaControles(100) As String '  Definicion de variables
        Dim ListaCampoIndice(100) As String ' Almacena el indice de CAmpos

        Dim ddfullDataSet As New DataSet ' Almacena el dataset de captura
        Dim s As String ' Almacena las lista de control
        Dim objValor As Object ' Almacena el valor del campo
        Dim myRow As System.Data.DataRow
        Dim myColumn As System.Data.DataColumn

        Try
            ' Seleccionando datos
            For Each myColumn In ddSDataSet.Tables(ddStrTabla).Columns
                s = myColumn.ToString
                For Each myRow In ddSDataSet.Tables(ddStrTabla).Rows

                    ' Values that print as empty, including DBNull, are not sent, so their
                    ' controls keep what they had.
                    If Not String.IsNullOrEmpty(myRow(myColumn.ToString).ToString) Then
                        objValor = myRow(myColumn.ToString) ' valores de la fila 
                        LLenarControles(ddformulario, ddStrTabla, s, objValor) ' Llenando los controles
                    End If ' sino myRow(myColumn.ToString) is Nothing Then

                Next myRow
            Next myColumn
        Catch exce As Exception
            MessageBox.Show(exce.Message)
        End Try
    End Sub 'Sub DesplegarDatosDataset(ByVal ddformulario As Form, ByVal ddStrTabla As String, ByVal ddSDataSet As DataSet ) 


    ' Definiendo la Rutina del DesplegarDatosTabla

    Sub LimpiarTablaControles(ByVal ddformulario As Form, _
                                                ByVal ddStrTabla As String, _
                                                ByVal ddStrDataSet As DataSet)

        ' Nombre del campo

        Dim dsttr As String
        Dim ddsttr As System.Data.DataColumn
        Try
            ' Seleccionando datos
            For Each ddsttr In ddStrDataSet.Tables(ddStrTabla).Columns
                ' Only the table's columns are used, not its rows: each column name goes to
                ' LimpiarControlesCampo, so this clears the controls tied to the table's fields
                ' even when the table holds no data.
                dsttr = ddsttr.ToString ' Leyendo el control 

                LimpiarControlesCampo(ddformulario, ddStrTabla, dsttr) ' Limpiando el control

            Next
        Catch ey As Exception
            MessageBox.Show(ey.Message)
        End Try
    End Sub 'Sub LimpiarTablaControles(ByVal ddformulario As Form, 

    Function CreateXmlFileFromDataset(ByVal cfddsDataSet As DataSet, ByVal cfdOutputFileName As String) As Object

        Dim xmlToReaderer = New Xml.XmlTextReader(cfddsDataSet.GetXml)
        Dim xmlToWriterer = New Xml.XmlTextWriter(cfdOutputFileName, Encoding.UTF8)
        xmlToWriterer.Close()
        Dim objValorResultado As Object = Nothing

        Return objValorResultado

    End Function ' Function CreateXmlFileFromDataset(ByVal cfddsDataSet As DataSet, ByVal cfdOutputFileName As String) As Object

    Sub InsertarDatosRecordSet(ByVal idrFormulario As Form, _
                               ByVal idrTabla As String, _
                                ByVal idrStrIndiceTabla As String, _
                                ByVal idrdsDataSet As DataSet, _
                                ByVal idrDv As DataView, _
                                ByVal dgrdGrid As System.Windows.Forms.DataGrid, _
                                ByVal idrSetearGrid As Boolean)

        Dim idrMyDtRow As DataRow ' Almacena la lista de controles
        Dim idrMyDtRowColumn As DataColumn ' Almacena el DataRow
        Dim idrStrNombreCampo As String = ""  ' Almacena el nombre del campo
        Dim mtoitbis As String = ""

        Try
            ' NewRow gives a detached row with the table's schema and default values; it joins the
            ' table only at Rows.Add, after every column has been tried.
            idrMyDtRow = idrdsDataSet.Tables(idrTabla).NewRow
            For Each idrMyDtRowColumn In idrdsDataSet.Tables(idrTabla).Columns
                Try
                    idrStrNombreCampo = idrMyDtRowColumn.ToString.Trim

                    ' Controls are looked up by the upper-cased table and "@" plus the upper-cased
                    ' column, so column "Precio" of table "ventas" asks for ("VENTAS", "@PRECIO").
                    ' Nothing means no control holds the field and the column keeps its default;
                    ' any value returned is trimmed before it is stored.
                    If AsignarDatosControles(idrFormulario, idrTabla.Trim.ToUpper, "@" & idrStrNombreCampo.Trim.ToUpper) IsNot Nothing Then
                        mtoitbis = Trim(AsignarDatosControles(idrFormulario, idrTabla.Trim.ToUpper, "@" & idrStrNombreCampo.Trim.ToUpper))
                        idrMyDtRow(idrStrNombreCampo) = Trim(AsignarDatosControles(idrFormulario, idrTabla.Trim.ToUpper, "@" & idrStrNombreCampo.Trim.ToUpper))
                    End If
                Catch exc As Exception
                    ' A column that rejects its value, such as text into a numeric column, is
                    ' reported with the field name and the text last read (mtoitbis), and the loop
                    ' continues, so the row is still added without that value.
                    MessageBox.Show(exc.Message & " Error creando los parametros " & idrStrNombreCampo & " " & m_lvStrNombreControlErrorCtrl & " " & mtoitbis)

                End Try

            Next idrMyDtRowColumn

            ' If adding breaks a table constraint, the outer Catch shows the field last processed
            ' and the row is not added.
            idrdsDataSet.Tables(idrTabla).Rows.Add(idrMyDtRow)

            ' Grabando Datos

            If idrSetearGrid Then
                ' Rebinding the grid to the whole DataSet makes it show the new row; this is
                ' skipped when the caller passes False.
                dgrdGrid.DataSource = idrdsDataSet ' Almacena las filas
                dgrdGrid.Refresh()
            End If

        Catch exc As Exception
            MsgBox(idrStrNombreCampo.Trim.ToUpper & idrTabla)
            MessageBox.Show("Error Insertando datos en el Dataset. " & "Legenda : " & exc.Message & " Errores ")


        End Try

    End Sub ' Sub InsertarDatosRecordSet

    Sub ActualizarDatosRecordSet(ByVal idrFormulario As Form, _
                                 ByVal idrTabla As String, _
                                ByVal idrStrIndiceTabla As String, _
                                ByVal idrStrNumeroRenglon As Integer, _
                                ByVal idrKeyTabla As String, _
                                ByVal idrdsDataSet As DataSet, _
                                ByVal idrDv As DataView, _
                                ByVal dgrdGrid As System.Windows.Forms.DataGrid, _
                                ByVal idrSetearGrid As Boolean)

        Dim idrMyDtRow As DataRow ' Almacena la lista de controles
        Dim idrMyDtRowColumn As DataColumn ' Almacena el DataRow
        Dim idrStrNombreCampo As String = ""  ' Almacena el nombre del campo
        Dim caracter As Char
        ' Holds up to 101 key column names that must not be overwritten from the controls; unused
        ' slots stay Nothing and never match a column name.
        Dim arrKeysRemover(100) As String
        Dim cIndex As Integer = 0
        Dim cWord As String = ""

        cIndex = 0 ' Inicializando el contador
        ' Salvando el indice 
        If Right(idrKeyTabla.Trim, 1) = "," Then ' existe la posibilidad de que contenga varios a actualizar
            ' A trailing comma marks a list: "id,linea," is split at each comma into "id" and
            ' "linea", and each piece is passed through AsignarKeyTabla. Pieces are not trimmed,
            ' so "id, linea," yields " linea". Without a trailing comma the whole string is taken
            ' as one key.
            For Each caracter In idrKeyTabla.Trim
                If caracter.ToString = "," Then
                    arrKeysRemover(cIndex) = AsignarKeyTabla(idrFormulario, cWord)
                    cIndex = cIndex + 1
                    cWord = ""
                Else
                    cWord = cWord & caracter
                End If 'If caracter.ToString = "," Then
            Next caracter

        Else
            arrKeysRemover(cIndex) = AsignarKeyTabla(idrFormulario, idrKeyTabla)


        End If ' Right(idrKeyTabla.Trim, 1) = "," Then

        ' Actualizando la tabla
        Try
            ' The row is chosen by position, not by key; an index out of range goes to the outer
            ' Catch and nothing is changed.
            idrMyDtRow = idrdsDataSet.Tables(idrTabla).Rows(idrStrNumeroRenglon)

            For Each idrMyDtRowColumn In idrdsDataSet.Tables(idrTabla).Columns
                Try
                    idrStrNombreCampo = idrMyDtRowColumn.ToString
                    ' Array.IndexOf compares exact strings, so a key name only protects a column
                    ' when it matches that column's name in spelling and case.
                    If Array.IndexOf(arrKeysRemover, idrStrNombreCampo) = -1 Then
                        If AsignarDatosControles(idrFormulario, idrTabla.Trim.ToUpper, "@" & idrStrNombreCampo.Trim.ToUpper) IsNot Nothing Then
                            ' Unlike the insert path, values are stored here without trimming.
                            idrMyDtRow(idrStrNombreCampo) = AsignarDatosControles(idrFormulario, idrTabla.Trim.ToUpper, "@" & idrStrNombreCampo.Trim.ToUpper)
                        End If ' AsignarDatosControles(...) IsNot Nothing Then
                    End If ' Array.IndexOf(arrKeysRemover, idrStrNombreCampo) = -1 Then
                Catch exc As Exception
                    MessageBox.Show(exc.Message & " Error creando los parametros " & idrStrNombreCampo)
                End Try

            Next idrMyDtRowColumn


            ' Grabando Datos

            If idrSetearGrid Then
                dgrdGrid.DataSource = idrdsDataSet ' Almacena las filas
                dgrdGrid.Refresh()
            End If

        Catch ex2 As Exception
            MessageBox.Show(ex2.Message & " Errores ")
        End Try

    End Sub

    ''' <summary>
    ''' Fills controls from the one row at the given position. Null or empty values are not sent, so
    ''' controls left over from a previous record keep their contents unless they are cleared first,
    ''' for example with LimpiarTablaControles.
    ''' </summary>
    Sub DesplegarDatosRecordSet(ByVal idrFormulario As Form, _
                                ByVal idrTabla As String, _
                                ByVal idrStrNumeroRenglon As Integer, _
                                ByVal idrdsDataSet As DataSet)

        Dim idrMyDtRow As DataRow ' Almacena la lista de controles
        Dim idrMyDtRowColumn As DataColumn ' Almacena el DataRow
        Dim idrStrNombreCampo As String  ' Almacena el nombre del campo
        Dim idrValor As Object ' Almacena los valores
        ' Definiendo la Rutina de llenar los controles

        Try
            idrMyDtRow = idrdsDataSet.Tables(idrTabla).Rows(idrStrNumeroRenglon)

            For Each idrMyDtRowColumn In idrdsDataSet.Tables(idrTabla).Columns
                idrStrNombreCampo = idrMyDtRowColumn.ToString
                If Not String.IsNullOrEmpty(idrMyDtRow(idrMyDtRowColumn.ToString).ToString) Then
                    idrValor = idrMyDtRow(idrMyDtRowColumn.ToString)
                    LLenarControles(idrFormulario, idrTabla, idrStrNombreCampo, idrValor)
                End If
            Next idrMyDtRowColumn

        Catch exc As Exception
            MessageBox.Show(exc.Message & " Errores ")
        End Try

    End Sub ' DesplegarDatosRecordSet


    Sub DesplegarDatosRecordSetTodos(ByVal idrFormulario As Form, _
                                ByVal idrTabla As String, _
                                ByVal idrStrNumeroRenglon As Integer, _
                                ByVal idrdsDataSet As DataSet)

        Dim idrMyDtRow As DataRow ' Almacena la lista de controles
        Dim idrMyDtRowColumn As DataColumn ' Almacena el DataRow
        Dim idrStrNombreCampo As String  ' Almacena el nombre del campo
        Dim idrValor As Object ' Almacena los valores
        ' Definiendo la Rutina de llenar los controles

        Try
            ' The row read here is replaced by the inner loop variable, so every row of the table
            ' is sent, column by column, whatever position is passed. A position out of range
            ' still raises an error before the loop and is only shown in a message box.
            idrMyDtRow = idrdsDataSet.Tables(idrTabla).Rows(idrStrNumeroRenglon)
            For Each idrMyDtRowColumn In idrdsDataSet.Tables(idrTabla).Columns
                idrStrNombreCampo = idrMyDtRowColumn.ToString
                For Each idrMyDtRow In idrdsDataSet.Tables(idrTabla).Rows
                    If Not String.IsNullOrEmpty(idrMyDtRow(idrMyDtRowColumn.ToString).ToString) Then
                        idrValor = idrMyDtRow(idrMyDtRowColumn.ToString)
                        LLenarControles(idrFormulario, _
                                        idrTabla, _
                                        idrStrNombreCampo, _
                                        idrValor)
                    End If
                Next
            Next idrMyDtRowColumn
        Catch exc As Exception
            MessageBox.Show(exc.Message & " Errores ")
        End Try

    End Sub ' DesplegarDatosRecordSetTodos

    ''' <summary>
    ''' Removes the row at the given position from the working table after copying it into
    ''' idrdsDataSetBorrados, then renumbers the counter column idrNombreCampo of the remaining rows
    ''' in position order. Example: with rows numbered 0 to 3, deleting position 1 makes the old
    ''' rows 2 and 3 become 1 and 2.
    ''' </summary>
    Sub EliminarDatosRecordSet(ByVal idrNombreCampo As String, _
                                ByVal idrTabla As String, _
                                ByVal idrStrNumeroRenglon As Integer, _
                                ByVal idrdsDataSet As DataSet, _
                                ByVal idrdsDataSetBorrados As DataSet, _
                                ByVal dgrdGrid As System.Windows.Forms.DataGrid, _
                                ByVal idrSetearGrid As Boolean, _
                                ByVal idrvarTipoActualizacion As Integer, _
                                ByVal idrdaDataAdapter As SqlClient.SqlDataAdapter, _
                                ByVal idtSqlConexion As SqlClient.SqlConnection)

        ' Rutina de eliminacion del Dataset
        Dim idrMyDtRow As DataRow ' Almacena la lista de controles
        Dim dtTable As New DataTable

        ' The copy into the deleted-rows set is made first, while the row still belongs to the
        ' working table, and only then is the row removed.
        Try
            ' Borrando y Actualizando Tablas de Interfaz
            idrMyDtRow = idrdsDataSet.Tables(idrTabla).Rows(idrStrNumeroRenglon) ' seleccionando

            ' Agregando Rows Eliminadas al Ds de eliminados
            AgregarDataRows(idrNombreCampo, idrMyDtRow, idrTabla, idrdsDataSetBorrados)

            ' Quitando  los Rows eliminados
            idrdsDataSet.Tables(idrTabla).Rows.Remove(idrMyDtRow)
            ' Actualizando los Indices
            Dim intIndice As Integer = 0
            Dim intCounter As Integer = 0
            ' Cambiando el indice del ds
            For intIndice = 0 To idrdsDataSet.Tables(idrTabla).Rows.Count - 1
                idrMyDtRow = idrdsDataSet.Tables(idrTabla).Rows(intIndice)
                ' Rows.Remove takes the row out entirely, but rows marked Deleted by other code
                ' stay in the collection and throw when written, so they are skipped and get no
                ' number.
                If idrMyDtRow.RowState <> DataRowState.Deleted Then
                    idrMyDtRow(idrNombreCampo.Trim) = intCounter
                    intCounter = intCounter + 1
                End If 'If idrMyDtRow.RowState <> DataRowState.Deleted Then
            Next intIndice

            If idrSetearGrid Then
                dgrdGrid.DataSource = idrdsDataSet ' Almacena las filas
                dgrdGrid.Refresh()
            End If

        Catch exc As Exception
            MessageBox.Show(exc.Message & " Errores ")
        End Try

    End Sub ' EliminarDatosRecordSet

    ''' <summary>
    ''' ImportRow copies the row, with its values and row state, into the same-named table of the
    ''' target set. Every row there is then renumbered from 0 to n-1, so with two rows already
    ''' present the new one gets 2.
    ''' </summary>
    Sub AgregarDataRows(ByVal idrNombreCampo As String, _
                        ByVal idrdataRow As DataRow, _
                        ByVal idrTabla As String, _
                        ByVal idrdsDataSet As DataSet)


        ' Agregando Rows Eliminadas al Ds de eliminados
        Try
            ' Agregar Data Row seleccionado
            idrdsDataSet.Tables(idrTabla).ImportRow(idrdataRow)


            ' Actualizando los Indices
            Dim intIndice As Integer = 0
            Dim intCounter As Integer = 0
            ' Cambiando el indice del ds
            For intIndice = 0 To idrdsDataSet.Tables(idrTabla).Rows.Count - 1
                idrdsDataSet.Tables(idrTabla).Rows(intIndice)(idrNombreCampo.Trim) = intCounter
                intCounter = intCounter + 1
            Next intIndice

        Catch exc As Exception
            MessageBox.Show(exc.Message & " Errores ")
        End Try

    End Sub ' AgregarDataRows

    ''' <summary>
    ''' Linear scan that returns True at the first live row whose trimmed field text equals the
    ''' trimmed argument. Deleted rows are skipped because reading their values throws. On any error
    ''' the message is shown and False is returned.
    ''' </summary>
    Function BuscarRegistroDataSet(ByVal idrNombreCampo As String, _
                                    ByVal idrArgumentoBusqueda As String, _
                                    ByVal idrTabla As String, _
                                    ByVal idrdsDataSet As DataSet) As Boolean

        Dim idrValorRetornoFuncion As Boolean  ' Almacena el valor de retorno de la funcion
        Dim exist As Boolean = False
        ' Buscando el Data Row
        Dim idrdtTable As New DataTable
        Dim idrMyDtRow As DataRow ' Almacena la lista de controles
        Try
            For Each idrMyDtRow In idrdsDataSet.Tables(idrTabla).Rows
                If idrMyDtRow.RowState <> DataRowState.Deleted Then
                    If Trim(idrMyDtRow(idrNombreCampo.Trim)) = idrArgumentoBusqueda.Trim Then
                        exist = True
                        Exit For
                    End If
                End If ' If idrMyDtRow.RowState <> DataRowState.Deleted Then
            Next idrMyDtRow ' For Each idrMyDtRow in idrdsDataSet.Tables(idrTabla).Rows
            idrValorRetornoFuncion = exist


        Catch exc As Exception
            MessageBox.Show(exc.Message & " Errores ")
        End Try

        Return idrValorRetornoFuncion

    End Function 'BuscarRegistroDataSet

    ''' <summary>
    ''' Each field is searched on its own, so True means some row matches the first value and some
    ''' row, possibly a different one, matches the second. Both must be found for True; an error
    ''' gives False.
    ''' </summary>
    Function BuscarRegistroDataSet2Campos(ByVal idrNombreCampo As String, _
                                    ByVal idrNombre2doCampo As String, _
                                        ByVal idrArgumentoBusqueda As String, _
                                        ByVal idrArgumentoBusqueda2 As String, _
                                        ByVal idrTabla As String, _
                                        ByVal idrdsDataSet As DataSet) As Boolean


        Dim idrValorRetornoFuncion As Boolean  ' Almacena el valor de retorno de la funcion
        Dim exist1 As Boolean = False
        Dim exist2 As Boolean = False
        Dim existR As Boolean = False


        ' Buscando el Data Row
        Dim idrdtTable As New DataTable
        Dim myRow As DataRow

        Try

            For Each myRow In idrdsDataSet.Tables(idrTabla).Rows

                If myRow.RowState <> DataRowState.Deleted AndAlso Trim(myRow(idrNombreCampo.Trim)) = idrArgumentoBusqueda.Trim Then
                    exist1 = True
                    Exit For
                End If

            Next myRow ' For Each myRow In idrdsDataSet.Tables(idrTabla).Rows

            ' busqueda del segundo campo 

            For Each myRow In idrdsDataSet.Tables(idrTabla).Rows

                If myRow.RowState <> DataRowState.Deleted AndAlso Trim(myRow(idrNombre2doCampo.Trim)) = idrArgumentoBusqueda2.Trim Then
                    exist2 = True
                    Exit For
                End If

            Next myRow ' For Each myRow In idrdsDataSet.Tables(idrTabla).Rows

            If exist1 And exist2 Then
                existR = True
            End If ' If exist1 And exist2 Then

            idrValorRetornoFuncion = existR


        Catch exc As Exception
            MessageBox.Show(exc.Message & " Errores ")
        End Try

        Return idrValorRetornoFuncion

    End Function 'BuscarRegistroDataSet2Campos

    ''' <summary>
    ''' Returns the idrNombreCampo value of the first live row whose idrCampoIndice text equals
    ''' idrParametroCampo, with both trimmed. Gives Nothing when no row matches or an error occurs,
    ''' and can give DBNull when the found field is null.
    ''' </summary>
    Function BuscarValorUnCampoDs(ByVal idrCampoIndice As String, _
                                    ByVal idrParametroCampo As String, _
                                    ByVal idrNombreCampo As String, _
                                    ByVal idrTabla As String, _
                                    ByVal idrdsDataSet As DataSet) As Object

        Dim idrValorRetornoFuncion As Object = Nothing  ' Almacena el valor de retorno de la funcion

        ' Buscando el Data Row
        Dim idrMyDtRow As DataRow ' Almacena la lista de controles

        Try
            For Each idrMyDtRow In idrdsDataSet.Tables(idrTabla).Rows
                If idrMyDtRow.RowState <> DataRowState.Deleted AndAlso Trim(idrMyDtRow(idrCampoIndice.Trim)) = idrParametroCampo.Trim Then
                    idrValorRetornoFuncion = idrMyDtRow(idrNombreCampo.Trim)
                    Exit For
                End If
            Next idrMyDtRow
        Catch exc As Exception
            MessageBox.Show(exc.Message & " Errores ")
        End Try

        Return idrValorRetornoFuncion

    End Function 'BuscarValorUnCampoDs

    ''' <summary>
    ''' Adds up the column over live rows as a Double. Values that IsNumeric rejects, including
    ''' DBNull and text such as "abc", are ignored, while numeric text such as "3" is added. Values
    ''' 10, "abc" and 2.5 give 12.5; an empty table gives 0; an error gives Nothing.
    ''' </summary>
    Function SumarValorUnCampoDs(ByVal idrNombreCampo As String, _
                                    ByVal idrTabla As String, _
                                    ByVal idrdsDataSet As DataSet) As Object


        Dim idrValorRetornoFuncion As Object = Nothing  ' Almacena el valor de retorno de la funcion
        ' Buscando el Data Row
        Dim myRow As DataRow
        Dim idrValorCampo As Double = 0
        Try
            For Each myRow In idrdsDataSet.Tables(idrTabla).Rows
                If myRow.RowState <> DataRowState.Deleted Then
                    If IsNumeric(myRow(idrNombreCampo.Trim)) Then
                        idrValorCampo = idrValorCampo + myRow(idrNombreCampo.Trim)
                    End If
                End If
            Next myRow
            idrValorRetornoFuncion = idrValorCampo
        Catch exc As Exception
            MessageBox.Show(exc.Message & " Errores ")
        End Try

        Return idrValorRetornoFuncion

    End Function 'SumarValorUnCampoDs

    ''' <summary>
    ''' Writes the same trimmed content into the field of every row, so ("Estado", "A") sets Estado
    ''' to "A" in all rows, and then optionally rebinds the grid so it shows the change.
    ''' </summary>
    Sub RenumerarDatosRecordSet(ByVal idrNombreCampo As String, ByVal idrContenidoCampo As String, ByVal idrTabla As String, ByVal idrdsDataSet As DataSet, ByVal dgrdGrid As System.Windows.Forms.DataGrid, ByVal idrSetearGrid As Boolean)


        ' Renumerando
        Dim intIndice As Integer = 0

        ' Actualizando la tabla
        Try
            ' Cambiando el indice del ds
            For intIndice = 0 To idrdsDataSet.Tables(idrTabla).Rows.Count - 1
                idrdsDataSet.Tables(idrTabla).Rows(intIndice)(idrNombreCampo.Trim) = idrContenidoCampo.Trim
            Next intIndice
            ' Grabando Datos

            If idrSetearGrid Then
                dgrdGrid.DataSource = idrdsDataSet ' Almacena las filas
                dgrdGrid.Refresh()
            End If


        Catch exc As Exception
            MessageBox.Show(exc.Message & " Errores ")
        End Try

    End Sub
End Class
