' Looks up single values against one of two back ends: an extension's host name, its host name
' together with an agent id, one column of a customer location, an item or an order header. It
' also sets a customer's status by phone number. The module flag
' m_gvintWorkingDatabaseType_SQLServer_Access picks the path. The value 1 runs a stored procedure
' on one of the module-level ODBC connections and then jumps past the OLE DB code; any other value
' replaces OledbConnEvviTix1 with a new connection from gStrConnectionStringDB1 and runs a text
' command. Each function opens and closes its connection within the call, and walks its reader to
' the end, so when several rows match, the last one read wins. Failures are caught inside each
' function and reported to a log file or a message box, and the caller gets a default result
' instead of an exception.
Imports System.Security
Imports System
Imports System.Data.OleDb
Imports System.Data
Imports System.Data.Odbc

Partial Module Modgrl


    ''' <summary>
    ''' Returns the trimmed host name stored for an extension and agent id pair, or "" when no row
    ''' matches or a step fails. Both arguments are trimmed before binding, so " 101" and "101" find
    ''' the same row.
    ''' </summary>
    Function FindExtensionHostName(ByVal ftsExtension As String, ByVal ftsAgentId As String) As String
        Dim sqlrdProduction As OdbcDataReader
        Dim ccdexrdProduction As OleDbDataReader
        Dim sqlCmdSelect As OdbcCommand
        Dim fsSqlText1 As String = ""
        Dim fsWhere1 As String = ""
        Dim fsSelect1 As String = ""
        Dim fsSqlField1 As String = ""
        ' Holds the value returned at the end; it stays "" unless a row with a non-empty hstnm is
        ' read.
        Dim fsHstnm As String = ""
        Dim counter As Integer = 0
        Dim SqlCommEvviTix As OleDbCommand
        Dim strActionProcedure As String = ""
        Dim strSqlText As String
        Dim strSelect As String = ""
        Dim strWhere As String = ""
        Dim ValueOk As Boolean = False

        fsSelect1 = ""
        fsWhere1 = ""
        fsSqlField1 = ""
        fsHstnm = ""
        counter = 0
        strActionProcedure = ""
        ValueOk = False

        Try
            ' Only the value 1 selects the ODBC stored-procedure path; 0 or any other value falls
            ' through to the OLE DB query below.
            If (m_gvintWorkingDatabaseType_SQLServer_Access = 1) Then
                'select single value instead of a whole record
                counter = 443
                strActionProcedure = "{call spGet70101HstNmFromAgntExt (?, ?)}"
                sqlCmdSelect = New OdbcCommand(strActionProcedure, sqlConncnConEvviTix)
                sqlCmdSelect.CommandType = CommandType.StoredProcedure
                Try
                    Dim fcolParam As OdbcParameter
                    ' ODBC binds by position to the two ? markers in the call text, so the
                    ' extension must be added before the agent id.
                    fcolParam = sqlCmdSelect.Parameters.Add("@usrExt", OdbcType.NVarChar, 30)
                    fcolParam.Value = ftsExtension.Trim
                    fcolParam = sqlCmdSelect.Parameters.Add("@slsmId", OdbcType.NVarChar, 6)
                    fcolParam.Value = ftsAgentId.Trim
                Catch excepcion As Exception
                    ' A failure while binding, such as a Nothing argument reaching .Trim, returns
                    ' "" at once and skips both the query and the log write in the outer handler.
                    sqlCmdSelect.Dispose()
                    FindExtensionHostName = ""
                    Exit Function
                End Try

                'ejecutar comando sql
                Try
                    ' Open throws if the shared connection is already open; the catch below then
                    ' closes it and the result stays empty for this call.
                    sqlConncnConEvviTix.Open()
                    sqlrdProduction = sqlCmdSelect.ExecuteReader()
                    counter = 4
                    If sqlrdProduction.HasRows Then
                        counter = 9
                        ' Every row is read and each one overwrites fsHstnm, so with several
                        ' matches the last row wins; a NULL or empty hstnm resets the value to "".
                        Do While sqlrdProduction.Read()
                            If Not String.IsNullOrEmpty(sqlrdProduction("hstnm").ToString()) Then
                                fsHstnm = sqlrdProduction("hstnm").ToString().Trim()
                            Else
                                fsHstnm = ""
                            End If
                        Loop
                    End If
                    sqlConncnConEvviTix.Close()
                Catch excepcion As Exception
                    sqlConncnConEvviTix.Close()
                End Try
                ' Jumps straight to the return so that only one back end is queried per call.
                counter = 450 : GoTo Found_It_Now
            End If

            fsSelect1 = "hstnm"
            ' OLE DB markers are positional: the parameter names added below are ignored, and only
            ' their order has to match usrext, then slsmid.
            fsWhere1 = " where usrext = ? and slsmid = ?"
            fsSqlText1 = "Select " & fsSelect1 & " from dtLmSttn70101 " & fsWhere1

            Try
                ' Each call replaces the module-level OledbConnEvviTix1 with a new connection built
                ' from gStrConnectionStringDB1.
                OledbConnEvviTix1 = New OleDbConnection(gStrConnectionStringDB1)
            Catch ex As Exception

            End Try

            SqlCommEvviTix = New OleDbCommand(fsSqlText1, OledbConnEvviTix1)
            SqlCommEvviTix.CommandType = CommandType.Text
            ' VB's Trim function returns "" for Nothing, so on this path a missing argument is
            ' looked up as an empty string instead of throwing.
            SqlCommEvviTix.Parameters.AddWithValue("@usrext", Trim(ftsExtension))
            SqlCommEvviTix.Parameters.AddWithValue("@slsmid", Trim(ftsAgentId))
            Try
                OledbConnEvviTix1.Open()
                ccdexrdProduction = SqlCommEvviTix.ExecuteReader()

                counter = 4
                If ccdexrdProduction.HasRows Then
                    counter = 9
                    Do While ccdexrdProduction.Read()
                        If Not String.IsNullOrEmpty(ccdexrdProduction("hstnm").ToString()) Then
                            ' CStr keeps surrounding spaces here, unlike the ODBC branch; the
                            ' .Trim on the return value evens this out.
                            fsHstnm = CStr(ccdexrdProduction("hstnm"))
                        Else
                            fsHstnm = ""
                        End If
                    Loop
                End If
                OledbConnEvviTix1.Close()
                ccdexrdProduction.Close()
            Catch ex As Exception
                ' A failed open or read is swallowed here without logging, so the caller sees ""
                ' or the value read before the failure.
                OledbConnEvviTix1.Close()
            End Try
        Catch oException As Exception
            ' Only errors that escape the inner handlers reach this log, which is written to
            ' Logfile.txt in the current working directory.
            UpdateLog("Error 650002 " & oException.Message, CurDir().Trim & "\Logfile.txt")
        End Try
Found_It_Now:
        FindExtensionHostName = fsHstnm.Trim
        Exit Function
    End Function

    ''' <summary>
    ''' Returns the host name and agent id for an extension joined by a pipe. For example, hstnm "
    ''' PC7 " and slsmId "0042" give "PC7|0042", so both values travel in one string.
    ''' </summary>
    Function FindExtensionHostNameAgentID(ByVal ftsExtension As String) As String
        Dim sqlrdProduction As OdbcDataReader
        Dim ccdexrdProduction As OleDbDataReader
        Dim sqlCmdSelect As OdbcCommand
        Dim fsSqlText1 As String = ""
        Dim fsWhere1 As String = ""
        Dim fsSelect1 As String = ""
        Dim fsSqlField1 As String = ""
        Dim fsHstnm As String = ""
        Dim fsSlsId As String = ""
        Dim strReturn As String = ""
        Dim counter As Integer = 0
        Dim SqlCommEvviTix As OleDbCommand
        Dim strActionProcedure As String = ""
        Dim strSqlText As String
        Dim strSelect As String = ""
        Dim strWhere As String = ""
        Dim ValueOk As Boolean = False

        fsSelect1 = ""
        fsWhere1 = ""
        fsSqlField1 = ""
        fsHstnm = ""
        strReturn = ""
        counter = 0
        strActionProcedure = ""
        ValueOk = False

        ' Seeded with the bare separator, so a lookup that finds no row, or fails after this
        ' point, returns "|", meaning two empty fields.
        strReturn = "|"
        Try
            If (m_gvintWorkingDatabaseType_SQLServer_Access = 1) Then
                'select single value instead of a whole record
                counter = 443
                ' Unlike FindExtensionHostName it passes only the extension, on its own connection.
                ' Its result set must carry both an hstnm and an slsmId column.
                strActionProcedure = "{call spGet70101HstNmAgntIdFromExt (?)}"
                sqlCmdSelect = New OdbcCommand(strActionProcedure, sqlConncnConEvviTixExtHstn)
                sqlCmdSelect.CommandType = CommandType.StoredProcedure
                Try
                    Dim fcolParam As OdbcParameter
                    fcolParam = sqlCmdSelect.Parameters.Add("@usrExt", OdbcType.NVarChar, 30)
                    fcolParam.Value = ftsExtension.Trim
                Catch excepcion As Exception
                    sqlCmdSelect.Dispose()
                    ' A binding failure returns "" rather than the "|" default, so an empty result
                    ' can come in two shapes.
                    FindExtensionHostNameAgentID = ""
                    Exit Function
                End Try

                'ejecutar comando sql
                Try
                    sqlConncnConEvviTixExtHstn.Open()
                    sqlrdProduction = sqlCmdSelect.ExecuteReader()
                    counter = 4
                    If sqlrdProduction.HasRows Then
                        counter = 9
                        Do While sqlrdProduction.Read()
                            If Not String.IsNullOrEmpty(sqlrdProduction("hstnm").ToString()) Then
                                fsHstnm = sqlrdProduction("hstnm").ToString().Trim()
                            Else
                                fsHstnm = ""
                            End If
                            If Not String.IsNullOrEmpty(sqlrdProduction("slsmId").ToString()) Then
                                fsSlsId = sqlrdProduction("slsmId").ToString().Trim()
                            Else
                                fsSlsId = ""
                            End If
                            ' Rebuilt on each row, so with several matches only the last row's
                            ' pair survives; an empty column leaves its side blank, as in "PC7|".
                            strReturn = fsHstnm.Trim & "|" & fsSlsId.Trim
                        Loop
                    End If
                    sqlConncnConEvviTixExtHstn.Close()
                Catch excepcion As Exception
                    sqlConncnConEvviTixExtHstn.Close()
                End Try
                counter = 450 : GoTo Found_It_Now
            End If

            ' Selects the two columns that the loop below reads by name; the single ? is bound to
            ' the trimmed extension.
            fsSelect1 = "hstnm, slsmId"
            fsWhere1 = " where usrext = ?"
            fsSqlText1 = "Select " & fsSelect1 & " from dtLmSttn70101 " & fsWhere1

            Try
                OledbConnEvviTix1 = New OleDbConnection(gStrConnectionStringDB1)
            Catch ex As Exception

            End Try

            SqlCommEvviTix = New OleDbCommand(fsSqlText1, OledbConnEvviTix1)
            SqlCommEvviTix.CommandType = CommandType.Text
            SqlCommEvviTix.Parameters.AddWithValue("@usrext", Trim(ftsExtension))
            Try
                OledbConnEvviTix1.Open()
                ccdexrdProduction = SqlCommEvviTix.ExecuteReader()

                counter = 4
                If ccdexrdProduction.HasRows Then
                    counter = 9
                    Do While ccdexrdProduction.Read()
                        If Not String.IsNullOrEmpty(ccdexrdProduction("hstnm").ToString()) Then
                            fsHstnm = CStr(ccdexrdProduction("hstnm"))
                        Else
                            fsHstnm = ""
                        End If
                        If Not String.IsNullOrEmpty(ccdexrdProduction("slsmId").ToString()) Then
                            fsSlsId = CStr(ccdexrdProduction("slsmId"))
                        Else
                            fsSlsId = ""
                        End If
                        strReturn = fsHstnm.Trim & "|" & fsSlsId.Trim
                    Loop
                End If
                OledbConnEvviTix1.Close()
                ccdexrdProduction.Close()
            Catch ex As Exception
                OledbConnEvviTix1.Close()
            End Try
        Catch oException As Exception
            UpdateLog("Error 650002 " & oException.Message, CurDir().Trim & "\Logfile.txt")
        End Try
Found_It_Now:
        ' Trim affects only the outer ends; the spaces around the pipe were already removed field
        ' by field.
        FindExtensionHostNameAgentID = strReturn.Trim
        Exit Function
    End Function

    ''' <summary>
    ''' Returns one column of the customer location with the given numeric id as an untrimmed
    ''' string. fcsField names that column and must be one the query returns; otherwise the reader
    ''' indexer throws and the error path leaves the result "".
    ''' </summary>
    Function FindCustomerLocationInfo(ByVal idLocation As Long, ByVal fcsField As String) As String
        Dim sqlrdProduction As OdbcDataReader
        Dim ccdexrdProduction As OleDbDataReader
        Dim sqlCmdSelect As OdbcCommand
        Dim fsSqlText1 As String = ""
        Dim fsWhere1 As String = ""
        Dim fsSelect1 As String = ""
        Dim fsSqlField1 As String = ""
        Dim fsHstnm As String = ""
        Dim counter As Integer = 0
        Dim SqlCommEvviTix As OleDbCommand
        Dim strActionProcedure As String = ""
        Dim strSqlText As String
        Dim strSelect As String = ""
        Dim strWhere As String = ""
        Dim ValueOk As Boolean = False

        fsSelect1 = ""
        fsWhere1 = ""
        fsSqlField1 = ""
        fsHstnm = ""
        counter = 0
        strActionProcedure = ""
        ValueOk = False

        Try
            If (m_gvintWorkingDatabaseType_SQLServer_Access = 1) Then
                'select single value instead of a whole record
                strActionProcedure = "{call spGetSQLSpdtIvWhse15111src3IDv2 (?)}"
                sqlCmdSelect = New OdbcCommand(strActionProcedure, sqlConncnConEvviTixSub1)
                sqlCmdSelect.CommandType = CommandType.StoredProcedure
                Try
                    Dim fcolParam As OdbcParameter
                    fcolParam = sqlCmdSelect.Parameters.Add("@Codeid", OdbcType.Int)
                    ' The Long id is narrowed with CInt; an id above 2147483647 overflows, is
                    ' caught below, and returns "" without querying.
                    fcolParam.Value = CInt(idLocation)
                Catch excepcion As Exception
                    sqlCmdSelect.Dispose()
                    FindCustomerLocationInfo = ""
                    Exit Function
                End Try

                'ejecutar comando sql
                Try
                    sqlConncnConEvviTixSub1.Open()
                    sqlrdProduction = sqlCmdSelect.ExecuteReader()
                    counter = 4
                    If sqlrdProduction.HasRows Then
                        counter = 9
                        Do While sqlrdProduction.Read()
                            ' Indexing by fcsField throws when the procedure's result has no such
                            ' column; the catch below closes the connection and keeps whatever was
                            ' read before.
                            If Not String.IsNullOrEmpty(sqlrdProduction(fcsField).ToString()) Then
                                fsHstnm = CStr(sqlrdProduction(fcsField))
                            Else
                                fsHstnm = ""
                            End If
                        Loop
                    End If


                    sqlConncnConEvviTixSub1.Close()

                Catch excepcion As Exception
                    sqlConncnConEvviTixSub1.Close()
                End Try

                GoTo Found_It_Now2

            End If

            ' The id is appended as a number rather than bound, so id 57 gives "SELECT * FROM
            ' dtCtMstr10101  Where id = 57"; as a Long it can only add digits and a sign.
            strSqlText = "SELECT * FROM dtCtMstr10101  Where id = " & idLocation

            Try
                OledbConnEvviTix1 = New OleDbConnection(gStrConnectionStringDB1)
            Catch ex As Exception
                ' All three handlers in this function write the same fixed text to logAcd.log;
                ' only the appended message tells them apart.
                WriteLogFilesACD("logAcd.log", "Error 1002, Setting activation key. Please Contact your system manager." & Err.Description.ToString)
            End Try

            SqlCommEvviTix = New OleDbCommand(strSqlText, OledbConnEvviTix1)
            SqlCommEvviTix.CommandType = CommandType.Text
            Try
                OledbConnEvviTix1.Open()
                ccdexrdProduction = SqlCommEvviTix.ExecuteReader()


                If ccdexrdProduction.HasRows Then
                    counter = 9
                    Do While ccdexrdProduction.Read()
                        If Not String.IsNullOrEmpty(ccdexrdProduction(fcsField).ToString()) Then
                            fsHstnm = CStr(ccdexrdProduction(fcsField))
                        Else
                            fsHstnm = ""
                        End If
                    Loop
                End If
                OledbConnEvviTix1.Close()
            Catch ex As Exception
                OledbConnEvviTix1.Close()
                WriteLogFilesACD("logAcd.log", "Error 1002, Setting activation key. Please Contact your system manager." & ex.Message.ToString)
            End Try


        Catch excepcion As Exception
            WriteLogFilesACD("logAcd.log", "Error 1002, Setting activation key. Please Contact your system manager." & excepcion.Message.ToString)
        End Try

