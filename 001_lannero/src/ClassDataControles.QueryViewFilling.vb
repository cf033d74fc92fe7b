Imports System.Data.SqlClient
Imports System.Globalization

Partial Public Class ClassDataControles


    ''' <summary>
    ''' Builds a SELECT on rvcStrTabla, runs it, loads the rows into a new DataSet and into rcvDtb,
    ''' points rcvDv at the new table and hands the view to RellenarGridsVistas to lay out dgrdGrid.
    ''' The WHERE clause is written as literal text, and each value's form is chosen from the column
    ''' type that BuscarTiposdeCampos reports for rcvDs. The connection must be closed on entry,
    ''' because both Try blocks call Open.
    ''' </summary>
    Public Sub RellenarVistaConsulta(ByVal rvcStrTabla As String, ByVal rvcStrIndiceTabla As String, ByVal rvcStrIndiceArgumentoTabla As String, ByVal rvcStrArgumentoBusquedaTabla As String, _
    ByVal rvcStrComparacionBusquedaTabla As String, ByVal rvcStrCamposTabla As String, ByVal rvcStrCamposTablaSelect As String, ByVal rvcStrTitulosColumnasTabla As String, _
    ByVal rvcStrSizeColumnasTabla As String, ByVal rvcStrFormatoColumnasTabla As String, ByVal rcvDs As DataSet, ByVal rcvDtb As DataTable, ByVal rcvDv As DataView, _
    ByVal dgrdGrid As DataGrid, ByVal rcvSetearStilo As Boolean, ByVal rcvBoolUsarWhereConsulta As Boolean, ByVal rcvStrConexion As SqlConnection)

        Dim sqlstrConsulta As String = ""
        Dim strTipodeCampo As String = ""
        Dim rvcCarActual As Char
        ' Each array has 101 slots (0 to 100). A list with more items throws
        ' IndexOutOfRangeException, which lands in the handler at 802.
        Dim vecStrArgBusq(100) As String
        Dim vecStrIndiceTabla(100) As String
        Dim vecCarComp(100) As String
        Dim intIndice As Integer = 0
        Dim strTemp As String = ""
        Dim rvcStrIndice As String = ""

        Dim sqladapter As SqlDataAdapter

        Try
            ' When rcvBoolUsarWhereConsulta is False, the branch at 800 runs and reads the whole
            ' table ordered by rvcStrIndiceTabla.
            If rcvBoolUsarWhereConsulta = True Then
                sqlstrConsulta = "SELECT " & rvcStrCamposTablaSelect & " FROM " & rvcStrTabla
                sqlstrConsulta = sqlstrConsulta.Trim & " where "

                ' A trailing comma on the key list selects the multi-key form. Keys, comparisons
                ' and arguments are then three parallel comma-terminated lists, matched by
                ' position.
                If Right(rvcStrIndiceArgumentoTabla.ToString.Trim(), 1) = "," Then

                    intIndice = 0
                    ' A key is stored only when a comma follows it. Because the list ends with a
                    ' comma, strTemp is empty after this loop.
                    For Each rvcCarActual In rvcStrIndiceArgumentoTabla.ToString()
                        If rvcCarActual.ToString = "," Then
                            vecStrIndiceTabla(intIndice) = Trim(strTemp)
                            intIndice = intIndice + 1
                            strTemp = ""
                        Else
                            strTemp = strTemp + rvcCarActual
                        End If
                    Next rvcCarActual
                    intIndice = 0
                    strTemp = ""

                    ' Only this list is trimmed before scanning. strTemp is not cleared after the
                    ' loop, so the comparison list must also end with a comma, or its trailing
                    ' text is glued to the front of the first argument.
                    For Each rvcCarActual In rvcStrComparacionBusquedaTabla.ToString().Trim()
                        If rvcCarActual.ToString = "," Then
                            vecCarComp(intIndice) = Trim(strTemp)
                            intIndice = intIndice + 1
                            strTemp = ""
                        Else
                            strTemp = strTemp + rvcCarActual
                        End If
                    Next rvcCarActual

                    intIndice = 0
                    ' Each argument uses the key and comparison at its own index. An argument with
                    ' no key at that index meets a Nothing entry, whose Trim throws into the
                    ' handler at 802. Arguments are stored untrimmed but trimmed when written.
                    For Each rvcCarActual In rvcStrArgumentoBusquedaTabla.ToString()
                        If rvcCarActual.ToString = "," Then
                            vecStrArgBusq(intIndice) = strTemp
                            ' The branch below depends on the returned type name. Any name not
                            ' listed, such as a decimal or 64-bit type, adds no condition for that
                            ' key, though the key still goes into the ORDER BY list.
                            strTipodeCampo = BuscarTiposdeCampos(rcvDs, rvcStrTabla, vecStrIndiceTabla(intIndice).Trim())
                            Select Case strTipodeCampo.Trim().ToUpper()
                                Case "SYSTEM.STRING"
                                    ' Single quotes are doubled, so O'Neil becomes 'O''Neil'. The
                                    ' comparison text is inserted as it stands, for example "=" or
                                    ' ">=".
                                    sqlstrConsulta = sqlstrConsulta & rvcStrTabla & "." & vecStrIndiceTabla(intIndice).ToString().Trim() & vecCarComp(intIndice).ToString().Trim() & "'" & Replace(vecStrArgBusq(intIndice).Trim, "'", "''") & "' and "
                                Case "SYSTEM.DOUBLE"
                                    ' Example: " 12.50 " is written as 12.5 whatever the machine's
                                    ' culture. "1,5" or an empty argument throws FormatException
                                    ' and ends the method through the handler.
                                    sqlstrConsulta = sqlstrConsulta & rvcStrTabla & "." & vecStrIndiceTabla(intIndice).ToString().Trim() & vecCarComp(intIndice).ToString().Trim() & LiteralNumerico(vecStrArgBusq(intIndice)) & " and "
                                Case "SYSTEM.INT32"
                                    sqlstrConsulta = sqlstrConsulta & rvcStrTabla & "." & vecStrIndiceTabla(intIndice).ToString().Trim() & vecCarComp(intIndice).ToString().Trim() & LiteralNumerico(vecStrArgBusq(intIndice)) & " and "
                                Case "SYSTEM.INT16"
                                    sqlstrConsulta = sqlstrConsulta & rvcStrTabla & "." & vecStrIndiceTabla(intIndice).ToString().Trim() & vecCarComp(intIndice).ToString().Trim() & LiteralNumerico(vecStrArgBusq(intIndice)) & " and "
                                Case "SYSTEM.BOOLEAN"
                                    ' FALSE, TRUE, 0 and 1 are accepted, in any case and with
                                    ' surrounding spaces. Any other value adds no condition for
                                    ' this key.
                                    If vecStrArgBusq(intIndice).Trim.ToUpper = "FALSE" Then
                                        sqlstrConsulta = sqlstrConsulta & rvcStrTabla & "." & vecStrIndiceTabla(intIndice).ToString().Trim() & vecCarComp(intIndice).ToString().Trim() & "0 and "
                                    ElseIf vecStrArgBusq(intIndice).Trim.ToUpper() = "TRUE" Then
                                        sqlstrConsulta = sqlstrConsulta & rvcStrTabla & "." & vecStrIndiceTabla(intIndice).ToString().Trim() & vecCarComp(intIndice).ToString().Trim() & "1 and "
                                    ElseIf vecStrArgBusq(intIndice).Trim.ToUpper = "0" Then
                                        sqlstrConsulta = sqlstrConsulta & rvcStrTabla & "." & vecStrIndiceTabla(intIndice).ToString().Trim() & vecCarComp(intIndice).ToString().Trim() & "0 and "
                                    ElseIf vecStrArgBusq(intIndice).Trim.ToUpper() = "1" Then
                                        sqlstrConsulta = sqlstrConsulta & rvcStrTabla & "." & vecStrIndiceTabla(intIndice).ToString().Trim() & vecCarComp(intIndice).ToString().Trim() & "1 and "
                                    End If
                                Case "SYSTEM.DATETIME"
                                    ' Convert.ToDateTime parses with the current culture. Only the
                                    ' date part is written, as 'yyyy-MM-dd', so any time in the
                                    ' argument is dropped.
                                    sqlstrConsulta = sqlstrConsulta & rvcStrTabla & "." & vecStrIndiceTabla(intIndice).ToString().Trim() & vecCarComp(intIndice).ToString().Trim() & "'" & Format(Convert.ToDateTime(vecStrArgBusq(intIndice).Trim()), "yyyy-MM-dd") & "' and "
                            End Select

                            ' Boolean keys are left out of the ORDER BY list. Every other key is
                            ' added as table.column, in argument order.
                            If strTipodeCampo.Trim.ToUpper = "SYSTEM.BOOLEAN" Then
                            Else
                                rvcStrIndice = rvcStrIndice & rvcStrTabla & "." & vecStrIndiceTabla(intIndice).ToString().Trim() & ","
                            End If

                            intIndice = intIndice + 1
                            strTemp = ""
                        Else
                            strTemp = strTemp + rvcCarActual
                        End If
                    Next rvcCarActual

                    ' Removes the "and" left after the last condition. The space before it remains
                    ' and is trimmed at 762.
                    If Right(sqlstrConsulta.Trim, 3) = "and" Then
                        sqlstrConsulta = Left(sqlstrConsulta.Trim(), Len(sqlstrConsulta.Trim()) - 3)
                    End If

                    ' Worked example: keys "cod,pre,", comparisons "=,>,", arguments "A1,10," with
                    ' types String and Double give "SELECT f FROM prod where prod.cod='A1' and
                    ' prod.pre>10 order by  prod.cod,prod.pre".
                    If rvcStrIndice.Trim <> "" Then
                        If Right(rvcStrIndice.Trim(), 1) = "," Then
                            rvcStrIndice = Left(rvcStrIndice.Trim(), Len(rvcStrIndice.Trim()) - 1)
                        End If
                        sqlstrConsulta = sqlstrConsulta.Trim & " order by  " & rvcStrIndice
                    Else
                        ' Reached when every key was Boolean, so the order falls back to
                        ' rvcStrIndiceTabla.
                        sqlstrConsulta = sqlstrConsulta.Trim & " order by " & rvcStrTabla & "." & rvcStrIndiceTabla
                    End If

                Else
                    ' The single-key form uses the key, comparison and argument strings whole. The
                    ' key is not trimmed here, so stray spaces reach both the type lookup and the
                    ' SQL.
                    strTipodeCampo = BuscarTiposdeCampos(rcvDs, rvcStrTabla, rvcStrIndiceArgumentoTabla)
                    Select Case strTipodeCampo.Trim().ToUpper()
                        Case "SYSTEM.STRING"
                            sqlstrConsulta = sqlstrConsulta & rvcStrTabla & "." & rvcStrIndiceArgumentoTabla & rvcStrComparacionBusquedaTabla & "'" & Replace(Trim(rvcStrArgumentoBusquedaTabla), "'", "''") & "'"
                        Case "SYSTEM.DOUBLE"
                            sqlstrConsulta = sqlstrConsulta & rvcStrTabla & "." & rvcStrIndiceArgumentoTabla & rvcStrComparacionBusquedaTabla & LiteralNumerico(rvcStrArgumentoBusquedaTabla)
                        Case "SYSTEM.INT32"
                            sqlstrConsulta = sqlstrConsulta & rvcStrTabla & "." & rvcStrIndiceArgumentoTabla & rvcStrComparacionBusquedaTabla & LiteralNumerico(rvcStrArgumentoBusquedaTabla)
                        Case "SYSTEM.INT16"
                            sqlstrConsulta = sqlstrConsulta & rvcStrTabla & "." & rvcStrIndiceArgumentoTabla & rvcStrComparacionBusquedaTabla & LiteralNumerico(rvcStrArgumentoBusquedaTabla)
                        Case "SYSTEM.BOOLEAN"
                            If rvcStrArgumentoBusquedaTabla.Trim.ToUpper = "FALSE" Then
                                sqlstrConsulta = sqlstrConsulta & rvcStrTabla & "." & rvcStrIndiceArgumentoTabla & rvcStrComparacionBusquedaTabla & "0"
                            ElseIf rvcStrArgumentoBusquedaTabla.Trim.ToUpper = "TRUE" Then
                                sqlstrConsulta = sqlstrConsulta & rvcStrTabla & "." & rvcStrIndiceArgumentoTabla & rvcStrComparacionBusquedaTabla & "1"
                            ElseIf rvcStrArgumentoBusquedaTabla.Trim.ToUpper = "0" Then
                                sqlstrConsulta = sqlstrConsulta & rvcStrTabla & "." & rvcStrIndiceArgumentoTabla & rvcStrComparacionBusquedaTabla & "0"
                            ElseIf rvcStrArgumentoBusquedaTabla.Trim.ToUpper = "1" Then
                                sqlstrConsulta = sqlstrConsulta & rvcStrTabla & "." & rvcStrIndiceArgumentoTabla & rvcStrComparacionBusquedaTabla & "1"
                            End If
                        Case "SYSTEM.DATETIME"
                            sqlstrConsulta = sqlstrConsulta & rvcStrTabla & "." & rvcStrIndiceArgumentoTabla & rvcStrComparacionBusquedaTabla & "'" & Format(Convert.ToDateTime(rvcStrArgumentoBusquedaTabla.Trim), "yyyy-MM-dd") & "'"
                    End Select

                    ' Both branches append the same ORDER BY, so the row order is always
                    ' rvcStrIndiceTabla here.
                    If strTipodeCampo.Trim.ToUpper = "SYSTEM.BOOLEAN" Then
                        sqlstrConsulta = sqlstrConsulta & " order by " & rvcStrTabla & "." & rvcStrIndiceTabla
                    Else
                        sqlstrConsulta = sqlstrConsulta & " order by " & rvcStrTabla & "." & rvcStrIndiceTabla
                    End If

                End If
            Else
                sqlstrConsulta = "SELECT " & rvcStrCamposTablaSelect & " FROM " & rvcStrTabla & " order by " & rvcStrIndiceTabla
            End If
        Catch ex As Exception
            ' Parsing failures, array overflow and type-lookup errors all land here. The method
            ' stops before any query runs, so the grid and the view keep their previous contents.
            rcvStrConexion.Close()
            MessageBox.Show(" En Rellenar vista Consulta  " & ex.Message)
            Exit Sub
        End Try

        'a este punto tengo la sql ya armada 
        sqladapter = New SqlDataAdapter(sqlstrConsulta, rcvStrConexion)
        ' rcvDs is passed ByVal, so this new DataSet replaces only the local reference. The
        ' caller's DataSet, used above for the type lookups, is not filled.
        rcvDs = New DataSet
        Try
            rcvStrConexion.Open()
            ' The query runs twice, once into the new DataSet under the table name and once into
            ' rcvDtb. Fill adds rows to whatever rcvDtb already holds.
            sqladapter.Fill(rcvDs, rvcStrTabla)
            sqladapter.Fill(rcvDtb)
            rcvStrConexion.Close()
            ' The view is pointed at the table only after the connection is closed. If either Fill
            ' throws, this line and the grid refresh are skipped.
            rcvDv.Table = rcvDs.Tables(rvcStrTabla)
            RellenarGridsVistas(dgrdGrid, rcvDv, rvcStrTabla, rvcStrCamposTabla, rvcStrTitulosColumnasTabla, rvcStrSizeColumnasTabla, rvcStrFormatoColumnasTabla, rvcStrIndiceTabla, rcvSetearStilo)
        Catch ex As Exception
            ' Err.Description holds the caught exception's message, so a failure shows the same
            ' text in two boxes.
            MsgBox("ERROR RELLENANDO EL GRID " & Err.Description)
            rcvStrConexion.Close()
            MessageBox.Show(" En Rellenar vista Consulta  " & ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Builds the same kinds of WHERE clause as RellenarVistaConsulta, then fills the caller's
    ''' rcvDs under rvcStrTabla, with no grid, view or extra table. Since the DataSet object itself
    ''' is filled, rows are added to any table of that name it already holds. The connection must be
    ''' closed on entry.
    ''' </summary>
    Public Sub RellenarVistaConsultaRelacion(ByVal rvcStrTabla As String, ByVal rvcStrIndiceTabla As String, ByVal rvcStrIndiceArgumentoTabla As String, ByVal rvcStrArgumentoBusquedaTabla As String, _
    ByVal rvcStrComparacionBusquedaTabla As String, ByVal rvcStrCamposTablaSelect As String, ByVal rcvDs As DataSet, ByVal rcvDtb As DataTable, ByVal rcvBoolUsarWhereConsulta As Boolean, ByVal rcvStrConexion As SqlConnection)

        Dim sqlstrConsulta As String = ""
        Dim strTipodeCampo As String = ""
        Dim rvcCarActual As Char
        Dim vecStrArgBusq(100) As String
        Dim vecStrIndiceTabla(100) As String
        Dim vecCarComp(100) As String
        Dim intIndice As Integer = 0
        Dim strTemp As String = ""
        Dim rvcStrIndice As String = ""
        Dim sqladapter As SqlDataAdapter

        Try

            If rcvBoolUsarWhereConsulta = True Then
                sqlstrConsulta = "SELECT " & rvcStrCamposTablaSelect & " FROM " & rvcStrTabla
                sqlstrConsulta = sqlstrConsulta.Trim & " where "

                ' As in RellenarVistaConsulta, a trailing comma selects the parallel
                ' comma-terminated lists. The comparison list must end with a comma, because
                ' strTemp is not cleared before the argument loop.
                If Right(rvcStrIndiceArgumentoTabla.ToString.Trim(), 1) = "," Then

                    intIndice = 0
                    For Each rvcCarActual In rvcStrIndiceArgumentoTabla.ToString()
                        If rvcCarActual.ToString = "," Then
                            vecStrIndiceTabla(intIndice) = Trim(strTemp)
                            intIndice = intIndice + 1
                            strTemp = ""
                        Else
                            strTemp = strTemp + rvcCarActual
                        End If
                    Next rvcCarActual
                    intIndice = 0
                    strTemp = ""

                    For Each rvcCarActual In rvcStrComparacionBusquedaTabla.ToString().Trim()
                        If rvcCarActual.ToString = "," Then
                            vecCarComp(intIndice) = Trim(strTemp)
                            intIndice = intIndice + 1
                            strTemp = ""
                        Else
                            strTemp = strTemp + rvcCarActual
                        End If
                    Next rvcCarActual

                    intIndice = 0
                    For Each rvcCarActual In rvcStrArgumentoBusquedaTabla.ToString()
                        If rvcCarActual.ToString = "," Then
                            vecStrArgBusq(intIndice) = strTemp
                            ' Type names not listed below add no condition. An argument with no
                            ' key at its index throws into the handler at 960.
                            strTipodeCampo = BuscarTiposdeCampos(rcvDs, rvcStrTabla, vecStrIndiceTabla(intIndice).Trim())
                            Select Case strTipodeCampo.Trim().ToUpper()
                                Case "SYSTEM.STRING"
                                    sqlstrConsulta = sqlstrConsulta & rvcStrTabla & "." & vecStrIndiceTabla(intIndice).ToString().Trim() & vecCarComp(intIndice).ToString().Trim() & "'" & Replace(vecStrArgBusq(intIndice).Trim, "'", "''") & "' and "
                                Case "SYSTEM.DOUBLE"
                                    sqlstrConsulta = sqlstrConsulta & rvcStrTabla & "." & vecStrIndiceTabla(intIndice).ToString().Trim() & vecCarComp(intIndice).ToString().Trim() & LiteralNumerico(vecStrArgBusq(intIndice)) & " and "
                                Case "SYSTEM.INT32"
                                    sqlstrConsulta = sqlstrConsulta & rvcStrTabla & "." & vecStrIndiceTabla(intIndice).ToString().Trim() & vecCarComp(intIndice).ToString().Trim() & LiteralNumerico(vecStrArgBusq(intIndice)) & " and "
                                Case "SYSTEM.INT16"
                                    sqlstrConsulta = sqlstrConsulta & rvcStrTabla & "." & vecStrIndiceTabla(intIndice).ToString().Trim() & vecCarComp(intIndice).ToString().Trim() & LiteralNumerico(vecStrArgBusq(intIndice)) & " and "
                                Case "SYSTEM.BOOLEAN"
                                    If vecStrArgBusq(intIndice).Trim.ToUpper = "FALSE" Then
                                        sqlstrConsulta = sqlstrConsulta & rvcStrTabla & "." & vecStrIndiceTabla(intIndice).ToString().Trim() & vecCarComp(intIndice).ToString().Trim() & "0 and "
                                    ElseIf vecStrArgBusq(intIndice).Trim.ToUpper() = "TRUE" Then
                                        sqlstrConsulta = sqlstrConsulta & rvcStrTabla & "." & vecStrIndiceTabla(intIndice).ToString().Trim() & vecCarComp(intIndice).ToString().Trim() & "1 and "
                                    ElseIf vecStrArgBusq(intIndice).Trim.ToUpper = "0" Then
                                        sqlstrConsulta = sqlstrConsulta & rvcStrTabla & "." & vecStrIndiceTabla(intIndice).ToString().Trim() & vecCarComp(intIndice).ToString().Trim() & "0 and "
                                    ElseIf vecStrArgBusq(intIndice).Trim.ToUpper() = "1" Then
                                        sqlstrConsulta = sqlstrConsulta & rvcStrTabla & "." & vecStrIndiceTabla(intIndice).ToString().Trim() & vecCarComp(intIndice).ToString().Trim() & "1 and "
                                    End If
                                Case "SYSTEM.DATETIME"
                                    sqlstrConsulta = sqlstrConsulta & rvcStrTabla & "." & vecStrIndiceTabla(intIndice).ToString().Trim() & vecCarComp(intIndice).ToString().Trim() & "'" & Format(Convert.ToDateTime(vecStrArgBusq(intIndice).Trim()), "yyyy-MM-dd") & "' and "
                            End Select

                            ' Boolean keys stay out of the ORDER BY list. If every key was
                            ' Boolean, the order falls back to rvcStrIndiceTabla at 921.
                            If strTipodeCampo.Trim.ToUpper = "SYSTEM.BOOLEAN" Then
                            Else
                                rvcStrIndice = rvcStrIndice & rvcStrTabla & "." & vecStrIndiceTabla(intIndice).ToString().Trim() & ","
                            End If

                            intIndice = intIndice + 1
                            strTemp = ""
                        Else
                            strTemp = strTemp + rvcCarActual
                        End If
                    Next rvcCarActual

                    If Right(sqlstrConsulta.Trim, 3) = "and" Then
                        sqlstrConsulta = Left(sqlstrConsulta.Trim(), Len(sqlstrConsulta.Trim()) - 3)
                    End If

                    If rvcStrIndice.Trim <> "" Then
                        If Right(rvcStrIndice.Trim(), 1) = "," Then
                            rvcStrIndice = Left(rvcStrIndice.Trim(), Len(rvcStrIndice.Trim()) - 1)
                        End If
                        sqlstrConsulta = sqlstrConsulta.Trim & " order by  " & rvcStrIndice
                    Else
                        sqlstrConsulta = sqlstrConsulta.Trim & " order by " & rvcStrTabla & "." & rvcStrIndiceTabla
                    End If

                Else
                    ' Unlike the grid version, the key is trimmed for the type lookup, but it is
                    ' still inserted untrimmed into the SQL below.
                    strTipodeCampo = BuscarTiposdeCampos(rcvDs, rvcStrTabla, rvcStrIndiceArgumentoTabla.Trim())
                    Select Case strTipodeCampo.Trim().ToUpper()
                        Case "SYSTEM.STRING"
                            sqlstrConsulta = sqlstrConsulta & rvcStrTabla & "." & rvcStrIndiceArgumentoTabla & rvcStrComparacionBusquedaTabla & "'" & Replace(Trim(rvcStrArgumentoBusquedaTabla), "'", "''") & "'"
                        Case "SYSTEM.DOUBLE"
                            sqlstrConsulta = sqlstrConsulta & rvcStrTabla & "." & rvcStrIndiceArgumentoTabla & rvcStrComparacionBusquedaTabla & LiteralNumerico(rvcStrArgumentoBusquedaTabla)
                        Case "SYSTEM.INT32"
                            sqlstrConsulta = sqlstrConsulta & rvcStrTabla & "." & rvcStrIndiceArgumentoTabla & rvcStrComparacionBusquedaTabla & LiteralNumerico(rvcStrArgumentoBusquedaTabla)
                        Case "SYSTEM.INT16"
                            sqlstrConsulta = sqlstrConsulta & rvcStrTabla & "." & rvcStrIndiceArgumentoTabla & rvcStrComparacionBusquedaTabla & LiteralNumerico(rvcStrArgumentoBusquedaTabla)
                        Case "SYSTEM.BOOLEAN"
                            If rvcStrArgumentoBusquedaTabla.Trim.ToUpper = "FALSE" Then
                                sqlstrConsulta = sqlstrConsulta & rvcStrTabla & "." & rvcStrIndiceArgumentoTabla & rvcStrComparacionBusquedaTabla & "0"
                            ElseIf rvcStrArgumentoBusquedaTabla.Trim.ToUpper = "TRUE" Then
                                sqlstrConsulta = sqlstrConsulta & rvcStrTabla & "." & rvcStrIndiceArgumentoTabla & rvcStrComparacionBusquedaTabla & "1"
                            ElseIf rvcStrArgumentoBusquedaTabla.Trim.ToUpper = "0" Then
                                sqlstrConsulta = sqlstrConsulta & rvcStrTabla & "." & rvcStrIndiceArgumentoTabla & rvcStrComparacionBusquedaTabla & "0"
                            ElseIf rvcStrArgumentoBusquedaTabla.Trim.ToUpper = "1" Then
                                sqlstrConsulta = sqlstrConsulta & rvcStrTabla & "." & rvcStrIndiceArgumentoTabla & rvcStrComparacionBusquedaTabla & "1"
                            End If
                        Case "SYSTEM.DATETIME"
                            sqlstrConsulta = sqlstrConsulta & rvcStrTabla & "." & rvcStrIndiceArgumentoTabla & rvcStrComparacionBusquedaTabla & "'" & Format(Convert.ToDateTime(rvcStrArgumentoBusquedaTabla.Trim), "yyyy-MM-dd") & "'"
                    End Select

                    ' Differs from the grid version: a non-Boolean key orders by the searched
                    ' column itself, and only a Boolean key orders by rvcStrIndiceTabla.
                    If strTipodeCampo.Trim.ToUpper <> "SYSTEM.BOOLEAN" Then
                        sqlstrConsulta = sqlstrConsulta & " order by " & rvcStrTabla & "." & rvcStrIndiceArgumentoTabla
                    Else
                        sqlstrConsulta = sqlstrConsulta & " order by " & rvcStrTabla & "." & rvcStrIndiceTabla
                    End If

                End If
            Else
                sqlstrConsulta = "SELECT " & rvcStrCamposTablaSelect & " FROM " & rvcStrTabla & " order by " & rvcStrIndiceTabla
            End If

        Catch ex As Exception
            ' Shows two boxes with the same message, closes the connection and stops, so rcvDs is
            ' left unchanged.
            MsgBox("ERROR FORMANDO EL SQL " & Err.Description)
            rcvStrConexion.Close()
            MessageBox.Show(" En Rellenar vista Consulta  " & ex.Message)
            Exit Sub
        End Try

        'a este punto tengo la sql ya armada 
        sqladapter = New SqlDataAdapter(sqlstrConsulta, rcvStrConexion)
        Try
            rcvStrConexion.Open()
            ' This Fill uses the caller's DataSet object, so the loaded rows are visible to the
            ' caller after return.
            sqladapter.Fill(rcvDs, rvcStrTabla)
            rcvStrConexion.Close()
        Catch ex As Exception
            MsgBox("ERROR RELLENANDO EL GRID " & Err.Description)
            rcvStrConexion.Close()
            MessageBox.Show(" En Rellenar vista Consulta  " & ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Turns a user-entered number into a SQL literal. The number is parsed with the invariant
    ''' culture, so only "." counts as the decimal mark, and it is printed in round-trip form.
    ''' Example: "1e3" gives "1000" and " 0.50 " gives "0.5". Text with a thousands comma, or empty
    ''' text, throws FormatException to the caller.
    ''' </summary>
    Private Shared Function LiteralNumerico(ByVal valor As String) As String
        Return Double.Parse(valor.Trim(), NumberStyles.Float, CultureInfo.InvariantCulture).ToString("R", CultureInfo.InvariantCulture)
    End Function

End Class
