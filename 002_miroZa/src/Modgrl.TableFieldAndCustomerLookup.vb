' Reads single values from the program's database through one of two paths chosen per call from
' shared flags. When m_gvintWorkingDatabaseType_SQLServer_Access is 1 (together with
' m_gvintWorkingStoreProc_SQLServer_Enabled for the table lookups), an ODBC stored-procedure call
' runs on a module-level connection. Otherwise an OleDb text query runs on OledbConnEvviTix1,
' rebuilt from gStrConnectionStringDB1. Each query opens its connection, reads and closes it again
' within the call, so the shared connections are expected closed on entry and calls must not
' overlap. When several rows come back each row overwrites the result, so the last row read
' decides the value.
Imports system.Data.SqlClient
Imports System.Data.OleDb
Partial Module Modgrl


    ''' <summary>
    ''' Returns column bpnCampo from table bpnTable with no filter, so the value comes from the last
    ''' row the query yields; the stored procedure is also passed id as its order column. bpnType
    ''' picks the fallback: 0 or any unknown code gives "", 1 and 2 give -1, 3 gives 0 and 4 gives
    ''' False. The result is typed Object, so callers get either the raw column value or that
    ''' fallback.
    ''' </summary>
    Public Function FindIdFieldValueVariantAnyTableCfg(ByVal bpnCampo As String, ByVal bpnTable As String, Optional ByVal bpnType As Integer = 0) As Object
        Dim sqlCommandWork As String = ""
        Dim adoCmdSQLWork As Odbc.OdbcCommand
        Dim adoParamSQLWork As Odbc.OdbcParameter
        Dim adoReadSQLWork As Odbc.OdbcDataReader

        Dim accessCommandWork As OleDb.OleDbCommand
        Dim accessReadWork As OleDb.OleDbDataReader
        Dim sqlStatementWork As String = ""
        Dim valorReturn As Object
        ' The fallback is set up front so that an empty table, a failed query or a missing column
        ' still leaves a value; the emptiness check at the end calls ToString on it, which needs a
        ' non-Nothing value.
        Select Case bpnType
            Case 0
                valorReturn = ""
            Case 1
                valorReturn = -1
            Case 2
                valorReturn = -1
            Case 3
                valorReturn = 0
            Case 4
                valorReturn = False
            Case Else
                valorReturn = ""
        End Select
        Dim interReg As Integer = 0
        Try
            ' Both flags must be 1 for the stored-procedure path; any other combination, including
            ' SQL Server with stored procedures disabled, falls through to the OleDb text query.
            If m_gvintWorkingStoreProc_SQLServer_Enabled = 1 And m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then

                ' ODBC call escape syntax: the two ? markers are bound by position to the
                ' parameters added below, so the order of the Add calls must match the procedure's
                ' argument order.
                sqlCommandWork = "{call spGetSQLTablesDetails (?,?)}"

                adoCmdSQLWork = New Odbc.OdbcCommand(sqlCommandWork, sqlConncnConEvviTix)
                adoCmdSQLWork.CommandType = CommandType.StoredProcedure

                Try
                    adoParamSQLWork = adoCmdSQLWork.Parameters.Add("@tblName", Odbc.OdbcType.NVarChar, 100)
                    adoParamSQLWork.Value = bpnTable.Trim

                    adoParamSQLWork = adoCmdSQLWork.Parameters.Add("@tblOrder", Odbc.OdbcType.NVarChar, 100)
                    adoParamSQLWork.Value = "id"

                Catch ex As Exception
                    adoCmdSQLWork.Dispose()

                    ' If building the parameters fails the command is disposed and "" is returned
                    ' whatever bpnType is, bypassing the typed fallback at the end.
                    Return ""
                End Try

                Try
                    ' sqlConncnConEvviTix is shared module-wide; opening it while it is already
                    ' open throws, which lands in the Catch below and closes it. This path
                    ' therefore leaves the connection closed either way, but unlike the OleDb path
                    ' it writes nothing to the log.
                    sqlConncnConEvviTix.Open()
                    adoReadSQLWork = adoCmdSQLWork.ExecuteReader()
                    ' interReg only marks how far the read got: 4 once the reader exists, 9 once
                    ' it has rows.
                    interReg = 4
                    If adoReadSQLWork.HasRows Then
                        interReg = 9
                        Do While adoReadSQLWork.Read()
                            ' A DBNull column renders as "" through ToString, so null and empty
                            ' text both store "". A bpnCampo not present in the result throws
                            ' IndexOutOfRangeException, which the Catch turns into an early close,
                            ' keeping whatever value was reached.
                            If Not String.IsNullOrEmpty(adoReadSQLWork.Item(bpnCampo).ToString()) Then
                                valorReturn = adoReadSQLWork.Item(bpnCampo)
                            Else
                                valorReturn = ""
                            End If
                        Loop

                    End If

                    sqlConncnConEvviTix.Close()
                Catch ex As Exception
                    sqlConncnConEvviTix.Close()
                End Try


            Else

                ' The table name is pasted into the SQL text because identifiers cannot be passed
                ' as parameters; no ORDER BY is given, so which row comes last is left to the
                ' provider.
                sqlStatementWork = "Select * from " + bpnTable.Trim

                Try
                    ' Each call replaces OledbConnEvviTix1 with a new connection object built from
                    ' gStrConnectionStringDB1.
                    OledbConnEvviTix1 = New OleDb.OleDbConnection(gStrConnectionStringDB1)
                Catch ex As Exception
                    ' If the connection cannot be built, the error is logged and execution
                    ' continues with whatever object OledbConnEvviTix1 already held.
                    WriteLogFilesACD("logAcd.log", "Error 1002, Setting activation key. Please Contact your system manager." & Err.Description.ToString())
                End Try

                accessCommandWork = New OleDb.OleDbCommand(sqlStatementWork, OledbConnEvviTix1)
                accessCommandWork.CommandType = CommandType.Text

                Try
                    ' Unlike the stored-procedure path, a failure here closes the connection and
                    ' also writes the message to logAcd.log.
                    OledbConnEvviTix1.Open()
                    accessReadWork = accessCommandWork.ExecuteReader()
                    interReg = 4
                    If accessReadWork.HasRows Then
                        interReg = 9
                        Do While accessReadWork.Read()
                            If Not String.IsNullOrEmpty(accessReadWork.Item(bpnCampo).ToString()) Then
                                valorReturn = accessReadWork.Item(bpnCampo)
                            Else
                                valorReturn = ""
                            End If
                        Loop
                    End If

                    OledbConnEvviTix1.Close()

                Catch ex As Exception
                    OledbConnEvviTix1.Close()
                    WriteLogFilesACD("logAcd.log", "Error 1002, Setting activation key. Please Contact your system manager." & ex.Message.ToString())
                End Try

            End If
        Catch ex As Exception
            WriteLogFilesACD("logAcd.log", "Error 1002, Setting activation key. Please Contact your system manager." & ex.Message.ToString())
        End Try

        ' Empty results are normalised back to the bpnType fallback: with bpnType 1 and a last row
        ' whose field is empty, "" becomes -1. A value of only spaces counts as empty here too,
        ' although a non-empty value is returned untrimmed.
        If valorReturn.ToString.Trim = "" Then
            Select Case bpnType
                Case 0
                    valorReturn = ""
                Case 1
                    valorReturn = -1
                Case 2
                    valorReturn = -1
                Case 3
                    valorReturn = 0
                Case 4
                    valorReturn = False
                Case Else
                    valorReturn = ""
            End Select
        End If

        Return valorReturn
    End Function

    ''' <summary>
    ''' Reports whether bpnTable has at least one row whose column bnpIndexField equals
    ''' bnpIndexValue. Only HasRows is checked and no row is read. The result starts False, so a
    ''' caught failure on either path reads as not found.
    ''' </summary>
    Public Function FindIdFieldValueVariantAnyTableIfExist(ByVal bnpIndexField As String, ByVal bnpIndexValue As String, ByVal bpnTable As String) As Boolean
        Dim sqlCommandWork As String = ""
        Dim adoCmdSQLWork As Odbc.OdbcCommand
        Dim adoParamSQLWork As Odbc.OdbcParameter
        Dim adoReadSQLWork As Odbc.OdbcDataReader

        Dim accessCommandWork As OleDb.OleDbCommand
        Dim accessReadWork As OleDb.OleDbDataReader
        Dim sqlStatementWork As String = ""
        Dim valorReturn As Boolean = False
        Dim interReg As Integer = 0
        Try
            If m_gvintWorkingStoreProc_SQLServer_Enabled = 1 And m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then

                ' Four positional markers, filled in order below by table, field, value and the
                ' fixed order column id.
                sqlCommandWork = "{call spGetSQLTablesDetailParam (?,?,?,?)}"

                adoCmdSQLWork = New Odbc.OdbcCommand(sqlCommandWork, sqlConncnConEvviTix)
                adoCmdSQLWork.CommandType = CommandType.StoredProcedure

                Try
                    adoParamSQLWork = adoCmdSQLWork.Parameters.Add("@tblName", Odbc.OdbcType.NVarChar, 100)
                    adoParamSQLWork.Value = bpnTable.Trim

                    adoParamSQLWork = adoCmdSQLWork.Parameters.Add("@tblField", Odbc.OdbcType.NVarChar, 100)
                    adoParamSQLWork.Value = bnpIndexField.Trim

                    adoParamSQLWork = adoCmdSQLWork.Parameters.Add("@tblValue", Odbc.OdbcType.NVarChar, 100)
                    ' The value is bound as NVarChar text, so numeric keys reach the procedure as
                    ' strings.
                    adoParamSQLWork.Value = bnpIndexValue.Trim

                    adoParamSQLWork = adoCmdSQLWork.Parameters.Add("@tblOrder", Odbc.OdbcType.NVarChar, 100)
                    adoParamSQLWork.Value = "id"

                Catch ex As Exception
                    adoCmdSQLWork.Dispose()

                    Return ""
                End Try

                Try
                    sqlConncnConEvviTix.Open()
                    adoReadSQLWork = adoCmdSQLWork.ExecuteReader()
                    interReg = 4
                    If adoReadSQLWork.HasRows Then
                        interReg = 9
                        valorReturn = True

                    Else
                        valorReturn = False
                    End If

                    sqlConncnConEvviTix.Close()
                Catch ex As Exception
                    sqlConncnConEvviTix.Close()
                End Try


            Else

                ' Table and field names are concatenated into the SQL; only the value goes through
                ' the ? marker. For table tblA and field id the text becomes Select * from tblA
                ' Where id = ?
                sqlStatementWork = "Select * from " & bpnTable.Trim & " Where " & bnpIndexField.Trim & " = ?"


                Try
                    OledbConnEvviTix1 = New OleDb.OleDbConnection(gStrConnectionStringDB1)
                Catch ex As Exception
                    WriteLogFilesACD("logAcd.log", "Error 1002, Setting activation key. Please Contact your system manager." & Err.Description.ToString())
                End Try

                accessCommandWork = New OleDb.OleDbCommand(sqlStatementWork, OledbConnEvviTix1)
                accessCommandWork.CommandType = CommandType.Text
                ' OleDb binds parameters by position, not by name, so @tblValue is only a label
                ' and the trimmed value fills the single ? marker.
                accessCommandWork.Parameters.AddWithValue("@tblValue", bnpIndexValue.Trim)


                Try
                    OledbConnEvviTix1.Open()
                    accessReadWork = accessCommandWork.ExecuteReader()
                    interReg = 4
                    ' HasRows alone decides the answer; field values play no part.
                    If accessReadWork.HasRows Then
                        interReg = 9
                        valorReturn = True

                    Else
                        valorReturn = False
                    End If

                    OledbConnEvviTix1.Close()

                Catch ex As Exception
                    OledbConnEvviTix1.Close()
                    WriteLogFilesACD("logAcd.log", "Error 1002, Setting activation key. Please Contact your system manager." & ex.Message.ToString())
                End Try

            End If
        Catch ex As Exception
            WriteLogFilesACD("logAcd.log", "Error 1002, Setting activation key. Please Contact your system manager." & ex.Message.ToString())
        End Try

        Return valorReturn
    End Function

    ''' <summary>
    ''' Returns column bpnCampo from the rows of bpnTable where bnpIndexField equals bnpIndexValue,
    ''' using the last matching row when several match. bpnType supplies the same fallbacks as
    ''' FindIdFieldValueVariantAnyTableCfg, but here they apply only when no row is read or the read
    ''' fails. A matching row whose field is null or empty returns "", where the Cfg variant would
    ''' turn it into -1 for bpnType 1.
    ''' </summary>
    Public Function FindIdFieldValueVariantAnyTable(ByVal bnpIndexField As String, ByVal bnpIndexValue As String, ByVal bpnCampo As String, ByVal bpnTable As String, Optional ByVal bpnType As Integer = 0) As Object
        Dim sqlCommandWork As String = ""
        Dim adoCmdSQLWork As Odbc.OdbcCommand
        Dim adoParamSQLWork As Odbc.OdbcParameter
        Dim adoReadSQLWork As Odbc.OdbcDataReader

        Dim accessCommandWork As OleDb.OleDbCommand
        Dim accessReadWork As OleDb.OleDbDataReader
        Dim sqlStatementWork As String = ""
        Dim valorReturn As Object
        Select Case bpnType
            Case 0
                valorReturn = ""
            Case 1
                valorReturn = -1
            Case 2
                valorReturn = -1
            Case 3
                valorReturn = 0
            Case 4
                valorReturn = False
            Case Else
                valorReturn = ""
        End Select
        Dim interReg As Integer = 0
        Try
            If m_gvintWorkingStoreProc_SQLServer_Enabled = 1 And m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then

                ' Same procedure and parameter order as FindIdFieldValueVariantAnyTableIfExist;
                ' here the rows are read for the requested column instead of only tested for
                ' existence.
                sqlCommandWork = "{call spGetSQLTablesDetailParam (?,?,?,?)}"

                adoCmdSQLWork = New Odbc.OdbcCommand(sqlCommandWork, sqlConncnConEvviTix)
                adoCmdSQLWork.CommandType = CommandType.StoredProcedure

                Try
                    adoParamSQLWork = adoCmdSQLWork.Parameters.Add("@tblName", Odbc.OdbcType.NVarChar, 100)
                    adoParamSQLWork.Value = bpnTable.Trim

                    adoParamSQLWork = adoCmdSQLWork.Parameters.Add("@tblField", Odbc.OdbcType.NVarChar, 100)
                    adoParamSQLWork.Value = bnpIndexField.Trim

                    adoParamSQLWork = adoCmdSQLWork.Parameters.Add("@tblValue", Odbc.OdbcType.NVarChar, 100)
                    adoParamSQLWork.Value = bnpIndexValue.Trim

                    adoParamSQLWork = adoCmdSQLWork.Parameters.Add("@tblOrder", Odbc.OdbcType.NVarChar, 100)
                    adoParamSQLWork.Value = "id"

                Catch ex As Exception
                    adoCmdSQLWork.Dispose()

                    Return ""
                End Try

                Try
                    sqlConncnConEvviTix.Open()
                    adoReadSQLWork = adoCmdSQLWork.ExecuteReader()
                    interReg = 4
                    If adoReadSQLWork.HasRows Then
                        interReg = 9
                        Do While adoReadSQLWork.Read()
                            ' A null or empty field overwrites any earlier row's value with "",
                            ' and nothing later restores the bpnType fallback.
                            If Not String.IsNullOrEmpty(adoReadSQLWork.Item(bpnCampo).ToString()) Then
                                valorReturn = adoReadSQLWork.Item(bpnCampo)
                            Else
                                valorReturn = ""
                            End If
                        Loop

                    End If

                    sqlConncnConEvviTix.Close()
                Catch ex As Exception
                    sqlConncnConEvviTix.Close()
                End Try


            Else

                ' The VB Trim function returns "" for Nothing where the .Trim method would throw,
                ' so a Nothing table or field name yields malformed SQL text that fails at
                ' execution rather than here.
                sqlStatementWork = "Select * from " & Trim(bpnTable) & " Where " & Trim(bnpIndexField) & " = ?"


                Try
                    OledbConnEvviTix1 = New OleDb.OleDbConnection(gStrConnectionStringDB1)
                Catch ex As Exception
                    WriteLogFilesACD("logAcd.log", "Error 1002, Setting activation key. Please Contact your system manager." & Err.Description.ToString())
                End Try

                accessCommandWork = New OleDb.OleDbCommand(sqlStatementWork, OledbConnEvviTix1)
                accessCommandWork.CommandType = CommandType.Text
                accessCommandWork.Parameters.AddWithValue("@tblValue", Trim(bnpIndexValue))

                Try
                    OledbConnEvviTix1.Open()
                    accessReadWork = accessCommandWork.ExecuteReader()
                    interReg = 4
                    If accessReadWork.HasRows Then
                        interReg = 9
                        Do While accessReadWork.Read()
                            If Not String.IsNullOrEmpty(accessReadWork.Item(bpnCampo).ToString()) Then
                                valorReturn = accessReadWork.Item(bpnCampo)
                            Else
                                valorReturn = ""
                            End If
                        Loop
                    End If

                    OledbConnEvviTix1.Close()

                Catch ex As Exception
                    OledbConnEvviTix1.Close()
                    WriteLogFilesACD("logAcd.log", "Error 1002, Setting activation key. Please Contact your system manager." & ex.Message.ToString())
                End Try

            End If
        Catch ex As Exception
            WriteLogFilesACD("logAcd.log", "Error 1002, Setting activation key. Please Contact your system manager." & ex.Message.ToString())
        End Try

        Return valorReturn
    End Function

    ''' <summary>
    ''' Looks up a customer by phone number and returns column fcsField as text, or "" when nothing
    ''' matches or a step fails. The SQL Server path is taken whenever the database type flag is 1,
    ''' regardless of the stored-procedure flag, and uses the separate connection
    ''' sqlConncnConEvviTixSub1. The other path queries dtCtMstr10101 on its ph column through
    ''' OleDb.
    ''' </summary>
    Public Function FindCustomerInfo(ByVal fcsPhone As String, ByVal fcsField As String) As Object

        Dim sqlCommandWork As String = ""
        Dim adoCmdSQLWork As Odbc.OdbcCommand
        Dim adoParamSQLWork As Odbc.OdbcParameter
        Dim adoReadSQLWork As Odbc.OdbcDataReader

        Dim accessCommandWork As OleDb.OleDbCommand
        Dim accessReadWork As OleDb.OleDbDataReader

        Dim sqlStatementWork As String = ""
        Dim valorReturn As Integer


        valorReturn = 0

        ' valToReturn carries the actual result; starting it at "" makes no match return empty
        ' text.
        Dim valToReturn As String = ""

        Dim interReg As Integer = 0
        Try
            If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
                sqlCommandWork = "{call spGetSQLSContactpdtctMstr10101 (?)}"

                adoCmdSQLWork = New Odbc.OdbcCommand(sqlCommandWork, sqlConncnConEvviTixSub1)
                adoCmdSQLWork.CommandType = CommandType.StoredProcedure

                Try
                    ' The phone is trimmed and bound as NVarChar of up to 30 characters.
                    adoParamSQLWork = adoCmdSQLWork.Parameters.Add("@Ph", Odbc.OdbcType.NVarChar, 30)
                    adoParamSQLWork.Value = fcsPhone.Trim
                Catch ex As Exception
                    adoCmdSQLWork.Dispose()

                    Return ""
                End Try

                Try
                    ' Like the main connection, Sub1 must be closed on entry; an Open on an
                    ' already open connection throws and the Catch closes it, returning "".
                    sqlConncnConEvviTixSub1.Open()
                    adoReadSQLWork = adoCmdSQLWork.ExecuteReader()
                    interReg = 4
                    If adoReadSQLWork.HasRows Then
                        interReg = 9
                        Do While adoReadSQLWork.Read()
                            If Not String.IsNullOrEmpty(adoReadSQLWork.Item(fcsField).ToString()) Then
                                ' Assigning the column to a String converts it implicitly, so
                                ' numeric columns come back in text form; if several rows share
                                ' the phone the last one wins.
                                valToReturn = adoReadSQLWork.Item(fcsField)
                            Else
                                valToReturn = ""
                            End If
                        Loop

                    End If

                    sqlConncnConEvviTixSub1.Close()
                Catch ex As Exception
                    sqlConncnConEvviTixSub1.Close()
                End Try


            Else
                sqlStatementWork = "SELECT * FROM dtCtMstr10101  Where ph = ?"

                Try
                    OledbConnEvviTix1 = New OleDb.OleDbConnection(gStrConnectionStringDB1)
                Catch ex As Exception
                    WriteLogFilesACD("logAcd.log", "Error 1002, Setting activation key. Please Contact your system manager." & Err.Description.ToString())
                End Try

                accessCommandWork = New OleDb.OleDbCommand(sqlStatementWork, OledbConnEvviTix1)
                accessCommandWork.CommandType = CommandType.Text
                ' As in the other OleDb queries the name @Ph is ignored and the trimmed phone
                ' fills the ? by position.
                accessCommandWork.Parameters.AddWithValue("@Ph", fcsPhone.Trim)

                Try
                    OledbConnEvviTix1.Open()
                    accessReadWork = accessCommandWork.ExecuteReader()
                    If accessReadWork.HasRows Then
                        interReg = 9
                        Do While accessReadWork.Read()
                            If Not String.IsNullOrEmpty(accessReadWork.Item(fcsField).ToString()) Then
                                valToReturn = accessReadWork.Item(fcsField)
                            Else
                                valToReturn = ""
                            End If
                        Loop
                    End If

                    OledbConnEvviTix1.Close()
                Catch ex As Exception
                    OledbConnEvviTix1.Close()
                    WriteLogFilesACD("logAcd.log", "Error 1002, Setting activation key. Please Contact your system manager." & ex.Message.ToString())
                End Try

            End If
        Catch ex As Exception
            WriteLogFilesACD("logAcd.log", "Error 1002, Setting activation key. Please Contact your system manager." & ex.Message.ToString())
        End Try

        Return valToReturn
    End Function

    Public Function FindCustomerNameInfo(ByVal fcID As Long, ByVal fcsField As String) As String

        Dim sqlCommandWork As String = ""
        Dim adoCmdSQLWork As Odbc.OdbcCommand
        Dim adoParamSQLWork As Odbc.OdbcParameter
        Dim adoReadSQLWork As Odbc.OdbcDataReader

        Dim accessCommandWork As OleDb.OleDbCommand
        Dim accessReadWork As OleDb.OleDbDataReader

        Dim sqlStatementWork As String = ""
        Dim valorReturn As Integer


        valorReturn = 0

        Dim valToReturn As String = ""

        Dim interReg As Integer = 0
        Try
            If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
                sqlCommandWork = "{call spGetSQLTablesQuerydtCtMstr10119SrcIDV2 (?)}"

                adoCmdSQLWork = New Odbc.OdbcCommand(sqlCommandWork, sqlConncnConEvviTixSub1)
                adoCmdSQLWork.CommandType = CommandType.StoredProcedure

                Try
                    adoParamSQLWork = adoCmdSQLWork.Parameters.Add("@fCodeid", Odbc.OdbcType.Int)
                    ' CInt narrows the Long id; a value outside the Int32 range raises
                    ' OverflowException here, which the Catch turns into "" before any query runs.
                    adoParamSQLWork.Value = CInt(fcID)
                Catch ex As Exception
                    adoCmdSQLWork.Dispose()

                    Return ""
                End Try

                Try
                    sqlConncnConEvviTixSub1.Open()
                    adoReadSQLWork = adoCmdSQLWork.ExecuteReader()
                    interReg = 4
                    If adoReadSQLWork.HasRows Then
                        interReg = 9
                        Do While adoReadSQLWork.Read()
                            If Not String.IsNullOrEmpty(adoReadSQLWork.Item(fcsField).ToString()) Then
                                valToReturn = adoReadSQLWork.Item(fcsField)
                            Else
                                valToReturn = ""
                            End If
                        Loop

                    End If

                    sqlConncnConEvviTixSub1.Close()
                Catch ex As Exception
                    sqlConncnConEvviTixSub1.Close()
                End Try


            Else
                ' The Long id is concatenated into the SQL as digits, so fcID 42 gives SELECT *
                ' FROM dtCtMstr10101  Where id = 42; being numeric it needs no quotes.
                sqlStatementWork = "SELECT * FROM dtCtMstr10101  Where id = " & fcID

                Try
                    OledbConnEvviTix1 = New OleDb.OleDbConnection(gStrConnectionStringDB1)
                Catch ex As Exception
                    WriteLogFilesACD("logAcd.log", "Error 1002, Setting activation key. Please Contact your system manager." & Err.Description.ToString())
                End Try

                accessCommandWork = New OleDb.OleDbCommand(sqlStatementWork, OledbConnEvviTix1)
                accessCommandWork.CommandType = CommandType.Text

                Try
                    OledbConnEvviTix1.Open()
                    accessReadWork = accessCommandWork.ExecuteReader()
                    If accessReadWork.HasRows Then
                        interReg = 9
                        Do While accessReadWork.Read()
                            If Not String.IsNullOrEmpty(accessReadWork.Item(fcsField).ToString()) Then
                                valToReturn = accessReadWork.Item(fcsField)
                            Else
                                valToReturn = ""
                            End If
                        Loop
                    End If

                    OledbConnEvviTix1.Close()
                Catch ex As Exception
                    OledbConnEvviTix1.Close()
                    WriteLogFilesACD("logAcd.log", "Error 1002, Setting activation key. Please Contact your system manager." & ex.Message.ToString())
                End Try

            End If
        Catch ex As Exception
            WriteLogFilesACD("logAcd.log", "Error 1002, Setting activation key. Please Contact your system manager." & ex.Message.ToString())
        End Try

        ' valToReturn is already a String, so ToString hands back the same text.
        Return valToReturn.ToString
    End Function

    Public Function FindCustomerNameInfoFields(ByVal fcID As Long) As String

        Dim sqlCommandWork As String = ""
        Dim adoCmdSQLWork As Odbc.OdbcCommand
        Dim adoParamSQLWork As Odbc.OdbcParameter
        Dim adoReadSQLWork As Odbc.OdbcDataReader

        Dim sqlStatementWork As String = ""
        Dim valorReturn As Integer
        Dim sdtNm As String = ""
        Dim sdtExt As String = ""
        Dim sdtDpt As String = ""
        ' cmBinfo starts as "||" so a missing record still splits on | into three empty parts.
        Dim cmBinfo As String = "||"

        valorReturn = 0

        Dim interReg As Integer = 0
        Dim entroData As Boolean = False
        Try
            If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
                sqlCommandWork = "{call spGetSQLTablesQuerydtCtMstr10119SrcIDV2 (?)}"

                adoCmdSQLWork = New Odbc.OdbcCommand(sqlCommandWork, sqlConncnConEvviTixSub1)
                adoCmdSQLWork.CommandType = CommandType.StoredProcedure

                Try
                    adoParamSQLWork = adoCmdSQLWork.Parameters.Add("@fCodeid", Odbc.OdbcType.Int)
                    adoParamSQLWork.Value = CInt(fcID)
                Catch ex As Exception
                    adoCmdSQLWork.Dispose()

                    Return ""
                End Try

                Try
                    ' If Sub1 is already open this Open throws and the Catch closes it; entroData
                    ' then stays False, so the fallback procedure below still runs on the now
                    ' closed connection.
                    sqlConncnConEvviTixSub1.Open()
                    adoReadSQLWork = adoCmdSQLWork.ExecuteReader()
                    interReg = 4
                    If adoReadSQLWork.HasRows Then
                        interReg = 9
                        Do While adoReadSQLWork.Read()
                            ' Each of the three columns falls back to "" when null or empty; a
                            ' missing column name throws, ending the read through the Catch with
                            ' entroData as earlier rows left it.
                            If Not String.IsNullOrEmpty(adoReadSQLWork.Item("nm").ToString()) Then
                                sdtNm = adoReadSQLWork.Item("nm")
                            Else
                                sdtNm = ""
                            End If
                            If Not String.IsNullOrEmpty(adoReadSQLWork.Item("ExtNo").ToString()) Then
                                sdtExt = adoReadSQLWork.Item("ExtNo")
                            Else
                                sdtExt = ""
                            End If

                            If Not String.IsNullOrEmpty(adoReadSQLWork.Item("Dpto").ToString()) Then
                                sdtDpt = adoReadSQLWork.Item("Dpto")
                            Else
                                sdtDpt = ""
                            End If

                            ' Each part is trimmed before joining: nm "Front Desk ", ExtNo "204"
                            ' and a null Dpto give Front Desk|204|. With several rows the last one
                            ' overwrites the string.
                            cmBinfo = sdtNm.Trim + "|" + sdtExt.Trim + "|" + sdtDpt.Trim
                            ' entroData records that at least one row was composed, and it alone
                            ' decides whether the fallback below runs.
                            entroData = True
                        Loop

                    End If

                    sqlConncnConEvviTixSub1.Close()
                Catch ex As Exception
                    sqlConncnConEvviTixSub1.Close()
                End Try

                ' The fallback runs only when the first procedure returned no rows or failed
                ' before composing one; it reuses the same connection, which the first block has
                ' already closed.
                If entroData = False Then
                    sqlCommandWork = "{call spGetSQLTablesQuerydtCtMstr10119SrcID (?)}"

                    adoCmdSQLWork = New Odbc.OdbcCommand(sqlCommandWork, sqlConncnConEvviTixSub1)
                    adoCmdSQLWork.CommandType = CommandType.StoredProcedure

                    Try
                        ' The fallback procedure names its parameter @fid, but ODBC call syntax
                        ' binds it by position to the single ? regardless of name.
                        adoParamSQLWork = adoCmdSQLWork.Parameters.Add("@fid", Odbc.OdbcType.Int)
                        adoParamSQLWork.Value = CInt(fcID)
                    Catch ex As Exception
                        adoCmdSQLWork.Dispose()

                        Return ""
                    End Try

                    Try
                        sqlConncnConEvviTixSub1.Open()
                        adoReadSQLWork = adoCmdSQLWork.ExecuteReader()
                        interReg = 4
                        If adoReadSQLWork.HasRows Then
                            interReg = 9
                            Do While adoReadSQLWork.Read()
                                If Not String.IsNullOrEmpty(adoReadSQLWork.Item("nm").ToString()) Then
                                    sdtNm = adoReadSQLWork.Item("nm")
                                Else
                                    sdtNm = ""
                                End If
                                If Not String.IsNullOrEmpty(adoReadSQLWork.Item("ExtNo").ToString()) Then
                                    sdtExt = adoReadSQLWork.Item("ExtNo")
                                Else
                                    sdtExt = ""
                                End If

                                If Not String.IsNullOrEmpty(adoReadSQLWork.Item("Dpto").ToString()) Then
                                    sdtDpt = adoReadSQLWork.Item("Dpto")
                                Else
                                    sdtDpt = ""
                                End If

                                cmBinfo = sdtNm.Trim + "|" + sdtExt.Trim + "|" + sdtDpt.Trim
                                entroData = True
                            Loop

                        End If

                        ' Closing here restores the closed state the next lookup on Sub1 expects.
                        sqlConncnConEvviTixSub1.Close()
                    Catch ex As Exception
                        sqlConncnConEvviTixSub1.Close()
                    End Try
                End If


            End If
        Catch ex As Exception
        End Try


        ' Trim removes only outer spaces, so the separators stay and any result built here holds
        ' at least two pipes; only the early parameter failures return "".
        Return cmBinfo.Trim
    End Function

End Module