Found_It_Now2:
        ' Returned without trimming, so padding stored in the column reaches the caller, unlike
        ' the other lookups here.
        FindCustomerLocationInfo = fsHstnm
        Exit Function

    End Function
    ''' <summary>
    ''' Returns one column, named by apiField, of the item row whose itmcd equals the trimmed
    ''' apiItemId, trimmed, or "" when nothing matches or a step fails. Errors appear as message
    ''' boxes, so the call waits until the user dismisses them.
    ''' </summary>
    Public Function FindItemsOrderInfo(apiItemId As String, apiField As String) As String
        Dim strField As String = ""
        Dim strSqlText As String
        Dim strSelect As String = ""
        Dim strWhere As String = ""
        Dim counter As Integer = 0
        Dim sqlrdProduction As OdbcDataReader
        Dim ccdexrdProduction As OleDbDataReader
        Dim ValueOk As Boolean = False
        Dim sqlCmdSelect As OdbcCommand
        Dim SqlCommEvviTix As OleDbCommand
        Dim strActionProcedure As String = ""
        Dim fcsSelect As String = ""
        Dim fcsTable As String = ""
        Dim fcsWhere As String = ""
        Dim fcsValue As String = ""
        Dim fbValueOk As Boolean = False

        counter = 0
        fcsValue = ""
        fcsSelect = ""
        fcsTable = ""
        fcsSelect = "prc"

        fbValueOk = False
        Try
            If (m_gvintWorkingDatabaseType_SQLServer_Access = 1) Then
                'select single value instead of a whole record
                counter = 443
                strActionProcedure = "{call spGetSQLdtRtlitm75101srcInfID (?)}"
                sqlCmdSelect = New OdbcCommand(strActionProcedure, sqlConncnConEvviTix2)
                sqlCmdSelect.CommandType = CommandType.StoredProcedure
                Try
                    Dim fcolParam As OdbcParameter
                    fcolParam = sqlCmdSelect.Parameters.Add("@itmcd", OdbcType.NVarChar, 20)
                    fcolParam.Value = apiItemId.Trim
                Catch oException As Exception
                    ' Unlike the other lookups, a binding failure only shows a message and does
                    ' not exit, so execution continues with the command as it stands.
                    MsgBox("Error #505262, " & Err.Description & ". Please contact your system manager. ", MsgBoxStyle.OkOnly)
                End Try

                'ejecutar comando sql
                Try
                    sqlConncnConEvviTix2.Open()
                    sqlrdProduction = sqlCmdSelect.ExecuteReader()
                    counter = 4
                    If sqlrdProduction.HasRows Then
                        counter = 9
                        Do While sqlrdProduction.Read()
                            ' apiField is matched by name against the columns the procedure
                            ' returns; a name that is not there throws and shows error 505263.
                            If Not String.IsNullOrEmpty(sqlrdProduction(apiField).ToString()) Then
                                fcsValue = sqlrdProduction(apiField).ToString().Trim()
                            Else
                                fcsValue = ""
                            End If
                            fbValueOk = True
                        Loop
                    End If
                    sqlConncnConEvviTix2.Close()
                Catch oException As Exception
                    sqlConncnConEvviTix2.Close()
                    MsgBox("Error #505263, " & Err.Description & ". Please contact your system manager. ", MsgBoxStyle.OkOnly)
                End Try
                counter = 450 : GoTo Found_It_Now
            End If
            ' Only these twelve columns are selected, so on this path apiField must be one of
            ' them, such as "prc3" or "itmds"; any other name raises error 505265 and returns "".
            strSqlText = "select itmcd,prc,prc2,prc3,prc4,prc5,itmds,dmsn,usrdf1,usrdf2,usrdf3,outsls from dtRtLitm75101 Where itmcd = ? order by itmcd"
            Try
                OledbConnEvviTix1 = New OleDbConnection(gStrConnectionStringDB1)
            Catch oException As Exception
                MsgBox("Error #505264, " & Err.Description & ". Please contact your system manager. ", MsgBoxStyle.OkOnly)
            End Try
            SqlCommEvviTix = New OleDbCommand(strSqlText, OledbConnEvviTix1)
            SqlCommEvviTix.CommandType = CommandType.Text
            ' Bound positionally to the single ?; the name is only a label.
            SqlCommEvviTix.Parameters.AddWithValue("@itmcd", apiItemId.Trim)
            Try
                OledbConnEvviTix1.Open()
                ccdexrdProduction = SqlCommEvviTix.ExecuteReader()
                counter = 4
                If ccdexrdProduction.HasRows Then
                    counter = 9
                    Do While ccdexrdProduction.Read()
                        If Not String.IsNullOrEmpty(ccdexrdProduction(apiField).ToString()) Then
                            fcsValue = ccdexrdProduction(apiField).ToString().Trim()
                        Else
                            fcsValue = ""
                        End If
                        fbValueOk = True
                    Loop
                End If

                OledbConnEvviTix1.Close()
                ccdexrdProduction.Close()
            Catch oException As Exception
                OledbConnEvviTix1.Close()
                MsgBox("Error #505265, " & Err.Description & ". Please contact your system manager. ", MsgBoxStyle.OkOnly)
            End Try
        Catch oException As Exception
            ' Reached only by errors outside the inner handlers. For example, a Nothing apiItemId
            ' on the OLE DB path throws at .Trim before the command runs.
            MsgBox("Error #505267, " & Err.Description & ". Please contact your system manager. ", MsgBoxStyle.OkOnly)
        End Try

Found_It_Now:
        FindItemsOrderInfo = fcsValue.Trim
        Exit Function


    End Function

    ''' <summary>
    ''' Works like FindItemsOrderInfo but against the order header: returns the trimmed value of
    ''' column apiField for the order whose idord equals the trimmed apiOrderNo, or "". The message
    ''' numbers are the same as in FindItemsOrderInfo, so a box alone does not show which lookup
    ''' failed.
    ''' </summary>
    Public Function FindOrderInfoField(apiOrderNo As String, apiField As String) As String
        Dim strField As String = ""
        Dim strSqlText As String
        Dim strSelect As String = ""
        Dim strWhere As String = ""
        Dim counter As Integer = 0
        Dim sqlrdProduction As OdbcDataReader
        Dim ccdexrdProduction As OleDbDataReader
        Dim ValueOk As Boolean = False
        Dim sqlCmdSelect As OdbcCommand
        Dim SqlCommEvviTix As OleDbCommand
        Dim strActionProcedure As String = ""
        Dim fcsSelect As String = ""
        Dim fcsTable As String = ""
        Dim fcsWhere As String = ""
        Dim fcsValue As String = ""
        Dim fbValueOk As Boolean = False

        counter = 0
        fcsValue = ""
        fcsSelect = ""
        fcsTable = ""


        fbValueOk = False
        Try
            If (m_gvintWorkingDatabaseType_SQLServer_Access = 1) Then
                'select single value instead of a whole record
                counter = 443
                strActionProcedure = "{call spGetSQLTablesQrydtSoRtOh20109Hdr (?)}"
                sqlCmdSelect = New OdbcCommand(strActionProcedure, sqlConncnConEvviTix2)
                sqlCmdSelect.CommandType = CommandType.StoredProcedure
                Try
                    Dim fcolParam As OdbcParameter
                    fcolParam = sqlCmdSelect.Parameters.Add("@IdOrd", OdbcType.NVarChar, 20)
                    fcolParam.Value = apiOrderNo.Trim
                Catch oException As Exception
                    ' As in FindItemsOrderInfo, execution goes on to the execute step after this
                    ' message.
                    MsgBox("Error #505262, " & Err.Description & ". Please contact your system manager. ", MsgBoxStyle.OkOnly)
                End Try

                'ejecutar comando sql
                Try
                    sqlConncnConEvviTix2.Open()
                    sqlrdProduction = sqlCmdSelect.ExecuteReader()
                    counter = 4
                    If sqlrdProduction.HasRows Then
                        counter = 9
                        Do While sqlrdProduction.Read()
                            If Not String.IsNullOrEmpty(sqlrdProduction(apiField).ToString()) Then
                                fcsValue = sqlrdProduction(apiField).ToString().Trim()
                            Else
                                fcsValue = ""
                            End If
                            fbValueOk = True
                        Loop
                    End If
                    sqlConncnConEvviTix2.Close()
                Catch oException As Exception
                    sqlConncnConEvviTix2.Close()
                    MsgBox("Error #505263, " & Err.Description & ". Please contact your system manager. ", MsgBoxStyle.OkOnly)
                End Try
                counter = 450 : GoTo Found_It_Now
            End If

            ' SELECT * makes every header column available to apiField on this path; when several
            ' rows share an idord, this clause does not fix their order, and the last one read is
            ' returned.
            strSqlText = "select * from dtSoRtOh20109 Where idord = ? order by idord"
            Try
                OledbConnEvviTix1 = New OleDbConnection(gStrConnectionStringDB1)
            Catch oException As Exception
                MsgBox("Error #505264, " & Err.Description & ". Please contact your system manager. ", MsgBoxStyle.OkOnly)
            End Try
            SqlCommEvviTix = New OleDbCommand(strSqlText, OledbConnEvviTix1)
            SqlCommEvviTix.CommandType = CommandType.Text
            ' The trimmed order number fills the single positional ?.
            SqlCommEvviTix.Parameters.AddWithValue("@idord", apiOrderNo.Trim)
            Try
                OledbConnEvviTix1.Open()
                ccdexrdProduction = SqlCommEvviTix.ExecuteReader()
                counter = 4
                If ccdexrdProduction.HasRows Then
                    counter = 9
                    Do While ccdexrdProduction.Read()
                        If Not String.IsNullOrEmpty(ccdexrdProduction(apiField).ToString()) Then
                            fcsValue = ccdexrdProduction(apiField).ToString().Trim()
                        Else
                            fcsValue = ""
                        End If
                        fbValueOk = True
                    Loop
                End If
                OledbConnEvviTix1.Close()
                ccdexrdProduction.Close()
            Catch oException As Exception
                OledbConnEvviTix1.Close()
                MsgBox("Error #505265, " & Err.Description & ". Please contact your system manager. ", MsgBoxStyle.OkOnly)
            End Try
        Catch oException As Exception
            MsgBox("Error #505267, " & Err.Description & ". Please contact your system manager. ", MsgBoxStyle.OkOnly)

        End Try

Found_It_Now:
        FindOrderInfoField = fcsValue.Trim
        Exit Function


    End Function

    ''' <summary>
    ''' Sets the status of every customer row whose phone matches and returns how many rows changed.
    ''' It has no declared return type, so it returns Object: the Integer count, 0 when nothing
    ''' matched or the update failed, or "" when binding the stored-procedure parameters fails.
    ''' </summary>
    Function SettingStatusClients(fcsPhone As String, fcsStatus As String)
        Dim strSqlText As String = ""
        Dim intNoRecAffected As Integer = 0
        Dim sqlCmdInsert As OdbcCommand
        Dim strActionProcedure As String = ""
        Dim strSqlText1 As String = ""
        Dim counter As Integer = 0
        Dim cmd_update1 As OleDbCommand

        intNoRecAffected = 0
        counter = 0
        strSqlText1 = ""

        Try

            ' Both flags must be 1; SQL Server without stored procedures enabled takes the OLE DB
            ' text update below, using gStrConnectionStringDB1.
            If (m_gvintWorkingStoreProc_SQLServer_Enabled = 1 And m_gvintWorkingDatabaseType_SQLServer_Access = 1) Then
                strActionProcedure = "{call SpUpdateCtMstrStatusinf (?,?)}"
                sqlCmdInsert = New OdbcCommand(strActionProcedure, sqlConncnConEvviTix)
                sqlCmdInsert.CommandType = CommandType.StoredProcedure
                Try
                    Dim evviTixParam As OdbcParameter
                    ' Bound by position: the phone goes to the first ? of the call text and the
                    ' status to the second.
                    evviTixParam = sqlCmdInsert.Parameters.Add("@Ph", OdbcType.NVarChar, 30)
                    evviTixParam.Value = fcsPhone.Trim

                    evviTixParam = sqlCmdInsert.Parameters.Add("@sttus", OdbcType.NVarChar, 60)
                    evviTixParam.Value = fcsStatus.Trim

                Catch excepcion As Exception
                    sqlCmdInsert.Dispose()
                    SettingStatusClients = ""
                    Exit Function
                End Try

                'ejecutar comando sql
                Try
                    sqlConncnConEvviTix.Open()
                    ' ExecuteNonQuery gives the rows affected, such as 2 when two customers share
                    ' the phone; an error leaves the count at 0.
                    intNoRecAffected = sqlCmdInsert.ExecuteNonQuery()
                    sqlConncnConEvviTix.Close()
                Catch excepcion As Exception
                    sqlConncnConEvviTix.Close()
                End Try
                GoTo posting1
            End If


            ' The status marker comes first in this text, so the status parameter must be added
            ' before the phone, the reverse of the stored-procedure order; swapping them would
            ' write the phone into sttus and match on the status.
            strSqlText1 = "UPDATE dtCtMstr10101 set sttus = ? Where ph = ?"
            Try
                OledbConnEvviTix1 = New OleDbConnection(gStrConnectionStringDB1)
            Catch ex As Exception
                WriteLogFilesACD("logAcd.log", "Error 1002, Setting activation key. Please Contact your system manager." & Err.Description.ToString)
            End Try

            cmd_update1 = New OleDbCommand(strSqlText1, OledbConnEvviTix1)
            cmd_update1.CommandType = CommandType.Text
            cmd_update1.Parameters.AddWithValue("@sttus", fcsStatus.Trim)
            cmd_update1.Parameters.AddWithValue("@ph", fcsPhone.Trim)
            Try
                OledbConnEvviTix1.Open()

                ' Same count as the stored-procedure path; for example, 0 means no customer row
                ' has that phone.
                intNoRecAffected = cmd_update1.ExecuteNonQuery()
                OledbConnEvviTix1.Close()
            Catch ex As Exception
                OledbConnEvviTix1.Close()
                WriteLogFilesACD("logAcd.log", "Error 1002, Setting activation key. Please Contact your system manager." & ex.Message.ToString)
            End Try

        Catch oException As Exception

            WriteLogFilesACD("logAcd.log", "Error 1002, Setting activation key. Please Contact your system manager." & oException.Message.ToString)
        End Try

posting1:
        ' The jump from the stored-procedure branch lands here, past the OLE DB update, and the
        ' Integer count is returned boxed as Object.
        SettingStatusClients = intNoRecAffected
        Exit Function
    End Function

End Module
