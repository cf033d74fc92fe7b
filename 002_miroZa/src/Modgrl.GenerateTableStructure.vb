' Support routines for the data layer. Each query routine picks one of two paths from the same
' pair of flags: a stored procedure over ODBC when m_gvintWorkingStoreProc_SQLServer_Enabled and
' m_gvintWorkingDatabaseType_SQLServer_Access both equal 1, otherwise a text query over OLE DB
' built on gStrConnectionStringDB1. GenerateTableStructure first finds a table's dictionary table
' in dtDcCfgn90001, then reads that dictionary for one language and returns the values
' comma-joined. GetCountCustomerImportedList returns the row count of dtCtMsTm10101. The query
' routines open and close shared module-level connections themselves, and the other helpers set
' client-table globals, search a list box by text and screen an address string.
Imports System.Net

Partial Module Modgrl

    ''' <summary>
    ''' Returns a comma-separated list built from the dictionary rows for etIndexLanguage. It
    ''' returns "-1" when no dictionary table name is found for etTablaSearch, and an empty string
    ''' when a parameter cannot be set or when etFieldSearch is not a column of the dictionary
    ''' query.
    ''' </summary>
    Public Function GenerateTableStructure(ByVal etConexionString As String, ByVal etTablaSearch As String, _
    ByVal etFieldSearch As String, _
    ByVal etIndexLanguage As String) As String

        Dim etReader As Odbc.OdbcDataReader

        Dim etcommand1 As OleDb.OleDbCommand

        Dim etReader1 As Odbc.OdbcDataReader
        Dim etcommand2 As OleDb.OleDbCommand
        Dim etReader2 As OleDb.OleDbDataReader

        Dim etShcemaTable As DataTable

        Dim etFieldThatExists As Boolean

        Dim etStrTableDictionaryName As String = "-1"
        Dim etStrTableDictionaryNameTemp As String = ""
        Dim etStrSQLDump As String = ""
        Dim StrSQL As String = ""
        Dim StrSQL2 As String = ""

        If Trim(etIndexLanguage) = "" Then
            'Si viene vacio se carga el idioma que se ha establecido para EvviTix
            etIndexLanguage = "01"
        End If

        Dim Pto = 0

        Pto = 0
