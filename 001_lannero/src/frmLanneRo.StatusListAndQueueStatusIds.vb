' Loads the status list for the current profile and the queue-status ids for the selected dialer
' campaign, trying in-memory DataTables before the database. GenerateStatusList appends each
' status name to StatusCall.dat and gathers status colours into vlstStatusColorArray. When
' m_gvintWorkingDatabaseType_SQLServer_Access is 1 it reads the cached table and calls a stored
' procedure over the shared ODBC connection only if no cached row qualified; for any other value
' it queries the table through a new OLE DB connection. ReadLogQStatusValue_DT copies the id and
' name of each recognised queue status into form-level fields, with the same cache-then-procedure
' order. Both methods open and close the shared ODBC connection themselves, and errors end in a
' message box, a log line or silence, never in an exception to the caller.
#Region "Imports"

Imports System.IO
Imports Microsoft.DirectX
Imports Microsoft.DirectX.AudioVideoPlayback
Imports System.Configuration
Imports System.Drawing.Printing
Imports System.Data.Odbc
Imports System.Data.SqlClient
Imports System.Web.Script.Serialization
Imports System.Data.OleDb
Imports System.ComponentModel

#End Region

Partial Public Class frmLanneRo
    Inherits System.Windows.Forms.Form

#Region "Varables"

    ''' <summary>
    ''' Colour values in the order their statuses were written, but only statuses with a non-empty
    ''' sttusClor get a slot. So rows A (colour 5), B (no colour), C (colour 9) write "ABC" to the
    ''' file and leave {5, 9} here, and index 1 belongs to C. The array is not cleared first: a run
    ''' that finds no colours leaves the previous run's values in place.
    ''' </summary>
    Private vlstStatusColorArray() As Object

