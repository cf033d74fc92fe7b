' Module-level helpers that read single values from tables, test whether rows exist, and update
' tables of the application database, plus helpers that build zero-padded random numeric strings.
' Most lookups branch on m_gvintWorkingDatabaseType_SQLServer_Access. When it is 1, they call a
' stored procedure through the shared ODBC connection sqlConncnConEvviTix. Otherwise they build an
' OleDb query on a fresh connection made from gStrConnectionStringDB1. Each call opens and closes
' the connection it uses, so a caller must not hold either one open across these calls. In most
' failure paths the error is logged through WriteLogFilesACD or discarded, and the caller gets a
' default value instead of an exception.
Imports VB = Microsoft.VisualBasic
Imports System.Data
Imports System.Data.Common
Imports Microsoft.Win32
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Data.Odbc
Imports System.Math
Imports System.Windows.Forms
Imports System.threading
Imports System.Drawing.Drawing2D
Partial Module Modgrl


    ''' <summary>
    ''' Returns a random six-digit number as text, left-padded with zeros to fsrLen characters
    ''' through PADL.
    ''' </summary>
    Public Function fSearchRandom(ByVal fsrLen As Integer) As String
        'Creo las variables
        Dim Encontrado As Boolean
        ' r is a Single, so the drawn integer is converted to floating point before it is turned
        ' into text.
        Dim r As Single
        ' generador is a System.Random built without a seed, so it is seeded from the clock, and
        ' the returned value is drawn from it.
        Dim generador As New Random()

        ' Retorna un valor aleatorio
        Rnd(-1)
        ' Rnd(-1) followed by Randomize with a fixed number restarts the VB Rnd sequence at the
        ' same point on each call; that sequence belongs to Rnd, not to generador.
        Randomize(125959)

        Encontrado = True
        ' Random.Next excludes its upper bound, so each draw lies in 100000..999998 and always has
        ' six digits.
        While Encontrado
            ' Retorna un valor aleatorio
            r = CType(generador.Next(100000, 999999), Integer)
            ' A value whose text contains E (scientific notation) keeps Encontrado True and draws
            ' again; any other value ends the loop.
            If InStr(1, r.ToString.Trim, "E") > 0 Then
                Encontrado = True
            Else
                Encontrado = False
                Exit While
            End If
        End While
        ' Example: r = 482913 with fsrLen = 8 gives "00482913"; with fsrLen 6 or less the six
        ' digits come back unchanged, because PADL never truncates.
        fSearchRandom = PADL(r.ToString.Trim.Trim, "0", fsrLen)


    End Function
    ''' <summary>
    ''' Works like fSearchRandom but draws from 1000..9998, so the core is four digits before it is
    ''' padded to fsrLen.
    ''' </summary>
    Public Function fSearchRandom4(ByVal fsrLen As Integer) As String
        'Creo las variables
        Dim Encontrado As Boolean

        Dim r As Single
        Dim generador As New Random()

        ' Retorna un valor aleatorio
        Rnd(-1)
        Randomize(1259)
        Encontrado = True
        While Encontrado
            ' Retorna un valor aleatorio
            r = CType(generador.Next(1000, 9999), Integer)
            If InStr(1, r.ToString.Trim, "E") > 0 Then
                Encontrado = True
            Else
                Encontrado = False
                Exit While
            End If
        End While
        ' Example: r = 1207 with fsrLen = 6 gives "001207".
        fSearchRandom4 = PADL(r.ToString.Trim.Trim, "0", fsrLen)
    End Function

    ''' <summary>
    ''' Left-pads the trimmed, upper-cased text to LONGITUD characters by adding the trimmed RELLENO
    ''' once for each missing position.
    ''' </summary>
    Function PADL(ByVal BUSQUEDA1 As String, ByVal RELLENO As String, ByVal LONGITUD As Integer)
        Dim RELLENO1 As String = ""

        ' The loop runs from the current length + 1 to LONGITUD, once per missing character, and
        ' does not run when the text already has LONGITUD or more characters. Example: "42" with
        ' LONGITUD 5 runs for i = 3, 4, 5 and gives "00042".
        For i% = Len(BUSQUEDA1.Trim) + 1 To LONGITUD
            ' A multi-character RELLENO is added whole on each pass, so the result can be longer
            ' than LONGITUD; a blank RELLENO adds nothing once trimmed.
            RELLENO1 = RELLENO1 + UCase(RELLENO.Trim)
        Next i%

        ' Both parts are trimmed and the text is upper-cased, so lower-case letters in BUSQUEDA1
        ' come back as capitals.
        BUSQUEDA1 = RELLENO1.Trim + UCase(BUSQUEDA1.Trim)

        PADL = BUSQUEDA1
    End Function
    ''' <summary>
    ''' Reads column bpnCampo from every row of table bpnTable and returns the value found in the
    ''' last row read; when that value is empty or nothing is read, it returns a default chosen by
    ''' bpnType.
    ''' </summary>
    Public Function FindIdFieldValueVariantAnyTableCfg(ByVal bpnCampo As String,
                                           ByVal bpnTable As String,
                                           Optional ByVal bpnType As Integer = 0) As Object
        Dim fnQueryString As String = ""
        Dim mySqlCommand As OdbcDataReader
        Dim mySqlCommand1 As OleDbDataReader

        Dim strSql As String = ""
        Dim intResultado As Object

        ' bpnType only picks the default: 0 and unknown codes give "", 1 and 2 give -1, 3 gives 0
        ' and 4 gives False. The value read from the table is never converted to that type.
        Select Case bpnType
            Case 0 'Cadena
                intResultado = ""
            Case 1 'integer
                intResultado = -1
            Case 2 'Long
                intResultado = -1
            Case 3 'Double
                intResultado = 0
            Case 4 'Boolean
                intResultado = False
            Case Else 'otro
                intResultado = ""
        End Select

        Try


            ' A value of 1 selects the SQL Server route through ODBC; any other value falls
            ' through to the Access query below.
            If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
                'sql server
                fnQueryString = "{call spGetSQLTablesDetails (?,?)}"

                ' The command runs on the shared module connection, so Open below fails if that
                ' connection is already open; the catch then closes it.
                Dim fncmd As Odbc.OdbcCommand = New Odbc.OdbcCommand(fnQueryString, sqlConncnConEvviTix)

                fncmd.CommandType = Data.CommandType.StoredProcedure

                Try
                    ' The procedure receives only the table name and the fixed ordering text "id";
                    ' bpnCampo is not sent, so the result set must contain a column of that name.
                    fncmd.Parameters.Add("@tblName", OdbcType.NVarChar, 100).Value = bpnTable.Trim
                    fncmd.Parameters.Add("@tblOrder", OdbcType.NVarChar, 100).Value = "id"
                Catch ex As Exception
                    fncmd.Dispose()
                    Return ""
                End Try
                Try
                    sqlConncnConEvviTix.Open()
                    mySqlCommand = fncmd.ExecuteReader()
                    If mySqlCommand.HasRows Then
                        ' Each row overwrites intResultado, so the value kept is the one from the
                        ' last row returned; an empty or DBNull field, whose ToString is empty,
                        ' gives "".
                        Do While mySqlCommand.Read()

                            If Not String.IsNullOrEmpty(mySqlCommand(bpnCampo).ToString()) Then
                                intResultado = mySqlCommand(bpnCampo)
                            Else
                                intResultado = ""
                            End If

                        Loop
                    End If
                    sqlConncnConEvviTix.Close()
                Catch ex As Exception
                    ' Errors on this route are not logged; intResultado keeps the default or the
                    ' last value read before the failure.
                    sqlConncnConEvviTix.Close()
                End Try

                ' Exit Try skips the Access branch and continues after the outer Catch, at the
                ' empty-value check.
                Exit Try
            End If

            ' The table name is joined into the SQL text rather than bound as a parameter, so it
            ' must be a valid table name exactly as written.
            strSql = "Select * from " & bpnTable.Trim

            Try
                ' Each Access call builds a new connection and stores it in the module-level
                ' OledbConnEvviTix1, replacing the previous one.
                OledbConnEvviTix1 = New OleDbConnection(gStrConnectionStringDB1)
            Catch ex As Exception
                ' Every failure in this module logs the same fixed text with the error message
                ' appended; only the appended message tells the cases apart.
                WriteLogFilesACD("logAcd.log", "Error 1002, Setting activation key. Please Contact your system manager." & Err.Description.ToString)
            End Try
            Dim fncmd1 As OleDb.OleDbCommand = New OleDb.OleDbCommand(strSql, OledbConnEvviTix1)
            fncmd1.CommandType = Data.CommandType.Text

            Try
                OledbConnEvviTix1.Open()
                mySqlCommand1 = fncmd1.ExecuteReader()
                If mySqlCommand1.HasRows Then
                    ' Same last-row-wins reading as the ODBC branch.
                    Do While mySqlCommand1.Read()

                        If Not String.IsNullOrEmpty(mySqlCommand1(bpnCampo).ToString()) Then
                            intResultado = mySqlCommand1(bpnCampo)
                        Else
                            intResultado = ""
                        End If

                    Loop
                End If
                OledbConnEvviTix1.Close()
            Catch ex As Exception
                OledbConnEvviTix1.Close()
                WriteLogFilesACD("logAcd.log", "Error 1002, Setting activation key. Please Contact your system manager." & ex.Message.ToString)
            End Try

        Catch ex As Exception
            WriteLogFilesACD("logAcd.log", "Error 1002, Setting activation key. Please Contact your system manager." & ex.Message.ToString)
        End Try

        ' Example: bpnType = 1 and the last row's field is empty; the loop sets intResultado to
        ' "", and this block resets it to -1, so callers get the typed default rather than an
        ' empty string.
        If intResultado.ToString.Trim = "" Then
            Select Case bpnType
                Case 0 'Cadena
                    intResultado = ""
                Case 1 'integer
                    intResultado = -1
                Case 2 'Long
                    intResultado = -1
                Case 3 'Double
                    intResultado = 0
                Case 4 'Boolean
                    intResultado = False
                Case Else 'otro
                    intResultado = ""
            End Select
        End If

        Return intResultado

    End Function
    ''' <summary>
    ''' Returns True when at least one row of bpnTable has bnpIndexField equal to bnpIndexValue, and
    ''' False when no row matches or a step fails.
    ''' </summary>
    Public Function FindIdFieldValueVariantAnyTableIfExist(ByVal bnpIndexField As String,
                                            ByVal bnpIndexValue As String,
                                           ByVal bpnTable As String) As Boolean

        Dim intResultado As Boolean = False
        Dim fnQueryString As String = ""
        Dim fnQueryString1 As String = ""

        Try
            If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
                'sql server
                fnQueryString = "{call spGetSQLTablesDetailParam (?,?,?,?)}"

                Dim fncmd As Odbc.OdbcCommand = New Odbc.OdbcCommand(fnQueryString, sqlConncnConEvviTix)

                fncmd.CommandType = Data.CommandType.StoredProcedure

                Try
                    fncmd.Parameters.Add("@tblName", OdbcType.NVarChar, 100).Value = bpnTable.Trim
                    fncmd.Parameters.Add("@tblField", OdbcType.NVarChar, 100).Value = bnpIndexField.Trim
                    ' Field name and value go to the procedure as text of size 100, and the
                    ' procedure does the matching.
                    fncmd.Parameters.Add("@tblValue", OdbcType.NVarChar, 100).Value = bnpIndexValue.Trim
                    fncmd.Parameters.Add("@tblOrder", OdbcType.NVarChar, 100).Value = "id"
                Catch ex As Exception
                    fncmd.Dispose()
                    Return ""
                End Try
                Try
                    sqlConncnConEvviTix.Open()

                    ' Only HasRows is checked and no row is read, so a single match is enough.
                    If fncmd.ExecuteReader().HasRows Then
                        intResultado = True
                    Else
                        intResultado = False
                    End If
                    sqlConncnConEvviTix.Close()
                Catch ex As Exception
                    sqlConncnConEvviTix.Close()
                End Try

                Exit Try
            End If


            ' Table and field names are joined into the SQL text, while the value is bound through
            ' the ? placeholder.
            fnQueryString1 = "Select * from " & bpnTable.Trim & " Where " & bnpIndexField.Trim & " = ?"


            Try
                OledbConnEvviTix1 = New OleDbConnection(gStrConnectionStringDB1)
            Catch ex As Exception
                WriteLogFilesACD("logAcd.log", "Error 1002, Setting activation key. Please Contact your system manager." & Err.Description.ToString)
            End Try
            Dim fncmd1 As OleDb.OleDbCommand = New OleDb.OleDbCommand(fnQueryString1, OledbConnEvviTix1)
            fncmd1.CommandType = Data.CommandType.Text
            ' OleDb binds ? placeholders by position and ignores the name given to AddWithValue;
            ' the value is bound as a string.
            fncmd1.Parameters.AddWithValue("?", bnpIndexValue.Trim)
            Try
                OledbConnEvviTix1.Open()
                If fncmd1.ExecuteReader().HasRows Then
                    intResultado = True
                Else
                    intResultado = False
                End If
                OledbConnEvviTix1.Close()
            Catch ex As Exception
                OledbConnEvviTix1.Close()
                WriteLogFilesACD("logAcd.log", "Error 1002, Setting activation key. Please Contact your system manager." & ex.Message.ToString)
            End Try


        Catch ex As Exception
            WriteLogFilesACD("logAcd.log", "Error 1002, Setting activation key. Please Contact your system manager." & ex.Message.ToString)
        End Try


        Return intResultado

    End Function

    ''' <summary>
    ''' Reads column bpnCampo from the rows of bpnTable whose bnpIndexField equals bnpIndexValue and
    ''' returns the value from the last such row.
    ''' </summary>
    Public Function FindIdFieldValueVariantAnyTable(ByVal bnpIndexField As String,
                                           ByVal bnpIndexValue As String,
                                           ByVal bpnCampo As String,
                                           ByVal bpnTable As String,
                                           Optional ByVal bpnType As Integer = 0) As Object
        Dim fnQueryString1 As String = ""
        Dim mySqlCommand As OdbcDataReader
        Dim mySqlCommand1 As OleDbDataReader

        Dim strSql As String = ""
        Dim intResultado As Object

        ' Unlike FindIdFieldValueVariantAnyTableCfg, nothing resets the result after the query, so
        ' this default survives only when no row is read. Example: with bpnType 1, no match gives
        ' -1, but a match whose field is empty gives "".
        Select Case bpnType
            Case 0 'Cadena
                intResultado = ""
            Case 1 'integer
                intResultado = -1
            Case 2 'Long
                intResultado = -1
            Case 3 'Double
                intResultado = 0
            Case 4 'Boolean
                intResultado = False
            Case Else 'otro
                intResultado = ""
        End Select

        Try
            If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
                'sql server
                fnQueryString1 = "{call spGetSQLTablesDetailParam (?,?,?,?)}"

                Dim fncmd As Odbc.OdbcCommand = New Odbc.OdbcCommand(fnQueryString1, sqlConncnConEvviTix)

                fncmd.CommandType = Data.CommandType.StoredProcedure

                Try
                    fncmd.Parameters.Add("@tblName", OdbcType.NVarChar, 100).Value = bpnTable.Trim
                    fncmd.Parameters.Add("@tblField", OdbcType.NVarChar, 100).Value = bnpIndexField.Trim
                    fncmd.Parameters.Add("@tblValue", OdbcType.NVarChar, 100).Value = bnpIndexValue.Trim
                    ' Same procedure and parameter order as
                    ' FindIdFieldValueVariantAnyTableIfExist, but here the rows are read rather
                    ' than only tested.
                    fncmd.Parameters.Add("@tblOrder", OdbcType.NVarChar, 100).Value = "id"
                Catch ex As Exception
                    fncmd.Dispose()
                    Return ""
                End Try
                Try
                    sqlConncnConEvviTix.Open()
                    mySqlCommand = fncmd.ExecuteReader()
                    If mySqlCommand.HasRows Then
                        Do While mySqlCommand.Read()

                            If Not String.IsNullOrEmpty(mySqlCommand(bpnCampo).ToString()) Then
                                intResultado = mySqlCommand(bpnCampo)
                            Else
                                intResultado = ""
                            End If

                        Loop
                    End If
                    sqlConncnConEvviTix.Close()
                Catch ex As Exception
                    sqlConncnConEvviTix.Close()
                End Try

                Exit Try
            End If


            ' Trim(...) is the VB function, which returns "" for Nothing, where .Trim would throw.
            strSql = "Select * from " & Trim(bpnTable) & " Where " & Trim(bnpIndexField) & " = ?"


            Try
                OledbConnEvviTix1 = New OleDbConnection(gStrConnectionStringDB1)
            Catch ex As Exception
                WriteLogFilesACD("logAcd.log", "Error 1002, Setting activation key. Please Contact your system manager." & Err.Description.ToString)
            End Try
            Dim fncmd1 As OleDb.OleDbCommand = New OleDb.OleDbCommand(strSql, OledbConnEvviTix1)
            fncmd1.CommandType = Data.CommandType.Text
            fncmd1.Parameters.AddWithValue("?", Trim(bnpIndexValue))

            Try
                OledbConnEvviTix1.Open()
                mySqlCommand1 = fncmd1.ExecuteReader()
                If mySqlCommand1.HasRows Then
                    ' The last matching row wins, as in the ODBC branch.
                    Do While mySqlCommand1.Read()

                        If Not String.IsNullOrEmpty(mySqlCommand1(bpnCampo).ToString()) Then
                            intResultado = mySqlCommand1(bpnCampo)
                        Else
                            intResultado = ""
                        End If

                    Loop
                End If
                OledbConnEvviTix1.Close()
            Catch ex As Exception
                OledbConnEvviTix1.Close()
                WriteLogFilesACD("logAcd.log", "Error 1002, Setting activation key. Please Contact your system manager." & ex.Message.ToString)
            End Try

        Catch ex As Exception
            WriteLogFilesACD("logAcd.log", "Error 1002, Setting activation key. Please Contact your system manager." & ex.Message.ToString)
        End Try


        ' Gives back whatever intResultado holds; after a logged failure that is the bpnType
        ' default or the last value read before the error.
        Return intResultado

    End Function
    ''' <summary>
    ''' Sets the status of the client rows whose phone equals fcsPhone and returns the number of
    ''' rows changed.
    ''' </summary>
    Public Function SettingStatusClients(ByVal fcsPhone As String,
                                         ByVal fcsStatus As String) As Object


        Dim fdQueryString As String = ""
        ' Stays 0 when the update fails or touches no row, so callers can test the result against
        ' 0.
        Dim intResultado As Integer = 0
        Dim fdQueryString1 As String = ""

        Try

            If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
                'sql server
                fdQueryString = "{call SpUpdateCtMstrStatusinf (?,?)}"

                Dim fncmd As Odbc.OdbcCommand = New Odbc.OdbcCommand(fdQueryString, sqlConncnConEvviTix)

                fncmd.CommandType = Data.CommandType.StoredProcedure

                Try
                    ' The phone goes to the procedure sized 30 characters and the status sized 60.
                    fncmd.Parameters.Add("@Ph", OdbcType.NVarChar, 30).Value = fcsPhone.Trim
                    fncmd.Parameters.Add("@sttus", OdbcType.NVarChar, 60).Value = fcsStatus.Trim

                Catch ex As Exception
                    fncmd.Dispose()
                    Return ""
                End Try
                Try
                    sqlConncnConEvviTix.Open()
                    ' ExecuteNonQuery returns the count of rows affected, and that count becomes
                    ' the result.
                    intResultado = fncmd.ExecuteNonQuery()
                    sqlConncnConEvviTix.Close()
                Catch ex As Exception
                    sqlConncnConEvviTix.Close()
                End Try

                Exit Try
            End If

            ' Table and column names are fixed, and the status placeholder comes first in the
            ' statement.
            fdQueryString1 = "UPDATE dtCtMstr10101 set sttus = ? Where ph = ?"

            Try
                OledbConnEvviTix1 = New OleDbConnection(gStrConnectionStringDB1)
            Catch ex As Exception
                WriteLogFilesACD("logAcd.log", "Error 1002, Setting activation key. Please Contact your system manager." & Err.Description.ToString)
            End Try
            Dim fncmd1 As OleDb.OleDbCommand = New OleDb.OleDbCommand(fdQueryString1, OledbConnEvviTix1)
            fncmd1.CommandType = Data.CommandType.Text
            ' Parameters are added status first, then phone, to match the order of the two ?
            ' marks; swapping them would swap the values in the update.
            fncmd1.Parameters.AddWithValue("?", fcsStatus.Trim)
            fncmd1.Parameters.AddWithValue("?", fcsPhone.Trim)
            Try
                OledbConnEvviTix1.Open()
                intResultado = fncmd1.ExecuteNonQuery()
                OledbConnEvviTix1.Close()
            Catch ex As Exception
                OledbConnEvviTix1.Close()
                WriteLogFilesACD("logAcd.log", "Error 1002, Setting activation key. Please Contact your system manager." & ex.Message.ToString)
            End Try

        Catch ex As Exception
            WriteLogFilesACD("logAcd.log", "Error 1002, Setting activation key. Please Contact your system manager." & ex.Message.ToString)
        End Try

        Return intResultado

    End Function

    ''' <summary>
    ''' Looks up field fspField for the id fspIdOrder through one stored procedure and returns it
    ''' trimmed, or an empty string when nothing is found.
    ''' </summary>
    Public Function FindAgentDataInfo(ByVal fspIdOrder As String,
                                       ByVal fspField As String) As String
        Dim strResultado As String = ""


        Try

            Dim fnQueryString1 As String = ""

            Try
                ' This function has no Access branch and always uses the ODBC connection, whatever
                ' m_gvintWorkingDatabaseType_SQLServer_Access holds.
                fnQueryString1 = "{call spGetSQLTablesAgntAgSctyFldsdtAgScty25100 (?)}"
                Dim mySqlCommand As Odbc.OdbcDataReader
                Dim fncmd As Odbc.OdbcCommand = New Odbc.OdbcCommand(fnQueryString1, sqlConncnConEvviTix)

                fncmd.CommandType = Data.CommandType.StoredProcedure

                Try
                    ' The id is sent as an NVarChar parameter of size 6.
                    fncmd.Parameters.Add("@slsmid", OdbcType.NVarChar, 6).Value = fspIdOrder.Trim
                Catch ex As Exception
                    fncmd.Dispose()
                    Return ""
                End Try

                Try
                    sqlConncnConEvviTix.Open()
                    mySqlCommand = fncmd.ExecuteReader()
                    If mySqlCommand.HasRows Then
                        Do While mySqlCommand.Read()

                            ' Each row overwrites strResultado, so the trimmed value from the last
                            ' row is kept.
                            If Not String.IsNullOrEmpty(mySqlCommand(fspField).ToString()) Then
                                strResultado = mySqlCommand(fspField).ToString.Trim
                            Else
                                strResultado = ""
                            End If

                        Loop
                    End If
                    sqlConncnConEvviTix.Close()
                Catch ex As Exception
                    ' Failures are not logged here, and the empty outer catches also discard
                    ' errors, so any failure leaves an empty string as the result.
                    sqlConncnConEvviTix.Close()
                End Try



            Catch ex As Exception
            End Try


        Catch ex As Exception
        End Try

        Return strResultado.Trim

    End Function
    ''' <summary>
    ''' Returns the numeric field fspField for salesman fspIdOrder as a Double: 0 when there is no
    ''' row, the field is empty, or a step fails.
    ''' </summary>
    Public Function FindSalesmanPrices(ByVal fspIdOrder As String,
                                       ByVal fspField As String) As Double

        Try

            Dim fnFieldSelect As String

            Dim fnValueSelect As Double = 0
            ' The select list always starts with SlsmId, followed by the requested column.
            ' Example: fspField "X" gives "SlsmId,X".
            fnFieldSelect = "SlsmId," & fspField
            Dim fnQueryString1 As String = ""

            Dim fnQueryStringWhere As String = ""
            ' Single quotes in the id are doubled so the id stays inside the quoted literal.
            ' Example: O'K becomes " where SlsmId = 'O''K'".
            fnQueryStringWhere = " where SlsmId = '" & fspIdOrder.Trim.Replace("'", "''") & "'"
            Dim mySqlCommand As Odbc.OdbcDataReader
            Dim mySqlCommand1 As OleDbDataReader
            Try
                If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
                    'sql server
                    fnQueryString1 = "{call spGetSQLTablesAgntAgSctyFldsdtAgScty25100 (?,?)}"

                    Dim fncmd As Odbc.OdbcCommand = New Odbc.OdbcCommand(fnQueryString1, sqlConncnConEvviTix)

                    fncmd.CommandType = Data.CommandType.StoredProcedure

                    Try
                        fncmd.Parameters.Add("@tblFieldSelect", OdbcType.NVarChar, 100).Value = fnFieldSelect.Trim
                        fncmd.Parameters.Add("@tblValueWhere", OdbcType.NVarChar, 1280).Value = fnQueryStringWhere.Trim
                    Catch ex As Exception
                        fncmd.Dispose()
                        Return ""
                    End Try
                    Try
                        sqlConncnConEvviTix.Open()
                        mySqlCommand = fncmd.ExecuteReader()
                        If mySqlCommand.HasRows Then
                            Do While mySqlCommand.Read()

                                If Not String.IsNullOrEmpty(mySqlCommand(fspField).ToString()) Then
                                    ' Assigning the field to a Double converts it; a value that
                                    ' cannot convert throws, and fnValueSelect keeps the last good
                                    ' value or 0.
                                    fnValueSelect = mySqlCommand(fspField)
                                Else
                                    fnValueSelect = 0
                                End If

                            Loop
                        End If
                        sqlConncnConEvviTix.Close()
                    Catch ex As Exception
                        sqlConncnConEvviTix.Close()
                    End Try

                    Exit Try
                End If

                ' The Access route puts the select list into the SQL text but binds the id through
                ' ?, so the quoted WHERE text built above is not used here.
                fnQueryString1 = "select " & fnFieldSelect & " from dtAgScty25100 where SlsmId = ?"

                Try
                    OledbConnEvviTix1 = New OleDbConnection(gStrConnectionStringDB1)
                Catch ex As Exception
                    WriteLogFilesACD("logAcd.log", "Error 1002, Setting activation key. Please Contact your system manager." & Err.Description.ToString)
                End Try
                Dim fncmd1 As OleDb.OleDbCommand = New OleDb.OleDbCommand(fnQueryString1, OledbConnEvviTix1)
                fncmd1.CommandType = Data.CommandType.Text
                fncmd1.Parameters.AddWithValue("?", fspIdOrder.Trim)
                Try
                    OledbConnEvviTix1.Open()
                    mySqlCommand1 = fncmd1.ExecuteReader()
                    If mySqlCommand1.HasRows Then
                        Do While mySqlCommand1.Read()

                            If Not String.IsNullOrEmpty(mySqlCommand1(fspField).ToString()) Then
                                fnValueSelect = mySqlCommand1(fspField)
                            Else
                                fnValueSelect = 0
                            End If

                        Loop
                    End If
                    OledbConnEvviTix1.Close()
                Catch ex As Exception
                    OledbConnEvviTix1.Close()
                    WriteLogFilesACD("logAcd.log", "Error 1002, Setting activation key. Please Contact your system manager." & ex.Message.ToString)
                End Try


            Catch ex As Exception
                WriteLogFilesACD("logAcd.log", "Error 1002, Setting activation key. Please Contact your system manager." & ex.Message.ToString)
            End Try

            ' This Return sits inside the outer Try; when that Try fails before reaching it, the
            ' function ends without a Return and VB gives 0, the Double default.
            Return fnValueSelect

        Catch ex As Exception
            WriteLogFilesACD("logAcd.log", "Error 1002, Setting activation key. Please Contact your system manager." & ex.Message.ToString)
        End Try

    End Function

End Module
