' Loads call-routing data for the form from the configured database and shows it on screen. Every
' database method checks the shared database type flag. When the flag is 1 it calls a SQL Server
' stored procedure over the shared ODBC connection and exits early. Otherwise it runs a
' parameterized query over a newly built OLE DB connection. Each method opens and closes its
' connection itself, so callers need no setup. The file also fills two paired list boxes from a
' comma-separated file, selects the default line, and copies the chosen dialer campaign into the
' running campaign settings.
Imports System
Imports System.Timers
Imports System.Data.Odbc
Imports System.Data.OleDb
Imports System.Net.Mail
Imports AxVAXSIPUSERAGENTOCXLib
Imports VB = Microsoft.VisualBasic
Imports lannero.EvviTixVariables
Imports System.IO
Imports CallProcessingRoutines
Imports Microsoft.Win32


Partial Public Class frmLanneRo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Parallel arrays filled by fnFillDNIS: index i of both arrays comes from the same row, so the
    ''' phone number at i pairs with the routing id at i.
    ''' </summary>
    Dim vstrArraySkillSetDNISPhones() As String
    Dim vstrArraySkillSetDNISMenus() As String

    ''' <summary>
    ''' Paired list boxes filled by GenerateMCDFiscalDocsType; an ID and its type are added
    ''' together, so equal indexes belong to the same file line.
    ''' </summary>
    Friend WithEvents lstFiscalDocTypes As System.Windows.Forms.ListBox
    Friend WithEvents lstFiscalDocTypeID As System.Windows.Forms.ListBox


#Region "Sub"

