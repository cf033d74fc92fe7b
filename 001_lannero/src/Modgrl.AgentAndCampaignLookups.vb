' Looks up single stored values (a group's or campaign's SIP account, an agent's name, a
' configuration column, a campaign column) from one of two back ends, and adds two text helpers.
' When m_gvintWorkingDatabaseType_SQLServer_Access is 1, each lookup calls an ODBC stored
' procedure on a shared module connection; otherwise it runs an OleDb text query on a connection
' field that is rebuilt from gStrConnectionStringDB1 on every call. Every lookup takes the same
' path: bind one positional parameter, open, read all rows keeping the value from the last one,
' close, then return a trimmed string or a typed default. The ODBC connections are opened and
' closed inside each call, so a lookup expects its connection to be closed when it starts, because
' Open on an already open connection throws and lands in the catch. Failures are written to a log
' and yield an empty or default value, so callers cannot tell "not found" from "error".
Imports System.Data.OleDb
Imports System.Data.Odbc
Imports System.Data.SqlClient
Imports System.IO
Imports System.IO.Ports
Imports System.Configuration

Partial Module Modgrl

    ''' <summary>
    ''' Returns the SpAccNm value for a group name, or "" when no row matches or anything fails.
    ''' </summary>
    Public Function FindAgentGroupSipAccount(ByVal fsIdSalesmanGrpName As String) As String
        Dim lc_sqlst As String = ""
        Dim ObjOleDBCommand As OleDbCommand
        Dim ObjOleDBDataReader As OleDbDataReader
        Dim lc_sqlstAcc As String = ""
        Dim lc_return As String = ""
        Dim objOdbcCommand As Odbc.OdbcCommand
        Dim odrOdbcDataReader As Odbc.OdbcDataReader

        Try

            ' Only the value 1 selects the ODBC stored procedure; any other value falls through to
            ' the OleDb query below, and Exit Try keeps the two paths exclusive.
            If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
                lc_return = "{call spGetagntgrpspdtAcAGrp55106 (?)}"
                objOdbcCommand = New Odbc.OdbcCommand(lc_return, sqlConncnConEvviTixStatus)
                objOdbcCommand.CommandType = CommandType.StoredProcedure
                Try
                    ' ODBC binds "?" placeholders by position, so "@GrpNm" is only a label; the
                    ' argument is trimmed and declared as NVarChar of size 80. A failure here is
                    ' ignored and surfaces later at ExecuteReader.
                    objOdbcCommand.Parameters.Add("@GrpNm", Odbc.OdbcType.NVarChar, 80).Value = fsIdSalesmanGrpName.Trim
                Catch objException As Exception
                End Try

                Try
                    sqlConncnConEvviTixStatus.Open()
                    odrOdbcDataReader = objOdbcCommand.ExecuteReader
                    If odrOdbcDataReader.HasRows Then
                        ' Each row overwrites the result, so with several matching rows the last
                        ' one read wins; a DBNull column gives "" through ToString and resets the
                        ' result to "".
                        While odrOdbcDataReader.Read
                            If Not String.IsNullOrEmpty(odrOdbcDataReader("SpAccNm").ToString) Then
                                lc_sqlstAcc = odrOdbcDataReader("SpAccNm").ToString.Trim
                            Else
                                lc_sqlstAcc = ""
                            End If
                        End While
                    End If
                    ' Closing on both the success and catch paths leaves the shared connection
                    ' closed for the next lookup that opens it.
                    sqlConncnConEvviTixStatus.Close()
                Catch objException As Exception
                    sqlConncnConEvviTixStatus.Close()
                    UpdateLog("Error 92116 " & objException.Message, CurDir().Trim & "\Logfile.txt")
                End Try
                ' Leaves the outer Try straight to the Return, so the OleDb query is never run
                ' after the stored procedure path.
                Exit Try
            End If

            lc_sqlst = "select GrpNm,SpAccNm from dtAcAGrp55106 where GrpNm = ?"
            Try
                ' A fresh connection replaces whatever OledbConnEvviTix4 held, so each call works
                ' on its own OleDb connection built from gStrConnectionStringDB1.
                OledbConnEvviTix4 = New OleDb.OleDbConnection(gStrConnectionStringDB1)
            Catch ex As Exception
            End Try
            ObjOleDBCommand = New OleDbCommand(lc_sqlst, OledbConnEvviTix4)
            ObjOleDBCommand.CommandType = CommandType.Text
            ' OleDb also binds "?" by position, so the parameter name is not matched against the
            ' SQL text.
            ObjOleDBCommand.Parameters.AddWithValue("@GrpNm", fsIdSalesmanGrpName.Trim)
            Try
                OledbConnEvviTix4.Open()
                ObjOleDBDataReader = ObjOleDBCommand.ExecuteReader()
                If ObjOleDBDataReader.HasRows Then
                    While ObjOleDBDataReader.Read()
                        If Not String.IsNullOrEmpty(ObjOleDBDataReader("SpAccNm").ToString) Then
                            ' The raw column object is stored and converted to String implicitly;
                            ' trimming happens only at the Return.
                            lc_sqlstAcc = ObjOleDBDataReader("SpAccNm")
                        Else
                            lc_sqlstAcc = ""
                        End If
                    End While
                End If
                OledbConnEvviTix4.Close()
                ObjOleDBDataReader.Close()
            Catch ex As Exception
                OledbConnEvviTix4.Close()
            End Try
        Catch ex As Exception
            UpdateLog("Error 92116 " & ex.Message, CurDir().Trim & "\Logfile.txt")
        End Try
        ' On any failure this returns whatever was read before the exception, usually "".
        Return lc_sqlstAcc.Trim
    End Function

    ''' <summary>
    ''' Same two-path lookup as FindAgentGroupSipAccount, returning the slsmn column for the
    ''' salesman id, or "" when nothing matches or an error occurs.
    ''' </summary>
    Public Function FindAgentName(ByVal fsIdSalesman As String) As String
        Dim lc_sqlst As String = ""
        Dim ObjOleDBCommand As OleDbCommand
        Dim ObjOleDBDataReader As OleDbDataReader
        Dim lc_sqlstAcc As String = ""
        Dim lc_return As String = ""
        Dim objOdbcCommand As Odbc.OdbcCommand
        Dim odrOdbcDataReader As Odbc.OdbcDataReader

        Try

            If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
                lc_return = "{call spGetSQLTablesAgntAgSctyFldsdtAgScty25100 (?)}"
                objOdbcCommand = New Odbc.OdbcCommand(lc_return, sqlConncnConEvviTixStatus)
                objOdbcCommand.CommandType = CommandType.StoredProcedure
                Try
                    ' The id is bound as NVarChar with declared size 6 after trimming.
                    objOdbcCommand.Parameters.Add("@slsmid", Odbc.OdbcType.NVarChar, 6).Value = fsIdSalesman.Trim
                Catch objException As Exception
                End Try

                Try
                    sqlConncnConEvviTixStatus.Open()
                    odrOdbcDataReader = objOdbcCommand.ExecuteReader
                    If odrOdbcDataReader.HasRows Then
                        While odrOdbcDataReader.Read
                            If Not String.IsNullOrEmpty(odrOdbcDataReader("slsmn").ToString) Then
                                lc_sqlstAcc = odrOdbcDataReader("slsmn").ToString.Trim
                            Else
                                lc_sqlstAcc = ""
                            End If
                        End While
                    End If
                    sqlConncnConEvviTixStatus.Close()
                Catch objException As Exception
                    sqlConncnConEvviTixStatus.Close()
                    UpdateLog("Error 92116 " & objException.Message, CurDir().Trim & "\Logfile.txt")
                End Try
                Exit Try
            End If

            ' All columns are selected, but only slsmn is read; the last matching row wins.
            lc_sqlst = "select * from dtAgScty25100 where slsmid = ?"
            Try
                OledbConnEvviTix4 = New OleDb.OleDbConnection(gStrConnectionStringDB1)
            Catch ex As Exception
            End Try
            ObjOleDBCommand = New OleDbCommand(lc_sqlst, OledbConnEvviTix4)
            ObjOleDBCommand.CommandType = CommandType.Text
            ObjOleDBCommand.Parameters.AddWithValue("@slsmid", fsIdSalesman.Trim)
            Try
                OledbConnEvviTix4.Open()
                ObjOleDBDataReader = ObjOleDBCommand.ExecuteReader()
                If ObjOleDBDataReader.HasRows Then
                    While ObjOleDBDataReader.Read()
                        If Not String.IsNullOrEmpty(ObjOleDBDataReader("slsmn").ToString) Then
                            lc_sqlstAcc = ObjOleDBDataReader("slsmn")
                        Else
                            lc_sqlstAcc = ""
                        End If
                    End While
                End If
                OledbConnEvviTix4.Close()
                ObjOleDBDataReader.Close()
            Catch ex As Exception
                OledbConnEvviTix4.Close()
            End Try
        Catch ex As Exception
            UpdateLog("Error 92116 " & ex.Message, CurDir().Trim & "\Logfile.txt")
        End Try
        Return lc_sqlstAcc.Trim
    End Function

    ''' <summary>
    ''' Same two-path lookup, returning the SpAccNm column for a campaign name, or "" when the
    ''' campaign is absent or the query fails.
    ''' </summary>
    Public Function FindSipServerAccountCampaign(ByVal sacCampaign As String) As String
        Dim lc_sqlst As String = ""
        Dim objOdbcCommand As Odbc.OdbcCommand
        Dim odrOdbcDataReader As Odbc.OdbcDataReader
        Dim lc_return As String = ""
        Dim lc_sqlstAcc As String = ""
        Dim ObjOleDBCommand As OleDbCommand
        Dim ObjOleDBDataReader As OleDbDataReader
        Try

            If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
                lc_return = "{call spGetgrpspaccntcmpgndtcfCmpg35100 (?)}"
                objOdbcCommand = New Odbc.OdbcCommand(lc_return, sqlConncnConEvviTixStatus)
                objOdbcCommand.CommandType = CommandType.StoredProcedure
                Try
                    objOdbcCommand.Parameters.Add("@Cmpng", Odbc.OdbcType.NVarChar, 80).Value = sacCampaign.Trim
                Catch objException As Exception
                End Try

                Try
                    sqlConncnConEvviTixStatus.Open()
                    odrOdbcDataReader = objOdbcCommand.ExecuteReader
                    If odrOdbcDataReader.HasRows Then
                        While odrOdbcDataReader.Read
                            If Not String.IsNullOrEmpty(odrOdbcDataReader("SpAccNm").ToString) Then
                                lc_sqlstAcc = odrOdbcDataReader("SpAccNm").ToString.Trim
                            Else
                                lc_sqlstAcc = ""
                            End If
                        End While
                    End If
                    sqlConncnConEvviTixStatus.Close()
                Catch objException As Exception
                    sqlConncnConEvviTixStatus.Close()
                    UpdateLog("Error 92116 " & objException.Message, CurDir().Trim & "\Logfile.txt")
                End Try
                Exit Try
            End If

            ' Ordering by the filtered column does not decide which of several matching rows is
            ' read last, and the last one read is the one returned.
            lc_sqlst = "Select Cmpng,SpAccNm from dtcfCmpg35100 where Cmpng = ? order by Cmpng"
            Try
                OledbConnEvviTix4 = New OleDb.OleDbConnection(gStrConnectionStringDB1)
            Catch ex As Exception
            End Try
            ObjOleDBCommand = New OleDbCommand(lc_sqlst, OledbConnEvviTix4)
            ObjOleDBCommand.CommandType = CommandType.Text
            ObjOleDBCommand.Parameters.AddWithValue("@Cmpng", sacCampaign.Trim)
            Try
                OledbConnEvviTix4.Open()
                ObjOleDBDataReader = ObjOleDBCommand.ExecuteReader()
                If ObjOleDBDataReader.HasRows Then
                    While ObjOleDBDataReader.Read()
                        If Not String.IsNullOrEmpty(ObjOleDBDataReader("SpAccNm").ToString) Then
                            lc_sqlstAcc = ObjOleDBDataReader("SpAccNm").ToString.Trim
                        Else
                            lc_sqlstAcc = ""
                        End If
                    End While
                End If
                OledbConnEvviTix4.Close()
                ObjOleDBDataReader.Close()
            Catch ex As Exception
                OledbConnEvviTix4.Close()
            End Try
        Catch ex As Exception
            UpdateLog("Error 92116 " & ex.Message, CurDir().Trim & "\Logfile.txt")
        End Try
        Return lc_sqlstAcc.Trim
    End Function

    ''' <summary>
    ''' Reads column bpnCampo from the configuration table and returns it untyped. bpnType picks the
    ''' fallback: 0 gives "", 1 and 2 give -1, 3 gives 0, 4 gives False, any other gives "".
    ''' </summary>
    Public Function FindIdFieldValueVariant(ByVal bpnCampo As String, Optional ByVal bpnType As Integer = 0) As Object
        Dim lc_sqlst As String = ""
        Dim bpsValores As Object
        Dim objOdbcCommand As Odbc.OdbcCommand
        Dim odrOdbcDataReader As Odbc.OdbcDataReader
        Dim ObjOleDBCommand As OleDbCommand
        Dim ObjOleDBDataReader As OleDbDataReader

        ' The typed default is set before the query so that an early exit from the catch blocks
        ' still returns it.
        Select Case bpnType
            Case 0
                bpsValores = ""
            Case 1
                bpsValores = -1
            Case 2
                bpsValores = -1
            Case 3
                bpsValores = 0
            Case 4
                bpsValores = False
            Case Else
                bpsValores = ""
        End Select
        Try

            If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
                ' This stored procedure receives the table name and an order column as parameters,
                ' and it runs on sqlConncnConEvviTix rather than the status connection the other
                ' lookups use.
                lc_sqlst = "{call spGetSQLTablesDetails (?,?)}"
                objOdbcCommand = New Odbc.OdbcCommand(lc_sqlst, sqlConncnConEvviTix)
                objOdbcCommand.CommandType = CommandType.StoredProcedure
                Try
                    objOdbcCommand.Parameters.Add("@tblName", Odbc.OdbcType.NVarChar, 100).Value = "dtCfCfgn35001"
                    objOdbcCommand.Parameters.Add("@tblOrder", Odbc.OdbcType.NVarChar, 100).Value = "id"
                Catch objException As Exception
                    objOdbcCommand.Dispose()
                    ' A parameter failure returns "" at once, whatever bpnType asked for.
                    Return ""
                End Try

                Try
                    sqlConncnConEvviTix.Open()
                    odrOdbcDataReader = objOdbcCommand.ExecuteReader
                    If odrOdbcDataReader.HasRows Then
                        While odrOdbcDataReader.Read
                            ' bpnCampo is used as a column name; if the result set lacks it, the
                            ' reader's indexer throws, the catch closes the connection without
                            ' logging, and the typed default is returned.
                            If Not String.IsNullOrEmpty(odrOdbcDataReader(bpnCampo).ToString) Then
                                bpsValores = odrOdbcDataReader(bpnCampo)
                            Else
                                ' An empty or DBNull value becomes "", which the check after the
                                ' Try then maps to the typed default.
                                bpsValores = ""
                            End If
                        End While
                    End If
                    sqlConncnConEvviTix.Close()
                Catch objException As Exception
                    sqlConncnConEvviTix.Close()
                End Try
                Exit Try
            End If

            ' No WHERE clause: every row is read and the value from the last row read is kept.
            lc_sqlst = "Select * from dtCfCfgn35001"
            Try
                OledbConnEvviTix1 = New OleDb.OleDbConnection(gStrConnectionStringDB1)
            Catch ex As Exception
                ' Failure to build the connection is logged here but execution continues, so the
                ' command and Open below fail and are logged again.
                WriteLogFilesACD("logAcd.log", "Error 1002, Setting activation key. Please Contact your system manager." & Err.Description.ToString)
            End Try
            ObjOleDBCommand = New OleDbCommand(lc_sqlst, OledbConnEvviTix1)
            ObjOleDBCommand.CommandType = CommandType.Text
            Try
                OledbConnEvviTix1.Open()
                ObjOleDBDataReader = ObjOleDBCommand.ExecuteReader()
                If ObjOleDBDataReader.HasRows Then
                    While ObjOleDBDataReader.Read()
                        If Not String.IsNullOrEmpty(ObjOleDBDataReader(bpnCampo).ToString) Then
                            bpsValores = ObjOleDBDataReader(bpnCampo)
                        Else
                            bpsValores = ""
                        End If
                    End While
                End If
                OledbConnEvviTix1.Close()
            Catch ex As Exception
                OledbConnEvviTix1.Close()
                WriteLogFilesACD("logAcd.log", "Error 1002, Setting activation key. Please Contact your system manager." & ex.Message.ToString)
            End Try
        Catch ex As Exception
            WriteLogFilesACD("logAcd.log", "Error 1002, Setting activation key. Please Contact your system manager." & ex.Message.ToString)
        End Try
        ' Only empty results are replaced. For example, bpnType 3 with an empty column returns 0
        ' and bpnType 4 returns False, while a non-empty value is returned as read, without
        ' conversion to the requested type.
        If bpsValores.ToString.Trim = "" Then
            Select Case bpnType
                Case 0
                    bpsValores = ""
                Case 1
                    bpsValores = -1
                Case 2
                    bpsValores = -1
                Case 3
                    bpsValores = 0
                Case 4
                    bpsValores = False
                Case Else
                    bpsValores = ""
            End Select
        End If
        Return bpsValores
    End Function

    ''' <summary>
    ''' Returns the column named by fctFieldName from the campaign's row, trimmed, or "" when
    ''' nothing is found or an error occurs.
    ''' </summary>
    Public Function FindCampaignCustomerTableName(ByVal fctCampaign As String, ByVal fctFieldName As String) As String
        ' In VB, comparing Nothing to "" is True, so both an empty and a Nothing campaign return
        ' "" without touching the database.
        If fctCampaign = "" Then
            Return ""
        End If
        Dim lc_sqlst As String = ""
        Dim lc_sqlstAcc As String = ""
        Try

            If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
                lc_sqlst = "{call spGetcmpgninfdtcfCmpg35100 (?)}"
                Dim objOdbcCommand As New Odbc.OdbcCommand(lc_sqlst, sqlConncnConEvviTixStatus)
                objOdbcCommand.CommandType = CommandType.StoredProcedure
                Try
                    objOdbcCommand.Parameters.Add("@Cmpng", Odbc.OdbcType.NVarChar, 80).Value = fctCampaign.Trim
                Catch objException As Exception
                End Try
                Dim odrOdbcDataReader As Odbc.OdbcDataReader
                Try
                    sqlConncnConEvviTixStatus.Open()
                    odrOdbcDataReader = objOdbcCommand.ExecuteReader
                    If odrOdbcDataReader.HasRows Then
                        While odrOdbcDataReader.Read
                            ' The caller chooses the column; a name missing from the result set
                            ' throws, is logged as Error 92116, and leaves the result "".
                            If Not String.IsNullOrEmpty(odrOdbcDataReader(fctFieldName).ToString) Then
                                lc_sqlstAcc = odrOdbcDataReader(fctFieldName).ToString.Trim
                            Else
                                lc_sqlstAcc = ""
                            End If
                        End While
                    End If
                    sqlConncnConEvviTixStatus.Close()
                Catch objException As Exception
                    sqlConncnConEvviTixStatus.Close()
                    UpdateLog("Error 92116 " & objException.Message, CurDir().Trim & "\Logfile.txt")
                End Try
                Exit Try
            End If

            lc_sqlst = "select * from dtcfCmpg35100 where cmpng = ? order by Cmpng"
            Dim ObjOleDBCommand As OleDbCommand
            Dim ObjOleDBDataReader As OleDbDataReader
            Try
                OledbConnEvviTix4 = New OleDb.OleDbConnection(gStrConnectionStringDB1)
            Catch ex As Exception
            End Try
            ObjOleDBCommand = New OleDbCommand(lc_sqlst, OledbConnEvviTix4)
            ObjOleDBCommand.CommandType = CommandType.Text
            ' The campaign name is trimmed before binding, so surrounding spaces in the argument
            ' do not prevent a match.
            ObjOleDBCommand.Parameters.AddWithValue("@cmpng", fctCampaign.Trim)
            Try
                OledbConnEvviTix4.Open()
                ObjOleDBDataReader = ObjOleDBCommand.ExecuteReader()
                If ObjOleDBDataReader.HasRows Then
                    While ObjOleDBDataReader.Read()
                        If Not String.IsNullOrEmpty(ObjOleDBDataReader(fctFieldName).ToString) Then
                            lc_sqlstAcc = ObjOleDBDataReader(fctFieldName).ToString.Trim
                        Else
                            lc_sqlstAcc = ""
                        End If
                    End While
                End If
                OledbConnEvviTix4.Close()
                ObjOleDBDataReader.Close()
            Catch ex As Exception
                OledbConnEvviTix4.Close()
            End Try
        Catch ex As Exception
            UpdateLog("Error 92116 " & ex.Message, CurDir().Trim & "\Logfile.txt")
        End Try
        Return lc_sqlstAcc.Trim
    End Function

    ''' <summary>
    ''' Finds fpiFieldNameToSearch in one comma list and returns the integer at the same index in a
    ''' second, parallel list. Example: "Name,Phone,City", "3,1,7" and " phone" match index 1
    ''' case-insensitively and return 1. Returns -1 when the name is absent.
    ''' </summary>
    Public Function FindFieldPositionInString(ByVal fpiListFieldToSearch As String, ByVal fpiListFieldPosition As String, ByVal fpiFieldNameToSearch As String) As Integer
        Dim ls_field_separated() As String
        Dim ls_field_position() As String
        Dim lc_return As Integer = -1
        Dim lc_CounterCmpng As Integer = 0
        Dim lc_fieldIn As String = ""
        Dim lc_fieldInPosition As String = ""
        Try
            ls_field_separated = Split(fpiListFieldToSearch, ",", , CompareMethod.Binary)    'Separate all field by a (,) delimeter
            ls_field_position = Split(fpiListFieldPosition, ",", , CompareMethod.Binary)  'Separate all field by a (,) delimeter
            lc_return = -1
            lc_fieldIn = Trim(fpiFieldNameToSearch)
            ' The first match wins because of Exit For; later duplicate names in the list are
            ' never reached.
            For lc_CounterCmpng = 0 To UBound(ls_field_separated, 1)
                If UCase(Trim(ls_field_separated(lc_CounterCmpng))) = UCase(Trim(lc_fieldIn)) Then
                    ' If the position list is shorter than the name list, this index throws; the
                    ' error is logged and -1 is returned.
                    lc_fieldInPosition = Trim(ls_field_position(lc_CounterCmpng))
                    Exit For
                End If
            Next
            ' An empty position entry also yields -1, while a non-numeric one makes CInt throw and
            ' yields -1 through the log path.
            If lc_fieldInPosition <> "" Then
                lc_return = CInt(lc_fieldInPosition)
            End If
        Catch ex As Exception
            UpdateLog("Error 92116 " & ex.Message, CurDir().Trim & "\Logfile.txt")
        End Try
        Return lc_return
    End Function

    ''' <summary>
    ''' Returns True after the first line whose field count differs from the header's, showing a
    ''' message with that line and the expected format; returns False when every line matches. A
    ''' blank file name reaches End Function without a Return and gives the default False.
    ''' </summary>
    Public Function CheckFileImportError(ByVal cfeFileName As String, ByVal cfeHeaderofText As String, ByVal cfeCorrectFormat As String, ByVal cfeUseComma As Boolean) As Boolean
        If cfeFileName.Trim <> "" Then
            Dim lc_fileError As Boolean = False
            Dim lc_fileline As String = ""
            Dim lc_GetLine() As String
            Dim lc_GetLineHeader() As String
            ' The same delimiter is used for the header and for every file line, so both are
            ' counted the same way.
            If cfeUseComma Then
                lc_GetLineHeader = Split(cfeHeaderofText, ",")
            Else
                lc_GetLineHeader = Split(cfeHeaderofText, ";")
            End If
            Dim lc_filereader As StreamReader = Nothing
            Try
                'Open the file to be read.
                lc_filereader = New StreamReader(cfeFileName)
            Catch ex As Exception
                ' A file that cannot be opened ends the function with the default False and shows
                ' no message.
                Exit Function
            End Try
            Try
                'Fetch every line of the Text file While reading it.
                While lc_filereader.Peek <> -1
                    ' Peek returns -1 only at the end of the stream, so every line, including any
                    ' header line in the file, is checked.
                    lc_fileline = lc_filereader.ReadLine()
                    If cfeUseComma Then
                        lc_GetLine = Split(lc_fileline, ",")
                    Else
                        lc_GetLine = Split(lc_fileline, ";")
                    End If
                    ' Counts are compared by upper bound, so "a;b;c" passes against the header
                    ' "x;y;z" (both give 2). An empty line splits to one empty element and fails
                    ' unless the header has a single field.
                    If UBound(lc_GetLine, 1) <> UBound(lc_GetLineHeader, 1) Then
                        lc_fileError = True
                        MsgBox("Bad File Format." & vbCrLf & "There is an error in the format of the line: " & vbCrLf & lc_fileline & vbCrLf & vbCrLf & _
                               "The correct file format to each line is : " & vbCrLf & cfeCorrectFormat, MsgBoxStyle.Critical)
                        ' Stops at the first bad line, so only one message is shown per file.
                        Exit While
                    End If
                End While
            Catch ex As Exception
                ' A read error is logged and lc_fileError keeps the value it had, so a file that
                ' fails partway can still return False.
                UpdateLog("Error 89216 " & ex.Message, CurDir().Trim & "\Logfile.txt")
            Finally
                ' Finally closes the reader whether the loop ended normally, stopped early, or
                ' threw.
                lc_filereader.Close()
            End Try
            Return lc_fileError
        End If

    End Function

End Module
