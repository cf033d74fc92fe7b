' Builds call-status data for the selected campaign from a cached status table, and queries the
' database only when that cache has nothing to give. GenerateStatusQueueList passes each (id,
' status) pair for gvarDialerCampaignSelected to UpdateLogFileText, targeting QlStatus.txt.
' ReadFiscalDocumentType stores the ids of twelve known status labels in form-level fields. Both
' first read dtLQstts70115QueueStatusList_DT and fall back to a query only when no cached row for
' the campaign has a campaign value. UpdateAgentCoaching sets enbld to 0 for one host. Each call
' opens and closes the shared ODBC connection sqlConncnConEvviTix itself, so that connection must
' be closed when any of these methods starts.
Imports System.Runtime.InteropServices
Imports System.IO
Imports System.Data.OleDb
Imports System.Data.Odbc
Imports System.Media

Partial Public Class frmLanneRo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rows are handed on in ascending id order, one UpdateLogFileText call per row that has both a
    ''' status and an id. Every error is caught inside, so the caller never sees an exception.
    ''' </summary>
    Public Sub GenerateStatusQueueList()
        Dim pStrText As String
        Dim pStrStatusAllowed As String
        Dim sqldrConEvviTix As OdbcDataReader
        Dim pStrSQL As String = ""
        Dim dtrConEvviTix1 As OleDbDataReader
        Dim pStrSQL1 As String = ""
        Dim pIntPhase As Integer
        Dim p_SQLcmdConEvviTix As OdbcCommand
        Dim pStrStatus As String = ""
        Dim pLngPos As Long = 0
        Dim pStrFileQListName As String = ""

        Try
            ' The path comes from the process's current directory, not the executable's folder, so
            ' it moves if the working directory changes.
            pStrFileQListName = System.IO.Directory.GetCurrentDirectory & "\" & "QlStatus" & ".txt"
            ' A stale file from an earlier run is removed before any row is passed on. If the
            ' delete fails, the error is swallowed and the run goes on with the old file still in
            ' place.
            If IO.File.Exists(pStrFileQListName) Then
                Try
                    System.IO.File.Delete(pStrFileQListName)
                Catch ex As Exception

                End Try
            End If
            Try
                Try
                    ' A value of 1 takes the SQL Server path through ODBC; any other value takes
                    ' the Access path through OleDb.
                    If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then

                        ' Set once the cache yields at least one usable row; while it stays False
                        ' the stored procedure below is used instead.
                        Dim pblStatusExists As Boolean = False

                        Dim pRowsToSearch() As DataRow 'the array to hold the found rows
                        Dim i As Integer 'the counter into the array
                        Dim pintMaxNumItems As Integer = 0 'the number of items in the array

                        ' The phase number is appended to the error boxes, showing how far
                        ' processing got before a failure.
                        pIntPhase = 3
                        Try
                            ' The campaign name is placed inside quotes in the filter text, with
                            ' any apostrophe doubled so the expression stays valid.
                            pRowsToSearch = dtLQstts70115QueueStatusList_DT.Select("cmpng = '" & gvarDialerCampaignSelected.Trim.Replace("'", "''") & "'", "id")
                            pIntPhase = 4
                            If Not pRowsToSearch Is Nothing Then
                                'got results
                                Try
                                    ' Select returns an empty array when nothing matches, giving a
                                    ' bound of -1, so the loop body never runs and the flag stays
                                    ' False.
                                    pintMaxNumItems = pRowsToSearch.Length - 1
                                    For i = 0 To pintMaxNumItems
                                        pIntPhase = 7
                                        ' A row is skipped entirely only when its campaign value
                                        ' is empty.
                                        If Not String.IsNullOrEmpty(pRowsToSearch(i).Item("cmpng").ToString()) Then
                                            pIntPhase = 8
                                            If Not String.IsNullOrEmpty(pRowsToSearch(i).Item("sttus").ToString()) Then
                                                pStrStatus = pRowsToSearch(i).Item("sttus").ToString().Trim()
                                                If Not String.IsNullOrEmpty(pRowsToSearch(i).Item("id").ToString()) Then
                                                    ' CLng throws on a non-numeric id. The catch below
                                                    ' then ends the loop, and rows already handed on are
                                                    ' kept.
                                                    pLngPos = CLng(pRowsToSearch(i).Item("id"))
                                                    'CreateStatusList
                                                    Call UpdateLogFileText(pLngPos.ToString().Trim(), pStrStatus.Trim(), pStrFileQListName)
                                                End If
                                            End If
                                            ' The flag is set for any row with a campaign value,
                                            ' even one whose status or id is empty. Such a row
                                            ' still suppresses the database fallback although it
                                            ' produced no output.
                                            pblStatusExists = True

                                        End If
                                    Next
                                Catch ex As Exception
                                    ' By this point the flag may already be True, so a failure
                                    ' partway through the rows does not trigger the database
                                    ' fallback.
                                    MsgBox("Error #515170, " & Err.Description & ". Please contact your system manager. " & pIntPhase)
                                End Try
                            End If
                        Catch ex As Exception
                            MsgBox("Error #515270, " & Err.Description & ". Please contact your system manager. " & pIntPhase)
                        End Try

                        ' Example: an empty cache, or one holding only rows with a blank campaign,
                        ' leaves the flag False, and the list is then read from the stored
                        ' procedure.
                        If Not pblStatusExists Then

                            ' ODBC call-escape syntax. The ? placeholder is bound by position, so
                            ' "@cmpng" below is only a label.
                            pStrSQL = "{call spGetSQLlstdtLQstts70115 (?)}"

                            p_SQLcmdConEvviTix = New OdbcCommand(pStrSQL, sqlConncnConEvviTix)

                            p_SQLcmdConEvviTix.CommandType = CommandType.StoredProcedure

                            Try
                                ' If the parameter cannot be built, the command is disposed and
                                ' the method returns without logging anything.
                                p_SQLcmdConEvviTix.Parameters.Add("@cmpng", Odbc.OdbcType.NVarChar, 80).Value = gvarDialerCampaignSelected.Trim
                            Catch ex As Exception
                                p_SQLcmdConEvviTix.Dispose()
                                Exit Sub
                            End Try

                            Try
                                ' Opening a connection that is already open throws, and that error
                                ' is swallowed by the catch below.
                                sqlConncnConEvviTix.Open()

                                sqldrConEvviTix = p_SQLcmdConEvviTix.ExecuteReader

                                pIntPhase = 4

                                ' With no rows, nothing is written, and the file deleted above
                                ' stays absent.
                                If sqldrConEvviTix.HasRows Then

                                    pIntPhase = 9
                                    While sqldrConEvviTix.Read
                                        If Not String.IsNullOrEmpty(sqldrConEvviTix("sttus").ToString) Then
                                            pStrStatus = sqldrConEvviTix("sttus").ToString().Trim()
                                            If Not String.IsNullOrEmpty(sqldrConEvviTix("id").ToString) Then
                                                pLngPos = CLng(sqldrConEvviTix("id"))
                                                'CreateStatusList
                                                Call UpdateLogFileText(pLngPos.ToString().Trim(), pStrStatus.Trim(), pStrFileQListName)
                                            End If
                                        End If
                                    End While

                                End If

                                ' The reader is not closed separately; closing the connection ends
                                ' it.
                                sqlConncnConEvviTix.Close()
                            Catch ex As Exception
                                ' Closing here on failure leaves the shared connection usable for
                                ' the next call. The error itself is not reported.
                                sqlConncnConEvviTix.Close()
                            End Try

                        End If


                    Else
                        'ACCESS DATABASE
                        pStrSQL1 = "select id,sttus,cmpng from dtLQstts70115 where cmpng = ? order by id "
                        Dim p_OLEDBcmdConneXX As OleDbCommand
                        Try
                            ' Each call builds a fresh Access connection from
                            ' gStrConnectionStringDB1. This branch never consults the cache.
                            OledbConnEvviTix1 = New OleDb.OleDbConnection(gStrConnectionStringDB1)
                        Catch ex As Exception
                            Call WriteLogFilesACD("logAcd.log", "Error 1002, Setting activation key. Please Contact your system manager." & Err.Description)
                        End Try

                        p_OLEDBcmdConneXX = New OleDb.OleDbCommand(pStrSQL1, OledbConnEvviTix1)
                        p_OLEDBcmdConneXX.CommandType = CommandType.Text
                        ' OleDb also binds ? by position, so the value goes to the single
                        ' placeholder whatever the parameter name.
                        p_OLEDBcmdConneXX.Parameters.AddWithValue("@cmpng", gvarDialerCampaignSelected.Trim)
                        Try
                            OledbConnEvviTix1.Open()

                            dtrConEvviTix1 = p_OLEDBcmdConneXX.ExecuteReader
                            pIntPhase = 4
                            If dtrConEvviTix1.HasRows Then
                                pIntPhase = 9
                                While dtrConEvviTix1.Read
                                    If Not String.IsNullOrEmpty(dtrConEvviTix1("sttus").ToString) Then
                                        pStrStatus = dtrConEvviTix1("sttus").ToString().Trim()
                                        If Not String.IsNullOrEmpty(dtrConEvviTix1("id").ToString) Then
                                            pLngPos = CLng(dtrConEvviTix1("id"))
                                            'CreateStatusList
                                            Call UpdateLogFileText(pLngPos.ToString().Trim(), pStrStatus.Trim(), pStrFileQListName)
                                        End If
                                    End If
                                End While
                            End If
                            OledbConnEvviTix1.Close()

                        Catch ex As Exception
                            OledbConnEvviTix1.Close()
                            ' The message text is the same one used by the other catches in this
                            ' method, so the log entry alone does not show which step failed.
                            Call WriteLogFilesACD("logAcd.log", "Error 1002, Setting activation key. Please Contact your system manager." & ex.Message.ToString)
                        End Try

                    End If

                Catch ex As Exception
                    Call WriteLogFilesACD("logAcd.log", "Error 1002, Setting activation key. Please Contact your system manager." & ex.Message.ToString)
                End Try

            Catch ex As Exception
                ' This is reached only if the logging in the catch above throws.
                UpdateLog("Error 180001 " & ex.Message, CurDir().Trim & "\" & "Logfile.txt")
            End Try
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Despite its name, this method reads the campaign's status list and records, for each
    ''' recognised status label, its id and its text as stored. A label that no row matches leaves
    ''' its fields at their previous values, and unrecognised labels are ignored. Unlike
    ''' GenerateStatusQueueList, it does not check the database type, and its fallback is always the
    ''' ODBC stored procedure.
    ''' </summary>
    Public Sub ReadFiscalDocumentType()
        Dim pLngFileFiscalDocumentType As Long
        Dim pStrText As String
        Dim pStrSQL As String = ""
        Dim sqldrConEvviTix As OdbcDataReader
        Dim dtrConEvviTix1 As OleDbDataReader
        Dim pStrSQL1 As String = ""
        Dim pIntPhase As Integer
        Dim p_SQLcmdConEvviTix As OdbcCommand
        Dim pStrStatus As String = ""
        Dim pStrStatusID As String = ""
        Dim pblStatusExists As Boolean = False
        Dim pRowsToSearch() As DataRow 'the array to hold the found rows
        Dim i As Integer 'the counter into the array
        Dim pintMaxNumItems As Integer = 0 'the number of items in the array

        pIntPhase = 3

        Try
            ' Sorted by id, so if two rows carry the same label, the later row overwrites the
            ' earlier and the higher id wins.
            pRowsToSearch = dtLQstts70115QueueStatusList_DT.Select("cmpng = '" & gvarDialerCampaignSelected.Trim & "'", "id")
            pIntPhase = 4
            If Not pRowsToSearch Is Nothing Then
                'got results
                Try
                    ' An empty result gives a bound of -1 and no iterations, which leads to the
                    ' database fallback.
                    pintMaxNumItems = pRowsToSearch.Length - 1
                    For i = 0 To pintMaxNumItems
                        pIntPhase = 7
                        If Not String.IsNullOrEmpty(pRowsToSearch(i).Item("cmpng").ToString()) Then
                            pIntPhase = 8
                            If Not String.IsNullOrEmpty(pRowsToSearch(i).Item("sttus").ToString()) Then
                                pStrStatus = pRowsToSearch(i).Item("sttus").ToString().Trim()
                                If Not String.IsNullOrEmpty(pRowsToSearch(i).Item("id").ToString()) Then
                                    ' The id object is converted implicitly to a string and then
                                    ' back to Long below; an id of 17 becomes "17" and then 17.
                                    pStrStatusID = pRowsToSearch(i).Item("id")
                                    ' Matching ignores case and surrounding spaces, but the fields
                                    ' keep the original casing. Example: "Busy Detected " becomes
                                    ' "BUSY DETECTED" for the match, and "Busy Detected" is
                                    ' stored.
                                    Select Case pStrStatus.Trim.ToUpper

                                        Case "DISCONNECTED"
                                            vlngSttusIDDISCONNECTED = CLng(pStrStatusID)
                                            vstrSttusDISCONNECTED = pStrStatus.Trim

                                        Case "OFFERED"
                                            vlngSttusIDOFFERED = CLng(pStrStatusID)
                                            vstrSttusOFFERED = pStrStatus.Trim

                                        ' The label must read exactly "ADBANDONED" after
                                        ' upper-casing; any other spelling falls through
                                        ' unmatched.
                                        Case "ADBANDONED"
                                            vlngSttusIDADBANDONED = CLng(pStrStatusID)
                                            vstrSttusADBANDONED = pStrStatus.Trim

                                        Case "BUSY DETECTED"
                                            vlngSttusIDBUSYDETECTED = CLng(pStrStatusID)
                                            vstrSttusBUSYDETECTED = pStrStatus.Trim

                                        Case "QUEUE"
                                            vlngSttusIDQUEUE = CLng(pStrStatusID)
                                            vstrSttusQUEUE = pStrStatus.Trim

                                        Case "TRANSFER FAILED"
                                            vlngSttusIDTRANSFERFAILED = CLng(pStrStatusID)
                                            vstrSttusTRANSFERFAILED = pStrStatus.Trim

                                        Case "INVALID CALL"
                                            vlngSttusIDINVALIDCALL = CLng(pStrStatusID)
                                            vstrSttusINVALIDCALL = pStrStatus.Trim

                                        Case "TRANSFERED"
                                            vlngSttusIDTRANSFERED = CLng(pStrStatusID)
                                            vstrSttusTRANSFERED = pStrStatus.Trim

                                        Case "TRANSFER SUCCESS"
                                            vlngSttusIDTRANSFERSUCCESS = CLng(pStrStatusID)
                                            vstrSttusTRANSFERSUCCESS = pStrStatus.Trim

                                        Case "ACCEPTED"
                                            vlngSttusIDCALLACCEPTED = CLng(pStrStatusID)
                                            vstrSttusCALLACCEPTED = pStrStatus.Trim

                                        Case "REJECTED"
                                            vlngSttusIDCALLREJECTED = CLng(pStrStatusID)
                                            vstrSttusCALLREJECTED = pStrStatus.Trim

                                        ' Only an exact "BUSY" reaches this case; "BUSY DETECTED"
                                        ' was matched separately above.
                                        Case "BUSY"
                                            vlngSttusIDEXTBUSY = CLng(pStrStatusID)
                                            vstrSttusEXTBUSY = pStrStatus.Trim

                                    End Select

                                End If
                            End If
                            ' As in GenerateStatusQueueList, any row with a campaign value sets
                            ' the flag, whether or not its label was recognised.
                            pblStatusExists = True
                        End If
                    Next
                Catch ex As Exception
                    ' A failed CLng on one id stops the loop; labels assigned before it keep their
                    ' new values.
                    MsgBox("Error #515170, " & Err.Description & ". Please contact your system manager. " & pIntPhase)
                End Try
            End If
        Catch ex As Exception
            MsgBox("Error #515270, " & Err.Description & ". Please contact your system manager. " & pIntPhase)
        End Try

        ' This fallback uses the ODBC procedure even when the working database type is Access.
        If Not pblStatusExists Then

            pStrSQL = "{call spGetSQLlstdtLQstts70115 (?)}"

            p_SQLcmdConEvviTix = New OdbcCommand(pStrSQL, sqlConncnConEvviTix)

            p_SQLcmdConEvviTix.CommandType = CommandType.StoredProcedure

            Try
                ' A failure here disposes the command and returns silently, so every status field
                ' keeps its previous value.
                p_SQLcmdConEvviTix.Parameters.Add("@cmpng", Odbc.OdbcType.NVarChar, 80).Value = gvarDialerCampaignSelected.Trim
            Catch ex As Exception
                p_SQLcmdConEvviTix.Dispose()
                Exit Sub
            End Try

            Try
                ' Throws if the shared connection is already open; the catch below closes it and
                ' swallows the error.
                sqlConncnConEvviTix.Open()

                sqldrConEvviTix = p_SQLcmdConEvviTix.ExecuteReader

                pIntPhase = 4

                If sqldrConEvviTix.HasRows Then

                    pIntPhase = 9
                    While sqldrConEvviTix.Read
                        If Not String.IsNullOrEmpty(sqldrConEvviTix("sttus").ToString) Then
                            pStrStatus = sqldrConEvviTix("sttus").ToString().Trim()
                            If Not String.IsNullOrEmpty(sqldrConEvviTix("id").ToString) Then
                                pStrStatusID = sqldrConEvviTix("id")
                                ' Row order here is whatever the procedure returns, and the last
                                ' row carrying a given label wins.
                                Select Case pStrStatus.Trim.ToUpper

                                    Case "DISCONNECTED"
                                        vlngSttusIDDISCONNECTED = CLng(pStrStatusID)
                                        vstrSttusDISCONNECTED = pStrStatus.Trim

                                    Case "OFFERED"
                                        vlngSttusIDOFFERED = CLng(pStrStatusID)
                                        vstrSttusOFFERED = pStrStatus.Trim

                                    Case "ADBANDONED"
                                        vlngSttusIDADBANDONED = CLng(pStrStatusID)
                                        vstrSttusADBANDONED = pStrStatus.Trim

                                    Case "BUSY DETECTED"
                                        vlngSttusIDBUSYDETECTED = CLng(pStrStatusID)
                                        vstrSttusBUSYDETECTED = pStrStatus.Trim

                                    Case "QUEUE"
                                        vlngSttusIDQUEUE = CLng(pStrStatusID)
                                        vstrSttusQUEUE = pStrStatus.Trim

                                    Case "TRANSFER FAILED"
                                        vlngSttusIDTRANSFERFAILED = CLng(pStrStatusID)
                                        vstrSttusTRANSFERFAILED = pStrStatus.Trim

                                    Case "INVALID CALL"
                                        vlngSttusIDINVALIDCALL = CLng(pStrStatusID)
                                        vstrSttusINVALIDCALL = pStrStatus.Trim

                                    Case "TRANSFERED"
                                        vlngSttusIDTRANSFERED = CLng(pStrStatusID)
                                        vstrSttusTRANSFERED = pStrStatus.Trim

                                    Case "TRANSFER SUCCESS"
                                        vlngSttusIDTRANSFERSUCCESS = CLng(pStrStatusID)
                                        vstrSttusTRANSFERSUCCESS = pStrStatus.Trim

                                    Case "ACCEPTED"
                                        vlngSttusIDCALLACCEPTED = CLng(pStrStatusID)
                                        vstrSttusCALLACCEPTED = pStrStatus.Trim

                                    Case "REJECTED"
                                        vlngSttusIDCALLREJECTED = CLng(pStrStatusID)
                                        vstrSttusCALLREJECTED = pStrStatus.Trim

                                    Case "BUSY"
                                        vlngSttusIDEXTBUSY = CLng(pStrStatusID)
                                        vstrSttusEXTBUSY = pStrStatus.Trim

                                End Select


                            End If
                        End If
                    End While

                End If

                ' Closing the connection also ends the open reader.
                sqlConncnConEvviTix.Close()
            Catch ex As Exception
                ' Closing on failure keeps the shared connection reusable; no message or log entry
                ' is produced.
                sqlConncnConEvviTix.Close()
            End Try

        End If

    End Sub

    ''' <summary>
    ''' Sets enbld to 0 for the rows whose hstnm equals the trimmed host name. A host with no row
    ''' changes nothing and raises no error. Failures are logged, so the caller gets no signal
    ''' either way.
    ''' </summary>
    Private Sub UpdateAgentCoaching(pHostname As String)
        Dim pStrSQL As String = ""
        Dim p_SQLcmdConEvviTix As OdbcCommand
        Dim dtrConEvviTix1 As OleDbCommand
        Dim pStrSQL1 As String = ""
        Try
            Try
                If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then

                    ' In SQL Server mode, the update runs inside this stored procedure, and its
                    ' effect depends on the procedure's body.
                    pStrSQL = "{call spUpdateSQLAgentdtAgchng20101Chng (?)}"

                    p_SQLcmdConEvviTix = New OdbcCommand(pStrSQL, sqlConncnConEvviTix)

                    p_SQLcmdConEvviTix.CommandType = CommandType.StoredProcedure

                    Try
                        ' If pHostname is Nothing, Trim throws here. The command is disposed and
                        ' the error is logged without touching the database.
                        p_SQLcmdConEvviTix.Parameters.Add("@hstnm", Odbc.OdbcType.NVarChar, 80).Value = pHostname.Trim
                    Catch ex As Exception
                        p_SQLcmdConEvviTix.Dispose()
                        ' The rethrow takes the error to the outermost catch, where it is logged.
                        Throw
                    End Try

                    Try
                        sqlConncnConEvviTix.Open()

                        ' The affected-row count is discarded, so a host that matches nothing
                        ' looks the same as one that was updated.
                        p_SQLcmdConEvviTix.ExecuteNonQuery()
                        ' Closing right after the call returns the shared connection to the closed
                        ' state the other methods expect.
                        sqlConncnConEvviTix.Close()
                    Catch ex As Exception
                        sqlConncnConEvviTix.Close()
                        Throw
                    End Try

                Else
                    ' Access path: the update statement runs directly against dtAgchng20101.
                    pStrSQL1 = "update dtAgchng20101 set enbld = 0 where hstnm = ?"

                    Try
                        ' If building the connection fails, the error is swallowed. The command
                        ' below is then built on whatever connection object the field already
                        ' holds.
                        OledbConnEvviTix1 = New OleDb.OleDbConnection(gStrConnectionStringDB1)
                    Catch ex As Exception

                    End Try

                    dtrConEvviTix1 = New OleDb.OleDbCommand(pStrSQL1, OledbConnEvviTix1)
                    dtrConEvviTix1.CommandType = CommandType.Text
                    ' If pHostname is Nothing, Trim throws outside the inner Try. The catch
                    ' below passes it on to the outer catch, which logs it.
                    dtrConEvviTix1.Parameters.AddWithValue("@hstnm", pHostname.Trim)
                    Try
                        ' A failure to open or execute is rethrown after closing, so it is logged
                        ' by the outermost catch.
                        OledbConnEvviTix1.Open()

                        dtrConEvviTix1.ExecuteNonQuery()
                        OledbConnEvviTix1.Close()

                    Catch ex As Exception
                        OledbConnEvviTix1.Close()
                        Throw
                    End Try
                End If

            Catch ex As Exception
                ' This catch only rethrows; all logging happens in the outer handler.
                Throw
            End Try

        Catch ex As Exception
            ' The log file sits in the current directory, like QlStatus.txt in
            ' GenerateStatusQueueList.
            UpdateLog("Error 210011 " & ex.Message, CurDir().Trim & "\" & "Logfile.txt")
        End Try

    End Sub

End Class