StpErr:
        Try
            ' Both flags must equal 1 for the stored-procedure path, and any other combination
            ' falls to the OLE DB branch; the second phase below makes the same choice.
            If m_gvintWorkingStoreProc_SQLServer_Enabled = 1 And m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
                Pto = 443
                'Update to stored procedure
                StrSQL = "{call spGettblstrcturedtDcCfgn90001 (?)}"
                Dim CommandTableSrcTotal As New Odbc.OdbcCommand(StrSQL, sqlConncnConEvviTix)
                CommandTableSrcTotal.CommandType = CommandType.StoredProcedure
                Try
                    Dim m_paramtblnm As Odbc.OdbcParameter = CommandTableSrcTotal.Parameters.Add("@tblnm", Odbc.OdbcType.NVarChar, 30)
                    m_paramtblnm.Value = etTablaSearch.Trim()
                Catch ex As Exception
                    CommandTableSrcTotal.Dispose()
                    Return ""
                End Try

                Try
                    sqlConncnConEvviTix.Open()

                    etReader = CommandTableSrcTotal.ExecuteReader()

                    Pto = 4


                    If etReader.HasRows Then

                        Pto = 9

                        ' If several configuration rows match, each one overwrites the name, so
                        ' the last row's dic wins; a null or empty dic resets it to empty.
                        While etReader.Read()

                            If Not String.IsNullOrEmpty(etReader("dic").ToString) Then

                                etStrTableDictionaryNameTemp = etReader("dic")
                            Else
                                etStrTableDictionaryNameTemp = ""
                            End If

                        End While

                    End If

                    ' Closing here, and in the Catch, leaves the shared connection closed so the
                    ' second phase can call Open on it again.
                    sqlConncnConEvviTix.Close()

                Catch ot As Exception
                    sqlConncnConEvviTix.Close()
                End Try

                Pto = 450
            Else

                ' OLE DB binds ? placeholders by position, so the parameter name given below is
                ' not matched against the SQL text.
                etStrSQLDump = "select * from dtDcCfgn90001 where tblnm = ?"

                Try
                    ' The shared OledbConnEvviTix1 field is replaced with a new connection object
                    ' on each call.
                    OledbConnEvviTix1 = New OleDb.OleDbConnection(gStrConnectionStringDB1)
                Catch ex As Exception

                End Try

                etcommand1 = New OleDb.OleDbCommand(etStrSQLDump, OledbConnEvviTix1)
                etcommand1.CommandType = CommandType.Text
                etcommand1.Parameters.AddWithValue("@tblnm", etTablaSearch.Trim())

                Try
                    OledbConnEvviTix1.Open()

                    'Stream Reader

                    etReader2 = etcommand1.ExecuteReader()

                    Pto = 4

                    If etReader2.HasRows Then

                        Pto = 9

                        While etReader2.Read()

                            If Not String.IsNullOrEmpty(etReader2("dic").ToString) Then

                                etStrTableDictionaryNameTemp = etReader2("dic")
                            Else
                                etStrTableDictionaryNameTemp = ""
                            End If


                        End While

                    End If

                    OledbConnEvviTix1.Close()
                    etReader2.Close()

                Catch ex As Exception
                    OledbConnEvviTix1.Close()
                End Try

            End If


        Catch ex As Exception
            UpdateLog("Error 89216 " & ex.Message, CurDir.Trim() & "\Logfile.txt")
        End Try


        ' An empty name, whether from no matching row, an empty dic or an exception logged above,
        ' shows a critical message box and ends the function with "-1".
        If etStrTableDictionaryNameTemp.Trim() = "" Then
            MsgBox("Table Dictionary not found, Please notify your system manager. ", MsgBoxStyle.Critical)
            Return etStrTableDictionaryName
        End If

        Dim etstrFieldNames As String
        Dim etColumnsInCampaignBox As Int32
        Dim etFieldName As String
        Dim column As Object

        etstrFieldNames = ""
        etColumnsInCampaignBox = 0
        etFieldName = ""


        'For select field names
        Try
            If m_gvintWorkingStoreProc_SQLServer_Enabled = 1 And m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
                Pto = 443

                ' The dictionary table name, the filter column IdLngge, its language value and the
                ' order column id are passed as four positional parameters, matching the text
                ' query of the OLE DB branch.
                StrSQL2 = "{call spGetSQLTablesDetailParam (?,?,?,?)}"
                Dim Command2 As New Odbc.OdbcCommand(StrSQL2, sqlConncnConEvviTix)
                Command2.CommandType = CommandType.StoredProcedure
                Try
                    Dim mParam2 As Odbc.OdbcParameter = Command2.Parameters.Add("@tblName", Odbc.OdbcType.NVarChar, 100)
                    mParam2.Value = etStrTableDictionaryNameTemp.Trim()
                    mParam2 = Command2.Parameters.Add("@tblFieldWhere", Odbc.OdbcType.NVarChar, 180)
                    mParam2.Value = "IdLngge"
                    mParam2 = Command2.Parameters.Add("@tblValueWhere", Odbc.OdbcType.NVarChar, 180)
                    mParam2.Value = etIndexLanguage.Trim()
                    mParam2 = Command2.Parameters.Add("@tblOrder", Odbc.OdbcType.NVarChar, 100)
                    mParam2.Value = "id"
                Catch ex As Exception
                    Command2.Dispose()
                    Return ""
                End Try


                etFieldThatExists = False

                Try
                    sqlConncnConEvviTix.Open()

                    etReader1 = Command2.ExecuteReader()

                    Pto = 4


                    If etReader1.HasRows Then

                        Pto = 9

                        'Obtenemos los atributos de cada columna

                        etShcemaTable = etReader1.GetSchemaTable()

                        ' GetSchemaTable gives one row per result column, and its ColumnName
                        ' column holds that column's name, so this loop tests whether
                        ' etFieldSearch (trimmed, case-insensitive) is a column of the query. The
                        ' check runs inside a Read, so the data row it reads is consumed before
                        ' the collection loop below, and when nothing matches the same check
                        ' repeats on every row until the reader is exhausted.
                        While etReader1.Read()
                            '#13 recorre los registros 

                            Try


                                For Each row As Object In etShcemaTable.Rows

                                    For Each column In etShcemaTable.Columns

                                        'Nombre de la columna
                                        If LCase(column.ColumnName.Trim) = "columnname" Then

                                            etFieldName = row(column).ToString.Trim

                                            If etFieldName.Trim().ToLower() = etFieldSearch.Trim().ToLower() Then
                                                etFieldThatExists = True
                                                ' Exit While leaves the outer Read loop, not only
                                                ' the two For Each loops, as soon as the column is
                                                ' found.
                                                Exit While
                                            End If

                                        End If
                                    Next
                                Next
                            Catch ex As Exception
                                ' An exception inside the column search shows a message box and
                                ' the Read loop goes on with the next row.
                                MessageBox.Show("Error foreach " & ex.Message)
                            End Try


                        End While
                    End If

                    ' Reading continues on the same reader, so collection starts at the row after
                    ' the one read during the search. Each non-blank value of column etFieldSearch
                    ' is appended with a leading comma, and null or blank values are skipped.
                    If etFieldThatExists Then
                        While etReader1.Read()
                            'Ya sabemos que el campo existe
                            'First we verify if the field can be null

                            'Los campos se posicionan dinamicamente con el orden de la consulta
                            If Not String.IsNullOrEmpty(etReader1(etFieldSearch).ToString) And Not etReader1(etFieldSearch).ToString.Trim = "" Then
                                etFieldName = etReader1(etFieldSearch).ToString.Trim()
                                etstrFieldNames = etstrFieldNames.Trim & "," & etFieldName.Trim()
                                etColumnsInCampaignBox = etColumnsInCampaignBox + 1
                            End If
                        End While
                    End If

                    sqlConncnConEvviTix.Close()
                Catch ex As Exception
                    sqlConncnConEvviTix.Close()
                End Try

                Pto = 450
            Else

                ' The dictionary table name is concatenated into the SQL because OLE DB cannot
                ' bind a table name, and only the language value is passed as a parameter.
                etStrSQLDump = "select * from " & etStrTableDictionaryNameTemp.Trim() & "  where " & _
                    "IdLngge = ?" & _
                    " order by id "


                Try
                    OledbConnEvviTix1 = New OleDb.OleDbConnection(gStrConnectionStringDB1)
                Catch ex As Exception

                End Try

                etcommand2 = New OleDb.OleDbCommand(etStrSQLDump, OledbConnEvviTix1)
                etcommand2.CommandType = CommandType.Text
                etcommand2.Parameters.AddWithValue("@IdLngge", etIndexLanguage.Trim())

                etFieldThatExists = False

                Try
                    OledbConnEvviTix1.Open()

                    'Stream Reader

                    etReader2 = etcommand2.ExecuteReader()

                    Pto = 4

                    If etReader2.HasRows Then

                        Pto = 9

                        'Obtenemos los atributos de cada columna

                        etShcemaTable = etReader2.GetSchemaTable()

                        While etReader2.Read()
                            '#13 recorre los registros 

                            Try


                                For Each row As Object In etShcemaTable.Rows

                                    For Each column In etShcemaTable.Columns

                                        'Nombre de la columna
                                        If LCase(column.ColumnName.Trim) = "columnname" Then

                                            etFieldName = row(column).ToString.Trim

                                            If etFieldName.Trim().ToLower() = etFieldSearch.Trim().ToLower() Then
                                                etFieldThatExists = True
                                                Exit While
                                            End If

                                        End If
                                    Next
                                Next
                            Catch ex As Exception
                                MessageBox.Show("Error foreach " & ex.Message)
                            End Try


                        End While
                    End If

                    If etFieldThatExists Then
                        While etReader2.Read()
                            'Ya sabemos que el campo existe
                            'First we verify if the field can be null

                            'Los campos se posicionan dinamicamente con el orden de la consulta
                            If Not String.IsNullOrEmpty(etReader2("dic").ToString) And Not etReader2("dic").ToString.Trim = "" Then
                                etFieldName = etReader2("dic").ToString.Trim()
                                etstrFieldNames = etstrFieldNames.Trim & "," & etFieldName.Trim()
                                etColumnsInCampaignBox = etColumnsInCampaignBox + 1
                            End If
                        End While
                    End If

                    OledbConnEvviTix1.Close()
                    etReader2.Close()

                Catch ex As Exception
                    OledbConnEvviTix1.Close()
                End Try
            End If


        Catch ex As Exception
            UpdateLog("Error 89410 " & ex.Message, CurDir.Trim() & "\Logfile.txt")
        End Try

