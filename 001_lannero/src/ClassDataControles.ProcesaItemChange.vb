' Imports a file of item records into the item master, one line per item, with fields taken by
' position. Each line is parsed into typed values and then applied according to
' mvarTipoActualizacion. Mode 0 writes every field through ActualizarCampo to each branch
' connection found for the rows of dtConsultaLocalidad. Mode 1 edits or appends rows in the two
' in-memory DataSets, then saves both tables through oblavoSqlConexion with commands that
' SqlCommandBuilder generates. The flag m_varProcesandoItems is raised while the file is
' processed. The local blnVerificaItemChange gathers every failure and decides whether the file is
' deleted and whether -1 is returned.
Imports System.IO

Partial Public Class ClassDataControles

    ''' <summary>
    ''' Reads the item file at varstrFilePath and applies each line according to
    ''' mvarTipoActualizacion, then deletes the file, unless an update or the mode 1 save failed.
    ''' Returns -1 on such a failure or when the file cannot be opened within 120 attempts;
    ''' reaching End Function without a Return gives the Integer default 0.
    ''' When mvarTipoActualizacion is 1, oblavoSqlConexion must be closed on entry.
    ''' </summary>
    Public Function ProcesaItemChange(ByVal varListView As ListView, ByVal varstrFileName As String, ByVal varstrFilePath As String, _
ByVal dsdtgprdmstr44101 As System.Data.DataSet, ByVal dsdtgivtmstr44100 As System.Data.DataSet, _
ByVal dtConsultaLocalidad As System.Data.DataTable, _
ByVal stbStatus As Windows.Forms.StatusBar, ByVal mvarTipoActualizacion As Integer, ByVal oblavoSqlConexion As SqlClient.SqlConnection) As Integer

        '===============================================================================
        ' Objetivo:   Procesa y Actualiza Maestro de Items.
        '===============================================================================

        Dim objEventLog As New System.Diagnostics.EventLog("ERPopLog", ".", "ERPPop")

        ' objreader stays Nothing until an open succeeds. intNumeroIntentos counts the failed
        ' opens, and both the retry loop and the check after it depend on that count.
        Dim objreader As StreamReader = Nothing, intNumeroIntentos As Integer = 0

        ' Any exception on open counts as a failed attempt, for example a file that is locked,
        ' still being written or not yet present. After each failure the loop sleeps one second,
        ' so it waits at most about two minutes. If the third attempt succeeds, the count is 2
        ' when Exit Do leaves the loop.
        Do Until intNumeroIntentos >= 120
            Try
                objreader = New StreamReader(varstrFilePath)
                Exit Do
            Catch ex As Exception
                Threading.Thread.Sleep(1000)
                intNumeroIntentos = intNumeroIntentos + 1
            End Try
        Loop

        ' The count reaches 120 only when every attempt failed, because a success leaves the loop
        ' with a count of 119 or less. The event log entry is written as Information with event ID
        ' 2. This early return happens before m_varProcesandoItems is set and leaves the file
        ' untouched.
        If intNumeroIntentos >= 120 Then
            objEventLog.WriteEntry(mvarUserIDAccion + "," + mvarNombreIDAccion + "," + "ClassDataControles.ProcesaItemChange FrmItemWatch", EventLogEntryType.Information, 2)
            Return -1
            Exit Function
        End If

        ' The flag is raised only after the file is open. It is cleared near the end of the
        ' function, after the file deletion step.
        m_varProcesandoItems = True

        Dim varstrLinea As String
        Dim varstrcmdsqlbasec As String, sqlDataAdapterBasec As SqlClient.SqlDataAdapter, sqlCBbasec As SqlClient.SqlCommandBuilder, sqlcmdbasec As SqlClient.SqlCommand
        Dim strSQLproductos As String, sqlDataAdapterproductos As SqlClient.SqlDataAdapter, sqlCBProductos As SqlClient.SqlCommandBuilder, sqlcmdproductos As SqlClient.SqlCommand

        ' These SELECT * queries name the two tables that mode 1 saves at the end. The adapters
        ' and commands built here are replaced with fresh ones before the save, and mode 0 does
        ' not use them at all.
        varstrcmdsqlbasec = "SELECT * FROM dtgprdmstr44101"
        sqlDataAdapterBasec = New SqlClient.SqlDataAdapter
        strSQLproductos = "SELECT * FROM dtgivtmstr44100"
        sqlDataAdapterproductos = New SqlClient.SqlDataAdapter

        sqlcmdbasec = New SqlClient.SqlCommand(varstrcmdsqlbasec, oblavoSqlConexion)
        sqlDataAdapterBasec = New SqlClient.SqlDataAdapter(sqlcmdbasec)
        sqlDataAdapterBasec.SelectCommand = sqlcmdbasec

        sqlcmdproductos = New SqlClient.SqlCommand(strSQLproductos, oblavoSqlConexion)
        sqlDataAdapterproductos = New SqlClient.SqlDataAdapter(sqlcmdproductos)
        sqlDataAdapterproductos.SelectCommand = sqlcmdproductos

        ' Each pair holds column names and matching values for InsertarDataSetDirect. An array is
        ' sized with ReDim Preserve only when a line needs a new row, and names and values must
        ' stay aligned index by index.
        Dim strReadLine() As String, objRow() As Object
        Dim strReadLineIvt() As String, objRowIvt() As Object
        Dim varitms As String, varDescripcion As String, varCodAlterno As String
        Dim varfamilia As String, varGrupo As String, varClase As String
        Dim varRef As String, varcstPrm As Double, varUltCst As Double
        Dim varCstFob As Double, varPrcLista As Double, varPrcMay As Double
        Dim varPrcMin As Double, varPrcCtd As Double, varUoM As String
        Dim varCajaMes As String, varSupPrim As String, varVPartNo As String
        Dim varSencMercado As Boolean, varPesoComCobr As Double, varNomSup As String
        Dim bolTasadoAcero As Boolean, strValor As String
        Dim varComCob As Double, varComCob2 As Double, varComCob3 As Double, varComCob4 As Double, varMarca As String
        Dim varCodDeptoInv As String, varNomDeptoInv As String, varValor As String
        Dim varQtyOnh As Double, varQtyOnhTotal As Double
        ' Any caught failure in parsing, in a branch update or in the final save sets this flag. A
        ' set flag keeps the file on disk and makes the function return -1.
        Dim blnVerificaItemChange As Boolean = False

        ' This outer Try covers the whole read loop. An uncaught exception, such as a non-numeric
        ' value in a numeric field, stops reading the remaining lines. Lines already applied stay
        ' applied, at the branches or in the DataSets.
        Try
        ' Peek returns -1 at the end of the stream, so each pass reads exactly one line.
        While objreader.Peek <> -1
            ' The appended ';' closes the last field before positions are extracted. Every double
            ' quote in the line is removed, including quotes inside values.
            varstrLinea = Replace(objreader.ReadLine() + ";", """", "") 'Leer una linea randomica!
            varitms = BuscarContenidoCampos(varstrLinea, 0)
            ' An item code shorter than two characters, such as the one from a blank line, ends
            ' processing of the whole file and skips any lines after it. This is not counted as a
            ' failure, so the file can still be deleted.
            If varitms.Length < 2 Then
                Exit While
            End If
            Try
                ' The status bar only shows progress. Any error while setting the panel text is
                ' ignored, so a bar with no panels does not stop the import.
                stbStatus.Panels(0).Text = varitms
            Catch ex As Exception

            End Try

            varitms = BuscarContenidoCampos(varstrLinea, 0)
            ' Positions 1 through 30 are fixed. The numeric, S-flag and text fields below rely on
            ' this order, so inserting a column in the file shifts every later field.
            varDescripcion = BuscarContenidoCampos(varstrLinea, 1)
            varCodAlterno = BuscarContenidoCampos(varstrLinea, 2)
            varfamilia = BuscarContenidoCampos(varstrLinea, 3)
            varGrupo = BuscarContenidoCampos(varstrLinea, 4)
            varClase = BuscarContenidoCampos(varstrLinea, 5)
            varRef = BuscarContenidoCampos(varstrLinea, 6)
            varValor = BuscarContenidoCampos(varstrLinea, 7)
            ' An empty field becomes 0. Otherwise the text goes through VB's implicit
            ' String-to-Double conversion, which follows the current culture, so "1,5" and "1.5"
            ' read differently depending on the machine's regional settings. Non-numeric text
            ' raises an exception that stops the read; the reader is still closed and the flag
            ' cleared, but the file is kept.
            If varValor.GetType.ToString.ToUpper() <> "SYSTEM.DBNULL" And varValor <> "" Then
                varcstPrm = BuscarContenidoCampos(varstrLinea, 7)
            Else
                varcstPrm = 0
            End If
            varValor = BuscarContenidoCampos(varstrLinea, 8)
            If varValor.GetType.ToString.ToUpper() <> "SYSTEM.DBNULL" And varValor <> "" Then
                varUltCst = BuscarContenidoCampos(varstrLinea, 8)
            Else
                varUltCst = 0
            End If
            varValor = BuscarContenidoCampos(varstrLinea, 9)
            If varValor.GetType.ToString.ToUpper() <> "SYSTEM.DBNULL" And varValor <> "" Then
                varCstFob = BuscarContenidoCampos(varstrLinea, 9)
            Else
                varCstFob = 0
            End If
            varValor = BuscarContenidoCampos(varstrLinea, 10)
            If varValor.GetType.ToString.ToUpper() <> "SYSTEM.DBNULL" And varValor <> "" Then
                varPrcLista = BuscarContenidoCampos(varstrLinea, 10)
            Else
                varPrcLista = 0
            End If
            varValor = BuscarContenidoCampos(varstrLinea, 11)
            If varValor.GetType.ToString.ToUpper() <> "SYSTEM.DBNULL" And varValor <> "" Then
                varPrcMay = BuscarContenidoCampos(varstrLinea, 11)
            Else
                varPrcMay = 0
            End If
            varValor = BuscarContenidoCampos(varstrLinea, 12)
            If varValor.GetType.ToString.ToUpper() <> "SYSTEM.DBNULL" And varValor <> "" Then
                varPrcMin = BuscarContenidoCampos(varstrLinea, 12)
            Else
                varPrcMin = 0
            End If

            varValor = BuscarContenidoCampos(varstrLinea, 13)
            If varValor.GetType.ToString.ToUpper() <> "SYSTEM.DBNULL" And varValor <> "" Then
                varPrcCtd = BuscarContenidoCampos(varstrLinea, 13)
            Else
                varPrcCtd = 0
            End If

            varUoM = BuscarContenidoCampos(varstrLinea, 14)
            varCajaMes = BuscarContenidoCampos(varstrLinea, 15)
            varSupPrim = BuscarContenidoCampos(varstrLinea, 16)
            varVPartNo = BuscarContenidoCampos(varstrLinea, 17)

            ' Only the exact text "S" gives True. Values such as "s", "Si" or an empty field all
            ' give False.
            varValor = BuscarContenidoCampos(varstrLinea, 18)
            If varValor.GetType.ToString.ToUpper() <> "SYSTEM.DBNULL" And varValor <> "" Then
                If varValor = "S" Then
                    varSencMercado = True
                Else

                    varSencMercado = False
                End If
            Else

                varSencMercado = False
            End If

            varValor = BuscarContenidoCampos(varstrLinea, 19)
            If varValor.GetType.ToString.ToUpper() <> "SYSTEM.DBNULL" And varValor <> "" Then
                varPesoComCobr = BuscarContenidoCampos(varstrLinea, 19)
            Else
                varPesoComCobr = 0
            End If
            ' Positions 20 through 23 fill the four ComCob values. Each empty field becomes 0,
            ' like the costs and prices above.
            varValor = BuscarContenidoCampos(varstrLinea, 20) 'comision resivo
            If varValor.GetType.ToString.ToUpper() <> "SYSTEM.DBNULL" And varValor <> "" Then
                varComCob = BuscarContenidoCampos(varstrLinea, 20)
            Else
                varComCob = 0
            End If
            varValor = BuscarContenidoCampos(varstrLinea, 21)
            If varValor.GetType.ToString.ToUpper() <> "SYSTEM.DBNULL" And varValor <> "" Then
                varComCob2 = BuscarContenidoCampos(varstrLinea, 21)
            Else
                varComCob2 = 0
            End If
            varValor = BuscarContenidoCampos(varstrLinea, 22)
            If varValor.GetType.ToString.ToUpper() <> "SYSTEM.DBNULL" And varValor <> "" Then
                varComCob3 = BuscarContenidoCampos(varstrLinea, 22)
            Else
                varComCob3 = 0
            End If
            varValor = BuscarContenidoCampos(varstrLinea, 23)
            If varValor.GetType.ToString.ToUpper() <> "SYSTEM.DBNULL" And varValor <> "" Then
                varComCob4 = BuscarContenidoCampos(varstrLinea, 23)
            Else
                varComCob4 = 0
            End If

            varMarca = BuscarContenidoCampos(varstrLinea, 24)
            varCodDeptoInv = BuscarContenidoCampos(varstrLinea, 25)
            varNomDeptoInv = BuscarContenidoCampos(varstrLinea, 26)

            ' Positions 27 and 28 are the quantities. They are written only to the inventory table
            ' in mode 1; mode 0 never sends them to the branches.
            varValor = BuscarContenidoCampos(varstrLinea, 27)
            If varValor.GetType.ToString.ToUpper() <> "SYSTEM.DBNULL" And varValor <> "" Then
                varQtyOnh = BuscarContenidoCampos(varstrLinea, 27)
            Else
                varQtyOnh = 0
            End If

            varValor = BuscarContenidoCampos(varstrLinea, 28)
            If varValor.GetType.ToString.ToUpper() <> "SYSTEM.DBNULL" And varValor <> "" Then
                varQtyOnhTotal = BuscarContenidoCampos(varstrLinea, 28)
            Else
                varQtyOnhTotal = 0
            End If
            ' Position 29 is read after the quantities, although it goes to the NomSup column next
            ' to the supervisor fields.
            varNomSup = BuscarContenidoCampos(varstrLinea, 29)
            'Tasado acero
            strValor = BuscarContenidoCampos(varstrLinea, 30)

            ' Unlike SencMercado, an empty field 30 gives True. Only a non-empty value other than
            ' "S" sets TaxCod to False.
            If strValor.GetType.ToString.ToUpper() <> "SYSTEM.DBNULL" And strValor <> "" Then
                If strValor = "S" Then
                    bolTasadoAcero = True
                Else
                    bolTasadoAcero = False
                End If
            Else
                bolTasadoAcero = True
            End If

            ' For any mode other than 0 or 1, lines are parsed but not applied. The file is still
            ' deleted because no failure is recorded.
            Select Case mvarTipoActualizacion

                Case 0
                    Try
                        Dim varitem As String = ""

                        ' Each row of dtConsultaLocalidad is one branch, and the branch code comes
                        ' from its "cod" column.
                        For Each objRowLocalidad As DataRow In dtConsultaLocalidad.Rows

                            varitem = objRowLocalidad.Item("cod")
                            ' The column list and the value list share the same comma-terminated
                            ' form, one value per column. For branch code " 02 " the values become
                            ' "CONEXION,02,1,1,". The looked-up "Indice" selects the connection,
                            ' and 0 means no match.
                            intIndiceConexion = BuscarDataRows("nomControl,Localid,Tp,Conected,", "CONEXION," + varitem.Trim() + "," & 1 & "," & 1 & ",", "Indice", dtConexionesDinamicas, 1)
                            If intIndiceConexion = 0 Then
                                ' A missing connection only shows a message and does not set the
                                ' failure flag. That branch misses this line, yet the file can
                                ' still be deleted.
                                MsgBox("Error buscando la conexion al Servidor para actualizar Datos Importacion. Sucursal " + varitem.Trim() + ", Notifique al Dpto de Informatica.", MsgBoxStyle.Critical)
                            Else
                                Dim oConexion As SqlClient.SqlConnection
                                ' intIndiceConexion is a field shared with the rest of the class.
                                ' It holds the index of the last branch connection looked up.
                                oConexion = sqlConexion(intIndiceConexion)
                                '---------------------------------------------------------
                                'itm = Codigo Principal
                                'DscLga = Descripcion Larga
                                'ItmCodAlt = Codigo Alterno
                                'Familia
                                'Grupo
                                'Clase
                                'Ref = Referencia
                                'CstPrm = Costo Primo
                                'UltCst = Ultimo Costo
                                'CstFob = Costo Fob
                                'PrcLista = Precio de Lista
                                'PrcMay = Precio Mayor
                                'PrcMin = Precio Minimo
                                'UoM = Unidad de Medida
                                'CantCaja = Caja Mes
                                'SupPrim = Supervisor Primario
                                'VpartNo = Vendor
                                'SencMercado = Sensible Mercado
                                'PsoEnv = Peso Envio
                                'TaxCod = Tasado Acero
                                'ComCob = Comision Cobro
                                '-----------------------------------------------------------

                                ActualizarCampo("itm", Trim(varitms), "DscLga", varDescripcion, "", "dtgprdmstr44101", dsdtgprdmstr44101, False, oConexion)
                                ' Every column is sent with its own ActualizarCampo call, keyed on
                                ' the trimmed item code in column itm. The Boolean and Double
                                ' values are passed as they are, not as text.
                                ActualizarCampo("itm", Trim(varitms), "ItmCodAlt", varCodAlterno, "", "dtgprdmstr44101", dsdtgprdmstr44101, False, oConexion)
                                ActualizarCampo("itm", Trim(varitms), "Familia", varfamilia, "", "dtgprdmstr44101", dsdtgprdmstr44101, False, oConexion)
                                ActualizarCampo("itm", Trim(varitms), "Grupo", varGrupo, "", "dtgprdmstr44101", dsdtgprdmstr44101, False, oConexion)
                                ActualizarCampo("itm", Trim(varitms), "Clase", varClase, "", "dtgprdmstr44101", dsdtgprdmstr44101, False, oConexion)
                                ActualizarCampo("itm", Trim(varitms), "Ref", varRef, "", "dtgprdmstr44101", dsdtgprdmstr44101, False, oConexion)
                                ActualizarCampo("itm", Trim(varitms), "CstPrm", varcstPrm, "", "dtgprdmstr44101", dsdtgprdmstr44101, False, oConexion)
                                ActualizarCampo("itm", Trim(varitms), "UltCst", varUltCst, "", "dtgprdmstr44101", dsdtgprdmstr44101, False, oConexion)
                                ActualizarCampo("itm", Trim(varitms), "CstFob", varCstFob, "", "dtgprdmstr44101", dsdtgprdmstr44101, False, oConexion)
                                ActualizarCampo("itm", Trim(varitms), "PrcLista", varPrcLista, "", "dtgprdmstr44101", dsdtgprdmstr44101, False, oConexion)
                                ActualizarCampo("itm", Trim(varitms), "PrcMay", varPrcMay, "", "dtgprdmstr44101", dsdtgprdmstr44101, False, oConexion)
                                ActualizarCampo("itm", Trim(varitms), "PrcMin", varPrcMin, "", "dtgprdmstr44101", dsdtgprdmstr44101, False, oConexion)
                                ActualizarCampo("itm", Trim(varitms), "PrcCtd", varPrcCtd, "", "dtgprdmstr44101", dsdtgprdmstr44101, False, oConexion)

                                ActualizarCampo("itm", Trim(varitms), "UoM", varUoM, "", "dtgprdmstr44101", dsdtgprdmstr44101, False, oConexion)
                                ActualizarCampo("itm", Trim(varitms), "CantCaja", varCajaMes, "", "dtgprdmstr44101", dsdtgprdmstr44101, False, oConexion)
                                ActualizarCampo("itm", Trim(varitms), "SupPrim", varSupPrim, "", "dtgprdmstr44101", dsdtgprdmstr44101, False, oConexion)
                                ' The same supervisor field from position 16 is written to both
                                ' SupPrim and CodSup.
                                ActualizarCampo("itm", Trim(varitms), "CodSup", varSupPrim, "", "dtgprdmstr44101", dsdtgprdmstr44101, False, oConexion)
                                ActualizarCampo("itm", Trim(varitms), "NomSup", varNomSup, "", "dtgprdmstr44101", dsdtgprdmstr44101, False, oConexion)

                                ActualizarCampo("itm", Trim(varitms), "VpartNo", varVPartNo, "", "dtgprdmstr44101", dsdtgprdmstr44101, False, oConexion)
                                ActualizarCampo("itm", Trim(varitms), "SencMercado", varSencMercado, "", "dtgprdmstr44101", dsdtgprdmstr44101, False, oConexion)
                                ActualizarCampo("itm", Trim(varitms), "PsoEnv", varPesoComCobr, "", "dtgprdmstr44101", dsdtgprdmstr44101, False, oConexion)

                                ActualizarCampo("itm", Trim(varitms), "TaxCod", bolTasadoAcero, "", "dtgprdmstr44101", dsdtgprdmstr44101, False, oConexion)
                                ActualizarCampo("itm", Trim(varitms), "ComCob", varComCob, "", "dtgprdmstr44101", dsdtgprdmstr44101, False, oConexion)

                                ActualizarCampo("itm", Trim(varitms), "ComCob2", varComCob2, "", "dtgprdmstr44101", dsdtgprdmstr44101, False, oConexion)
                                ActualizarCampo("itm", Trim(varitms), "ComCob3", varComCob3, "", "dtgprdmstr44101", dsdtgprdmstr44101, False, oConexion)
                                ActualizarCampo("itm", Trim(varitms), "ComCob4", varComCob4, "", "dtgprdmstr44101", dsdtgprdmstr44101, False, oConexion)
                                ActualizarCampo("itm", Trim(varitms), "Marca", varMarca, "", "dtgprdmstr44101", dsdtgprdmstr44101, False, oConexion)
                                ActualizarCampo("itm", Trim(varitms), "CodDeptoInv", varCodDeptoInv, "", "dtgprdmstr44101", dsdtgprdmstr44101, False, oConexion)
                                ActualizarCampo("itm", Trim(varitms), "NomDeptoInv", varNomDeptoInv, "", "dtgprdmstr44101", dsdtgprdmstr44101, False, oConexion)

                            End If
                        Next
                    Catch ex As Exception
                        ' An exception at one branch skips the remaining branches for this line
                        ' only. The flag is set, and the next line is still processed because this
                        ' Try sits inside the loop.
                        blnVerificaItemChange = True
                        MsgBox("Error, actualizando los precios y costos en las sucursales " + Err.Description, MsgBoxStyle.Critical)
                    End Try

                Case 1

                    Try
                        Dim vardtvtasInsertados As DataView = New DataView

                        vardtvtasInsertados.Table = dsdtgprdmstr44101.Tables("dtgprdmstr44101")

                        ' The row returned by BuscarDataRecNo is located by position, comparing
                        ' rows with Equals. If the returned row is not one of the table's rows,
                        ' varLineaEncontrada stays -1 and the item is appended instead of edited.
                        Dim objRowBuscaritm As DataRow = BuscarDataRecNo("itm", Trim(varitms), "dsclga", dsdtgprdmstr44101.Tables("dtgprdmstr44101"), 1)
                        Dim varLineaitm As Integer = 0, varLineaEncontrada As Integer = -1
                        For varLineaitm = 0 To dsdtgprdmstr44101.Tables("dtgprdmstr44101").Rows.Count - 1
                            If dsdtgprdmstr44101.Tables("dtgprdmstr44101").Rows(varLineaitm).Equals(objRowBuscaritm) Then
                                varLineaEncontrada = varLineaitm
                                Exit For
                            End If
                        Next
                        ' The lower bound tells found from not found, because -1 fails it. The
                        ' upper bound keeps Rows(varLineaEncontrada) inside the table.
                        If varLineaEncontrada >= 0 And varLineaEncontrada < dsdtgprdmstr44101.Tables("dtgprdmstr44101").Rows.Count Then
                            ' Editing the existing row in place marks it as changed. The adapter
                            ' Update at the end of mode 1 then sends it as an UPDATE.
                            With dsdtgprdmstr44101.Tables("dtgprdmstr44101").Rows(varLineaEncontrada)
                                .Item("DscLga") = varDescripcion
                                .Item("ItmCodAlt") = varCodAlterno
                                .Item("Familia") = varfamilia
                                .Item("Grupo") = varGrupo
                                .Item("Clase") = varClase
                                .Item("Ref") = varRef
                                .Item("CstPrm") = varcstPrm
                                .Item("UltCst") = varUltCst
                                .Item("CstFob") = varCstFob
                                .Item("PrcLista") = varPrcLista
                                .Item("PrcMay") = varPrcMay
                                .Item("PrcMin") = varPrcMin
                                .Item("PrcCtd") = varPrcCtd
                                .Item("UoM") = varUoM
                                .Item("CantCaja") = varCajaMes
                                .Item("SupPrim") = varSupPrim
                                .Item("CodSup") = varSupPrim
                                .Item("NomSup") = varNomSup
                                .Item("VpartNo") = varVPartNo
                                .Item("SencMercado") = varSencMercado
                                .Item("PsoEnv") = varPesoComCobr
                                .Item("TaxCod") = bolTasadoAcero
                                .Item("ComCob") = varComCob
                                .Item("ComCob2") = varComCob2
                                .Item("ComCob3") = varComCob3
                                .Item("ComCob4") = varComCob4
                                .Item("Marca") = varMarca
                                .Item("CodDeptoInv") = varCodDeptoInv
                                .Item("NomDeptoInv") = varNomDeptoInv
                            End With
                        Else
                            ' Both arrays are sized together so that each column name in
                            ' strReadLine has its value at the same index in objRow.
                            ReDim Preserve strReadLine(0 To 31)
                            ReDim Preserve objRow(0 To 31)
                            '---------------------------------------------------------
                            'itm = Codigo Principal
                            'DscLga = Descripcion Larga
                            'ItmCodAlt = Codigo Alterno
                            'Familia
                            'Grupo
                            'Clase
                            'Ref = Referencia
                            'CstPrm = Costo Primo
                            'UltCst = Ultimo Costo
                            'CstFob = Costo Fob
                            'PrcLista = Precio de Lista
                            'PrcMay = Precio Mayor
                            'PrcMin = Precio Minimo
                            'UoM = Unidad de Medida
                            'CantCaja = Caja Mes
                            'SupPrim = Supervisor Primario
                            'VpartNo = Vendor
                            'SencMercado = Sensible Mercado
                            'PsoEnv = Peso Envio
                            'TaxCod = Tasado Acero
                            'ComCob = Comision Cobro
                            '-----------------------------------------------------------

                            strReadLine(0) = "Itm"
                            objRow(0) = Trim(varitms)
                            strReadLine(1) = "DscLga"
                            objRow(1) = varDescripcion
                            strReadLine(2) = "ItmCodAlt"
                            objRow(2) = varCodAlterno
                            strReadLine(3) = "Familia"
                            objRow(3) = varfamilia
                            strReadLine(4) = "Grupo"
                            objRow(4) = varGrupo
                            strReadLine(5) = "Clase"
                            objRow(5) = varClase
                            strReadLine(6) = "Ref"
                            objRow(6) = varRef
                            ' Only a new row gets dsccrta, set to the same description as DscLga.
                            ' The edit branch above never changes dsccrta.
                            strReadLine(7) = "dsccrta"
                            objRow(7) = varDescripcion
                            strReadLine(8) = "CstPrm"
                            objRow(8) = varcstPrm
                            strReadLine(9) = "UltCst"
                            objRow(9) = varUltCst
                            strReadLine(10) = "CstFob"
                            objRow(10) = varCstFob
                            strReadLine(11) = "PrcLista"
                            objRow(11) = varPrcLista
                            strReadLine(12) = "PrcMay"
                            objRow(12) = varPrcMay
                            strReadLine(13) = "PrcMin"
                            objRow(13) = varPrcMin
                            strReadLine(14) = "UoM"
                            objRow(14) = varUoM
                            strReadLine(15) = "CantCaja"
                            objRow(15) = varCajaMes
                            strReadLine(16) = "SupPrim"
                            objRow(16) = varSupPrim
                            strReadLine(17) = "VpartNo"
                            objRow(17) = varVPartNo
                            strReadLine(18) = "PsoEnv"
                            objRow(18) = varPesoComCobr
                            strReadLine(19) = "ComCob"
                            objRow(19) = varComCob
                            strReadLine(20) = "ComCob2"
                            objRow(20) = varComCob2
                            strReadLine(21) = "ComCob3"
                            objRow(21) = varComCob3
                            strReadLine(22) = "ComCob4"
                            objRow(22) = varComCob4
                            strReadLine(23) = "Marca"
                            objRow(23) = varMarca
                            strReadLine(24) = "CodDeptoInv"
                            objRow(24) = varCodDeptoInv
                            strReadLine(25) = "NomDeptoInv"
                            objRow(25) = varNomDeptoInv
                            strReadLine(26) = "PrcCtd"
                            objRow(26) = varPrcCtd
                            strReadLine(27) = "SencMercado"
                            objRow(27) = varSencMercado
                            strReadLine(28) = "NomSup"
                            objRow(28) = varNomSup
                            strReadLine(29) = "TaxCod"
                            objRow(29) = bolTasadoAcero
                            strReadLine(30) = "CodSup"
                            objRow(30) = varSupPrim

                            ' The product row is added to the product table in dsdtgprdmstr44101.
                            ' The inventory table is handled next on its own, so an item can exist
                            ' in one table before the other.
                            InsertarDataSetDirect(strReadLine, objRow, "dtgprdmstr44101", dsdtgprdmstr44101)
                        End If

                        Dim vardtvtasInsertadosIvt As DataView = New DataView

                        vardtvtasInsertadosIvt.Table = dsdtgivtmstr44100.Tables("dtgivtmstr44100")

                        ' The inventory table is searched in the same way, by trimmed item code,
                        ' through BuscarDataRecNo and then a positional scan with Equals.
                        Dim objRowBuscaritmIvt As DataRow = BuscarDataRecNo("itm", Trim(varitms), "dsc", dsdtgivtmstr44100.Tables("dtgivtmstr44100"), 1)
                        Dim varLineaitmIvt As Integer = 0, varLineaEncontradaIvt As Integer = -1

                        varLineaitmIvt = 0
                        varLineaEncontradaIvt = -1

                        For varLineaitmIvt = 0 To dsdtgivtmstr44100.Tables("dtgivtmstr44100").Rows.Count - 1
                            If dsdtgivtmstr44100.Tables("dtgivtmstr44100").Rows(varLineaitmIvt).Equals(objRowBuscaritmIvt) Then
                                varLineaEncontradaIvt = varLineaitmIvt
                                Exit For
                            End If
                        Next
                        ' CodDeptoInv and NomDeptoInv are set only when the inventory row is
                        ' inserted. An edit leaves those two columns as they were.
                        If varLineaEncontradaIvt >= 0 And varLineaEncontradaIvt < dsdtgivtmstr44100.Tables("dtgivtmstr44100").Rows.Count Then
                            With dsdtgivtmstr44100.Tables("dtgivtmstr44100").Rows(varLineaEncontradaIvt)
                                .Item("Dsc") = varDescripcion
                                ' Localid is always overwritten with mvarstrSucursalDefault, on
                                ' edit as well as on insert. Every row written here is tied to the
                                ' default branch, whatever its previous value.
                                .Item("Localid") = mvarstrSucursalDefault
                                .Item("UoM") = varUoM
                                .Item("Familia") = varfamilia
                                .Item("Grupo") = varGrupo
                                .Item("Clase") = varClase
                                .Item("CodSup") = varSupPrim
                                .Item("NomSup") = varNomSup
                                .Item("VpartNo") = varVPartNo
                                .Item("QtyOnh") = varQtyOnh
                                .Item("QtyOnhTotal") = varQtyOnhTotal
                            End With
                        Else
                            ' The inventory insert uses its own pair of arrays, so its column list
                            ' is independent of the product insert above.
                            ReDim Preserve strReadLineIvt(0 To 14)
                            ReDim Preserve objRowIvt(0 To 14)


                            strReadLineIvt(0) = "Itm"
                            objRowIvt(0) = Trim(varitms)
                            strReadLineIvt(1) = "Dsc"
                            objRowIvt(1) = varDescripcion
                            strReadLineIvt(2) = "Localid"
                            objRowIvt(2) = mvarstrSucursalDefault
                            strReadLineIvt(3) = "UoM"
                            objRowIvt(3) = varUoM
                            strReadLineIvt(4) = "Familia"
                            objRowIvt(4) = varfamilia
                            strReadLineIvt(5) = "Grupo"
                            objRowIvt(5) = varGrupo
                            strReadLineIvt(6) = "Clase"
                            objRowIvt(6) = varClase
                            strReadLineIvt(7) = "CodSup"
                            objRowIvt(7) = varSupPrim
                            strReadLineIvt(8) = "NomSup"
                            objRowIvt(8) = varNomSup
                            strReadLineIvt(9) = "VpartNo"
                            objRowIvt(9) = varVPartNo
                            strReadLineIvt(10) = "CodDeptoInv"
                            objRowIvt(10) = varCodDeptoInv
                            strReadLineIvt(11) = "NomDeptoInv"
                            objRowIvt(11) = varNomDeptoInv
                            strReadLineIvt(12) = "QtyOnh"
                            objRowIvt(12) = varQtyOnh
                            strReadLineIvt(13) = "QtyOnhTotal"
                            objRowIvt(13) = varQtyOnhTotal


                            ' Item code, description and default branch come first in the column
                            ' list. The remaining values follow in the order fixed by the names in
                            ' strReadLineIvt.
                            InsertarDataSetDirect(strReadLineIvt, objRowIvt, "dtgivtmstr44100", dsdtgivtmstr44100)
                        End If
                    Catch ex As Exception
                        ' A failure here can leave the product table already changed while the
                        ' inventory table is not. The flag is set and the next line is still read.
                        blnVerificaItemChange = True

                        MsgBox("Error, actualizando los precios y costos en las sucursales " + Err.Description, MsgBoxStyle.Critical)

                    End Try

            End Select

        End While
        Catch ex As Exception
            blnVerificaItemChange = True
        End Try
        ' The reader is closed after both normal and failed reading, and before the file is
        ' deleted. Without this, the reader's own handle would keep the file open.
        objreader.Close()
        ' Only mode 1 writes the in-memory DataSets to the database. Mode 0 has already written
        ' directly through each branch connection.
        If mvarTipoActualizacion = 1 Then
            Try
                ' SqlCommandBuilder derives INSERT, UPDATE and DELETE from each SELECT *.
                ' RefreshSchema makes it read the current table schema. The UPDATE and DELETE
                ' commands need a primary key or unique column returned by the query, otherwise
                ' GetUpdateCommand throws and the catch below runs.
                sqlcmdbasec = New SqlClient.SqlCommand(varstrcmdsqlbasec, oblavoSqlConexion)
                sqlDataAdapterBasec = New SqlClient.SqlDataAdapter(sqlcmdbasec)
                sqlDataAdapterBasec.SelectCommand = sqlcmdbasec
                sqlCBbasec = New SqlClient.SqlCommandBuilder(sqlDataAdapterBasec)
                sqlCBbasec.RefreshSchema()
                sqlDataAdapterBasec.InsertCommand = sqlCBbasec.GetInsertCommand()
                sqlDataAdapterBasec.UpdateCommand = sqlCBbasec.GetUpdateCommand()
                sqlDataAdapterBasec.DeleteCommand = sqlCBbasec.GetDeleteCommand()

                ' The inventory adapter is built the same way, on the same connection.
                sqlcmdproductos = New SqlClient.SqlCommand(strSQLproductos, oblavoSqlConexion)
                sqlDataAdapterproductos = New SqlClient.SqlDataAdapter(sqlcmdproductos)
                sqlDataAdapterproductos.SelectCommand = sqlcmdproductos
                sqlCBProductos = New SqlClient.SqlCommandBuilder(sqlDataAdapterproductos)
                sqlCBProductos.RefreshSchema()
                sqlDataAdapterproductos.InsertCommand = sqlCBProductos.GetInsertCommand()
                sqlDataAdapterproductos.UpdateCommand = sqlCBProductos.GetUpdateCommand()
                sqlDataAdapterproductos.DeleteCommand = sqlCBProductos.GetDeleteCommand()


                ' Both updates run on one connection with no transaction. If the inventory update
                ' fails, the product changes already sent stay saved. A successful adapter Update
                ' accepts the sent rows, so they are not sent again.
                oblavoSqlConexion.Open()
                sqlDataAdapterBasec.Update(dsdtgprdmstr44101, "dtgprdmstr44101")
                sqlDataAdapterproductos.Update(dsdtgivtmstr44100, "dtgivtmstr44100")
                oblavoSqlConexion.Close()
            Catch ex As Exception
                ' Two messages are shown for one failure, and the connection is closed. The flag
                ' keeps the file so its lines can be applied again.
                MsgBox("2. Error. Funcion (Update de la clase ClassDataControles)  Descripcion :" & Err.Description & " SQL ", MsgBoxStyle.OkOnly)
                MessageBox.Show(ex.Message & " Errores ")
                oblavoSqlConexion.Close()
                blnVerificaItemChange = True
            End Try
        End If

        ' A fixed half-second pause runs on every path that reaches this point, before the delete.
        Threading.Thread.Sleep(500)
        ' The file is deleted only when the save above succeeded and no line or branch update
        ' failed; otherwise it is kept, so those changes can be replayed from it afterwards. Kill
        ' throws if the file is gone or locked, and that exception is not caught here.
        If Not blnVerificaItemChange Then
            Kill(varstrFilePath)
        End If
        ' The flag is cleared on both outcomes that reach this line, after the delete and before
        ' the failure return.
        m_varProcesandoItems = False
        ' A failure gives -1 even after some lines or branches were applied. Callers cannot tell
        ' partial application from total failure by this value.
        If blnVerificaItemChange Then
            Return -1
        End If
    End Function

End Class