#Region "fnFillDNIS"
    ''' <summary>
    ''' Loads every PH/RtnId row into the two DNIS arrays. Each pass grows both arrays to the
    ''' current row count, so after reading three rows each array has three elements. When no rows
    ''' come back, the arrays keep whatever they held before.
    ''' </summary>
    Sub fnFillDNIS()
        Dim intRow As Integer = 0
        Dim statReadCountryList As String = ""
        Dim lCommandCountryList As OdbcCommand
        Dim strCfsttsList As String
        Dim lReader As OdbcDataReader
        Dim lReader2 As OleDbDataReader
        Dim strSqlStatement As String = ""
        Dim cmd As OleDbCommand

        Try
            'added to implement sql server db reading.
            'date added is June 4, 2013
            If (EvviTixVariables.m_gvintWorkingDatabaseType_SQLServer_Access = 1) Then
                ' ODBC call escape syntax for a stored procedure that takes no parameters.
                statReadCountryList = "{call spGetSQLLstdtAcDnis55115 }"

                lCommandCountryList = New OdbcCommand(statReadCountryList, sqlConncnConEvviTix)
                lCommandCountryList.CommandType = CommandType.StoredProcedure

                Try
                    ' The shared ODBC connection is opened here and closed on both the success and
                    ' error paths.
                    sqlConncnConEvviTix.Open()
                    lReader = lCommandCountryList.ExecuteReader()

                    If lReader.HasRows Then
                        Do While lReader.Read()
                            ' ReDim Preserve with upper bound intRow adds one slot and keeps
                            ' earlier slots. On this path a slot left over from a previous call
                            ' keeps its old value if the new row's field is empty.
                            ReDim Preserve vstrArraySkillSetDNISPhones(intRow)
                            ReDim Preserve vstrArraySkillSetDNISMenus(intRow)

                            ' A DBNull field converts to "" through ToString, so null and empty
                            ' values are both skipped and the slot is left unset.
                            If Not String.IsNullOrEmpty(lReader.Item("PH").ToString()) Then
                                vstrArraySkillSetDNISPhones(intRow) = lReader.Item("PH").ToString().Trim
                            End If

                            If Not String.IsNullOrEmpty(lReader.Item("RtnId").ToString()) Then
                                vstrArraySkillSetDNISMenus(intRow) = lReader.Item("RtnId").ToString().Trim
                            End If

                            intRow = intRow + 1
                        Loop
                    End If

                    sqlConncnConEvviTix.Close()
                    ' Leaving here stops the OLE DB code below from also running for SQL Server.
                    Exit Sub

                Catch ex As Exception
                    sqlConncnConEvviTix.Close()
                    ' Read errors are swallowed, so the arrays may be only partly filled.
                    Exit Sub
                End Try

            End If

            ' Reached only when the database type flag is not 1.
            strSqlStatement = "Select PH,RtnId from dtAcDnis55115"
            Try
                ' If the connection string is rejected the error is only logged, and the command
                ' below uses whatever OledbConnEvviTix1 held before.
                OledbConnEvviTix1 = New OleDbConnection(gStrConnectionStringDB1)
            Catch exp As Exception
                WriteLogFilesACD("logAcd.log", "Error 1002, Setting activation key. Please Contact your system manager." & Err.Description.ToString)
            End Try

            cmd = New OleDbCommand(strSqlStatement, OledbConnEvviTix1)
            cmd.CommandType = CommandType.Text

            Try
                OledbConnEvviTix1.Open()
                lReader2 = cmd.ExecuteReader()

                If lReader2.HasRows Then

                    ' RecordsAffected is -1 for a SELECT, so this ReDim without Preserve usually
                    ' leaves both arrays empty and drops earlier contents. The loop below then
                    ' grows them one row at a time.
                    ReDim vstrArraySkillSetDNISPhones(lReader2.RecordsAffected)
                    ReDim vstrArraySkillSetDNISMenus(lReader2.RecordsAffected)

                    Do While lReader2.Read()
                        ReDim Preserve vstrArraySkillSetDNISPhones(intRow)
                        ReDim Preserve vstrArraySkillSetDNISMenus(intRow)

                        If Not String.IsNullOrEmpty(lReader2.Item("PH").ToString()) Then
                            vstrArraySkillSetDNISPhones(intRow) = lReader2.Item("PH").ToString().Trim
                        End If

                        If Not String.IsNullOrEmpty(lReader2.Item("RtnId").ToString()) Then
                            vstrArraySkillSetDNISMenus(intRow) = lReader2.Item("RtnId").ToString().Trim
                        End If

                        intRow = intRow + 1
                    Loop
                End If

                ' Closed on success here. The Catch below closes the connection and logs the error
                ' instead.
                OledbConnEvviTix1.Close()
            Catch exp As Exception
                OledbConnEvviTix1.Close()
                WriteLogFilesACD("logAcd.log", "Error 1002, Setting activation key. Please Contact your system manager." & exp.Message.ToString)
            End Try

        Catch exp As Exception
            WriteLogFilesACD("logAcd.log", "Error 1002, Setting activation key. Please Contact your system manager." & exp.Message.ToString)
        End Try

    End Sub
#End Region
#Region "SetLineModemDefault"
    ''' <summary>
    ''' Selects the configured default line in the line combo box. An index outside the combo's item
    ''' range makes SelectedIndex throw.
    ''' </summary>
    Public Sub SetLineModemDefault()
        '01/22/2024
        cboLineSel.SelectedIndex = vIntVoIpSipStationLineDefault
    End Sub
#End Region

#Region "GenerateMCDFiscalDocsType"
    ''' <summary>
    ''' Reads "id,type" lines from a file and adds each pair to the two fiscal document list boxes.
    ''' </summary>
    Public Sub GenerateMCDFiscalDocsType(ByVal pFilePath As String)
        Dim strLine As String = ""
        Dim strFiscalDocTypeID As String = ""
        Dim strFiscalDocType As String = ""
        ' The path is resolved against the current working directory, not the executable's folder.
        ' For example, " types.csv " becomes the working directory plus "\types.csv".
        Dim StrFullFilePathFiscalTypes As String = System.IO.Directory.GetCurrentDirectory() & "\" & pFilePath.Trim

        Try
            Dim objReader As New IO.StreamReader(StrFullFilePathFiscalTypes)

            ' Peek returns -1 at end of file, which ends the loop.
            Do While objReader.Peek() <> -1

                ' A line such as "3, Invoice" splits into "3" and " Invoice"; both parts are
                ' trimmed when added. Fields after the second are ignored.
                Dim strFiscalDocTypeIDs As String() = Split(objReader.ReadLine.Trim, ",")

                strFiscalDocTypeID = strFiscalDocTypeIDs(0)
                ' A line with no comma yields a single element, so this index throws. That happens
                ' outside the inner Try, so the outer Catch stops reading, and lines already added
                ' stay in the lists.
                strFiscalDocType = strFiscalDocTypeIDs(1)

                Try
                    ' Lines with a blank type are skipped for both lists, which keeps the two
                    ' lists aligned.
                    If strFiscalDocType.Trim <> "" Then
                        lstFiscalDocTypeID.Items.Add(strFiscalDocTypeID.Trim)
                        lstFiscalDocTypes.Items.Add(strFiscalDocType.Trim)
                    End If

                Catch ex As Exception

                End Try

            Loop

        Catch ex As Exception

        End Try


    End Sub