NxStep:

        ' Example: the values Name and Phone build ",Name,Phone", and Right keeps the last
        ' Length-1 characters, giving "Name,Phone". An empty result is returned unchanged.
        If etstrFieldNames.Trim <> "" Then
            'delete the "," in the first position
            etstrFieldNames = Right(etstrFieldNames, etstrFieldNames.Length - 1)
        End If

        Pto = 10
        Return etstrFieldNames

    End Function

    ''' <summary>
    ''' Sets the client, client back and client details table-name globals. They come per campaign
    ''' from FindCampaignCustomerTableName when the CltTblByCmpngOn setting is true, otherwise from
    ''' the default settings. An exception is logged, and the globals already assigned before it
    ''' keep their new values while the rest keep their old ones.
    ''' </summary>
    Public Sub SetClientCampaignTable(ByVal sctCampaign As String)
        Try

            vgboolEnabledClientTableNameByCampaign = FindIdFieldValueVariant("CltTblByCmpngOn", 0)

            If vgboolEnabledClientTableNameByCampaign = True Then
                vgstrClientTableNameCampaign = FindCampaignCustomerTableName(Trim(sctCampaign), "iddblsnmclt")
                vgstrClientTableNameCampaignBack = FindCampaignCustomerTableName(Trim(sctCampaign), "iddblsnmcltbk")
                vgstrClientDetailsTableNameCampaign = FindCampaignCustomerTableName(Trim(sctCampaign), "iddblsnmcltDtil")
            Else
                vgstrClientTableNameCampaign = FindIdFieldValueVariant("CltTblDef", 0)
                vgstrClientTableNameCampaignBack = FindIdFieldValueVariant("CltTblbkDef", 0)
                vgstrClientDetailsTableNameCampaign = FindIdFieldValueVariant("CltDtilTblDef", 0)
            End If
        Catch ex As Exception
            UpdateLog("Error 89414 " & ex.Message, CurDir.Trim() & "\Logfile.txt")
        End Try
    End Sub

    ''' <summary>
    ''' Returns the row count of dtCtMsTm10101, or the result of the stored procedure on the SQL
    ''' Server path. The count is held in a string and converted to Long on return, and a null count
    ''' becomes -1.
    ''' </summary>
    Public Function GetCountCustomerImportedList() As Long
        'Funcion para recuperar el listado de clientes que serán importados
        Dim ILReader As Odbc.OdbcDataReader
        Dim ILReader2 As OleDb.OleDbDataReader

        Dim strSQL As String
        Dim strSQL2 As String = ""

        Dim StringTemp As String = ""

        Dim StringTemp2 As String = ""
        Dim StringTemp3 As String = ""
        Dim Pto As Int32 = 0

        Pto = 0
StpErr:
        Try
            If m_gvintWorkingStoreProc_SQLServer_Enabled = 1 And m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then

                'Update to stored procedure
                strSQL = "{call spGetCntCstmerImprtTmpdtCtMsTm10101 }"
                ' This path uses the separate sqlConncnConEvviTixStatus connection, not the one
                ' GenerateTableStructure opens.
                Dim CommandTableSrcTotal As New Odbc.OdbcCommand(strSQL, sqlConncnConEvviTixStatus)
                CommandTableSrcTotal.CommandType = CommandType.StoredProcedure
                Try
                Catch ex As Exception

                End Try


                Try
                    sqlConncnConEvviTixStatus.Open()

                    ILReader = CommandTableSrcTotal.ExecuteReader()

                    Pto = 4


                    If ILReader.HasRows Then

                        Pto = 9
                        ' Only the first column is read; if several rows come back, the last row's
                        ' value is kept.
                        While ILReader.Read()

                            If Not String.IsNullOrEmpty(ILReader(0).ToString) Then

                                StringTemp2 = ILReader(0)
                            Else
                                StringTemp2 = CStr(-1)
                            End If


                        End While

                    End If

                    sqlConncnConEvviTixStatus.Close()

                Catch ot As Exception
                    sqlConncnConEvviTixStatus.Close()
                End Try

                GoTo NxStep
            Else
                Pto = 7

                strSQL2 = "select COUNT(*) from dtCtMsTm10101"

                Try
                    ' The shared OledbConnEvviTix4 field is replaced with a new connection object
                    ' on each call, and the Try closes it after the read.
                    OledbConnEvviTix4 = New OleDb.OleDbConnection(gStrConnectionStringDB1)
                Catch ex As Exception

                End Try

                Dim ODBCcommand6 As New OleDb.OleDbCommand(strSQL2, OledbConnEvviTix4)
                ODBCcommand6.CommandType = CommandType.Text

                Try
                    OledbConnEvviTix4.Open()

                    'Stream Reader

                    ILReader2 = ODBCcommand6.ExecuteReader()

                    Pto = 4

                    If ILReader2.HasRows Then

                        Pto = 9

                        While ILReader2.Read()
                            '#13 recorre los registros 
                            If Not String.IsNullOrEmpty(ILReader2(0).ToString) Then

                                StringTemp2 = ILReader2(0)

                            Else
                                StringTemp2 = CStr(-1)

                            End If

                        End While
                    End If

                    OledbConnEvviTix4.Close()
                    ILReader2.Close()

                Catch ex As Exception
                    OledbConnEvviTix4.Close()
                End Try


            End If

        Catch ex As Exception
            UpdateLog("Error 92116 " & ex.Message, CurDir.Trim() & "\Logfile.txt")
        End Try
NxStep:

        Return StringTemp2


    End Function

    ''' <summary>
    ''' Finds the first item whose text equals bicTextoBuscar, ignoring case and surrounding spaces,
    ''' by setting SelectedIndex to each index in turn and reading .Text. This changes the
    ''' selection, which stays on the match or on the last item when nothing matches, and each step
    ''' raises the list box's selection-change event.
    ''' </summary>
    Public Function BuscarIndiceList(ByVal bicListBox As ListBox, ByVal bicTextoBuscar As String) As Integer

        Dim vbicResultado As Long
        vbicResultado = -1

        Try

            If bicListBox.Items.Count = 0 Then
                vbicResultado = -1
                Exit Function
            End If


            With bicListBox
                For lngCont = 0 To .Items.Count - 1
                    .SelectedIndex = lngCont
                    If .Text.Trim.ToLower = bicTextoBuscar.Trim.ToLower Then
                        vbicResultado = lngCont
                        ' Exit Try leaves both the loop and the Try, keeping the index of the
                        ' first match.
                        Exit Try
                    End If
                Next
            End With


        Catch ex As Exception
            UpdateLog("Error 92116 " & ex.Message, CurDir.Trim() & "\Logfile.txt")
        End Try

        Return CInt(vbicResultado)
    End Function

    Public Function fnEvaluateIpAddr(ByVal ipAddr As String) As Boolean
        Dim ipAddrBool As Boolean = False
        Dim ipAddrTemp As String

        ipAddrTemp = ipAddr.Replace(".", "")

        Try
            If IsNumeric(ipAddrTemp) Then
                Dim ipAddrObj As IPAddress
                ' IPAddress.Parse throws FormatException for a malformed dotted address, which the
                ' Catch turns into False; the parsed object itself is not used.
                ipAddrObj = IPAddress.Parse(ipAddr)
                ipAddrBool = True
            Else
                If System.Text.RegularExpressions.Regex.IsMatch(ipAddrTemp.ToUpper.Trim(), "^[A-Za-z]{1,}$") Then
                    ipAddrBool = True
                Else
                    ipAddrBool = True
                End If

            End If
        Catch e As ArgumentNullException
            'The IP address string has not been passed
            ipAddrBool = False
        Catch e As FormatException
            'The IP address string is not valid
            ipAddrBool = False
        Catch e As Exception
            'Error we didn't expect:
            ipAddrBool = False
        End Try

        Return ipAddrBool
    End Function

End Module
