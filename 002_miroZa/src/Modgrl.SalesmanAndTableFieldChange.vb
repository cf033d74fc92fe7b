Imports Microsoft.Win32
Imports System.Data
Imports System.Data.Odbc
Imports Microsoft.Office.Interop.Excel


Partial Module Modgrl

    ''' <summary>
    ''' Reads the column named by fspField for salesman fspIdAgent from dtAgScty25100 and returns it
    ''' as a Double. When both module flags equal 1, it calls a stored procedure over ODBC, passing
    ''' the select list and a ready-made where clause as text. Otherwise it runs a parameterized OLE
    ''' DB query. The result is 0 when no row matches or the column is empty. When several rows
    ''' match, the last row read decides the result. Errors are logged or swallowed, and the current
    ''' value of lwork_ID is still returned.
    ''' </summary>
    Public Function FindSalesmanPrices(ByVal fspIdAgent As String, ByVal fspField As String) As Double

        Dim lwork_String As String
        Dim lwork_rs As Odbc.OdbcDataReader
        Dim lwork_rs1 As OleDb.OleDbDataReader
        Dim StrSQL As String
        Dim m_intActual As Integer

        Dim lwork_ID As Double
        Dim StrSelect As String

        Dim SqlWhere As String

        Try

            lwork_ID = 0
            ' SlsmId always comes first in the select list. fspField is concatenated as given, so
            ' it must be a valid column name: "Price" gives "SlsmId,Price".
            StrSelect = "SlsmId," + fspField

            lwork_String = ""
            StrSQL = ""

            ' Only the stored-procedure path uses this where clause. Single quotes are doubled so
            ' the text stays one literal: " O'Neil " becomes " where SlsmId = 'O''Neil'". The OLE
            ' DB path binds the id as a parameter instead.
            SqlWhere = " where SlsmId = '" & fspIdAgent.Trim.Replace("'", "''") & "'"

            m_intActual = 0

            Try

                ' Both flags must be 1 to take this path. Any other combination falls through to
                ' the OLE DB query below.
                If m_gvintWorkingStoreProc_SQLServer_Enabled = 1 And m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
                    ' Open connection.

                    '@tblFieldSelect nvarchar (100),
                    '@tblValueWhere nvarchar (1280),

                    lwork_String = "{call spGetSQLTablesAgntAgSctyFldsdtAgScty25100 (?,?)}"

                    ' The command runs on the shared module connection, which is opened and closed
                    ' within this call. It must therefore be closed on entry: Open on an open
                    ' connection throws, and that lands in the catch at 86 with nothing read.
                    Dim lwork_cmd = New Odbc.OdbcCommand(lwork_String, sqlConncnConEvviTix)
                    lwork_cmd.CommandType = CommandType.StoredProcedure

                    ' Add parameters.
                    Dim lwork_Param As Odbc.OdbcParameter

                    Try
                        ' ODBC parameters bind by position to the two ? markers, not by name, so
                        ' the order of these Add calls must match the procedure's parameter order.
                        ' The sizes match the nvarchar lengths noted above.
                        lwork_Param = lwork_cmd.Parameters.Add("@tblFieldSelect", Odbc.OdbcType.NVarChar, 100)
                        lwork_Param.Value = StrSelect.Trim

                        lwork_Param = lwork_cmd.Parameters.Add("@tblValueWhere", Odbc.OdbcType.NVarChar, 1280)
                        lwork_Param.Value = SqlWhere.Trim

                    Catch ex As Exception
                        lwork_cmd.Dispose()
                        Return ""
                    End Try

                    Try

                        sqlConncnConEvviTix.Open()

                        lwork_rs = lwork_cmd.ExecuteReader()

                        m_intActual = 4

                        ' Each row overwrites lwork_ID, so with several matching rows the value
                        ' from the last row read is returned.
                        If lwork_rs.HasRows = True Then
                            m_intActual = 9
                            Do While lwork_rs.Read

                                ' A DBNull column gives an empty string from ToString, so a null
                                ' maps to 0 instead of failing the Double conversion. A
                                ' non-numeric text value makes the implicit conversion throw,
                                ' which is caught at 86.
                                If Not String.IsNullOrEmpty(lwork_rs(fspField).ToString) Then
                                    lwork_ID = lwork_rs(fspField)
                                Else
                                    lwork_ID = 0
                                End If

                            Loop
                        End If

                        sqlConncnConEvviTix.Close()

                    Catch ex As Exception
                        ' A failure here is not logged. The connection is closed and lwork_ID
                        ' keeps whatever was assigned before the failure, 0 if nothing was.
                        sqlConncnConEvviTix.Close()
                    End Try

                    ' Exit Try leaves the Try opened at 35, so the OLE DB query never runs once
                    ' the stored-procedure path was taken, even if that path failed.
                    Exit Try
                End If

                ' The select list is the same text as above. The id is bound to the single
                ' positional ? marker.
                StrSQL = "select " & StrSelect & " from dtAgScty25100 where SlsmId = ?"

                'Connection DB 1 (EVVITIX)
                Try
                    ' Every call replaces the module-level OLE DB connection with a new one built
                    ' from gStrConnectionStringDB1. If construction throws, the error is logged
                    ' and the field keeps its previous object.
                    OledbConnEvviTix1 = New OleDb.OleDbConnection(gStrConnectionStringDB1)

                Catch ex As Exception
                    ' Err.Description reports the same exception through the VB Err object.
                    WriteLogFilesACD("logAcd.log", "Error 1002, Setting activation key. Please Contact your system manager." + Err.Description.ToString)

                End Try

                Dim lwork As OleDb.OleDbCommand = New OleDb.OleDbCommand(StrSQL, OledbConnEvviTix1)
                lwork.CommandType = CommandType.Text
                ' OLE DB binds by position, so the parameter name is only a label. AddWithValue
                ' types the parameter from the trimmed String.
                lwork.Parameters.AddWithValue("@SlsmId", fspIdAgent.Trim)

                Try
                    OledbConnEvviTix1.Open()

                    lwork_rs1 = lwork.ExecuteReader()

                    m_intActual = 4

                    If lwork_rs1.HasRows = True Then
                        m_intActual = 9
                        ' Same overwrite rule as the ODBC path: the last row read wins, and an
                        ' empty or null column gives 0.
                        Do While lwork_rs1.Read

                            If Not String.IsNullOrEmpty(lwork_rs1(fspField).ToString) Then
                                lwork_ID = lwork_rs1(fspField)
                            Else
                                lwork_ID = 0
                            End If

                        Loop
                    End If

                    OledbConnEvviTix1.Close()

                Catch ex As Exception
                    ' Unlike the ODBC path, a failure here is logged with the exception message
                    ' after closing the connection.
                    OledbConnEvviTix1.Close()
                    WriteLogFilesACD("logAcd.log", "Error 1002, Setting activation key. Please Contact your system manager." + ex.Message.ToString)

                End Try

            Catch ex As Exception
                WriteLogFilesACD("logAcd.log", "Error 1002, Setting activation key. Please Contact your system manager." + ex.Message.ToString)

            End Try

            ' The return value is the last row's column value, or 0 when there were no rows, the
            ' column was empty, or a failure came before any assignment.
            Return lwork_ID

        Catch ex As Exception
            WriteLogFilesACD("logAcd.log", "Error 1002, Setting activation key. Please Contact your system manager." + ex.Message.ToString)

            ' Exit Function in a Double function returns the default value 0.
            Exit Function
        End Try

    End Function

    ''' <summary>
    ''' Same lookup as FindSalesmanPrices, but the value is returned as text, and the
    ''' stored-procedure path is chosen by the database-type flag alone. That path passes only the
    ''' trimmed id, as a single parameter, instead of a select list and where clause. The result is
    ''' "" when no row matches, the column is empty, or an error occurs before assignment.
    ''' </summary>
    Public Function FindSalesmanData(ByVal fspIdAgent As String, ByVal fspField As String) As String

        Dim lwork_String As String
        Dim lwork_rs As Odbc.OdbcDataReader
        Dim lwork_rs1 As OleDb.OleDbDataReader
        Dim StrSQL As String
        Dim m_intActual As Integer

        Dim lwork_ID As Double = 0
        Dim StrSelect As String
        Dim SqlWhere As String
        Dim lwork_Data As String

        ' Only the OLE DB query at 232 uses this select list.
        StrSelect = "SlsmId," + fspField

        lwork_String = ""
        StrSQL = ""

        SqlWhere = " where SlsmId = '" & fspIdAgent.Trim & "'"
        lwork_Data = ""

        m_intActual = 0

        Try

            Try

                ' Only the database-type flag is tested here, so this path runs even when the
                ' stored-procedure flag is not 1.
                If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
                    ' Open connection.

                    '@tblFieldSelect nvarchar (100),
                    '@tblValueWhere nvarchar (1280),


                    lwork_String = "{call spGetSQLTablesAgntAgSctyFldsdtAgScty25100 (?)}"

                    Dim lwork_cmd = New Odbc.OdbcCommand(lwork_String, sqlConncnConEvviTix)
                    lwork_cmd.CommandType = CommandType.StoredProcedure

                    ' Add parameters.
                    Dim lwork_Param As Odbc.OdbcParameter

                    Try
                        ' A single positional marker, bound to the trimmed id and declared
                        ' NVarChar of size 6.
                        lwork_Param = lwork_cmd.Parameters.Add("@slsmid", Odbc.OdbcType.NVarChar, 6)
                        lwork_Param.Value = fspIdAgent.Trim

                    Catch ex As Exception
                        lwork_cmd.Dispose()
                        Return ""
                    End Try

                    Try

                        sqlConncnConEvviTix.Open()

                        lwork_rs = lwork_cmd.ExecuteReader()

                        m_intActual = 4

                        If lwork_rs.HasRows = True Then
                            m_intActual = 9
                            Do While lwork_rs.Read

                                ' The column value is converted implicitly to String, so numbers
                                ' come back as their text form. A null gives "".
                                If Not String.IsNullOrEmpty(lwork_rs(fspField).ToString) Then
                                    lwork_Data = lwork_rs(fspField)
                                Else
                                    lwork_Data = ""
                                End If

                            Loop
                        End If

                        sqlConncnConEvviTix.Close()

                    Catch ex As Exception
                        sqlConncnConEvviTix.Close()
                    End Try

                    ' Leaves the Try opened at 176, skipping the OLE DB fallback whatever the
                    ' outcome above.
                    Exit Try
                End If

                StrSQL = "select " & StrSelect & " from dtAgScty25100 where SlsmId = ?"

                'Connection DB 1 (EVVITIX)
                Try
                    ' As in FindSalesmanPrices, this replaces the shared OLE DB connection object
                    ' on every call.
                    OledbConnEvviTix1 = New OleDb.OleDbConnection(gStrConnectionStringDB1)

                Catch ex As Exception
                    WriteLogFilesACD("logAcd.log", "Error 1002, Setting activation key. Please Contact your system manager." + Err.Description.ToString)

                End Try

                Dim lwork As OleDb.OleDbCommand = New OleDb.OleDbCommand(StrSQL, OledbConnEvviTix1)
                lwork.CommandType = CommandType.Text
                lwork.Parameters.AddWithValue("@SlsmId", fspIdAgent.Trim)

                Try
                    OledbConnEvviTix1.Open()

                    lwork_rs1 = lwork.ExecuteReader()

                    m_intActual = 4

                    If lwork_rs1.HasRows = True Then
                        m_intActual = 9
                        Do While lwork_rs1.Read

                            ' The last matching row's value is kept. An empty or null column
                            ' resets the result to "".
                            If Not String.IsNullOrEmpty(lwork_rs1(fspField).ToString) Then
                                lwork_Data = lwork_rs1(fspField)
                            Else
                                lwork_Data = ""
                            End If

                        Loop
                    End If

                    OledbConnEvviTix1.Close()

                Catch ex As Exception
                    OledbConnEvviTix1.Close()
                    ' The OLE DB error is logged, and whatever lwork_Data held at the failure is
                    ' returned.
                    WriteLogFilesACD("logAcd.log", "Error 1002, Setting activation key. Please Contact your system manager." + ex.Message.ToString)

                End Try

            Catch ex As Exception
                WriteLogFilesACD("logAcd.log", "Error 1002, Setting activation key. Please Contact your system manager." + ex.Message.ToString)

            End Try

        Catch ex As Exception
            WriteLogFilesACD("logAcd.log", "Error 1002, Setting activation key. Please Contact your system manager." + ex.Message.ToString)

        End Try

        ' The only return point after the parameter setup, so every error path below 199 ends
        ' here.
        Return lwork_Data

    End Function

    ''' <summary>
    ''' Reads column bpnCampo from any table where two key columns equal two values, and returns it
    ''' as Object. bpnType only picks the default returned when no row is read. When a row is read,
    ''' the raw value or "" replaces that default whatever the type.
    ''' </summary>
    Public Function FindId2FieldValueVariantAnyTable(ByVal bnpIndexField1 As String, ByVal bnpIndexField2 As String, ByVal bnpIndexValue1 As String, ByVal bnpIndexValue2 As String, ByVal bpnCampo As String, ByVal bpnTable As String, Optional ByVal bpnType As Integer = 0) As Object

        Dim lwork_string As String
        Dim lwork_rs As Odbc.OdbcDataReader
        Dim lwork_rs1 As OleDb.OleDbDataReader
        Dim StrSQL As String
        Dim lwork_variant As Object
        Dim m_intActual As Integer

        lwork_string = ""
        StrSQL = ""

        ' Defaults by type: 0 and any unknown value give "", 1 and 2 give -1, 3 gives 0, 4 gives
        ' False. For example, bpnType 3 with no matching row returns 0, but a matching row with a
        ' null column returns "".
        Select Case bpnType
            Case 0
                lwork_variant = ""
            Case 1
                lwork_variant = -1
            Case 2
                lwork_variant = -1
            Case 3
                lwork_variant = 0
            Case 4
                lwork_variant = False
            Case Else
                lwork_variant = ""
        End Select

        m_intActual = 0

        Try

            ' The procedure receives the table name, a select list, two field/value pairs and an
            ' order field, all as text. It is called with seven positional markers, bound in the
            ' order the parameters are added below.
            If m_gvintWorkingStoreProc_SQLServer_Enabled = 1 And m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
                ' Open connection.

                'nm,aa,aacl,fa,
                'i2,li,le,ia,cb,em,bc,sl,sfm,la,fa,twpw,dw,pd,pw,kdb,kea,pndb,
                'crxrr,prfr,pojr,ar,pr,dr,
                'prri,pspri,scnri,tlnri,tmnri,ssnri,sexri,soenri,scynri,fsnri,fnnri,

                lwork_string = "{call spGetSQLTablesDetailFields2Param (?,?,?,?,?,?,?)}"

                Dim lwork_cmd = New Odbc.OdbcCommand(lwork_string, sqlConncnConEvviTix)
                lwork_cmd.CommandType = CommandType.StoredProcedure

                ' Add parameters.
                Dim lwork_Param As Odbc.OdbcParameter

                Try
                    lwork_Param = lwork_cmd.Parameters.Add("@tblName", Odbc.OdbcType.NVarChar, 100)
                    lwork_Param.Value = bpnTable.Trim

                    lwork_Param = lwork_cmd.Parameters.Add("@tblFieldSelect", Odbc.OdbcType.NVarChar, 1280)
                    ' The select list is "*", so every column comes back and bpnCampo is picked
                    ' from the reader by name.
                    lwork_Param.Value = "*"

                    lwork_Param = lwork_cmd.Parameters.Add("@tblFieldWhere1", Odbc.OdbcType.NVarChar, 100)
                    lwork_Param.Value = bnpIndexField1.Trim

                    lwork_Param = lwork_cmd.Parameters.Add("@tblValueWhere1", Odbc.OdbcType.NVarChar, 100)
                    lwork_Param.Value = bnpIndexValue1.Trim

                    lwork_Param = lwork_cmd.Parameters.Add("@tblFieldWhere2", Odbc.OdbcType.NVarChar, 100)
                    lwork_Param.Value = bnpIndexField2.Trim

                    lwork_Param = lwork_cmd.Parameters.Add("@tblValueWhere2", Odbc.OdbcType.NVarChar, 100)
                    lwork_Param.Value = bnpIndexValue2.Trim

                    lwork_Param = lwork_cmd.Parameters.Add("@tblOrder", Odbc.OdbcType.NVarChar, 100)
                    ' "id" is passed as the order field. Because the loop keeps the last row, the
                    ' value returned comes from the last row in the order the procedure delivers.
                    lwork_Param.Value = "id"

                Catch ex As Exception
                    lwork_cmd.Dispose()
                    ' Returns "" here regardless of bpnType.
                    Return ""
                End Try

                Try

                    sqlConncnConEvviTix.Open()

                    lwork_rs = lwork_cmd.ExecuteReader()

                    m_intActual = 4

                    If lwork_rs.HasRows = True Then
                        m_intActual = 9
                        Do While lwork_rs.Read

                            ' Each row overwrites lwork_variant. A null or empty column sets "",
                            ' not the type default.
                            If Not String.IsNullOrEmpty(lwork_rs(bpnCampo).ToString) Then
                                lwork_variant = lwork_rs(bpnCampo)
                            Else
                                lwork_variant = ""
                            End If

                        Loop
                    End If

                    sqlConncnConEvviTix.Close()

                Catch ex As Exception
                    sqlConncnConEvviTix.Close()

                End Try

                ' Ends the outer Try, so the OLE DB query below is skipped once this path ran.
                Exit Try
            End If

            ' Table and column names are concatenated into the text, and only the two values are
            ' bound. Table "Orders" with fields "Code" and "Branch" gives "Select * from Orders
            ' Where Code = ? And Branch = ?".
            StrSQL = "Select * from " & bpnTable.Trim & " Where " & bnpIndexField1.Trim & " = ? And " & bnpIndexField2.Trim & " = ?"

            'Connection DB 1 (EVVITIX)
            Try
                OledbConnEvviTix1 = New OleDb.OleDbConnection(gStrConnectionStringDB1)

            Catch ex As Exception
                WriteLogFilesACD("logAcd.log", "Error 1002, Setting activation key. Please Contact your system manager." + Err.Description.ToString)

            End Try

            Dim lwork As OleDb.OleDbCommand = New OleDb.OleDbCommand(StrSQL, OledbConnEvviTix1)
            lwork.CommandType = CommandType.Text
            ' OLE DB binds by position, so the first value must be added before the second to
            ' match the two markers.
            lwork.Parameters.AddWithValue("@IndexValue1", bnpIndexValue1.Trim)
            lwork.Parameters.AddWithValue("@IndexValue2", bnpIndexValue2.Trim)

            Try
                OledbConnEvviTix1.Open()

                lwork_rs1 = lwork.ExecuteReader()

                m_intActual = 4

                If lwork_rs1.HasRows = True Then
                    m_intActual = 9
                    Do While lwork_rs1.Read

                        If Not String.IsNullOrEmpty(lwork_rs1(bpnCampo).ToString) Then
                            ' As on the ODBC path, the last matching row wins and an empty column
                            ' gives "".
                            lwork_variant = lwork_rs1(bpnCampo)
                        Else
                            lwork_variant = ""
                        End If

                    Loop
                End If

                OledbConnEvviTix1.Close()

            Catch ex As Exception
                OledbConnEvviTix1.Close()
                WriteLogFilesACD("logAcd.log", "Error 1002, Setting activation key. Please Contact your system manager." + ex.Message.ToString)

            End Try

        Catch ex As Exception
            WriteLogFilesACD("logAcd.log", "Error 1002, Setting activation key. Please Contact your system manager." + ex.Message.ToString)

        End Try

        ' Returns the type default when nothing was read, including after a logged OLE DB failure
        ' before the first row.
        Return lwork_variant

    End Function

    ''' <summary>
    ''' Sets column bpnCampo to bpnNewValue in every row of bpnTable where bnpIndexField equals
    ''' bnpIndexValue. It uses the update procedure when both flags are 1, otherwise a parameterized
    ''' OLE DB UPDATE. The caller gets no result. Failures are swallowed on the procedure path and
    ''' logged on the OLE DB path.
    ''' </summary>
    Public Sub ChangeIdFieldValueVariantAnyTable(ByVal bnpIndexField As String, ByVal bnpIndexValue As String, ByVal bpnCampo As String, ByVal bpnNewValue As Object, ByVal bpnTable As String)

        Dim StrSql As String
        Dim lwork_string As String
        Dim m_intActual As Integer
        lwork_string = ""
        StrSql = ""

        m_intActual = 0

        Try

            If m_gvintWorkingStoreProc_SQLServer_Enabled = 1 And m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
                ' Open connection.

                'BpnTable, fieldIdset1, ValueIdset1, fieldIdset2, ValueIdset2, fieldIdWhere, ValueIdWhere

                ' tblName  nvarchar(128),
                '@tblFieldset1 nvarchar(128),
                '@tblValueset1 nvarchar(128),
                '@tblFieldset2 nvarchar(128),
                '@tblValueset2 nvarchar(128),
                '@tblFieldIDWhere nvarchar(128),
                '@tblValueIDWhere nvarchar(128)

                lwork_string = "{call spUpdateSQLTablesWith1fldParams (?,?,?,?,?)}"

                Dim lwork_cmd = New Odbc.OdbcCommand(lwork_string, sqlConncnConEvviTix)
                lwork_cmd.CommandType = CommandType.StoredProcedure

                ' Add parameters.
                Dim lwork_Param As Odbc.OdbcParameter

                Try
                    lwork_Param = lwork_cmd.Parameters.Add("@tblName", Odbc.OdbcType.NVarChar, 100)
                    lwork_Param.Value = bpnTable.Trim

                    lwork_Param = lwork_cmd.Parameters.Add("@tblFieldset1", Odbc.OdbcType.NVarChar, 100)
                    lwork_Param.Value = bpnCampo.Trim

                    lwork_Param = lwork_cmd.Parameters.Add("@tblValueset1", Odbc.OdbcType.NVarChar, 200)
                    ' The new value is declared NVarChar of size 200, so it is sent as text
                    ' whatever its runtime type.
                    lwork_Param.Value = bpnNewValue

                    lwork_Param = lwork_cmd.Parameters.Add("@tblFieldWhere", Odbc.OdbcType.NVarChar, 100)
                    lwork_Param.Value = bnpIndexField

                    lwork_Param = lwork_cmd.Parameters.Add("@tblValueWhere", Odbc.OdbcType.NVarChar, 160)
                    lwork_Param.Value = bnpIndexValue.Trim

                Catch ex As Exception
                    lwork_cmd.Dispose()

                    Exit Sub
                End Try

                Dim registrosAfectados1 As Integer

                Try
                    sqlConncnConEvviTix.Open()
                    ' ExecuteNonQuery returns the affected-row count. Zero matching rows is not
                    ' treated as an error.
                    registrosAfectados1 = lwork_cmd.ExecuteNonQuery()
                    sqlConncnConEvviTix.Close()

                Catch ex As Exception
                    ' A failure on the procedure path is not logged; the shared connection is only
                    ' closed.
                    sqlConncnConEvviTix.Close()
                End Try

                ' Skips the OLE DB update, so the row is never written twice.
                Exit Try
            End If

            ' Table "Cfg", field "Rate" and key "Id" give "Update Cfg  set Rate = ? Where Id = ?".
            ' The new value fills the first marker and the key the second.
            StrSql = "Update " + bpnTable.Trim + "  set " + bpnCampo + " = ? Where " & bnpIndexField.Trim & " = ?"

            'Connection DB 1 (EVVITIX)
            Try
                OledbConnEvviTix1 = New OleDb.OleDbConnection(gStrConnectionStringDB1)

            Catch ex As Exception
                WriteLogFilesACD("logAcd.log", "Error 1002, Setting activation key. Please Contact your system manager." + Err.Description.ToString)

            End Try

            Dim lwork As OleDb.OleDbCommand = New OleDb.OleDbCommand(StrSql, OledbConnEvviTix1)
            lwork.CommandType = CommandType.Text
            ' The order of these two Add calls must follow the marker order in StrSql.
            ' AddWithValue types each parameter from its runtime value.
            lwork.Parameters.AddWithValue("@NewValue", bpnNewValue)
            lwork.Parameters.AddWithValue("@IndexValue", bnpIndexValue.Trim)

            Try
                OledbConnEvviTix1.Open()
                ' The affected-row count is read, and a zero count still counts as success.
                Dim lngReturnedInfo As Integer = lwork.ExecuteNonQuery

                m_intActual = 4

                OledbConnEvviTix1.Close()

            Catch ex As Exception
                ' The error is logged after closing the connection. The update is not retried on
                ' the other path.
                OledbConnEvviTix1.Close()
                WriteLogFilesACD("logAcd.log", "Error 1002, Setting activation key. Please Contact your system manager." + ex.Message.ToString)

            End Try

        Catch ex As Exception
            WriteLogFilesACD("logAcd.log", "Error 1002, Setting activation key. Please Contact your system manager." + ex.Message.ToString)

        End Try

    End Sub
    ''' <summary>
    ''' Same as ChangeIdFieldValueVariantAnyTable but with no where clause, so bpnCampo is set to
    ''' bpnNewValue in every row of bpnTable. It uses the three-parameter procedure when both flags
    ''' are 1, otherwise an OLE DB UPDATE.
    ''' </summary>
    Public Sub ChangeIdFieldValueVariantAnyTableCfg(ByVal bpnCampo As String, ByVal bpnNewValue As Object, ByVal bpnTable As String)

        Dim StrSql As String
        Dim lwork_string As String
        Dim m_intActual As Integer
        lwork_string = ""
        StrSql = ""

        m_intActual = 0

        Try

            If m_gvintWorkingStoreProc_SQLServer_Enabled = 1 And m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
                ' Open connection.

                ' tblName  nvarchar(128),
                '@tblFieldset1 nvarchar(128),
                '@tblValueset1 nvarchar(128)

                lwork_string = "{call spUpdateSQLTablesWith0fldParams (?,?,?)}"

                Dim lwork_cmd = New Odbc.OdbcCommand(lwork_string, sqlConncnConEvviTix)
                lwork_cmd.CommandType = CommandType.StoredProcedure

                ' Add parameters.
                Dim lwork_Param As Odbc.OdbcParameter

                Try
                    lwork_Param = lwork_cmd.Parameters.Add("@tblName", Odbc.OdbcType.NVarChar, 100)
                    lwork_Param.Value = bpnTable.Trim

                    lwork_Param = lwork_cmd.Parameters.Add("@tblFieldset1", Odbc.OdbcType.NVarChar, 100)
                    lwork_Param.Value = bpnCampo.Trim

                    lwork_Param = lwork_cmd.Parameters.Add("@tblValueset1", Odbc.OdbcType.NVarChar, 200)
                    ' The procedure path sends the value's trimmed text, while the OLE DB path at
                    ' 622 binds the raw object. A Double 1.5 therefore goes as culture-formatted
                    ' text here but as a Double there. A Nothing value throws here, and the catch
                    ' exits without running the update.
                    lwork_Param.Value = bpnNewValue.ToString.Trim

                Catch ex As Exception
                    lwork_cmd.Dispose()

                    Exit Sub
                End Try

                Dim registrosAfectados1 As Integer

                Try
                    sqlConncnConEvviTix.Open()
                    registrosAfectados1 = lwork_cmd.ExecuteNonQuery()
                    sqlConncnConEvviTix.Close()

                Catch ex As Exception
                    ' As in the keyed update, a procedure failure only closes the connection.
                    sqlConncnConEvviTix.Close()
                End Try

                Exit Try
            End If

            ' Table "Cfg" and field "Rate" give "Update Cfg  set Rate = ?", which touches every
            ' row.
            StrSql = "Update " + bpnTable.Trim + "  set " + bpnCampo + " = ?"

            'Connection DB 1 (EVVITIX)
            Try
                OledbConnEvviTix1 = New OleDb.OleDbConnection(gStrConnectionStringDB1)

            Catch ex As Exception
                WriteLogFilesACD("logAcd.log", "Error 1002, Setting activation key. Please Contact your system manager." + Err.Description.ToString)

            End Try

            Dim lwork As OleDb.OleDbCommand = New OleDb.OleDbCommand(StrSql, OledbConnEvviTix1)
            lwork.CommandType = CommandType.Text
            ' The single bound value fills the only marker. Its OLE DB type comes from the
            ' object's runtime type.
            lwork.Parameters.AddWithValue("@NewValue", bpnNewValue)

            Try
                OledbConnEvviTix1.Open()
                ' The affected-row count equals the number of rows in the table; it is not
                ' checked.
                Dim lngReturnedInfo As Integer = lwork.ExecuteNonQuery

                m_intActual = 4

                OledbConnEvviTix1.Close()

            Catch ex As Exception
                ' The failure is logged after the shared connection is closed.
                OledbConnEvviTix1.Close()
                WriteLogFilesACD("logAcd.log", "Error 1002, Setting activation key. Please Contact your system manager." + ex.Message.ToString)

            End Try

        Catch ex As Exception
            WriteLogFilesACD("logAcd.log", "Error 1002, Setting activation key. Please Contact your system manager." + ex.Message.ToString)

        End Try

    End Sub

End Module