#End Region

#Region "FindIDStatusUserAccion"
    ''' <summary>
    ''' Returns the numeric id for a status name, or -1 when no match is found. On SQL Server it
    ''' first searches the cached status table and calls the stored procedure only on a miss. On the
    ''' OLE DB path it queries the table directly.
    ''' </summary>
    Function FindIDStatusUserAccion(ByVal pStatus As String) As Long
        Dim longIDStatusUserAccion As Long
        Dim statReadActvityLog As String = ""
        Dim lCommandActvityLog As OdbcCommand
        Dim strCfsttsList As String
        Dim lReader As OdbcDataReader
        Dim lReader2 As OleDbDataReader
        Dim strSqlStatement As String = ""
        Dim cmd As OleDbCommand

        Dim intRowCount As Integer
        ' -1 is the not-found result that callers receive when no source yields an id.
        longIDStatusUserAccion = -1
        intRowCount = 0

        ' Three nested Trys: the inner one logs to logAcd.log, the middle one to Logfile.txt, and
        ' the outer one swallows everything.
        Try
            Try
                Try

                    'added to implement sql server db reading.
                    'date added is June 4, 2013
                    If (EvviTixVariables.m_gvintWorkingDatabaseType_SQLServer_Access = 1) Then

                        Dim dRowCfstts35108_1 As DataRow()
                        Dim intRowCfstts35108_1 As Integer
                        Dim intRowCfstts35108_2 As Integer
                        Dim bStatusFound As Boolean

                        intRowCfstts35108_2 = 0
                        bStatusFound = False

                        ' intRowCount is a progress marker appended to the error messages, not a
                        ' row count.
                        intRowCount = 3
                        Try

                            ' Single quotes are doubled so the filter expression stays valid; for
                            ' example O'Neil becomes sttus = 'O''Neil'. Rows are sorted by sttus.
                            dRowCfstts35108_1 = dtCfstts35108StatusList_DT.Select("sttus = '" & pStatus.Trim.Replace("'", "''") & "'", "sttus")

                            intRowCount = 4
                            ' DataTable.Select returns an empty array when nothing matches, so a
                            ' miss skips the loop and leaves bStatusFound False.
                            If Not dRowCfstts35108_1 Is Nothing Then
                                Try
                                    For intRowCfstts35108_2 = 0 To dRowCfstts35108_1.Length - 1

                                        intRowCount = 7

                                        If Not String.IsNullOrEmpty(dRowCfstts35108_1(intRowCfstts35108_2).Item("sttus").ToString) Then

                                            intRowCount = 8
                                            Try
                                                ' CodeId is preferred. If it is empty, the row's id
                                                ' is used; if CLng cannot convert CodeId, the Catch
                                                ' falls back to id as well.
                                                If Not String.IsNullOrEmpty(dRowCfstts35108_1(intRowCfstts35108_2).Item("CodeId").ToString) Then
                                                    longIDStatusUserAccion = CLng(dRowCfstts35108_1(intRowCfstts35108_2).Item("CodeId"))
                                                Else
                                                    If Not String.IsNullOrEmpty(dRowCfstts35108_1(intRowCfstts35108_2).Item("id").ToString) Then
                                                        longIDStatusUserAccion = dRowCfstts35108_1(intRowCfstts35108_2).Item("id")
                                                    End If
                                                End If
                                            Catch exp As Exception
                                                If Not String.IsNullOrEmpty(dRowCfstts35108_1(intRowCfstts35108_2).Item("id").ToString) Then
                                                    longIDStatusUserAccion = dRowCfstts35108_1(intRowCfstts35108_2).Item("id")
                                                End If
                                            End Try

                                            ' The status counts as found even when neither CodeId
                                            ' nor id is set, so the result can stay -1 without
                                            ' querying the database.
                                            bStatusFound = True
                                        End If

                                        ' Only the first matching row is used on this path.
                                        If bStatusFound = True Then Exit For
                                    Next

                                Catch exp As Exception

                                    MsgBox("Error #584221, " & Err.Description & ". Please contact your system manager. " & intRowCount)

                                End Try
                            End If

                        Catch exp As Exception

                            MsgBox("Error #515236, " & Err.Description & ". Please contact your system manager. " & intRowCount)

                        End Try

                        ' The stored procedure is called only when the cached table had no usable
                        ' match.
                        If bStatusFound = False Then

                            statReadActvityLog = "{call spGetSQLSpdtCfstts35108src2 (?)}"

                            lCommandActvityLog = New OdbcCommand(statReadActvityLog, sqlConncnConEvviTix)
                            lCommandActvityLog.CommandType = CommandType.StoredProcedure

                            Try
                                lCommandActvityLog.Parameters.Add("@sttus", OdbcType.NVarChar, 60).Value = pStatus.Trim
                            Catch exp As Exception
                                lCommandActvityLog.Dispose()

                                ' Exit Function here returns 0, not -1, because the function name
                                ' is assigned only at the end.
                                Exit Function
                            End Try

                            Try
                                sqlConncnConEvviTix.Open()
                                lReader = lCommandActvityLog.ExecuteReader()
                                intRowCount = 4
                                If lReader.HasRows Then
                                    intRowCount = 9
                                    Do While lReader.Read()
                                        Try
                                            ' A DBNull CodeId cannot convert to String, so the
                                            ' check throws and the Catch tries id. Each row
                                            ' overwrites the result, so the last row wins.
                                            If Not String.IsNullOrEmpty(lReader.Item("CodeId")) Then
                                                longIDStatusUserAccion = lReader.Item("CodeId")
                                            Else
                                                If Not String.IsNullOrEmpty(lReader.Item("id")) Then
                                                    longIDStatusUserAccion = lReader.Item("id")
                                                End If
                                            End If
                                        Catch exp As Exception
                                            If Not String.IsNullOrEmpty(lReader.Item("id")) Then
                                                longIDStatusUserAccion = lReader.Item("id")
                                            End If
                                        End Try

                                    Loop
                                End If

                                sqlConncnConEvviTix.Close()

                            Catch exp As Exception
                                sqlConncnConEvviTix.Close()
                            End Try

                        End If
                        ' if not sourcefound
                    Else
                        ' OLE DB parameters are positional, so the "?" receives the one added
                        ' parameter regardless of its name. Only id is used as the result here.
                        strSqlStatement = "select id,prfle,sttus,sttusClor from dtCfstts35108 where sttus = ?"

                        Try
                            OledbConnEvviTix1 = New OleDbConnection(gStrConnectionStringDB1)
                        Catch exp As Exception
                            WriteLogFilesACD("logAcd.log", "Error 1002, Setting activation key. Please Contact your system manager." & Err.Description)
                        End Try

                        cmd = New OleDbCommand(strSqlStatement, OledbConnEvviTix1)
                        cmd.CommandType = CommandType.Text
                        cmd.Parameters.AddWithValue("@sttus", pStatus.Trim)

                        Try

                            OledbConnEvviTix1.Open()
                            lReader2 = cmd.ExecuteReader()
                            intRowCount = 4
                            If lReader2.HasRows Then
                                intRowCount = 9
                                Do While lReader2.Read()

                                    ' The last row's id wins. A DBNull id makes the conversion
                                    ' throw; that is caught below, which closes the connection and
                                    ' logs.
                                    If Not String.IsNullOrEmpty(lReader2.Item("id")) Then
                                        longIDStatusUserAccion = lReader2.Item("id")
                                    End If

                                Loop
                            End If

                            OledbConnEvviTix1.Close()

                        Catch exp As Exception
                            OledbConnEvviTix1.Close()
                            WriteLogFilesACD("logAcd.log", "Error 1002, Setting activation key. Please Contact your system manager." & exp.Message.ToString)
                        End Try
                    End If

                Catch exp As Exception
                    WriteLogFilesACD("logAcd.log", "Error 1002, Setting activation key. Please Contact your system manager." & exp.Message.ToString)
                End Try

            Catch exp As Exception
                UpdateLog("Error 180001 " & exp.Message, CurDir().Trim & "\Logfile.txt")
            End Try

        Catch exp As Exception

        End Try

        ' The single assignment of the result; every path that reaches here returns the id found
        ' or -1.
        FindIDStatusUserAccion = longIDStatusUserAccion

    End Function
#End Region

#Region "FillRoutingPathKey"
    ''' <summary>
    ''' Reads the routing option rows for a routing key and counts five per row that has a non-empty
    ''' rtnOptDs into a local total.
    ''' </summary>
    Sub FillRoutingPathKey(ByVal frpSrcKey As String)
        Dim statReadRouting As String = ""
        Dim lCommandRouting As OdbcCommand
        Dim strCfsttsList As String
        Dim lReader As OdbcDataReader
        Dim lReader2 As OleDbDataReader
        Dim strSqlStatement As String = ""
        Dim cmd As OleDbCommand
        Dim intLenRoutingLevels As Integer = 0

        Try
            'added to implement sql server db reading.
            'date added is June 4, 2013
            If (EvviTixVariables.m_gvintWorkingDatabaseType_SQLServer_Access = 1) Then
                ' Stored procedure taking the routing key as its single parameter, limited to 15
                ' characters.
                statReadRouting = "{call spGetSQLSpAcRatv55102 (?)}"
                lCommandRouting = New OdbcCommand(statReadRouting, sqlConncnConEvviTix)
                lCommandRouting.CommandType = CommandType.StoredProcedure

                Try
                    lCommandRouting.Parameters.Add("@IdRtnKyPd", OdbcType.NVarChar, 15).Value = frpSrcKey.Trim
                Catch exp As Exception
                    lCommandRouting.Dispose()
                End Try

                Try
                    sqlConncnConEvviTix.Open()
                    lReader = lCommandRouting.ExecuteReader()

                    If lReader.HasRows Then
                        intLenRoutingLevels = 0
                        Do While lReader.Read()

                            If Not String.IsNullOrEmpty(lReader.Item("rtnOptDs").ToString()) Then
                                ' Five per row with an option description; for example, three such
                                ' rows give 15.
                                intLenRoutingLevels = intLenRoutingLevels + 5
                            End If

                        Loop
                    End If

                    sqlConncnConEvviTix.Close()
                    ' Exiting here keeps the OLE DB query below from running for SQL Server.
                    Exit Sub
                Catch exp As Exception
                    sqlConncnConEvviTix.Close()
                    Exit Sub
                End Try
            End If

            ' Reached only when the database type flag is not 1.
            strSqlStatement = "select * from dtAcRatv55102 where IdRtnKyPd = ?"
            Try
                OledbConnEvviTix1 = New OleDbConnection(gStrConnectionStringDB1)
            Catch exp As Exception
                WriteLogFilesACD("logAcd.log", "Error 1002, Setting activation key. Please Contact your system manager." & Err.Description)
            End Try

            cmd = New OleDbCommand(strSqlStatement, OledbConnEvviTix1)
            cmd.CommandType = CommandType.Text
            cmd.Parameters.AddWithValue("@IdRtnKyPd", frpSrcKey.Trim)

            Try
                OledbConnEvviTix1.Open()
                lReader2 = cmd.ExecuteReader()

                If lReader2.HasRows Then
                    intLenRoutingLevels = 0

                    Do While lReader2.Read()

                        If Not String.IsNullOrEmpty(lReader2.Item("rtnOptDs").ToString()) Then
                            intLenRoutingLevels = intLenRoutingLevels + 5
                        End If

                    Loop
                End If

                OledbConnEvviTix1.Close()
            Catch exp As Exception
                OledbConnEvviTix1.Close()
                WriteLogFilesACD("logAcd.log", "Error 1002, Setting activation key. Please Contact your system manager." & exp.Message.ToString)
            End Try

        Catch exp As Exception
            WriteLogFilesACD("logAcd.log", "Error 190002, Setting activation key. Please Contact your system manager." & exp.Message.ToString)

        End Try

    End Sub
#End Region

#Region "DisplayDNIS"
    ''' <summary>
    ''' Looks up the dialed-number entry for a routing id and adds its number and routing id to the
    ''' caller info. With several matching rows the last row's values are shown, and an empty RtnId
    ''' resets the selected action to "".
    ''' </summary>
    Public Sub DisplayDNIS(ByVal uagRtngId As String)
        Dim statReadDNIS As String = ""
        Dim lCommandDNIS As OdbcCommand
        Dim StrNewPhoneNumber As String
        Dim StrNewDNISActionIDSelected As String
        Dim lReader As OdbcDataReader
        Dim lReader2 As OleDbDataReader
        Dim strSqlStatement As String = ""
        Dim cmd As OleDbCommand

        Try
            Try

                'added to implement sql server db reading.
                'date added is June 4, 2013
                If (EvviTixVariables.m_gvintWorkingDatabaseType_SQLServer_Access = 1) Then
                    ' Stored procedure taking the routing id as its single parameter.
                    statReadDNIS = "{call spGetSQLSpDnis55115 (?)}"
                    lCommandDNIS = New OdbcCommand(statReadDNIS, sqlConncnConEvviTix)
                    lCommandDNIS.CommandType = CommandType.StoredProcedure

                    Try
                        lCommandDNIS.Parameters.Add("@RtnId", OdbcType.NVarChar, 60).Value = uagRtngId.Trim
                    Catch exp As Exception
                        lCommandDNIS.Dispose()
                        ' If the parameter cannot be set, nothing is shown and no query runs.
                        Exit Sub
                    End Try

                    Try
                        sqlConncnConEvviTix.Open()
                        lReader = lCommandDNIS.ExecuteReader()

                        If lReader.HasRows Then

                            Do While lReader.Read()

                                If Not String.IsNullOrEmpty(lReader.Item("PH").ToString()) Then
                                    ' An empty PH keeps the previous row's number, so the value
                                    ' shown is the last non-empty PH seen.
                                    StrNewPhoneNumber = lReader.Item("PH").ToString.Trim
                                End If

                                If Not String.IsNullOrEmpty(lReader.Item("RtnId").ToString()) Then
                                    StrNewDNISActionIDSelected = lReader.Item("RtnId").ToString.Trim
                                Else
                                    StrNewDNISActionIDSelected = ""
                                End If

                            Loop
                            ' Appended once after the loop. The label grows with each call; for
                            ' example "Caller X" becomes "Caller X    DNIS 100 R1".
                            lblCallerInfo.Text = lblCallerInfo.Text & "    DNIS " & StrNewPhoneNumber & " " & StrNewDNISActionIDSelected
                        End If

                        sqlConncnConEvviTix.Close()
                        ' Exiting here keeps the OLE DB query from also appending to the label.
                        Exit Sub
                    Catch exp As Exception
                        sqlConncnConEvviTix.Close()
                        Exit Sub
                    End Try
                End If

                strSqlStatement = "Select * from dtAcDnis55115 where RtnId = ?"
                Try
                    OledbConnEvviTix1 = New OleDbConnection(gStrConnectionStringDB1)
                Catch exp As Exception
                    WriteLogFilesACD("logAcd.log", "Error 1002, Setting activation key. Please Contact your system manager." & Err.Description)
                End Try

                cmd = New OleDbCommand(strSqlStatement, OledbConnEvviTix1)
                cmd.CommandType = CommandType.Text
                cmd.Parameters.AddWithValue("@RtnId", uagRtngId.Trim)
                ' The Open call has no Try of its own, so open or read failures go to the Catch
                ' that logs "Error 1002".
                OledbConnEvviTix1.Open()

                lReader2 = cmd.ExecuteReader()

                If lReader2.HasRows Then

                    Do While lReader2.Read()

                        If Not String.IsNullOrEmpty(lReader2.Item("PH").ToString()) Then
                            StrNewPhoneNumber = lReader2.Item("PH").ToString.Trim
                        End If

                        If Not String.IsNullOrEmpty(lReader2.Item("RtnId").ToString()) Then
                            StrNewDNISActionIDSelected = lReader2.Item("RtnId").ToString.Trim
                        Else
                            StrNewDNISActionIDSelected = ""
                        End If

                    Loop
                    ' Same display rule as the SQL Server path: one append per call, after all
                    ' rows are read.
                    lblCallerInfo.Text = lblCallerInfo.Text & "    DNIS " & StrNewPhoneNumber & " " & StrNewDNISActionIDSelected
                End If

                OledbConnEvviTix1.Close()

            Catch exp As Exception
                WriteLogFilesACD("logAcd.log", "Error 1002, Setting activation key. Please Contact your system manager." & exp.Message.ToString)
            End Try

        Catch exp As Exception
            WriteLogFilesACD("logAcd.log", "Error 190003, Setting activation key. Please Contact your system manager." & exp.Message.ToString)
        End Try

    End Sub
#End Region

    ''' <summary>
    ''' Copies the selected dialer campaign into the running settings. A selection of " Sales "
    ''' becomes "SALES" for the running name and field setup, and "Sales" for the voicemail
    ''' campaign.
    ''' </summary>
    Private Sub cmdSetCampaign()
        EvviTixVariables.vgstrRunningCampaignName = EvviTixVariables.gvarDialerCampaignSelected.Trim.ToUpper
        EvviTixVariables.varDialerVoiceMailCampaignSelected = EvviTixVariables.gvarDialerCampaignSelected.Trim

        SetCampaingFields(EvviTixVariables.gvarDialerCampaignSelected.Trim.ToUpper)
    End Sub

#End Region

#Region "PUBLIC SUBS"
#End Region

#Region "Functions"
#End Region

End Class
