' Writes label-printer ticket files and a fixed-width product master file, and fills Windows Forms
' screens from database rows. The two file writers each build a file name from a random number,
' append text lines through a StreamWriter and close it, and both return an empty string.
' AgregarTabPages turns each row of a table into a tab page holding a read-only DataGrid.
' DesplegarDatos and the two DisplayLabelDataTable functions build a parameterized SELECT, fill a
' DataSet, then pass each non-empty value with its column or control name to a form-filling
' routine. Each query method calls Open and Close itself, so the connection it uses must be closed
' on entry; when the open or the fill fails it closes the connection and shows the error in a
' message box instead of throwing.
Imports System.Data.SqlClient
Imports System.Data.SqlTypes
Imports System.Web.Mail
Imports System.Math
Imports System.Net.Mail
Imports System.IO
Imports System.Windows
Imports System.Data.Odbc


Partial Public Class ClassDataControles


    ''' <summary>
    ''' Writes one label job as a text file of printer command lines: setup lines, six field
    ''' definitions, then the field contents, the label count and a terminator. The function result
    ''' is never reassigned, so callers get an empty string; the file is the real output.
    ''' </summary>
    Public Function GeneraCodigoBarraTickPequeno(ByVal gcbItem As String, ByVal gcbDescripcion As String, ByVal gcbCodigoBarra As String, ByVal gcbPrecio As String, ByVal gcbCantidad As String, ByVal gcbTotal As String, ByVal gcbCodigoEmpleado As String, ByVal gcbCodigoDepto As String) As String
        GeneraCodigoBarraTickPequeno = ""
        Dim gcbRandom As New System.Random
        Dim gcbSw As System.IO.StreamWriter
        Dim gcbPrimeraVez As Boolean = False
        Dim gcbNumero As Double = 0
        Dim gcbArchivoEscribir As String = ""
        Dim gcbCantidadEtiquetas As Int64 = 0
        ' Val reads only the leading number, so "12 und" gives 12 and text with no leading digits
        ' gives 0, which is then written as the label count.
        gcbCantidadEtiquetas = Val(gcbCantidad)
        'pasar lo datos al archivo de texto
        If Dir("c:\7422.CEN") <> "" Then
            gcbPrimeraVez = True
            'escribir la primera vez
        Else
            'escribir la segunda vez que no se utiliza la fecha de vencimiento
            gcbPrimeraVez = False
        End If
        'generar el nombre del archivo
        gcbNumero = gcbRandom.Next
        ' File name is the first 8 characters of the random number, a dot, and the first two
        ' characters of the department code. For example, 1234567890 with department "05" gives
        ' 12345678.05, and 4521 gives 4521.05.
        gcbArchivoEscribir = Left(gcbNumero.ToString.Trim, 8) & "." & Left(gcbCodigoDepto.Trim, 2)
        gcbArchivoEscribir = "F:\MOSTRAD\IMPTICKE\" & gcbArchivoEscribir.Trim


        ' Opened in append mode, so if a file with the same random name already exists these lines
        ' are added to its end.
        gcbSw = New StreamWriter(gcbArchivoEscribir, True)
        'escribir la primera linea
        gcbSw.WriteLine("<STX><ESC>C<ETX>")
        'escribir la segunda linea
        gcbSw.WriteLine("<STX><ESC>P<ETX>")
        'Escribir la tercera linea
        gcbSw.WriteLine("<STX>E5;F5;<ETX>")
        If gcbPrimeraVez = False Then

            'escribir la parametripacion para una etiqueta con fecha de vencimiento
            'escribir la cuarta linea
            gcbSw.WriteLine("<STX>H0;o180,12;f3;r0;c25;h13;w13;d0,35;<ETX>")
            'escribir la quinta linea
            gcbSw.WriteLine("<STX>H1;o150,12;f3;r0;c25;h13;w13;d0,35;<ETX>")
            'escribir la sexta linea
            gcbSw.WriteLine("<STX>H2;o150,230;f3;r0;c25;h15;w13;d0,35;<ETX>")
            'escribir la septima linea
            gcbSw.WriteLine("<STX>H3;o120,230;f3;r0;c25;h13;w13;d0,35;<ETX>")
            'escribir la octava linea
            gcbSw.WriteLine("<STX>H4;o100,15;f3;r0;c25;h33;w28;d0,35;<ETX>")
            'escribir la novena linea
            gcbSw.WriteLine("<STX>H5;o30,12;f3;r0;c25;h15;w15;d0,35;<ETX>")
        Else


            'escribir la parametripacion para una etiqueta con fecha de vencimiento
            'escribir la cuarta linea
            gcbSw.WriteLine("<STX>H0;o180,12;f3;r0;c25;h13;w13;d0,35;<ETX>")
            'escribir la quinta linea
            gcbSw.WriteLine("<STX>H1;o150,12;f3;r0;c25;h13;w13;d0,35;<ETX>")
            'escribir la sexta linea
            gcbSw.WriteLine("<STX>H2;o150,230;f3;r0;c25;h15;w13;d0,35;<ETX>")
            'escribir la septima linea
            gcbSw.WriteLine("<STX>H3;o120,230;f3;r0;c25;h13;w13;d0,35;<ETX>")
            'escribir la octava linea
            gcbSw.WriteLine("<STX>H4;o100,15;f3;r0;c25;h33;w28;d0,35;<ETX>")
            'escribir la novena linea
            gcbSw.WriteLine("<STX>H5;o30,12;f3;r0;c25;h15;w15;d0,35;<ETX>")
        End If

        gcbSw.WriteLine("<STX>R;<ETX>")
        gcbSw.WriteLine("<STX><ESC>E5<CAN><ETX>")

        'escribir la linea que contiene la descrpcion del Item
        gcbSw.WriteLine("<STX>" & Mid(gcbDescripcion.Trim, 1, 24) & "<CR><ETX>")

        'escribir la segunda linea de la descripcion
        gcbSw.WriteLine("<STX>" & Mid(gcbDescripcion.Trim, 25, 15) & "<CR><ETX>")

        'escribir la linea de los codigos
        gcbSw.WriteLine("<STX>Cod:" & gcbItem.Trim & "<CR><ETX>")
        'escribir el codigo del empleado
        gcbSw.WriteLine("<STX>Emp:" & gcbCodigoEmpleado.Trim & "<CR><ETX>")
        'escribir el precio
        gcbSw.WriteLine("<STX>" & "$" & gcbPrecio.Trim & "<CR><ETX>")
        ' gcbTotal is a String compared with a number, so VB converts it. "1" writes the
        ' tax-included line, "0" writes an empty field, any other number writes neither line, and
        ' non-numeric text throws before the count and terminator lines are written.
        If gcbTotal = 1 Then
            'escribir el ITBIS IncludeD
            gcbSw.WriteLine("<STX>" & "ITBIS INCLUIDO" & "<CR><ETX>")
        ElseIf gcbTotal = 0 Then
            ' An empty field line keeps case 0 at the same number of lines as case 1.
            gcbSw.WriteLine("<STX>" & "<CR><ETX>")
        End If

        'escribir la linea de la cantidad de etiquetas
        gcbSw.WriteLine("<STX><US>" & gcbCantidadEtiquetas.ToString.Trim & "<ETX>")

        gcbSw.WriteLine("<STX><ETB><ETX>")


        gcbSw.Flush()
        ' Closing releases the file, so the complete job can be read from the folder.
        gcbSw.Close()

    End Function
    ''' <summary>
    ''' For each row of table "A" in dsMaestro whose CODIGO is 5 characters, writes one fixed-width
    ''' record to a new .seq file, then shows its path. The table must exist and carry every column
    ''' read below; otherwise the exception reaches the caller. Only dsMaestro is read; the other
    ''' parameters do not affect the output.
    ''' </summary>
    Public Function GeneraMaestroProductos(ByVal gcbItem As String, ByVal gcbDescripcion As String, ByVal gcbCodigoBarra As String, ByVal gcbPrecio As String, ByVal gcbCantidad As String, ByVal gcbTotal As String, ByVal gcbCodigoEmpleado As String, ByVal gcbCodigoDepto As String, ByVal dsMaestro As DataSet) As String

        GeneraMaestroProductos = ""
        Dim cStrCostoPromedio As String = ""
        Dim cStrCostoActual As String = ""
        Dim cStrContado As String = ""
        ' Stays a single space for every row, so the promotion-type column is always one blank
        ' character wide.
        Dim cStrTipoPromocion As String = " "
        Dim cStrPromocionadoSegunFecha As String = ""
        Dim cStrPrecioEspecial As String = ""
        Dim cStrFechaDesde As String = ""
        Dim cStrFechaHasta As String = ""
        ' Eight blanks each for the sale and purchase date columns, written unchanged on every
        ' record.
        Dim cStrBlancoFechaVenta As String = Space(8)
        Dim cStrBlancoFechaCompra As String = Space(8)
        Dim cdtmFechaDesde As Date
        Dim cdtmFechaHasta As Date
        Dim gcbRandom As New System.Random
        Dim gcbSw As System.IO.StreamWriter
        Dim gcbNumero As Double = 0
        Dim gcbArchivoEscribir As String = ""
        Dim gcbCantidadEtiquetas As Int64 = 0
        Dim dsRow As DataRow
        Dim cStrDescripcionProducto1 As String = ""
        Dim cStrDescripcionProducto2 As String = ""
        Dim cStrBlancoImpuestoProducto As String = ""
        gcbCantidadEtiquetas = Val(gcbCantidad)
        'pasar lo datos al archivo de texto


        'generar el nombre del archivo
        gcbNumero = gcbRandom.Next
        gcbArchivoEscribir = Left(gcbNumero.ToString.Trim, 8) & ".seq"
        gcbArchivoEscribir = "F:\ASCJRD\" & gcbArchivoEscribir.Trim


        gcbSw = New StreamWriter(gcbArchivoEscribir, True)

        ' Read each column value.
        For Each dsRow In dsMaestro.Tables("A").Rows

            'momentaneo
            cStrCostoPromedio = dsRow.Item("CostoPromedio").ToString.Trim
            'momentaneo
            cStrCostoActual = dsRow.Item("CostoActual").ToString.Trim
            'momentaneo
            cStrContado = dsRow.Item("contado").ToString.Trim
            'momentaneo
            cStrPrecioEspecial = dsRow.Item("PrecioEspecial").ToString.Trim
            ' Both descriptions are capped at 40 characters, so the Space(40 - length) padding
            ' below never gets a negative count.
            cStrDescripcionProducto1 = Left(dsRow.Item("DESCRIPCION").ToString.Trim, 40)
            cStrDescripcionProducto2 = Left(dsRow.Item("DESCRIPCION2").ToString.Trim, 40)
            ' ToString of a DBNull gives an empty string, so a row missing either date takes the
            ' no-promotion branch. The And evaluates both sides.
            If Not String.IsNullOrEmpty(dsRow.Item("fechadesde").ToString.Trim) And Not String.IsNullOrEmpty(dsRow.Item("fechahasta").ToString.Trim) Then
                ' Converting to a short date string and back to a Date drops the time of day, so
                ' only calendar days take part in the comparison below.
                Dim cdtmFechaD As Date = DateTime.Parse(dsRow.Item("fechadesde")).ToShortDateString
                cdtmFechaHasta = DateTime.Parse(dsRow.Item("fechahasta")).ToShortDateString
                ' The "yyyy/MM/dd" strings compare in date order. The promotion flag is set only
                ' when the start date is today or earlier and the end date is today or later;
                ' otherwise all promotion fields are blank.
                If Format(cdtmFechaD, "yyyy/MM/dd") <= Format(Now.Date, "yyyy/MM/dd") And _
                     Format(cdtmFechaHasta, "yyyy/MM/dd") >= Format(Now.Date, "yyyy/MM/dd") Then

                    'tiene producto promocionado en este tiempo

                    cStrPromocionadoSegunFecha = "S"
                    ' Each branch assigns the promotion flag, the tax flags and both dates, so
                    ' nothing carries over from the previous row.
                    cStrFechaDesde = dsRow.Item("fechadesde")

                    cStrFechaHasta = dsRow.Item("fechahasta")

                    ' Rearranges text in dd/MM/yyyy form into yyyyMMdd: the last 4 characters give
                    ' the year, characters 4 and 5 the month, and the first 2 the day. This gives
                    ' the 8-character date column.
                    cStrFechaDesde = Right(cStrFechaDesde.Trim, 4) + Mid(cStrFechaDesde.Trim, 4, 2) + Left(cStrFechaDesde.Trim, 2)
                    cStrFechaHasta = Right(cStrFechaHasta.Trim, 4) + Mid(cStrFechaHasta.Trim, 4, 2) + Left(cStrFechaHasta.Trim, 2)


                    ' Seven flag characters when the promotion is active, seven blanks otherwise,
                    ' so the tax-flag column is always 7 wide.
                    cStrBlancoImpuestoProducto = "SSSSSSS"


                Else
                    'No tiene producto promocionado segun la fecha

                    cStrPromocionadoSegunFecha = " "

                    cStrBlancoImpuestoProducto = Space(7)

                    cStrFechaDesde = Space(8)

                    cStrFechaHasta = Space(8)

                End If
            Else
                'momentaneo
                cStrPromocionadoSegunFecha = " "
                'momentaneo
                cStrBlancoImpuestoProducto = Space(7)
                'momentaneo
                cStrFechaDesde = Space(8)
                'momentaneo
                cStrFechaHasta = Space(8)


            End If
            ' Rows whose trimmed code is not exactly 5 characters are skipped without notice.
            If Len(dsRow.Item("CODIGO").ToString.Trim) = 5 Then
                'escribir la linea del producto
                gcbSw.WriteLine(dsRow.Item("CODIGO").ToString.Trim & Space(10) & dsRow.Item("CODIGO").ToString.Trim & Space(10) & cStrDescripcionProducto1 & Space(40 - Len(cStrDescripcionProducto1.Trim)) & cStrDescripcionProducto2 & Space(40 - Len(cStrDescripcionProducto2.Trim)) & Space(15 - Len(cStrCostoPromedio.Trim)) & cStrCostoPromedio & Space(15 - Len(cStrCostoActual.Trim)) & cStrCostoActual & Space(15 - Len(cStrContado.Trim)) & cStrContado & Space(15 - Len(cStrContado.Trim)) & cStrContado & Space(15 - Len(cStrContado.Trim)) & cStrContado & cStrPromocionadoSegunFecha & cStrTipoPromocion & Space(15 - Len(cStrPrecioEspecial.Trim)) & cStrPrecioEspecial & cStrFechaDesde & cStrFechaHasta & cStrBlancoFechaVenta & cStrBlancoFechaCompra & cStrBlancoImpuestoProducto)

            End If
        Next


        gcbSw.Flush()
        gcbSw.Close()
        ' The path is shown only after the writer is closed, so the file is complete when the
        ' message appears.
        MsgBox(gcbArchivoEscribir)

    End Function
    ''' <summary>
    ''' Adds one tab page with a read-only DataGrid for each row of rcSTRTabla. rcstrNombreCampo
    ''' supplies the key used in names, text and Tag, and the "Dsc" column supplies the tooltip and
    ''' caption. The result is always an empty string.
    ''' </summary>
    Public Function AgregarTabPages(ByVal atpTabControl As TabControl, ByVal rcSTRTabla As String, ByVal rcstrNombreCampo As String, ByVal rcStrConexion As SqlConnection, ByVal rcstrTipoTabControl As Int32) As String

        AgregarTabPages = ""

        Dim rcNewTabPage As TabPage
        Dim rcNewDatagrid As DataGrid
        Dim rcStrSQL As String
        Dim rcSecond As Integer
        ' The current second (0–59) becomes part of the names in case 3. For example, second 7 and
        ' key "a01" give tbp7A01 and dgrd7A01, so pages added in separate calls in different
        ' seconds get different names.
        rcSecond = Date.Now.Second
        rcStrSQL = "SELECT * FROM " & rcSTRTabla
        Dim RCDbCommand2 As New SqlCommand(rcStrSQL, rcStrConexion)

        Try
            ' Open throws if the connection is already open; the catch then closes it and shows
            ' the message.
            rcStrConexion.Open()
            Dim RCDbReader As SqlDataReader = RCDbCommand2.ExecuteReader
            While RCDbReader.Read()
                rcNewTabPage = New TabPage
                rcNewDatagrid = New DataGrid
                ' Each page is 10 pixels narrower than the tab control, and its grid takes the
                ' page width.
                rcNewTabPage.Width = atpTabControl.Width - 10
                ' Any rcstrTipoTabControl other than 1, 2 or 3 matches no case: the page and grid
                ' keep default names and no text, but they are still made read-only and added.
                Select Case rcstrTipoTabControl
                    Case 1
                        ' A key of "a01 " gives the page name tbpCantidadesA01 and the tab text
                        ' "FP A01". A DBNull key cannot be trimmed and throws into the catch.
                        rcNewTabPage.Name = "tbpCantidades" & _
                                            UCase(Trim(RCDbReader.Item(rcstrNombreCampo)))
                        rcNewTabPage.Text = "FP " & _
                                             UCase(Trim(RCDbReader.Item(rcstrNombreCampo)))
                        rcNewTabPage.ToolTipText = _
                                            UCase(Trim(RCDbReader.Item("Dsc")))
                        rcNewTabPage.BorderStyle = BorderStyle.Fixed3D
                        ' The Tag holds the upper-cased key, so a page can be matched to its row
                        ' without parsing its name.
                        rcNewTabPage.Tag = UCase(Trim(RCDbReader.Item(rcstrNombreCampo)))
                        rcNewDatagrid.Name = "dgrdCantidades" & _
                                            UCase(Trim(RCDbReader.Item(rcstrNombreCampo)))
                        rcNewDatagrid.Width = rcNewTabPage.Width
                        rcNewDatagrid.CaptionText = _
                                LCase(Trim(RCDbReader.Item("Dsc")))
                        rcNewDatagrid.ReadOnly = True

                    Case 2
                        rcNewTabPage.Name = "tbpPrecios" & _
                                            UCase(Trim(RCDbReader.Item(rcstrNombreCampo)))
                        rcNewTabPage.Text = "FP " & _
                                             UCase(Trim(RCDbReader.Item(rcstrNombreCampo)))
                        rcNewTabPage.ToolTipText = _
                        UCase(Trim(RCDbReader.Item("Dsc")))
                        rcNewTabPage.BorderStyle = BorderStyle.Fixed3D
                        rcNewTabPage.Tag = UCase(Trim(RCDbReader.Item(rcstrNombreCampo)))
                        rcNewDatagrid.Name = "dgrdPrecios" & _
                                                UCase(Trim(RCDbReader.Item(rcstrNombreCampo)))
                        rcNewDatagrid.Width = rcNewTabPage.Width
                        rcNewDatagrid.CaptionText = _
                                         LCase(Trim(RCDbReader.Item("Dsc")))
                        rcNewDatagrid.ReadOnly = True

                    Case 3
                        ' Only case 3 sets a height: 10 pixels less than the tab control, with the
                        ' grid filling the page.
                        rcNewTabPage.Height = atpTabControl.Height - 10
                        rcNewTabPage.Name = "tbp" & rcSecond & _
                                             UCase(Trim(RCDbReader.Item(rcstrNombreCampo)))
                        rcNewTabPage.Text = "FP " & _
                                            UCase(Trim(RCDbReader.Item(rcstrNombreCampo)))
                        rcNewTabPage.ToolTipText = _
                        UCase(Trim(RCDbReader.Item("Dsc")))
                        rcNewTabPage.BorderStyle = BorderStyle.Fixed3D
                        rcNewTabPage.Tag = UCase(Trim(RCDbReader.Item(rcstrNombreCampo)))
                        rcNewDatagrid.Name = "dgrd" & rcSecond & _
                                            UCase(Trim(RCDbReader.Item(rcstrNombreCampo)))
                        rcNewDatagrid.Width = rcNewTabPage.Width
                        rcNewDatagrid.Height = rcNewTabPage.Height


                        rcNewDatagrid.CaptionText = _
                        LCase(Trim(RCDbReader.Item("Dsc")))
                        rcNewDatagrid.ReadOnly = True

                End Select

                ' Set after the Select, so the grid is read-only whatever the type.
                rcNewDatagrid.ReadOnly = True
                rcNewTabPage.Controls.Add(rcNewDatagrid)
                atpTabControl.TabPages.Add(rcNewTabPage)

            End While
            RCDbReader.Close()

            rcStrConexion.Close()

        Catch exc As Exception

            ' Pages added before the failure stay in the tab control.
            rcStrConexion.Close()

            MessageBox.Show(exc.Message)


        End Try

    End Function
    ''' <summary>
    ''' Selects rows of ddStrTabla that match one or more key values, optionally filtered by loc,
    ''' and passes every non-empty cell to LLenarControles with the table and column name. A key
    ''' list ending in a comma selects multi-key mode; otherwise ddstrIndiceParametro is one column
    ''' and ddstrParametro its value.
    ''' </summary>
    Public Sub DesplegarDatos(ByVal ddformulario As Form, ByVal ddStrTabla As String, ByVal ddStrCampos As String, ByVal ddstrIndiceParametro As String, ByVal ddstrParametro As String, ByVal ddStrLocalidad As String, ByVal ddStrConexion As SqlConnection)


        Dim ddStrSQL As String
        Dim ddChrvalor As Char
        Dim ddStrContent As String()
        Dim ddstrKeyString As String()

        Dim ddIntCuenta As Integer = 0
        Dim ddStrPalabras As String = ""
        Dim ddStrParametros As String = ""
        Dim ddStrIndexParameter As String = ""
        Dim dDataCommand As SqlDataAdapter
        Dim dDataSet As DataSet

        ' ReDim 100 gives indices 0 to 100, so at most 101 keys and values fit. More raises an
        ' exception outside any Try.
        ReDim ddStrContent(100)
        ReDim ddstrKeyString(100)


        If Microsoft.VisualBasic.Right(ddstrIndiceParametro.ToString.Trim, 1) = "," Then


            If ddStrCampos <> "" Then

                If ddStrLocalidad <> "" Then
                    ' Only the start of the WHERE clause; the conditions are added by the loops
                    ' below.
                    ddStrSQL = "SELECT " & ddStrCampos & " FROM " & ddStrTabla & " where "

                Else
                    ddStrSQL = "SELECT " & ddStrCampos & " FROM " & ddStrTabla & " where "

                End If

            Else
                If ddStrLocalidad <> "" Then
                    ddStrSQL = "SELECT * FROM " & ddStrTabla & " where "

                Else

                    ddStrSQL = "SELECT * FROM " & ddStrTabla & " where "

                End If

            End If

            ' Splits the key list at commas. Because the list ends in a comma, ddStrPalabras is
            ' empty when the value loop starts.
            ddIntCuenta = 0
            For Each ddChrvalor In ddstrIndiceParametro.ToString
                If ddChrvalor.ToString = "," Then
                    ddstrKeyString(ddIntCuenta) = ddStrPalabras
                    ddIntCuenta = ddIntCuenta + 1
                    ddStrPalabras = ""
                Else
                    ddStrPalabras = ddStrPalabras & ddChrvalor
                End If

            Next

            ddIntCuenta = 0
            ' Each comma-terminated value adds one condition, paired with the key at the same
            ' position. Text after the last comma is ignored, so values need a trailing comma too.
            ' With no comma at all the WHERE has no condition.
            For Each ddChrvalor In ddstrParametro.ToString
                If ddChrvalor.ToString = "," Then
                    ddStrContent(ddIntCuenta) = ddStrPalabras
                    ddStrSQL = ddStrSQL + ddstrKeyString(ddIntCuenta) & " = @p" & ddIntCuenta & " and "
                    ddIntCuenta = ddIntCuenta + 1
                    ddStrPalabras = ""
                Else
                    ddStrPalabras = ddStrPalabras & ddChrvalor
                End If

            Next
            ' For keys "cod,ref," and values "A1,B2," the SQL ends with "cod = @p0 and ref = @p1
            ' and ". Trimming and cutting the last 3 characters leaves "cod = @p0 and ref = @p1".
            If Microsoft.VisualBasic.Right(ddStrSQL.Trim, 3) = "and" Then
                ddStrSQL = Microsoft.VisualBasic.Left(ddStrSQL.Trim, Microsoft.VisualBasic.Len(ddStrSQL.Trim) - 3)
            End If

            ' This repeats the outer test, so here it always holds, and the key list without its
            ' trailing comma becomes the ORDER BY list, e.g. "cod,ref".
            If Microsoft.VisualBasic.Right(ddstrIndiceParametro.ToString.Trim, 1) = "," Then
                ddStrIndexParameter = Microsoft.VisualBasic.Left(ddstrIndiceParametro.ToString.Trim, Microsoft.VisualBasic.Len(ddstrIndiceParametro.ToString.Trim) - 1)
            End If
            If ddStrLocalidad <> "" Then

                ddStrSQL = ddStrSQL.Trim + " and loc = @loc order by  " & ddStrIndexParameter
            Else

                ddStrSQL = ddStrSQL.Trim + " order by  " & ddStrIndexParameter
            End If

        Else

            ' Single-key mode: one value bound as @p0, and the count of 1 makes the loop below add
            ' just that parameter.
            ddStrContent(0) = ddstrParametro
            ddIntCuenta = 1

            If ddStrCampos <> "" Then

                If ddStrLocalidad <> "" Then
                    ddStrSQL = "SELECT " & ddStrCampos & " FROM " & ddStrTabla & " where " & ddstrIndiceParametro & " = @p0" & " and loc = @loc" & " order by " & ddstrIndiceParametro
                Else
                    ddStrSQL = "SELECT " & ddStrCampos & " FROM " & ddStrTabla & " where " & ddstrIndiceParametro & " = @p0" & " order by " & ddstrIndiceParametro
                End If
            Else

                If ddStrLocalidad <> "" Then
                    ddStrSQL = "SELECT * FROM " & ddStrTabla & " where " & ddstrIndiceParametro & " = @p0" & " and loc = @loc" & " order by  " & ddstrIndiceParametro

                Else
                    ddStrSQL = "SELECT * FROM " & ddStrTabla & " where " & ddstrIndiceParametro & " = @p0" & " order by  " & ddstrIndiceParametro

                End If


            End If

        End If

        dDataCommand = New SqlDataAdapter(ddStrSQL, ddStrConexion)
        ' Adds @p0 through @p(n-1) for the n values collected. If() replaces a Nothing value with
        ' an empty string.
        For ddIntParametro As Integer = 0 To ddIntCuenta - 1
            dDataCommand.SelectCommand.Parameters.AddWithValue("@p" & ddIntParametro, If(ddStrContent(ddIntParametro), ""))
        Next
        If ddStrLocalidad <> "" Then
            dDataCommand.SelectCommand.Parameters.AddWithValue("@loc", ddStrLocalidad)
        End If
        dDataSet = New DataSet()

        Dim dDataRow As DataRow
        Dim dDataColumn As DataColumn

        Try
            ddStrConexion.Open()
            ' The DataTable is named after ddStrTabla, which is how the loops below find it.
            dDataCommand.Fill(dDataSet, ddStrTabla)
            ddStrConexion.Close()
        Catch exc As Exception

            ddStrConexion.Close()
            MessageBox.Show(exc.Message)
        End Try

        Dim dDataFoundColumn As String
        Dim dDataFoundValue As Object

        Try

            ' If the fill failed, Tables(ddStrTabla) is Nothing and the loop throws, so the user
            ' sees a second message box.
            For Each dDataColumn In dDataSet.Tables(ddStrTabla).Columns

                dDataFoundColumn = (dDataColumn.ToString)

                For Each dDataRow In dDataSet.Tables(ddStrTabla).Rows
                    ' DBNull values give an empty string here and are skipped. The outer loop runs
                    ' over columns and the inner over rows, so LLenarControles is called column by
                    ' column, in row order.
                    If Not String.IsNullOrEmpty(dDataRow.Item(dDataColumn.ToString).ToString) Then
                        dDataFoundValue = dDataRow.Item(dDataColumn.ToString)
                        LLenarControles(ddformulario, ddStrTabla, dDataFoundColumn, dDataFoundValue)

                    End If
                Next

            Next
        Catch exc As Exception
            MessageBox.Show(exc.Message)

        End Try

    End Sub

    ''' <summary>
    ''' Reads key/value rows: for each row, the value in column ddstrFldCol names the target and the
    ''' value in column ddstrFldData is passed with it to fnFillControlsRecursive. Returns True when
    ''' at least one row had both values; returns False when none did or the query failed.
    ''' </summary>
    Public Function DisplayLabelDataTableOdbc(ByVal ddformulario As Form, ByVal ddStrTabla As String, ByVal ddStrCampos As String, ByVal ddstrFldCol As String, ByVal ddstrFldData As String, ByVal ddstrIndiceParametro As String, ByVal ddstrParametro As String, ByVal ddStrConexion As OdbcConnection) As Boolean

        Dim ddStrSQL As String
        DisplayLabelDataTableOdbc = False

        If ddStrCampos <> "" Then
            ' ODBC uses positional ? placeholders, so the single parameter added below binds to
            ' this one by order, whatever its name.
            ddStrSQL = "SELECT " & ddStrCampos & " FROM " & ddStrTabla & " where " & ddstrIndiceParametro & " = ?" & " order by " & ddstrIndiceParametro
        Else
            ddStrSQL = "SELECT * FROM " & ddStrTabla & " where " & ddstrIndiceParametro & " = ?" & " order by  " & ddstrIndiceParametro
        End If

        Dim dDataCommand As OdbcDataAdapter
        Dim dDataSet As DataSet

        dDataCommand = New OdbcDataAdapter(ddStrSQL, ddStrConexion)
        dDataCommand.SelectCommand.Parameters.AddWithValue("@p0", If(ddstrParametro, ""))
        dDataSet = New DataSet()

        Dim dDataRow As DataRow

        Try
            ddStrConexion.Open()
            dDataCommand.Fill(dDataSet, ddStrTabla)
            ddStrConexion.Close()
        Catch exc As Exception

            ddStrConexion.Close()
            MessageBox.Show(exc.Message)
        End Try
        Dim ddNombreColumnaControl As String
        Dim ddValorColumnaControl As Object

        Try
            For Each dDataRow In dDataSet.Tables(ddStrTabla).Rows
                ' Both columns must exist in the result, or the lookup throws into the catch. Rows
                ' with either value empty or DBNull are skipped.
                If Not String.IsNullOrEmpty(dDataRow.Item(ddstrFldCol).ToString) And Not String.IsNullOrEmpty(dDataRow.Item(ddstrFldData).ToString) Then
                    ddValorColumnaControl = dDataRow.Item(ddstrFldData)
                    ddNombreColumnaControl = dDataRow.Item(ddstrFldCol)
                    fnFillControlsRecursive(ddformulario, ddStrTabla, ddNombreColumnaControl, ddValorColumnaControl)
                    ' The result becomes True once a qualifying row has been passed on, and stays
                    ' True even if a later row throws.
                    DisplayLabelDataTableOdbc = True
                End If
            Next

        Catch exc As Exception

            MessageBox.Show(exc.Message)

        End Try

    End Function
    ''' <summary>
    ''' Same key/value read as the ODBC version, through OleDb. The query runs on the connection
    ''' built inside this function, unless building it fails.
    ''' </summary>
    Public Function DisplayLabelDataTableOledb(ByVal ddformulario As Form, ByVal ddStrTabla As String, ByVal ddStrCampos As String, ByVal ddstrFldCol As String, ByVal ddstrFldData As String, ByVal ddstrIndiceParametro As String, ByVal ddstrParametro As String, ByVal ddStrConexion As OleDb.OleDbConnection) As Boolean

        Dim ddStrSQL As String
        DisplayLabelDataTableOledb = False

        If ddStrCampos <> "" Then
            ddStrSQL = "SELECT " & ddStrCampos & " FROM " & ddStrTabla & " where " & ddstrIndiceParametro & " = ?" & " order by " & ddstrIndiceParametro
        Else
            ddStrSQL = "SELECT * FROM " & ddStrTabla & " where " & ddstrIndiceParametro & " = ?" & " order by  " & ddstrIndiceParametro
        End If

        Try
            ' The passed connection is replaced by a new one built from
            ' EvviTixVariables.gStrConnectionStringDB1. If that constructor throws, the passed
            ' connection is kept.
            ddStrConexion = New OleDb.OleDbConnection(EvviTixVariables.gStrConnectionStringDB1)
        Catch exc As Exception

        End Try


        Dim dDataCommand As OleDb.OleDbDataAdapter
        Dim dDataSet As DataSet

        dDataCommand = New OleDb.OleDbDataAdapter(ddStrSQL, ddStrConexion)
        ' OleDb also binds ? placeholders by position, so the "@p0" name has no effect on which
        ' value is used.
        dDataCommand.SelectCommand.Parameters.AddWithValue("@p0", If(ddstrParametro, ""))
        dDataSet = New DataSet()

        Dim dDataRow As DataRow

        Try
            ' The connection built above is a new object, so it starts closed; only when
            ' construction failed does the caller's connection need to be closed.
            ddStrConexion.Open()
            dDataCommand.Fill(dDataSet, ddStrTabla)
            ddStrConexion.Close()
        Catch exc As Exception

            ddStrConexion.Close()
            MessageBox.Show(exc.Message)
        End Try
        Dim ddNombreColumnaControl As String
        Dim ddValorColumnaControl As Object

        Try
            For Each dDataRow In dDataSet.Tables(ddStrTabla).Rows
                ' Rows with either value empty or DBNull are skipped, as in the ODBC version, and
                ' a missing column throws into the catch.
                If Not String.IsNullOrEmpty(dDataRow.Item(ddstrFldCol).ToString) And Not String.IsNullOrEmpty(dDataRow.Item(ddstrFldData).ToString) Then
                    ddValorColumnaControl = dDataRow.Item(ddstrFldData)
                    ddNombreColumnaControl = dDataRow.Item(ddstrFldCol)
                    fnFillControlsRecursive(ddformulario, ddStrTabla, ddNombreColumnaControl, ddValorColumnaControl)
                    ' The result becomes True once a qualifying row has been passed on; a failed
                    ' fill leaves it False.
                    DisplayLabelDataTableOledb = True
                End If
            Next

        Catch exc As Exception

            MessageBox.Show(exc.Message)

        End Try

    End Function


End Class
