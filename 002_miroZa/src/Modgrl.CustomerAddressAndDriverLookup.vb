' Looks up customer address details, extra customer contact fields, driver names and delivery type
' names by key, and returns each result as a string. Every function checks
' m_gvintWorkingDatabaseType_SQLServer_Access. The value 1 runs an ODBC stored procedure over a
' module-level connection that is opened and closed within the call. Any other value runs a SELECT
' through an OLE DB connection rebuilt from gStrConnectionStringDB1 on each call. The ODBC
' branches of the customer lookups pack several columns into one '|'-delimited string, but their
' OLE DB branches return only the addr column, so the result's shape depends on the mode. Errors
' are caught inside each function and become log lines, message boxes or a default return value;
' they are never thrown to the caller.
Imports System
Imports System.Data
Imports System.Data.Common
Imports System.Data.Sql
Imports System.Environment
Imports System.Data.SqlClient
Imports System.Math
Imports AxVAXSIPUSERAGENTOCXLib
Imports System.Security.Cryptography
Imports System.IO.TextReader
Imports System.IO.File
Imports System.IO.StreamReader
Imports Microsoft.Office.Core
Imports System.ComponentModel
Imports Microsoft.Win32
Imports System.Data.Odbc
Imports System.Data.OleDb

Partial Module Modgrl

    ''' <summary>
    ''' Returns the address row for fcIDAddr. In ODBC mode each row adds seven fields in the order
    ''' zpcd, addr, addr2, addr3, cty, st and AddrNo, each followed by '|'. For example, zpcd 10001,
    ''' addr 5 Main, empty addr2 and addr3, cty Town, st NY and AddrNo 3 give 10001|5
    ''' Main|||Town|NY|3|. When several rows match, their fields are concatenated one after another.
    ''' In OLE DB mode only the addr column of the last matching row is returned.
    ''' </summary>
    Public Function FindCustomerAddressInfo2(ByVal fcIDAddr As String) As String
        Dim oleReader As OleDb.OleDbDataReader
        Dim fcSQL As String = ""
        Dim odbcReader As System.Data.Odbc.OdbcDataReader
        Dim fcWorking As String = ""
        Dim fnRowCntr As Integer = 0
        Dim fcSQL2 As String = ""
        Dim fcAddr As String = ""
        Dim fnAddr As Integer

        fnRowCntr = 0
        fcSQL2 = ""
        fnAddr = 0
        ' Seven separators, the same count a found ODBC row produces, so a caller splitting on '|'
        ' gets eight pieces in either case. The OLE DB branch also returns this value when no row
        ' matches.
        fcAddr = "|||||||"
        Try

            ' A flag value of 1 selects the ODBC stored procedure; any other value falls through
            ' to the OLE DB query.
            If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
                fcSQL = "{call spGetSQLSContactpdtCtAddr10105Src3 (?)}"
                Dim scmd As New Odbc.OdbcCommand(fcSQL, sqlConncnConEvviTixSub1)
                scmd.CommandType = CommandType.StoredProcedure
                Dim prmid As OdbcParameter
                Try
                    ' If adding the parameter fails, the command is disposed and an empty string
                    ' is returned before the shared connection is touched.
                    prmid = scmd.Parameters.Add("@idAddr", Data.Odbc.OdbcType.NVarChar, 6)
                    prmid.Value = fcIDAddr.Trim
                Catch ex As Exception
                    scmd.Dispose()
                    Return ""
                End Try
                Try
                    ' Cleared before opening, so a failure in Open or ExecuteReader leaves the
                    ' result empty rather than the pipe default. Open throws if
                    ' sqlConncnConEvviTixSub1 is already open, so that connection must be closed
                    ' when this function is entered; both the normal and the error path close it
                    ' again.
                    fcAddr = ""
                    sqlConncnConEvviTixSub1.Open()
                    odbcReader = scmd.ExecuteReader
                    fnRowCntr = 4

                    If odbcReader.HasRows Then
                        fnRowCntr = 9
                        Do While odbcReader.Read
                            If Not (String.IsNullOrEmpty(odbcReader.Item("zpcd").ToString)) Then
                                ' Trim is applied to the accumulated string only when a value is
                                ' appended, which strips leading whitespace from the start of the
                                ' result. An empty column still adds a bare '|', so field
                                ' positions stay fixed.
                                fcAddr = fcAddr.Trim & odbcReader.Item("zpcd") & "|"
                            Else
                                fcAddr = fcAddr & "|"
                            End If

                            If Not (String.IsNullOrEmpty(odbcReader.Item("addr").ToString)) Then
                                fcAddr = fcAddr.Trim & odbcReader.Item("addr") & "|"
                            Else
                                fcAddr = fcAddr & "|"
                            End If
                            If Not (String.IsNullOrEmpty(odbcReader.Item("addr2").ToString)) Then
                                fcAddr = fcAddr.Trim & odbcReader.Item("addr2") & "|"
                            Else
                                fcAddr = fcAddr & "|"
                            End If

                            If Not (String.IsNullOrEmpty(odbcReader.Item("addr3").ToString)) Then
                                fcAddr = fcAddr.Trim & odbcReader.Item("addr3") & "|"
                            Else
                                fcAddr = fcAddr & "|"
                            End If

                            If Not (String.IsNullOrEmpty(odbcReader.Item("cty").ToString)) Then
                                fcAddr = fcAddr.Trim & odbcReader.Item("cty") & "|"
                            Else
                                fcAddr = fcAddr & "|"
                            End If
                            If Not (String.IsNullOrEmpty(odbcReader.Item("st").ToString)) Then
                                fcAddr = fcAddr.Trim & odbcReader.Item("st") & "|"
                            Else
                                fcAddr = fcAddr & "|"
                            End If
                            Try
                                ' AddrNo is read in its own Try. If the column is missing or
                                ' unreadable, the error text is shown and an empty field is still
                                ' appended, keeping seven separators per row.
                                If Not (String.IsNullOrEmpty(odbcReader.Item("AddrNo").ToString)) Then
                                    fcAddr = fcAddr.Trim & odbcReader.Item("AddrNo") & "|"
                                Else
                                    fcAddr = fcAddr & "|"
                                End If
                            Catch ex As Exception
                                MsgBox(Err.Description)
                                fcAddr = fcAddr & "|"
                            End Try

                        Loop
                    Else
                        ' No rows: the default is restored because fcAddr was emptied before the
                        ' query.
                        fcAddr = "|||||||"
                    End If
                    sqlConncnConEvviTixSub1.Close()
                Catch ex As Exception
                    ' Errors while opening or reading are not logged here; the connection is
                    ' closed and whatever was accumulated so far is returned.
                    sqlConncnConEvviTixSub1.Close()
                Finally

                End Try

            Else
                ' The '?' is bound by position, and OLE DB ignores the name given to the parameter
                ' below.
                fcSQL = "SELECT * FROM dtCtMstr10101  Where id = ?"
                Try
                    ' A fresh connection is assigned to the shared OledbConnEvviTix1 on every
                    ' call. If construction fails, the error is logged and the command below is
                    ' built on whatever connection object the field held before.
                    OledbConnEvviTix1 = New OleDb.OleDbConnection(gStrConnectionStringDB1)
                Catch ex As Exception
                    WriteLogFilesACD("logAcd.log", "Error 1002, Setting activation key. Please Contact your system manager." + Err.Description.ToString)
                End Try
                Dim ocmd As New OleDb.OleDbCommand(fcSQL, OledbConnEvviTix1)
                ocmd.CommandType = CommandType.Text
                ocmd.Parameters.AddWithValue("@id", fcIDAddr)
                Try
                    OledbConnEvviTix1.Open()
                    oleReader = ocmd.ExecuteReader
                    If oleReader.HasRows Then
                        fnRowCntr = 9
                        ' Only the addr column is kept, and each row overwrites the previous one,
                        ' so the last row wins. An empty addr yields an empty string, and no rows
                        ' leave the seven-pipe default in place.
                        Do While oleReader.Read
                            If Not (String.IsNullOrEmpty(oleReader.Item("addr").ToString)) Then
                                fcAddr = oleReader.Item("addr")
                            Else
                                fcAddr = ""
                            End If
                        Loop
                    End If
                    OledbConnEvviTix1.Close()
                Catch ex As Exception
                    OledbConnEvviTix1.Close()
                    WriteLogFilesACD("logAcd.log", "Error 1002, Setting activation key. Please Contact your system manager." + ex.Message.ToString)
                End Try
            End If
        Catch ex As Exception
            ' Outer catch for anything outside the inner handlers; fcAddr keeps whatever value it
            ' had at that moment.
            WriteLogFilesACD("logAcd.log", "Error 1002, Setting activation key. Please Contact your system manager." + ex.Message.ToString)
        Finally

        End Try
        ' Trim removes only surrounding whitespace; the trailing '|' of a found ODBC row remains.
        Return fcAddr.Trim
    End Function

    ''' <summary>
    ''' Returns extra contact details for a phone number. In ODBC mode each matching row adds
    ''' CmpnyDpto, ExtNo and tpct, each followed by '|'; for example, CmpnyDpto Sales, an empty
    ''' ExtNo and tpct A give Sales||A|. In OLE DB mode it queries dtCtMstr10101 by ph and returns
    ''' only the addr column of the last row, the same column the address lookups return.
    ''' </summary>
    Public Function FindCustomerOthersInfo(ByVal fcPhoneNo As String) As String
        Dim oleReader As OleDb.OleDbDataReader
        Dim fcSQL As String = ""
        Dim odbcReader As System.Data.Odbc.OdbcDataReader
        Dim fcWorking As String = ""
        Dim fnRowCntr As Integer = 0
        Dim fcSQL2 As String = ""
        Dim fcAddr As String = ""
        Dim fnAddr As Integer

        fnRowCntr = 0
        fcSQL2 = ""
        fnAddr = 0
        ' Three separators, matching one found ODBC row. The OLE DB branch also returns this when
        ' no row matches the phone number.
        fcAddr = "|||"
        Try

            If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
                fcSQL = "{call spGetSQLTablesOrderCustomerDetailsv2 (?)}"
                Dim scmd As New Odbc.OdbcCommand(fcSQL, sqlConncnConEvviTixSub1)
                scmd.CommandType = CommandType.StoredProcedure
                Dim prmid As OdbcParameter
                Try
                    ' The phone number is trimmed and sent as a string parameter declared with
                    ' size 30; if adding it fails, an empty string is returned.
                    prmid = scmd.Parameters.Add("@ph", Data.Odbc.OdbcType.NVarChar, 30)
                    prmid.Value = fcPhoneNo.Trim
                Catch ex As Exception
                    scmd.Dispose()
                    Return ""
                End Try
                Try
                    ' As in the address lookups, clearing first means an open or read failure
                    ' returns an empty string, and the shared sqlConncnConEvviTixSub1 must be
                    ' closed on entry.
                    fcAddr = ""
                    sqlConncnConEvviTixSub1.Open()
                    odbcReader = scmd.ExecuteReader
                    fnRowCntr = 4

                    If odbcReader.HasRows Then
                        fnRowCntr = 9
                        Do While odbcReader.Read
                            ' The Trim and empty-field rules match the address lookups: each of
                            ' the three columns always contributes exactly one '|'.
                            If Not (String.IsNullOrEmpty(odbcReader.Item("CmpnyDpto").ToString)) Then
                                fcAddr = fcAddr.Trim & odbcReader.Item("CmpnyDpto") & "|"
                            Else
                                fcAddr = fcAddr & "|"
                            End If

                            If Not (String.IsNullOrEmpty(odbcReader.Item("ExtNo").ToString)) Then
                                fcAddr = fcAddr.Trim & odbcReader.Item("ExtNo") & "|"
                            Else
                                fcAddr = fcAddr & "|"
                            End If
                            If Not (String.IsNullOrEmpty(odbcReader.Item("tpct").ToString)) Then
                                fcAddr = fcAddr.Trim & odbcReader.Item("tpct") & "|"
                            Else
                                fcAddr = fcAddr & "|"
                            End If
                        Loop
                    Else
                        ' Restores the default after the earlier clear.
                        fcAddr = "|||"
                    End If
                    sqlConncnConEvviTixSub1.Close()
                Catch ex As Exception
                    sqlConncnConEvviTixSub1.Close()
                Finally

                End Try

            Else
                ' Filters on ph but, as below, reads only addr.
                fcSQL = "SELECT * FROM dtCtMstr10101  Where ph = ?"

                Try
                    ' Uses the same shared OledbConnEvviTix1 as the address lookups and replaces
                    ' it on each call.
                    OledbConnEvviTix1 = New OleDb.OleDbConnection(gStrConnectionStringDB1)
                Catch ex As Exception
                    WriteLogFilesACD("logAcd.log", "Error 1002, Setting activation key. Please Contact your system manager." + Err.Description.ToString)
                End Try
                Dim ocmd As New OleDb.OleDbCommand(fcSQL, OledbConnEvviTix1)
                ocmd.CommandType = CommandType.Text
                ocmd.Parameters.AddWithValue("@ph", fcPhoneNo)
                Try
                    OledbConnEvviTix1.Open()
                    oleReader = ocmd.ExecuteReader
                    If oleReader.HasRows Then
                        fnRowCntr = 9
                        ' The last row wins; an empty addr gives an empty string.
                        Do While oleReader.Read
                            If Not (String.IsNullOrEmpty(oleReader.Item("addr").ToString)) Then
                                fcAddr = oleReader.Item("addr")
                            Else
                                fcAddr = ""
                            End If
                        Loop
                    End If
                    OledbConnEvviTix1.Close()
                Catch ex As Exception
                    OledbConnEvviTix1.Close()
                    WriteLogFilesACD("logAcd.log", "Error 1002, Setting activation key. Please Contact your system manager." + ex.Message.ToString)
                End Try
            End If
        Catch ex As Exception
            WriteLogFilesACD("logAcd.log", "Error 1002, Setting activation key. Please Contact your system manager." + ex.Message.ToString)
        Finally

        End Try
        Return fcAddr.Trim
    End Function


    ''' <summary>
    ''' Returns the trimmed drvrnm for a driver id. It returns an empty string when no row matches,
    ''' the name is empty or a query step fails. Errors appear in message boxes whose number
    ''' identifies the step, followed by fnRowCntr: 0 means the failure came before the reader was
    ''' opened, and 4 means after.
    ''' </summary>
    Public Function FindDriverNameInfo(ByVal apDriverId As Int64) As String

        Dim fnRowCntr As Integer = 0
        Dim fcSQL As String = ""
        Dim scmd As System.Data.Odbc.OdbcCommand
        Dim odbcReader As System.Data.Odbc.OdbcDataReader
        Dim oleReader As OleDb.OleDbDataReader

        Dim fcSQLOle As String

        fcSQLOle = ""

        Dim fcDriverName As String = "" ' driver name

        Try
            Try
                If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
                    fcSQL = "{call spGetdtcfDrvr25209(?)}"
                    ' Uses its own shared ODBC connection, sqlConncnConEvviTix4, which must be
                    ' closed on entry because Open throws on an already-open connection.
                    scmd = New Odbc.OdbcCommand(fcSQL, sqlConncnConEvviTix4)
                    scmd.CommandType = CommandType.StoredProcedure
                    Dim prmDriverIdDeliveries As OdbcParameter
                    Try
                        ' BigInt matches the Int64 parameter. If adding it fails, a message box
                        ' appears but execution still goes on to the query.
                        prmDriverIdDeliveries = scmd.Parameters.Add("@drvrId", Data.Odbc.OdbcType.BigInt)
                        prmDriverIdDeliveries.Value = apDriverId
                    Catch ex As Exception
                        MsgBox("Error #433460 " & Err.Description & ". Please contact your system manager. " & fnRowCntr)
                    End Try
                    Try
                        sqlConncnConEvviTix4.Open()
                        odbcReader = scmd.ExecuteReader
                        fnRowCntr = 4
                        If odbcReader.HasRows Then
                            ' Each row overwrites the name, so with several matches the last one
                            ' is returned.
                            Do While odbcReader.Read
                                If Not (String.IsNullOrEmpty(odbcReader.Item("drvrnm").ToString)) Then
                                    fcDriverName = odbcReader.Item("drvrnm").ToString.Trim
                                Else
                                    fcDriverName = ""
                                End If
                            Loop
                        End If
                        sqlConncnConEvviTix4.Close()

                    Catch ex As Exception
                        sqlConncnConEvviTix4.Close()
                        MsgBox("Error #433462 " & Err.Description & ". Please contact your system manager. " & fnRowCntr)
                    Finally

                    End Try
                Else
                    ' The numeric id is appended to the SQL text in decimal form; an id of 42
                    ' produces ... Where drvrId = 42.
                    fcSQLOle = "select drvrnm from dtcfDrvr25209 Where drvrId = " & apDriverId
                    Try
                        ' Replaces the shared OledbConnEvviTix4. On failure the message is shown
                        ' and the command uses the previous connection object.
                        OledbConnEvviTix4 = New OleDb.OleDbConnection(gStrConnectionStringDB1)
                    Catch ex As Exception
                        MsgBox("Error #433463 " & Err.Description & ". Please contact your system manager. " & fnRowCntr)
                    End Try
                    Dim ocmd As New OleDb.OleDbCommand(fcSQLOle, OledbConnEvviTix4)
                    ocmd.CommandType = CommandType.Text
                    Try
                        OledbConnEvviTix4.Open()
                        oleReader = ocmd.ExecuteReader
                        fnRowCntr = 4
                        If oleReader.HasRows Then


                            Do While oleReader.Read
                                If Not (String.IsNullOrEmpty(oleReader.Item("drvrnm").ToString)) Then
                                    fcDriverName = oleReader.Item("drvrnm").ToString.Trim
                                Else
                                    fcDriverName = ""
                                End If
                            Loop
                        End If

                        ' Here the reader is closed after its connection; in the error path only
                        ' the connection is closed.
                        OledbConnEvviTix4.Close()
                        oleReader.Close()
                    Catch ex As Exception
                        OledbConnEvviTix4.Close()
                        MsgBox("Error #433464 " & Err.Description & ". Please contact your system manager. " & fnRowCntr)
                    End Try

                End If

            Catch ex As Exception
                ' Catches failures outside the inner handlers, such as building the command. The
                ' error is logged to logcall.log and also shown to the user.
                WriteLogFilesACD("logcall.log", "Error 1002, Setting activation key. Please Contact your system manager." + ex.Message.ToString)
                MsgBox("Error #433465 " & Err.Description & ". Please contact your system manager. " & fnRowCntr)
            End Try
        Catch ex As Exception
            MsgBox("Error #433467 " & Err.Description & ". Please contact your system manager. " & fnRowCntr)
        End Try
        Return fcDriverName.Trim
    End Function

    ''' <summary>
    ''' Performs the same lookup as FindCustomerAddressInfo2, with the same procedure and parameter.
    ''' The ODBC branch emits only six fields per row (zpcd, addr, addr2, addr3, cty and st) and
    ''' leaves out AddrNo, so the earlier example row gives 10001|5 Main|||Town|NY|. The OLE DB
    ''' branch is identical to the other function's and returns only the addr column.
    ''' </summary>
    Public Function FindCustomerAddressInfo(ByVal fcIDAddr As String) As String
        Dim oleReader As OleDb.OleDbDataReader
        Dim fcSQL As String = ""
        Dim odbcReader As System.Data.Odbc.OdbcDataReader
        Dim fcWorking As String = ""
        Dim fnRowCntr As Integer = 0
        Dim fcSQL2 As String = ""
        Dim fcAddr As String = ""
        Dim fnAddr As Integer

        fnRowCntr = 0
        fcSQL2 = ""
        fnAddr = 0
        ' Five separators, while a found ODBC row produces six, so splitting on '|' yields six
        ' pieces for this default and seven for a found row.
        fcAddr = "|||||"
        Try

            If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
                fcSQL = "{call spGetSQLSContactpdtCtAddr10105Src3 (?)}"
                Dim scmd As New Odbc.OdbcCommand(fcSQL, sqlConncnConEvviTixSub1)
                scmd.CommandType = CommandType.StoredProcedure
                Dim prmid As OdbcParameter
                Try
                    prmid = scmd.Parameters.Add("@idAddr", Data.Odbc.OdbcType.NVarChar, 6)
                    prmid.Value = fcIDAddr.Trim
                Catch ex As Exception
                    scmd.Dispose()
                    Return ""
                End Try
                Try
                    ' Cleared so that a failure in Open or ExecuteReader returns an empty string;
                    ' sqlConncnConEvviTixSub1 must be closed on entry.
                    fcAddr = ""
                    sqlConncnConEvviTixSub1.Open()
                    odbcReader = scmd.ExecuteReader
                    fnRowCntr = 4

                    If odbcReader.HasRows Then
                        fnRowCntr = 9
                        Do While odbcReader.Read
                            If Not (String.IsNullOrEmpty(odbcReader.Item("zpcd").ToString)) Then
                                fcAddr = fcAddr.Trim & odbcReader.Item("zpcd") & "|"
                            Else
                                fcAddr = fcAddr & "|"
                            End If

                            If Not (String.IsNullOrEmpty(odbcReader.Item("addr").ToString)) Then
                                fcAddr = fcAddr.Trim & odbcReader.Item("addr") & "|"
                            Else
                                fcAddr = fcAddr & "|"
                            End If
                            If Not (String.IsNullOrEmpty(odbcReader.Item("addr2").ToString)) Then
                                fcAddr = fcAddr.Trim & odbcReader.Item("addr2") & "|"
                            Else
                                fcAddr = fcAddr & "|"
                            End If

                            If Not (String.IsNullOrEmpty(odbcReader.Item("addr3").ToString)) Then
                                fcAddr = fcAddr.Trim & odbcReader.Item("addr3") & "|"
                            Else
                                fcAddr = fcAddr & "|"
                            End If

                            If Not (String.IsNullOrEmpty(odbcReader.Item("cty").ToString)) Then
                                fcAddr = fcAddr.Trim & odbcReader.Item("cty") & "|"
                            Else
                                fcAddr = fcAddr & "|"
                            End If
                            If Not (String.IsNullOrEmpty(odbcReader.Item("st").ToString)) Then
                                fcAddr = fcAddr.Trim & odbcReader.Item("st") & "|"
                            Else
                                fcAddr = fcAddr & "|"
                            End If

                        Loop
                    Else
                        ' No rows: restores the five-separator default.
                        fcAddr = "|||||"
                    End If
                    sqlConncnConEvviTixSub1.Close()
                Catch ex As Exception
                    sqlConncnConEvviTixSub1.Close()
                Finally

                End Try

            Else
                ' The OLE DB path does not use the six-field layout; it returns only addr from
                ' dtCtMstr10101, or the default when no row matches.
                fcSQL = "SELECT * FROM dtCtMstr10101  Where id = ?"
                Try
                    OledbConnEvviTix1 = New OleDb.OleDbConnection(gStrConnectionStringDB1)
                Catch ex As Exception
                    WriteLogFilesACD("logAcd.log", "Error 1002, Setting activation key. Please Contact your system manager." + Err.Description.ToString)
                End Try
                Dim ocmd As New OleDb.OleDbCommand(fcSQL, OledbConnEvviTix1)
                ocmd.CommandType = CommandType.Text
                ocmd.Parameters.AddWithValue("@id", fcIDAddr)
                Try
                    OledbConnEvviTix1.Open()
                    oleReader = ocmd.ExecuteReader
                    If oleReader.HasRows Then
                        fnRowCntr = 9
                        Do While oleReader.Read
                            If Not (String.IsNullOrEmpty(oleReader.Item("addr").ToString)) Then
                                fcAddr = oleReader.Item("addr")
                            Else
                                fcAddr = ""
                            End If
                        Loop
                    End If
                    OledbConnEvviTix1.Close()
                Catch ex As Exception
                    OledbConnEvviTix1.Close()
                    WriteLogFilesACD("logAcd.log", "Error 1002, Setting activation key. Please Contact your system manager." + ex.Message.ToString)
                End Try
            End If
        Catch ex As Exception
            WriteLogFilesACD("logAcd.log", "Error 1002, Setting activation key. Please Contact your system manager." + ex.Message.ToString)
        Finally

        End Try
        Return fcAddr.Trim
    End Function

    ''' <summary>
    ''' Returns the trimmed DlvryNm for a delivery type id, or an empty string when nothing matches
    ''' or a query step fails. Unlike the other lookups, failures in the ODBC branch and in the
    ''' outer handler are swallowed without a log line or message. Only a failure to create the OLE
    ''' DB connection is shown to the user.
    ''' </summary>
    Public Function FindDeliveryOrderTypeByID(ByVal pID As Integer) As String
        Dim fcSQL As String
        Dim scmd As System.Data.Odbc.OdbcCommand
        Dim sparamcntr As Integer
        Dim odbcReader As System.Data.Odbc.OdbcDataReader
        Dim oleReader As OleDb.OleDbDataReader
        Dim fcSQLOle As String = ""
        Dim fnRowCntr As Integer = 0
        Dim fcDlvryNm As String = ""
        fcSQL = ""
        sparamcntr = 0

        Try
            If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
                fnRowCntr = 443
                fcSQL = "{call spGetSQLSpdtCfSdlv35150SrcID (?)}"
                ' Uses the shared sqlConncnConEvviTix6, which must be closed on entry.
                scmd = New Odbc.OdbcCommand(fcSQL, sqlConncnConEvviTix6)
                scmd.CommandType = CommandType.StoredProcedure
                Dim prmCtArArCd As OdbcParameter
                Try
                    ' If adding the Int parameter fails, the error is ignored and the procedure
                    ' still runs.
                    prmCtArArCd = scmd.Parameters.Add("@id", Data.Odbc.OdbcType.Int)
                    prmCtArArCd.Value = pID
                Catch ex As Exception
                End Try

                Try
                    sqlConncnConEvviTix6.Open()
                    odbcReader = scmd.ExecuteReader
                    fnRowCntr = 4

                    If odbcReader.HasRows Then
                        fnRowCntr = 9
                        ' When several rows match, the last row's DlvryNm wins.
                        Do While odbcReader.Read
                            If Not (String.IsNullOrEmpty(odbcReader.Item("DlvryNm").ToString)) Then
                                fcDlvryNm = odbcReader.Item("DlvryNm").ToString.Trim
                            Else
                                fcDlvryNm = ""
                            End If
                        Loop
                    End If

                    sqlConncnConEvviTix6.Close()
                Catch ex As Exception
                    sqlConncnConEvviTix6.Close()
                End Try
                fnRowCntr = 450
            Else
                ' The id is appended to the SQL text in decimal form; 7 gives ... where id = 7.
                fcSQLOle = "select * from dtCfSdlv35150 where id = " & pID
                Try
                    ' Replaces the shared OledbConnEvviTix6. If this fails, the message box
                    ' appears and the command is built on the previous connection object.
                    OledbConnEvviTix6 = New OleDb.OleDbConnection(gStrConnectionStringDB1)
                Catch ex As Exception
                    MessageBox.Show("Error 90180,:" + vbNewLine + ex.Message)
                End Try
                Dim ocmd As New OleDb.OleDbCommand(fcSQLOle, OledbConnEvviTix6)
                ocmd.CommandType = CommandType.Text

                Try
                    OledbConnEvviTix6.Open()

                    oleReader = ocmd.ExecuteReader
                    fnRowCntr = 4
                    If oleReader.HasRows Then
                        fnRowCntr = 9
                        Do While oleReader.Read
                            If Not (String.IsNullOrEmpty(oleReader.Item("DlvryNm").ToString)) Then
                                fcDlvryNm = oleReader.Item("DlvryNm").ToString.Trim
                            Else
                                fcDlvryNm = ""
                            End If
                        Loop
                    End If
                    ' The connection is closed before its reader. On error only the connection is
                    ' closed, and any name read so far is kept.
                    OledbConnEvviTix6.Close()
                    oleReader.Close()
                Catch ex As Exception
                    OledbConnEvviTix6.Close()
                End Try

            End If


        Catch ex As Exception

        Finally
        End Try

        Return fcDlvryNm.Trim

    End Function

End Module
