' Imports a product file into the product master table dtgprdmstr44101, either column by column on
' every branch server or through a local DataSet that is saved in one batch. ProcesaItemLiq waits
' for the file, reads it line by line, and lets the update mode decide where each product code is
' written. One flag, blnSiguiente, collects the failures and decides both the return value and
' whether the file is deleted. Smaller helpers find a combo item by its text, swap commas in field
' text for « and back, write a recipient address into a .vml file beside a document, and copy rows
' between DataSets by matching column names.
Imports System.Data.SqlClient
Imports System.IO
Imports System.io.TextWriter
Imports System.IO.Ports

Partial Public Class ClassDataControles

    ''' <summary>
    ''' Reads the import file line by line and, per product code, either writes its columns to each
    ''' branch database (mode 0) or edits the local product DataSet and saves it in one batch at the
    ''' end (mode 1). Any other mode reads the lines but writes nothing. The file is deleted once
    ''' the lines have been read, unless a line's update or the mode 1 save fails. Mode 1 expects Tables(0) of the DataSet to be named
    ''' dtgprdmstr44101 and the connection to be closed on entry.
    ''' </summary>
    Function ProcesaItemLiq(varListView As ListView, varstrFileName As String, varstrFilePath As String, dsdtgprdmstr44101 As DataSet, dtConsultaLocalidad As DataTable, ByVal stbStatus As StatusBar, mvarTipoActualizacion As Integer, oblavoSqlConexion As SqlConnection) As Integer

        ' The log object is created up front but only written when the file cannot be opened;
        ' entries go to log ERPopLog on the local machine (".") under source ERPPop.
        Dim EventLogPedidoCallCenter As New EventLog("ERPopLog", ".", "ERPPop")

        Dim LecturaArchivoImportacion As StreamReader
        ' Each failed open waits 1000 ms and adds one to the counter, so the wait lasts at most
        ' about two minutes; a success on any attempt leaves the loop with the counter below 120.
        Dim contadorReintentos As Integer = 0

        Do
            Try
                LecturaArchivoImportacion = New StreamReader(varstrFilePath)
                Exit Do
            Catch ex As Exception
                System.Threading.Thread.Sleep(1000)
                contadorReintentos = contadorReintentos + 1
            End Try
        Loop Until contadorReintentos >= 120

        ' Only 120 failed opens reach this point: an Information entry with event ID 2 is logged,
        ' the caller gets -1, and the file is left untouched.
        If contadorReintentos >= 120 Then
            EventLogPedidoCallCenter.WriteEntry(mvarUserIDAccion & "," & mvarNombreIDAccion & ",ClassDataControles.ProcesaItemLiq FrmItemLiqWatch", EventLogEntryType.Information, 2)
            Return -1
        End If


        Dim oblavoSqlConexionTExtLocalidad As SqlConnection

        Dim dtmConsultaLocalidad As DataTable
        Dim dtmConsultaLocalidadX As DataTable


        Dim dasdtgprdmstr44101 As SqlDataAdapter
        Dim scbcdtgprdmstr44101 As SqlCommandBuilder
        Dim sqlComandoinsertdtgprdmstr44101 As SqlClient.SqlCommand
        Dim strConsultaSQL As String

        ' The arrays start with one slot and grow to 30 (indexes 0 to 29) at the first insert in
        ' mode 1; they live outside the line loop, so each insert overwrites slots 0 to 28 in the
        ' same order.
        Dim strCamposAInsertar(0) As String
        Dim strValoresAInsertar(0) As Object

        Dim strLinea As String

        Dim blnExistePedido As Boolean
        Dim blnRespuesta As Boolean

        dasdtgprdmstr44101 = New SqlDataAdapter
        strConsultaSQL = "SELECT * FROM dtgprdmstr44101"

        sqlComandoinsertdtgprdmstr44101 = New SqlClient.SqlCommand(strConsultaSQL, oblavoSqlConexion)
        dasdtgprdmstr44101 = New SqlDataAdapter(sqlComandoinsertdtgprdmstr44101)
        dasdtgprdmstr44101.SelectCommand = sqlComandoinsertdtgprdmstr44101
        ' Fin de Actualizacion DataSet 102
        ' Inicio Archivo Liq
        Dim intCodigoItem As Integer
        Dim strcodItem As String
        Dim intCantidad As Double

        Dim strRef As String
        Dim intPrecio As Double
        Dim intPrecio2 As Double


        blnExistePedido = False
        Dim dsLiq As DataSet
        Dim blnSiguiente As Boolean
        Dim blnProcesaArchrecIt As Boolean

        Try
        While LecturaArchivoImportacion.Peek <> -1
            ' Each line gets a trailing ";" and loses every double quote before its fields are
            ' taken by position, so "AB12" in the file becomes AB12.
            strLinea = Replace(LecturaArchivoImportacion.ReadLine & ";", Chr(34), "")
            Dim strDato As String

            strcodItem = BuscarContenidoCampos(strLinea, 0)

            ' A code shorter than two characters, such as a blank last line, ends the reading;
            ' later lines are never processed, and if nothing else failed the file is still
            ' deleted.
            If strcodItem.Length < 2 Then
                Exit While
            End If

            ' The status text only shows progress; a failure to set it, for example on a bar with
            ' no panels, is ignored so that it cannot stop the import.
            Try
                stbStatus.Panels.Item(0).Text = strcodItem
            Catch ex As Exception

            End Try

            strcodItem = BuscarContenidoCampos(strLinea, 0)

            strDato = BuscarContenidoCampos(strLinea, 1)
            ' An empty field becomes 0. Non-empty text is converted to Double under late-binding
            ' rules, and text that is not a number throws out of the function after the file is
            ' closed but before it is deleted.
            If strDato.GetType.ToString.ToUpper = "SYSTEM.DBNULL" Or strDato = "" Then
                intCantidad = 0
            Else
                intCantidad = BuscarContenidoCampos(strLinea, 1)
            End If
            strDato = BuscarContenidoCampos(strLinea, 2)
            ' Fields 2, 3, 4, 7 and 10 go through the same empty-or-convert step as field 1, each
            ' into intPrecio, so a non-numeric value in any of them also throws out of the loop.
            If strDato.GetType.ToString.ToUpper = "SYSTEM.DBNULL" Or strDato = "" Then
                intPrecio = 0
            Else
                intPrecio = BuscarContenidoCampos(strLinea, 2)
            End If

            strDato = BuscarContenidoCampos(strLinea, 3)
            If strDato.GetType.ToString.ToUpper = "SYSTEM.DBNULL" Or strDato = "" Then
                intPrecio = 0
            Else
                intPrecio = BuscarContenidoCampos(strLinea, 3)
            End If

            strDato = BuscarContenidoCampos(strLinea, 4)
            If strDato.GetType.ToString.ToUpper = "SYSTEM.DBNULL" Or strDato = "" Then
                intPrecio = 0
            Else
                intPrecio = BuscarContenidoCampos(strLinea, 4)
            End If

            BuscarContenidoCampos(strLinea, 5)

            BuscarContenidoCampos(strLinea, 6)

            strDato = BuscarContenidoCampos(strLinea, 7)
            If strDato.GetType.ToString.ToUpper = "SYSTEM.DBNULL" Or strDato = "" Then
                intPrecio = 0
            Else
                intPrecio = BuscarContenidoCampos(strLinea, 7)
            End If

            Dim strSupPrim As String, strDesSup As String, strSupAl As String, strDesAl As String
            Dim strFamilia As String, DesFamilia As String, strGrupo As String, strDesGrupo As String, strClase As String, strDesClase As String

            ' Field 8 is the only value from the file that is written below; it goes into both
            ' SupPrim and CodSup.
            strSupPrim = BuscarContenidoCampos(strLinea, 8)

            strDesSup = BuscarContenidoCampos(strLinea, 9)

            strDato = BuscarContenidoCampos(strLinea, 10)
            If strDato.GetType.ToString.ToUpper = "SYSTEM.DBNULL" Or strDato = "" Then
                intPrecio = 0
            Else
                intPrecio = BuscarContenidoCampos(strLinea, 10)
            End If

            Dim rowQ204 As Object

            rowQ204 = BuscarRegistroConected("itm", Trim(strcodItem), "", "dtgprdmstr44101", 2, sqlConnDefault)

            ' None of these locals is set from the file, so both modes write empty strings, 0 and
            ' False into their columns; the numeric and Boolean ones have no initializer and, as
            ' VB locals in a loop body, would carry a value over to the next line if one were ever
            ' assigned.
            Dim strDscLga As String = ""
            Dim strItmCodAlt As String = ""
            Dim strFamiliaP As String = ""
            Dim strGrupoP As String = ""
            Dim strClaseP As String = ""
            Dim strRefP As String = ""
            Dim dblCstPrm As Double
            Dim dblUltCst As Double
            Dim dblCstFob As Double
            Dim dblPrcLista As Double
            Dim dblPrcMay As Double
            Dim dblPrcMin As Double
            Dim dblPrcCtd As Double
            Dim strUndMed As String = ""
            Dim strCantCaja As String = ""
            Dim strVpartNo As String = ""
            Dim blnSencMercado As Boolean
            Dim dblPsoEnv As Double
            Dim dblComCob As Double
            Dim dblComCob2 As Double
            Dim dblComCob3 As Double
            Dim dblComCob4 As Double
            Dim strMarca As String = ""
            Dim strCodDeptoInv As String = ""
            Dim strNomDeptoInv As String = ""

            Select Case mvarTipoActualizacion
                Case Is = 0 'Actualizacio a todas las Sucursales

                    ' One Try covers the whole branch loop: an exception on any branch skips the
                    ' remaining branches for this line and sets blnSiguiente, so the file is kept
                    ' and -1 is returned, while reading moves on to the next line.
                    Try
                        Dim strCodigoSucursal As String = ""
                        Dim intIndice As Integer

                        'Conexiones
                        ' Conexiones Dinamicas.

                        For Each rowLocalidad As DataRow In dtConsultaLocalidad.Rows

                            ' The branch code picks the row of dtConexionesDinamicas whose
                            ' nomControl is CONEXION, whose Localid is the trimmed code, and whose
                            ' Tp and Conected are both 1, and its Indice is returned, with 0
                            ' meaning none; for branch "01 " the searched values are
                            ' CONEXION,01,1,1,.
                            strCodigoSucursal = rowLocalidad("cod")
                            intIndiceConexion = BuscarDataRows("nomControl,Localid,Tp,Conected,", "CONEXION," & strCodigoSucursal.Trim & "," & 1 & "," & 1 & ",", "Indice", dtConexionesDinamicas, 1)
                            If intIndiceConexion = 0 Then
                                ' A missing connection only shows this message and leaves
                                ' blnSiguiente unchanged, so the other branches are still updated
                                ' and the file can still be deleted.
                                MsgBox("Error buscando la conexion al Servidor para actualizar Datos Importacion. Sucursal " & strCodigoSucursal.Trim & ", Notifique al Dpto de Informatica.", MsgBoxStyle.Critical)
                            Else
                                oblavoSqlConexionTExtLocalidad = sqlConexion(intIndiceConexion)
                                ' Each of these 27 calls writes one column of the row whose itm
                                ' equals the trimmed code, over this branch's connection; they run
                                ' one after another inside the shared Try.
                                ActualizarCampo("itm", Trim(strcodItem), "DscLga", strDscLga, "", "dtgprdmstr44101", dsdtgprdmstr44101, False, oblavoSqlConexionTExtLocalidad)
                                ActualizarCampo("itm", Trim(strcodItem), "ItmCodAlt", strItmCodAlt, "", "dtgprdmstr44101", dsdtgprdmstr44101, False, oblavoSqlConexionTExtLocalidad)
                                ActualizarCampo("itm", Trim(strcodItem), "Familia", strFamiliaP, "", "dtgprdmstr44101", dsdtgprdmstr44101, False, oblavoSqlConexionTExtLocalidad)
                                ActualizarCampo("itm", Trim(strcodItem), "Grupo", strGrupoP, "", "dtgprdmstr44101", dsdtgprdmstr44101, False, oblavoSqlConexionTExtLocalidad)
                                ActualizarCampo("itm", Trim(strcodItem), "Clase", strClaseP, "", "dtgprdmstr44101", dsdtgprdmstr44101, False, oblavoSqlConexionTExtLocalidad)
                                ActualizarCampo("itm", Trim(strcodItem), "Ref", strRefP, "", "dtgprdmstr44101", dsdtgprdmstr44101, False, oblavoSqlConexionTExtLocalidad)
                                ActualizarCampo("itm", Trim(strcodItem), "CstPrm", dblCstPrm, "", "dtgprdmstr44101", dsdtgprdmstr44101, False, oblavoSqlConexionTExtLocalidad)
                                ActualizarCampo("itm", Trim(strcodItem), "UltCst", dblUltCst, "", "dtgprdmstr44101", dsdtgprdmstr44101, False, oblavoSqlConexionTExtLocalidad)
                                ActualizarCampo("itm", Trim(strcodItem), "CstFob", dblCstFob, "", "dtgprdmstr44101", dsdtgprdmstr44101, False, oblavoSqlConexionTExtLocalidad)
                                ActualizarCampo("itm", Trim(strcodItem), "PrcLista", dblPrcLista, "", "dtgprdmstr44101", dsdtgprdmstr44101, False, oblavoSqlConexionTExtLocalidad)
                                ActualizarCampo("itm", Trim(strcodItem), "PrcMay", dblPrcMay, "", "dtgprdmstr44101", dsdtgprdmstr44101, False, oblavoSqlConexionTExtLocalidad)
                                ActualizarCampo("itm", Trim(strcodItem), "PrcMin", dblPrcMin, "", "dtgprdmstr44101", dsdtgprdmstr44101, False, oblavoSqlConexionTExtLocalidad)
                                ActualizarCampo("itm", Trim(strcodItem), "PrcCtd", dblPrcCtd, "", "dtgprdmstr44101", dsdtgprdmstr44101, False, oblavoSqlConexionTExtLocalidad)
                                ActualizarCampo("itm", Trim(strcodItem), "UoM", strUndMed, "", "dtgprdmstr44101", dsdtgprdmstr44101, False, oblavoSqlConexionTExtLocalidad)
                                ActualizarCampo("itm", Trim(strcodItem), "CantCaja", strCantCaja, "", "dtgprdmstr44101", dsdtgprdmstr44101, False, oblavoSqlConexionTExtLocalidad)
                                ActualizarCampo("itm", Trim(strcodItem), "SupPrim", strSupPrim, "", "dtgprdmstr44101", dsdtgprdmstr44101, False, oblavoSqlConexionTExtLocalidad)
                                ActualizarCampo("itm", Trim(strcodItem), "CodSup", strSupPrim, "", "dtgprdmstr44101", dsdtgprdmstr44101, False, oblavoSqlConexionTExtLocalidad)
                                ActualizarCampo("itm", Trim(strcodItem), "VpartNo", strVpartNo, "", "dtgprdmstr44101", dsdtgprdmstr44101, False, oblavoSqlConexionTExtLocalidad)
                                ActualizarCampo("itm", Trim(strcodItem), "SencMercado", blnSencMercado, "", "dtgprdmstr44101", dsdtgprdmstr44101, False, oblavoSqlConexionTExtLocalidad)
                                ActualizarCampo("itm", Trim(strcodItem), "PsoEnv", dblPsoEnv, "", "dtgprdmstr44101", dsdtgprdmstr44101, False, oblavoSqlConexionTExtLocalidad)
                                ActualizarCampo("itm", Trim(strcodItem), "ComCob", dblComCob, "", "dtgprdmstr44101", dsdtgprdmstr44101, False, oblavoSqlConexionTExtLocalidad)
                                ActualizarCampo("itm", Trim(strcodItem), "ComCob2", dblComCob2, "", "dtgprdmstr44101", dsdtgprdmstr44101, False, oblavoSqlConexionTExtLocalidad)
                                ActualizarCampo("itm", Trim(strcodItem), "ComCob3", dblComCob3, "", "dtgprdmstr44101", dsdtgprdmstr44101, False, oblavoSqlConexionTExtLocalidad)
                                ActualizarCampo("itm", Trim(strcodItem), "ComCob4", dblComCob4, "", "dtgprdmstr44101", dsdtgprdmstr44101, False, oblavoSqlConexionTExtLocalidad)
                                ActualizarCampo("itm", Trim(strcodItem), "Marca", strMarca, "", "dtgprdmstr44101", dsdtgprdmstr44101, False, oblavoSqlConexionTExtLocalidad)
                                ActualizarCampo("itm", Trim(strcodItem), "CodDeptoInv", strCodDeptoInv, "", "dtgprdmstr44101", dsdtgprdmstr44101, False, oblavoSqlConexionTExtLocalidad)
                                ActualizarCampo("itm", Trim(strcodItem), "NomDeptoInv", strNomDeptoInv, "", "dtgprdmstr44101", dsdtgprdmstr44101, False, oblavoSqlConexionTExtLocalidad)

                            End If

                        Next

                    Catch ex As Exception
                        blnSiguiente = True
                        MsgBox("Error, actualizando los precios y costos en las sucursales " & Err.Description, MsgBoxStyle.Critical)
                    End Try

                Case Is = 1

                    Try
                        Dim dvrEncontrado As DataView
                        dvrEncontrado = New DataView
                        ' The view wraps Tables(0) directly, so row edits made through it change
                        ' the same DataSet that the batch save after the loop sends.
                        dvrEncontrado.Table = dsdtgprdmstr44101.Tables(0)
                        Dim intRow As Integer

                        ' The result is the position in the view, now sorted on itm, and 0 also
                        ' when nothing is found, so a 0 is checked with Find before it leads to the
                        ' insert branch.
                        intRow = BuscarRowsDsExacto("itm", Trim(strcodItem), dvrEncontrado, dsdtgprdmstr44101.Tables(0))

                        ' Position 3 updates view row 3; position 0 with Find returning 0 means
                        ' the code is the first row, which is updated; position 0 with Find
                        ' returning -1 inserts a row. A row inserted for an earlier line is in the
                        ' same table, so a code repeated in the file updates that row instead of
                        ' adding a second one.
                        If intRow <> 0 Or dvrEncontrado.Find(Trim(strcodItem)) = 0 Then
                            ' An existing row gets 27 columns; the insert below also fills Itm and
                            ' dsccrta, so dsccrta keeps its old value on an updated row.
                            With dvrEncontrado(intRow).Row
                                .Item("DscLga") = strDscLga
                                .Item("ItmCodAlt") = strItmCodAlt
                                .Item("Familia") = strFamiliaP
                                .Item("Grupo") = strGrupoP
                                .Item("Clase") = strClaseP
                                .Item("Ref") = strRefP
                                .Item("CstPrm") = dblCstPrm
                                .Item("UltCst") = dblUltCst
                                .Item("CstFob") = dblCstFob
                                .Item("PrcLista") = dblPrcLista
                                .Item("PrcMay") = dblPrcMay
                                .Item("PrcMin") = dblPrcMin
                                .Item("PrcCtd") = dblPrcCtd
                                .Item("UoM") = strUndMed
                                .Item("CantCaja") = strCantCaja
                                .Item("SupPrim") = strSupPrim
                                .Item("CodSup") = strSupPrim
                                .Item("VpartNo") = strVpartNo
                                .Item("SencMercado") = blnSencMercado
                                .Item("PsoEnv") = dblPsoEnv
                                .Item("ComCob") = dblComCob
                                .Item("ComCob2") = dblComCob2
                                .Item("ComCob3") = dblComCob3
                                .Item("ComCob4") = dblComCob4
                                .Item("Marca") = strMarca
                                .Item("CodDeptoInv") = strCodDeptoInv
                                .Item("NomDeptoInv") = strNomDeptoInv

                            End With
                        Else
                            'verificar que esas rows existan en el DataSet

                            ReDim Preserve strCamposAInsertar(29)
                            ReDim Preserve strValoresAInsertar(29)

                            ' Slots pair by index: strCamposAInsertar(i) names the column that
                            ' receives strValoresAInsertar(i). dsccrta at slot 7 takes the same
                            ' value as DscLga.
                            strCamposAInsertar(0) = "Itm"
                            strValoresAInsertar(0) = Trim(strcodItem)

                            strCamposAInsertar(1) = "DscLga"
                            strValoresAInsertar(1) = strDscLga

                            strCamposAInsertar(2) = "ItmCodAlt"
                            strValoresAInsertar(2) = strItmCodAlt

                            strCamposAInsertar(3) = "Familia"
                            strValoresAInsertar(3) = strFamiliaP

                            strCamposAInsertar(4) = "Grupo"
                            strValoresAInsertar(4) = strGrupoP

                            strCamposAInsertar(5) = "Clase"
                            strValoresAInsertar(5) = strClaseP

                            strCamposAInsertar(6) = "Ref"
                            strValoresAInsertar(6) = strRefP

                            strCamposAInsertar(7) = "dsccrta"
                            strValoresAInsertar(7) = strDscLga

                            strCamposAInsertar(8) = "CstPrm"
                            strValoresAInsertar(8) = dblCstPrm

                            strCamposAInsertar(9) = "UltCst"
                            strValoresAInsertar(9) = dblUltCst

                            strCamposAInsertar(10) = "CstFob"
                            strValoresAInsertar(10) = dblCstFob

                            strCamposAInsertar(11) = "PrcLista"
                            strValoresAInsertar(11) = dblPrcLista

                            strCamposAInsertar(12) = "PrcMay"
                            strValoresAInsertar(12) = dblPrcMay

                            strCamposAInsertar(13) = "PrcMin"
                            strValoresAInsertar(13) = dblPrcMin

                            strCamposAInsertar(14) = "UoM"
                            strValoresAInsertar(14) = strUndMed

                            strCamposAInsertar(15) = "CantCaja"
                            strValoresAInsertar(15) = strCantCaja

                            strCamposAInsertar(16) = "SupPrim"
                            strValoresAInsertar(16) = strSupPrim

                            strCamposAInsertar(17) = "VpartNo"
                            strValoresAInsertar(17) = strVpartNo

                            strCamposAInsertar(18) = "PsoEnv"
                            strValoresAInsertar(18) = dblPsoEnv

                            strCamposAInsertar(19) = "ComCob"
                            strValoresAInsertar(19) = dblComCob

                            strCamposAInsertar(20) = "ComCob2"
                            strValoresAInsertar(20) = dblComCob2

                            strCamposAInsertar(21) = "ComCob3"
                            strValoresAInsertar(21) = dblComCob3

                            strCamposAInsertar(22) = "ComCob4"
                            strValoresAInsertar(22) = dblComCob4

                            strCamposAInsertar(23) = "Marca"
                            strValoresAInsertar(23) = strMarca

                            strCamposAInsertar(24) = "CodDeptoInv"
                            strValoresAInsertar(24) = strCodDeptoInv

                            strCamposAInsertar(25) = "NomDeptoInv"
                            strValoresAInsertar(25) = strNomDeptoInv

                            strCamposAInsertar(26) = "PrcCtd"
                            strValoresAInsertar(26) = dblPrcCtd

                            strCamposAInsertar(27) = "SencMercado"
                            strValoresAInsertar(27) = blnSencMercado

                            strCamposAInsertar(28) = "CodSup"
                            strValoresAInsertar(28) = strSupPrim

                            ' The new row is added to the DataSet only; it reaches the server with
                            ' the batch save after the loop.
                            InsertarDataSetDirect(strCamposAInsertar, strValoresAInsertar, "dtgprdmstr44101", dsdtgprdmstr44101)

                        End If

                    Catch ex As Exception
                        blnSiguiente = True
                        MsgBox("Error, actualizando los precios y costos en las sucursales " & Err.Description, MsgBoxStyle.Critical)
                    End Try

            End Select

        End While
        Finally
            ' Finally closes the reader even when a conversion throws out of the loop, which
            ' releases the file handle; the exception still leaves the function, so Kill is not
            ' reached.
            LecturaArchivoImportacion.Close()
        End Try

        If mvarTipoActualizacion = 1 Then

            Try

                ' The adapter is rebuilt here because SqlCommandBuilder derives its INSERT, UPDATE
                ' and DELETE commands from this SELECT, and RefreshSchema makes it read the table
                ' schema again. UPDATE and DELETE can only be generated when SELECT * returns a
                ' primary key or a unique column; otherwise GetUpdateCommand throws into the
                ' Catch.
                sqlComandoinsertdtgprdmstr44101 = New SqlClient.SqlCommand(strConsultaSQL, oblavoSqlConexion)
                dasdtgprdmstr44101 = New SqlDataAdapter(sqlComandoinsertdtgprdmstr44101)
                dasdtgprdmstr44101.SelectCommand = sqlComandoinsertdtgprdmstr44101

                scbcdtgprdmstr44101 = New SqlCommandBuilder(dasdtgprdmstr44101)
                scbcdtgprdmstr44101.RefreshSchema()

                dasdtgprdmstr44101.InsertCommand = scbcdtgprdmstr44101.GetInsertCommand()
                dasdtgprdmstr44101.UpdateCommand = scbcdtgprdmstr44101.GetUpdateCommand()
                dasdtgprdmstr44101.DeleteCommand = scbcdtgprdmstr44101.GetDeleteCommand()

                ' Open throws if the connection is already open, which also lands in the Catch.
                ' Update then sends only rows whose RowState is Added, Modified or Deleted, taken
                ' from the table named dtgprdmstr44101.
                oblavoSqlConexion.Open()

                dasdtgprdmstr44101.Update(dsdtgprdmstr44101, "dtgprdmstr44101")

                oblavoSqlConexion.Close()

            Catch exSQL As Exception
                'si no opero con exito
                MsgBox("2. Error. Funcion (ActualizarCampo de la clase ClassDataControles) " & _
                       " Descripcion :" & Err.Description & " SQL ", MsgBoxStyle.OkOnly)

                ' After a failed save the rows keep their pending changes in the DataSet, and the
                ' file is kept below.
                MessageBox.Show(exSQL.Message & " Errores ")
                ' Close does not throw on a connection that is already closed, so this line also
                ' holds when Open itself failed.
                oblavoSqlConexion.Close()
                blnSiguiente = True

            End Try

        End If

        System.Threading.Thread.Sleep(500)

        ' Kill runs only when no line update and no save failed, so a failure leaves the file to
        ' read again.
        If blnSiguiente = False Then
            Kill(varstrFilePath)
        End If

        ' On success the function reaches End Function without a Return, so the caller gets 0, the
        ' Integer default; -1 covers both an unopened file and any line or save failure.
        If blnSiguiente = True Then
            Return -1
        End If

    End Function

    ''' <summary>
    ''' Returns the index of the last item whose shown text equals the search text, ignoring case
    ''' and outer spaces, or -1 if none does. To read Text it selects every item in turn, so
    ''' SelectedIndexChanged fires for each one and the combo is left on its last item, not on the
    ''' match. Searching "UNO" among "Uno", "Dos" and "uno " gives 2. An exception ends the scan and
    ''' returns whatever was found up to then.
    ''' </summary>
    Public Function BuscarIndiceCombo(bicCombo As ComboBox, bicTextoElemento As String) As Integer
        Dim intTexto As Integer = 0
        Dim BicAuxiliar As Integer = -1

        Try

            For intTexto = 0 To bicCombo.Items.Count - 1
                bicCombo.SelectedIndex() = intTexto
                If bicCombo.Text.ToUpper.Trim = bicTextoElemento.ToUpper.Trim Then
                    BicAuxiliar = bicCombo.SelectedIndex
                End If

            Next

        Catch ex As Exception

        End Try

        Return BicAuxiliar

    End Function

    ''' <summary>
    ''' Trims the value and replaces each comma with «, building the result one character at a time,
    ''' so "1,5 kg " becomes "1«5 kg". A Nothing argument throws on ToString before the loop,
    ''' outside the Try, so the exception reaches the caller.
    ''' </summary>
    Public Function RemoverComaDatosCampos(rcdDatosCampo As String) As String

        Dim caracter As Char
        Dim strCaracteres As String
        Dim strNuevoCaracteres As String
        Dim contadorCaracteres As Integer

        strCaracteres = rcdDatosCampo.ToString.Trim

        RemoverComaDatosCampos = ""

        For contadorCaracteres = 0 To strCaracteres.Length - 1
            caracter = strCaracteres(contadorCaracteres)
            Try

                If caracter.ToString = "," Then
                    caracter = "«"
                End If
                RemoverComaDatosCampos = RemoverComaDatosCampos & caracter.ToString

            Catch ex As Exception
                MsgBox(Err.Description)
            End Try
        Next
        Return RemoverComaDatosCampos
    End Function

    ''' <summary>
    ''' Turns every « back into a comma. Only the input's outer spaces are trimmed: "1«5 kg" comes
    ''' back as "1,5 kg". The round trip with RemoverComaDatosCampos is exact for trimmed values
    ''' without «.
    ''' </summary>
    Public Function RetornarComaDatosCampos(rcdDatosCampo As String) As String
        Dim caracter As Char
        Dim strCaracteres As String
        Dim strNuevoCaracteres As String
        Dim contadorCaracteres As Integer

        ' A Nothing argument throws here, before any character is read.
        strCaracteres = rcdDatosCampo.Trim
        RetornarComaDatosCampos = ""

        For contadorCaracteres = 0 To strCaracteres.Length - 1
            caracter = strCaracteres(contadorCaracteres)
            If caracter = "«" Then
                caracter = ","
            End If

            RetornarComaDatosCampos = RetornarComaDatosCampos & caracter
        Next

        Return RetornarComaDatosCampos
    End Function

    Public Function EnviarFaxDirecto(ByVal m_RecipientFaxNumber As String, ByVal m_RecipientName As String, ByVal m_SenderName As String, ByVal m_Subject As String, ByVal m_TIFFPath As String) As String

        Dim retorno As String
        retorno = ""


        Return retorno

    End Function

    ''' <summary>
    ''' Writes the recipient address as the only line of a .vml file named after m_PathFile without
    ''' its last four characters, so "C:\docs\fact.pdf" gives "C:\docs\fact.vml". An existing file
    ''' of that name is overwritten. The result is "" whether or not the write succeeds; a failure
    ''' shows only a message box.
    ''' </summary>
    Public Function EnviarEmailDirecto(ByVal m_Emailto As String, ByVal m_Documento As String, ByVal m_PathFile As String) As String

        Dim retorno As String
        Dim m_TIFFPath As String


        Try

            ' A path shorter than four characters makes Left throw, and so does a Nothing path;
            ' both end in the Catch with no file written.
            m_TIFFPath = Left(m_PathFile, (m_PathFile.Length - 4))
            m_TIFFPath = m_TIFFPath & ".vml"

            Dim sw As StreamWriter = New StreamWriter(m_TIFFPath)


            ' Write a line of text.
            sw.WriteLine(m_Emailto)
            ' Flush the buffer to the underlying stream.
            sw.Flush()
            ' Close the writer.
            sw.Close()

        Catch ex As Exception
            MsgBox(Err.Description)
        End Try


        Return ""

    End Function

    ''' <summary>
    ''' Copies every row of the origin's first table into the destination's first table, keeping
    ''' only the columns the destination has. With oblavoUsarSql the origin is first filled from the
    ''' given query, and an empty query returns at once, after the destination has already been
    ''' cleared. The result is always "".
    ''' </summary>
    Public Function CopiarContenidoDatasets(ccddsOrigen As DataSet, ccddsDestino As DataSet, oblavoSqlString As String, _
                  oblavoUsarSql As Boolean, oblavoSqlConexion As SqlConnection) As String
        Dim dasdtgprdmstr44101 As SqlDataAdapter
        Dim strSqlString As String
        Dim contadorRows As Integer
        Dim contadorColumnas As Integer
        Dim algunDatoValido As Boolean

        Dim strCampos() As String
        Dim strValoresInsertar() As Object

        LimpiarDataSet(ccddsDestino)

        If oblavoUsarSql Then
            If oblavoSqlString = "" Then
                CopiarContenidoDatasets = ""
                Exit Function
            End If

            ' Fill the DataSet.
            dasdtgprdmstr44101 = New SqlDataAdapter(oblavoSqlString, oblavoSqlConexion)

            ' The connection must be closed on entry because Open throws on an open one; errors
            ' from Open and Fill are not caught here and reach the caller, while Finally still
            ' closes the connection after a failed Fill.
            oblavoSqlConexion.Open()
            Try
                dasdtgprdmstr44101.Fill(ccddsOrigen)
            Finally
                oblavoSqlConexion.Close()
            End Try

        End If
        Try
            Dim rowOrigen As DataRow
            Dim column As DataColumn

            Dim contadorColumna As Integer

            ReDim strCampos(1)
            ReDim strValoresInsertar(1)

            Try

                For Each rowOrigen In ccddsOrigen.Tables(0).Rows
                    ' The counter restarts for each row and grows only when a column is kept, so
                    ' kept columns are packed from slot 0 without gaps. With columns ID, Cod and
                    ' Nombre, ID is skipped, Cod goes to slot 0 and Nombre to slot 1, leaving
                    ' arrays of length 2.
                    contadorColumna = 0
                    For Each column In ccddsOrigen.Tables(0).Columns
                        ReDim Preserve strCampos(contadorColumna)
                        ReDim Preserve strValoresInsertar(contadorColumna)
                        ' A column is dropped when its value prints as empty (DBNull prints as "")
                        ' or when its name is ID in any letter case; it is also dropped when
                        ' VerificarCamposDataSet rejects it for the destination table.
                        If Not String.IsNullOrEmpty(rowOrigen.Item(column.ToString).ToString.ToUpper) And column.ToString.Trim.ToUpper <> "ID" Then
                            If VerificarCamposDataSet(column.ToString, ccddsDestino.Tables(0).TableName.Trim, ccddsDestino) Then
                                'insertar los campos y valores validos
                                strCampos(contadorColumna) = column.ToString.Trim
                                strValoresInsertar(contadorColumna) = rowOrigen.Item(column.ToString)
                                contadorColumna = contadorColumna + 1
                            End If
                        End If
                    Next
                    ' One insert runs per origin row; an error in any row shows a message and
                    ' stops the copy, which leaves the rows already inserted in the destination
                    ' and skips the renumbering.
                    InsertarDataSetDirect(strCampos, strValoresInsertar, ccddsDestino.Tables(0).TableName.Trim, ccddsDestino)
                    strCampos.Initialize()
                    strValoresInsertar.Initialize()
                Next
                ' RenumerarSecuencia runs on LineSeqNum only after every origin row has been
                ' inserted.
                RenumerarSecuencia("LineSeqNum", ccddsDestino.Tables(0).TableName.Trim, ccddsDestino)
            Catch exAdapter As Exception
                MsgBox("Error, Copiando dataset Origen al Destino." & Err.Description, MsgBoxStyle.Critical)
            End Try

        Catch ex As Exception
            MsgBox("No hay registros")
        End Try

        CopiarContenidoDatasets = ""

    End Function

End Class