#End Region

    ''' <summary>
    ''' Results are the appended text in StatusCall.dat and the contents of vlstStatusColorArray;
    ''' nothing is returned. vlngStepProsess is only a progress marker appended to error messages.
    ''' </summary>
    Public Sub GenerateStatusList()
        Dim vlngStepProsess As Integer = 0
        Dim vlstrSentenceSQL As String = ""
        Dim vlodbcR As OdbcDataReader
        Dim vlOledbcR As OleDbDataReader
        Dim vlintArrayCount As Integer = 0

        Try

            ' Opened in append mode, so the file is created if missing and every call adds to the
            ' end of it. Names are written back to back with no separator or newline.
            Dim myStreamWriter As StreamWriter = File.AppendText(Directory.GetCurrentDirectory() + "\StatusCall.dat")
            Try
                Try

                    ' A value of 1 takes the cached-table path with ODBC fallback; any other value
                    ' takes the OLE DB path.
                    If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then

                        Dim vlboolDataTable As Boolean = False
                        Dim vldtrRows() As DataRow
                        Dim vlintCountRows As Integer = 0

                        vlngStepProsess = 3

                        Try

                            ' Single quotes in the profile are doubled so the filter expression
                            ' stays valid, e.g. O'Neil becomes 'O''Neil'. Rows come back ordered
                            ' by sttus. An unmatched filter gives an empty array rather than
                            ' Nothing, so the loop simply does not run.
                            vldtrRows = dtCfstts35108StatusList_DT.Select("prfle = '" & vboolProfileCampaign.Trim.Replace("'", "''") & "'", "sttus")

                            vlngStepProsess = 4

                            If Not vldtrRows Is Nothing Then
                                vlintArrayCount = 0
                                Try
                                    For vlintCountRows = 0 To vldtrRows.Length - 1

                                        vlngStepProsess = 7
                                        ' A row whose prfle is empty is skipped and does not count
                                        ' toward vlboolDataTable.
                                        If Not String.IsNullOrEmpty(vldtrRows(vlintCountRows).Item("prfle").ToString) Then

                                            vlngStepProsess = 8

                                            If Not String.IsNullOrEmpty(vldtrRows(vlintCountRows).Item("sttus").ToString) Then
                                                myStreamWriter.Write(vldtrRows(vlintCountRows).Item("sttus").ToString().Trim)
                                                If Not String.IsNullOrEmpty(vldtrRows(vlintCountRows).Item("sttusClor").ToString) Then
                                                    ' ReDim Preserve grows the array one slot per colour
                                                    ' found. Val turns the value into a number, reading
                                                    ' leading digits only, so non-numeric text yields 0.
                                                    ReDim Preserve vlstStatusColorArray(vlintArrayCount)
                                                    vlstStatusColorArray(vlintArrayCount) = Val(vldtrRows(vlintCountRows).Item("sttusClor"))
                                                    vlintArrayCount += 1
                                                End If
                                            End If
                                            ' Set for any row with a non-empty profile, even one
                                            ' whose sttus is empty. A single such row therefore
                                            ' suppresses the stored-procedure fallback.
                                            vlboolDataTable = True

                                        End If

                                    Next
                                Catch ex As Exception
                                    MsgBox("Error #515120, " & Err.Description & ". Please contact your system manager. " & vlngStepProsess)
                                End Try

                            End If

                        Catch ex As Exception
                            MsgBox("Error #515220, " & Err.Description & ". Please contact your system manager. " & vlngStepProsess)
                        End Try

                        ' Reached when the cached table had no qualifying row, including when the
                        ' Select above threw.
                        If Not vlboolDataTable Then

                            ' ODBC call escape syntax; the single ? is bound by position to the
                            ' parameter added below.
                            vlstrSentenceSQL = "{call spGetSQLlstdtCfstts35108 (?)}"

                            Dim vlodbcCommand As New OdbcCommand(vlstrSentenceSQL, sqlConncnConEvviTix)

                            vlodbcCommand.CommandType = CommandType.StoredProcedure
                            Try
                                ' The profile is trimmed and sent as NVarChar with size 60. If the
                                ' parameter cannot be added, the command is disposed and the
                                ' method returns, but the Finally-less path still closes the file
                                ' writer only through the outer code, which is skipped by this
                                ' Return.
                                vlodbcCommand.Parameters.Add("@prfle", OdbcType.NVarChar, 60).Value = vboolProfileCampaign.Trim
                            Catch ex As Exception
                                vlodbcCommand.Dispose()
                                Return
                            End Try


                            Try
                                ' Open throws if the shared connection is already open. The catch
                                ' below then closes it and no rows are read. The reader is not
                                ' closed explicitly; closing the connection ends it.
                                sqlConncnConEvviTix.Open()
                                vlodbcR = vlodbcCommand.ExecuteReader

                                vlngStepProsess = 4
                                If vlodbcR.HasRows() Then
                                    vlngStepProsess = 9
                                    ' The slot counter restarts at 0, so colours from this read
                                    ' overwrite the array from its first slot.
                                    vlintArrayCount = 0
                                    Do While vlodbcR.Read
                                        If Not String.IsNullOrEmpty(vlodbcR("sttus").ToString) Then
                                            myStreamWriter.Write(vlodbcR("sttus").ToString().Trim)
                                            If Not String.IsNullOrEmpty(vlodbcR("sttusClor").ToString) Then
                                                ReDim Preserve vlstStatusColorArray(vlintArrayCount)
                                                vlstStatusColorArray(vlintArrayCount) = Val(vlodbcR("sttusClor"))
                                                vlintArrayCount += 1
                                            End If
                                        End If
                                    Loop

                                End If
                                ' Closed on success here and on failure in the catch, so the
                                ' connection is left closed either way.
                                sqlConncnConEvviTix.Close()
                            Catch ex As Exception
                                sqlConncnConEvviTix.Close()
                            End Try
                        End If
                    Else

                        ' OLE DB binds ? by position. The name "@prfle" given below does not
                        ' affect matching, only the order of parameters does.
                        vlstrSentenceSQL = "select prfle,sttus,sttusClor from dtCfstts35108 where prfle = ? order by sttus "

                        Try
                            ' A new connection object replaces the field on every call. If
                            ' construction fails, the field keeps its earlier object or Nothing,
                            ' and the Open below then fails into the catch.
                            OledbConnEvviTix1 = New System.Data.OleDb.OleDbConnection(gStrConnectionStringDB1)
                        Catch ex As Exception
                            WriteLogFilesACD("logAcd.log", "Error 1002, Setting activation key. Please Contact your system manager." & Err.Description)
                        End Try
                        Dim vlOdbcCmd As New OleDbCommand(vlstrSentenceSQL, OledbConnEvviTix1)
                        vlOdbcCmd.CommandType = CommandType.Text
                        ' The trimmed profile is the only parameter, matching the single
                        ' placeholder.
                        vlOdbcCmd.Parameters.AddWithValue("@prfle", vboolProfileCampaign.Trim)
                        Try
                            OledbConnEvviTix1.Open()
                            vlOledbcR = vlOdbcCmd.ExecuteReader

                            vlngStepProsess = 4
                            If vlOledbcR.HasRows() Then
                                vlngStepProsess = 9
                                ' vlintArrayCount still holds its initial 0 here, because this
                                ' branch and the cached-table branch never both run in one call.
                                While vlOledbcR.Read()
                                    If Not String.IsNullOrEmpty(vlOledbcR("sttus").ToString) Then

                                        myStreamWriter.Write(vlOledbcR("sttus").ToString().Trim)

                                        If Not String.IsNullOrEmpty(vlOledbcR("sttusClor").ToString) Then
                                            ReDim Preserve vlstStatusColorArray(vlintArrayCount)
                                            vlstStatusColorArray(vlintArrayCount) = Val(vlOledbcR("sttusClor"))
                                            vlintArrayCount += 1
                                        End If
                                    End If
                                End While
                            End If
                            ' Closed on both the success and failure paths, as in the ODBC branch.
                            OledbConnEvviTix1.Close()
                        Catch ex As Exception
                            OledbConnEvviTix1.Close()
                            WriteLogFilesACD("logAcd.log", "Error 1002, Setting activation key. Please Contact your system manager." & ex.Message.ToString)
                        End Try

                    End If

                Catch ex As Exception
                    ' Catches anything the branch-level handlers let through and writes it to
                    ' logAcd.log.
                    WriteLogFilesACD("logAcd.log", "Error 1002, Setting activation key. Please Contact your system manager." & ex.Message.ToString)
                End Try
            Catch ex As Exception
                ' Outermost handler for the work on the file. Because it swallows the exception,
                ' the writer is still closed on the next line.
                UpdateLog("Error 180001 " & ex.Message, CurDir().Trim & "\Logfile.txt")
            End Try
            ' Flushes the appended names to StatusCall.dat. If the OLE DB or ODBC setup returned
            ' early, this line is not reached.
            myStreamWriter.Close()
        Catch ex As Exception

        End Try


    End Sub

    ''' <summary>
    ''' Fills the form-level vlngSttusID* and vstrSttus* pairs for the campaign in
    ''' gvarDialerCampaignSelected. Unlike GenerateStatusList, it ignores the database-type flag and
    ''' always falls back to ODBC. Fields are never reset, so statuses absent from the data keep
    ''' whatever values they held before.
    ''' </summary>
    Public Sub ReadLogQStatusValue_DT()

        Dim vlngStepProsess As Integer = 0
        Dim vlstrSentenceSQL As String = ""
        Dim vlodbcR As OdbcDataReader

        Dim vlstrStatus As String = ""
        Dim vlstrLQstts70115id As String = ""
        Dim vlboolDataTable As Boolean = False
        Dim vldtrRows() As DataRow
        Dim vlintCountRows As Integer = 0

        vlngStepProsess = 3

        Try
            ' The campaign name has its quotes doubled for the filter expression. Rows are ordered
            ' by id, so when two rows share a status name, the one later in id order overwrites
            ' the earlier one.
            vldtrRows = dtLQstts70115QueueStatusList_DT.Select("cmpng = '" & gvarDialerCampaignSelected.Trim.Replace("'", "''") & "'", "id")

            vlngStepProsess = 4

            If Not vldtrRows Is Nothing Then
                Try
                    For vlintCountRows = 0 To vldtrRows.Length - 1

                        vlngStepProsess = 7
                        ' Rows with an empty cmpng are skipped and do not mark the cache as used.
                        If Not String.IsNullOrEmpty(vldtrRows(vlintCountRows).Item("cmpng").ToString) Then

                            vlngStepProsess = 8

                            If Not String.IsNullOrEmpty(vldtrRows(vlintCountRows).Item("sttus").ToString) Then
                                vlstrStatus = vldtrRows(vlintCountRows).Item("sttus").ToString().Trim
                                If Not String.IsNullOrEmpty(vldtrRows(vlintCountRows).Item("id").ToString) Then
                                    ' The id is read as an object and kept in a String variable
                                    ' before being assigned to the id fields.
                                    vlstrLQstts70115id = vldtrRows(vlintCountRows).Item("id")

                                    ' Matching is case-insensitive after trimming, against exactly
                                    ' twelve labels spelled as written, including ADBANDONED and
                                    ' TRANSFERED. " busy " becomes "BUSY" and sets the
                                    ' vlngSttusIDEXTBUSY pair, not BUSY DETECTED. Any other name
                                    ' is ignored.
                                    Select Case vlstrStatus.Trim.ToUpper

                                        Case "DISCONNECTED"
                                            vlngSttusIDDISCONNECTED = vlstrLQstts70115id
                                            vstrSttusDISCONNECTED = vlstrStatus.Trim
                                        Case "OFFERED"
                                            vlngSttusIDOFFERED = vlstrLQstts70115id
                                            vstrSttusOFFERED = vlstrStatus.Trim
                                        Case "ADBANDONED"
                                            vlngSttusIDADBANDONED = vlstrLQstts70115id
                                            vstrSttusADBANDONED = vlstrStatus.Trim
                                        Case "BUSY DETECTED"
                                            vlngSttusIDBUSYDETECTED = vlstrLQstts70115id
                                            vstrSttusBUSYDETECTED = vlstrStatus.Trim
                                        Case "QUEUE"
                                            vlngSttusIDQUEUE = vlstrLQstts70115id
                                            vstrSttusQUEUE = vlstrStatus.Trim
                                        Case "TRANSFER FAILED"
                                            vlngSttusIDTRANSFERFAILED = vlstrLQstts70115id
                                            vstrSttusTRANSFERFAILED = vlstrStatus.Trim
                                        Case "INVALID CALL"
                                            vlngSttusIDINVALIDCALL = vlstrLQstts70115id
                                            vstrSttusINVALIDCALL = vlstrStatus.Trim
                                        Case "TRANSFERED"
                                            vlngSttusIDTRANSFERED = vlstrLQstts70115id
                                            vstrSttusTRANSFERED = vlstrStatus.Trim
                                        Case "TRANSFER SUCCESS"
                                            vlngSttusIDTRANSFERSUCCESS = vlstrLQstts70115id
                                            vstrSttusTRANSFERSUCCESS = vlstrStatus.Trim
                                        Case "ACCEPTED"
                                            vlngSttusIDCALLACCEPTED = vlstrLQstts70115id
                                            vstrSttusCALLACCEPTED = vlstrStatus.Trim
                                        Case "REJECTED"
                                            vlngSttusIDCALLREJECTED = vlstrLQstts70115id
                                            vstrSttusCALLREJECTED = vlstrStatus.Trim
                                        Case "BUSY"
                                            vlngSttusIDEXTBUSY = vlstrLQstts70115id
                                            vstrSttusEXTBUSY = vlstrStatus.Trim

                                    End Select
                                End If
                            End If
                            ' As in GenerateStatusList, any row with a non-empty campaign counts,
                            ' even one with no status or id, and it prevents the database query
                            ' below.
                            vlboolDataTable = True

                        End If

                    Next
                Catch ex As Exception
                    MsgBox("Error #515170, " & Err.Description & ". Please contact your system manager. " & vlngStepProsess)
                End Try

            End If

        Catch ex As Exception
            MsgBox("Error #515270, " & Err.Description & ". Please contact your system manager. " & vlngStepProsess)
        End Try

        ' Reached only when the cached table yielded no qualifying row or its Select failed.
        If Not vlboolDataTable Then

            vlstrSentenceSQL = "{call spGetSQLlstdtLQstts70115 (?)}"

            Dim vlodbcCommand As New OdbcCommand(vlstrSentenceSQL, sqlConncnConEvviTix)

            vlodbcCommand.CommandType = CommandType.StoredProcedure
            Try
                ' Campaign sent trimmed as NVarChar with size 80. A failure here disposes the
                ' command and returns with the fields unchanged.
                vlodbcCommand.Parameters.Add("@cmpng", OdbcType.NVarChar, 80).Value = gvarDialerCampaignSelected.Trim
            Catch ex As Exception
                vlodbcCommand.Dispose()
                Return
            End Try

            Try
                ' If the shared connection is already open, Open throws and the catch closes it
                ' without reading, leaving the fields unchanged.
                sqlConncnConEvviTix.Open()
                vlodbcR = vlodbcCommand.ExecuteReader

                vlngStepProsess = 4
                If vlodbcR.HasRows() Then
                    vlngStepProsess = 9
                    While vlodbcR.Read()

                        If Not String.IsNullOrEmpty(vlodbcR("sttus").ToString) Then
                            vlstrStatus = vlodbcR("sttus").ToString().Trim

                            If Not String.IsNullOrEmpty(vlodbcR("id").ToString) Then
                                ' Same mapping as the cached-table loop: a later row with the same
                                ' status name overwrites the earlier id, in whatever order the
                                ' procedure returns rows.
                                vlstrLQstts70115id = vlodbcR("id")

                                Select Case vlstrStatus.Trim.ToUpper

                                    Case "DISCONNECTED"
                                        vlngSttusIDDISCONNECTED = vlstrLQstts70115id
                                        vstrSttusDISCONNECTED = vlstrStatus.Trim
                                    Case "OFFERED"
                                        vlngSttusIDOFFERED = vlstrLQstts70115id
                                        vstrSttusOFFERED = vlstrStatus.Trim
                                    Case "ADBANDONED"
                                        vlngSttusIDADBANDONED = vlstrLQstts70115id
                                        vstrSttusADBANDONED = vlstrStatus.Trim
                                    Case "BUSY DETECTED"
                                        vlngSttusIDBUSYDETECTED = vlstrLQstts70115id
                                        vstrSttusBUSYDETECTED = vlstrStatus.Trim
                                    Case "QUEUE"
                                        vlngSttusIDQUEUE = vlstrLQstts70115id
                                        vstrSttusQUEUE = vlstrStatus.Trim
                                    Case "TRANSFER FAILED"
                                        vlngSttusIDTRANSFERFAILED = vlstrLQstts70115id
                                        vstrSttusTRANSFERFAILED = vlstrStatus.Trim
                                    Case "INVALID CALL"
                                        vlngSttusIDINVALIDCALL = vlstrLQstts70115id
                                        vstrSttusINVALIDCALL = vlstrStatus.Trim
                                    Case "TRANSFERED"
                                        vlngSttusIDTRANSFERED = vlstrLQstts70115id
                                        vstrSttusTRANSFERED = vlstrStatus.Trim
                                    Case "TRANSFER SUCCESS"
                                        vlngSttusIDTRANSFERSUCCESS = vlstrLQstts70115id
                                        vstrSttusTRANSFERSUCCESS = vlstrStatus.Trim
                                    Case "ACCEPTED"
                                        vlngSttusIDCALLACCEPTED = vlstrLQstts70115id
                                        vstrSttusCALLACCEPTED = vlstrStatus.Trim
                                    Case "REJECTED"
                                        vlngSttusIDCALLREJECTED = vlstrLQstts70115id
                                        vstrSttusCALLREJECTED = vlstrStatus.Trim
                                    Case "BUSY"
                                        vlngSttusIDEXTBUSY = vlstrLQstts70115id
                                        vstrSttusEXTBUSY = vlstrStatus.Trim

                                End Select
                            End If
                        End If
                    End While

                End If
                ' The connection is closed whether the read succeeds or fails, so the next caller
                ' can open it again.
                sqlConncnConEvviTix.Close()
            Catch ex As Exception
                sqlConncnConEvviTix.Close()
            End Try
        End If

    End Sub

End Class
